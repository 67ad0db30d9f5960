' Stand-in for the fingerprint SDK: feature extraction copies the sample's bytes.
Namespace DPFP.Processing

    Public Enum DataPurpose
        Verification
    End Enum

    Public Class FeatureExtraction
        ''' <summary>Fills FeatureSet with the sample's data; an empty sample throws and leaves Feedback as it was.</summary>
        Public Sub CreateFeatureSet(ByVal Sample As Sample, ByVal Purpose As DataPurpose, ByRef Feedback As Capture.CaptureFeedback, ByVal FeatureSet As FeatureSet)
            If Sample.Data.Length = 0 Then Throw New [Error].SDKException("The sample holds no data.")
            FeatureSet.Data = Sample.Data
            Feedback = Capture.CaptureFeedback.Good
        End Sub
    End Class

End Namespace
