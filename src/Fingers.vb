''' <summary>
''' Maps ten DPFP finger positions to readable labels, filled once by the constructor so callers can
''' look up display text by position.
''' </summary>
Public Class Fingers
    Inherits Dictionary(Of DPFP.ID.FingerPosition, String)
    ''' <summary>
    ''' Dictionary.Add throws on a repeated key, so listing a position twice would fail
    ''' construction; looking up any position not added here throws KeyNotFoundException.
    ''' </summary>
    Sub New()
        MyBase.Add(DPFP.ID.FingerPosition.LeftIndex, "Left Index")
        MyBase.Add(DPFP.ID.FingerPosition.LeftLittle, "Left Little")
        MyBase.Add(DPFP.ID.FingerPosition.LeftMiddle, "Left Middle")
        MyBase.Add(DPFP.ID.FingerPosition.LeftRing, "Left Ring")
        MyBase.Add(DPFP.ID.FingerPosition.LeftThumb, "Left Thumb")
        MyBase.Add(DPFP.ID.FingerPosition.RightIndex, "Right Index")
        MyBase.Add(DPFP.ID.FingerPosition.RightLittle, "Right Little")
        MyBase.Add(DPFP.ID.FingerPosition.RightMiddle, "Right Middle")
        MyBase.Add(DPFP.ID.FingerPosition.RightRing, "Right Ring")
        MyBase.Add(DPFP.ID.FingerPosition.RightThumb, "Right Thumb")
    End Sub
End Class
