' Stand-in for the fingerprint SDK's reader: the folder named by READER_FOLDER (default "reader" in the
' working directory) is a reader, connected while the folder exists; each file moved into it is one touch.
Namespace DPFP.Capture

    Public Enum CaptureFeedback
        None
        Good
    End Enum

    Public Interface EventHandler
        Sub OnComplete(ByVal Capture As Object, ByVal ReaderSerialNumber As String, ByVal Sample As Sample)
        Sub OnFingerGone(ByVal Capture As Object, ByVal ReaderSerialNumber As String)
        Sub OnFingerTouch(ByVal Capture As Object, ByVal ReaderSerialNumber As String)
        Sub OnReaderConnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String)
        Sub OnReaderDisconnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String)
        Sub OnSampleQuality(ByVal Capture As Object, ByVal ReaderSerialNumber As String, ByVal CaptureFeedback As CaptureFeedback)
    End Interface

    Public Class Capture
        Public Property EventHandler As EventHandler

        ' The folder's full path is the reader's serial number.
        Private ReadOnly _Folder As String = System.IO.Path.GetFullPath(If(Environment.GetEnvironmentVariable("READER_FOLDER"), "reader"))

        ''' <summary>Watches the reader on a thread of its own, as a real reader's events come off the UI thread.</summary>
        Public Sub StartCapture()
            Dim Watcher As New System.Threading.Thread(AddressOf Watch)
            Watcher.IsBackground = True
            Watcher.Start()
        End Sub

        ''' <summary>Polls the folder until a handler fails, as it does once its window is gone.</summary>
        Private Sub Watch()
            Dim Connected As Boolean = False
            Try
                Do
                    If System.IO.Directory.Exists(_Folder) <> Connected Then
                        Connected = Not Connected
                        If Connected Then EventHandler.OnReaderConnect(Me, _Folder) Else EventHandler.OnReaderDisconnect(Me, _Folder)
                    End If
                    If Connected Then TakeTouches()
                    System.Threading.Thread.Sleep(100)
                Loop
            Catch ex As Exception
                Trace.WriteLine(ex.ToString())
            End Try
        End Sub

        ''' <summary>Takes the files in the folder one at a time, in name order, each as one touch.</summary>
        Private Sub TakeTouches()
            Dim Files As String()
            Try
                Files = System.IO.Directory.GetFiles(_Folder)
            Catch ex As System.IO.IOException
                Return ' The reader went away while it was read; the next round reports it.
            End Try
            Array.Sort(Files, StringComparer.Ordinal)
            For Each File As String In Files
                Dim Data As Byte() = System.IO.File.ReadAllBytes(File)
                EventHandler.OnFingerTouch(Me, _Folder)
                EventHandler.OnComplete(Me, _Folder, New Sample(Data))
                EventHandler.OnFingerGone(Me, _Folder)
                System.IO.File.Delete(File)
            Next
        End Sub
    End Class

End Namespace
