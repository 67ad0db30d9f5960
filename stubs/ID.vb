' Stand-in for the fingerprint SDK's users and 1:N identification: a finger matches every template
' that holds the same bytes.
Namespace DPFP.ID

    Public Enum FingerPosition
        Undefined
        RightThumb
        RightIndex
        RightMiddle
        RightRing
        RightLittle
        LeftThumb
        LeftIndex
        LeftMiddle
        LeftRing
        LeftLittle
    End Enum

    ''' <summary>A user's name; equal names are equal IDs.</summary>
    Public Class UserID
        Private ReadOnly _Name As String

        Public Sub New(ByVal Name As String)
            _Name = Name
        End Sub

        Public Overrides Function Equals(ByVal Other As Object) As Boolean
            Return TypeOf Other Is UserID AndAlso CType(Other, UserID)._Name = _Name
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _Name.GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return _Name
        End Function
    End Class

    ''' <summary>What identification reports a match as.</summary>
    Public Class Candidate
    End Class

    Public Class User
        Inherits Candidate

        Public ReadOnly Property ID As UserID
        Friend ReadOnly Templates As New Dictionary(Of FingerPosition, Template)

        Public Sub New(ByVal Name As String)
            ID = New UserID(Name)
        End Sub

        Public Sub AddTemplate(ByVal Template As Template, ByVal Finger As FingerPosition)
            Templates.Add(Finger, Template)
        End Sub

        Public Sub RemoveTemplate(ByVal Finger As FingerPosition)
            Templates.Remove(Finger)
        End Sub

        Public Function TemplateExists(ByVal Finger As FingerPosition) As Boolean
            Return Templates.ContainsKey(Finger)
        End Function

        Public Function FingerPositions() As IEnumerable(Of FingerPosition)
            Return Templates.Keys
        End Function
    End Class

    Public Class UserCollection
        Friend ReadOnly Users As New Dictionary(Of UserID, User)

        Public ReadOnly Property TemplateCapacity As Integer

        Public Sub New(ByVal TemplateCapacity As Integer)
            Me.TemplateCapacity = TemplateCapacity
        End Sub

        ''' <summary>The templates of all users in the collection now.</summary>
        Public ReadOnly Property TemplateCount As Integer
            Get
                Return Users.Values.Sum(Function(User) User.Templates.Count)
            End Get
        End Property

        Public Sub AddUser(ByVal User As User)
            Users.Add(User.ID, User)
        End Sub

        Public Sub RemoveUser(ByVal ID As UserID)
            Users.Remove(ID)
        End Sub

        Public Sub ClearUsers()
            Users.Clear()
        End Sub

        Public Function UserExists(ByVal ID As UserID) As Boolean
            Return Users.ContainsKey(ID)
        End Function

        Public Function Item(ByVal ID As UserID) As User
            Return Users(ID)
        End Function
    End Class

    Public Class CandidateIDList
        Inherits List(Of UserID)
    End Class

    Public Interface EventHandler
        Sub OnStatus(ByVal Identification As Object, ByVal CandidatesFound As UInt32, ByRef AbortIdentification As Boolean)
        Sub OnIdentify(ByVal Identification As Object, ByVal Candidate As Candidate, ByRef AbortIdentification As Boolean)
    End Interface

    Public Class Identification
        Private ReadOnly _Users As UserCollection

        Public Property EventHandler As EventHandler

        Public Sub New(ByVal Users As UserCollection)
            _Users = Users
        End Sub

        Public Function Identify(ByVal FeatureSet As FeatureSet) As CandidateIDList
            Return Match(FeatureSet.Data)
        End Function

        Public Function Identify(ByVal Template As Template) As CandidateIDList
            Return Match(Template.Data)
        End Function

        ''' <summary>Lists every user holding a template with these bytes, reporting each until the handler aborts.</summary>
        Private Function Match(ByVal Data As Byte()) As CandidateIDList
            Dim Found As New CandidateIDList()
            Dim Abort As Boolean = False
            For Each User As User In _Users.Users.Values.ToList()
                If User.Templates.Values.Any(Function(Template) Template.Data.SequenceEqual(Data)) Then
                    Found.Add(User.ID)
                    If Not Abort AndAlso EventHandler IsNot Nothing Then EventHandler.OnIdentify(Me, User, Abort)
                End If
            Next
            Return Found
        End Function
    End Class

End Namespace
