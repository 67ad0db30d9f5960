' Stand-in for the fingerprint SDK: a sample, a feature set and a template are plain bytes.
Namespace DPFP

    Public Class Sample
        Friend ReadOnly Data As Byte()

        Friend Sub New(ByVal Data As Byte())
            Me.Data = Data
        End Sub
    End Class

    Public Class FeatureSet
        Friend Data As Byte() = New Byte() {}
    End Class

    Public Class Template
        Friend ReadOnly Data As Byte()

        ''' <summary>Reads the stream to its end; an empty template is refused.</summary>
        Public Sub New(ByVal Stream As System.IO.Stream)
            Dim Buffer As New System.IO.MemoryStream()
            Stream.CopyTo(Buffer)
            Data = Buffer.ToArray()
            If Data.Length = 0 Then Throw New [Error].SDKException("The template is empty.")
        End Sub
    End Class

End Namespace

Namespace DPFP.[Error]

    Public Class SDKException
        Inherits Exception

        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class

End Namespace
