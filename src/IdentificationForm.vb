''' <summary>
''' Lets an operator register fingerprint templates read from files under typed user names, then
''' identifies live fingerprints against those users. On load the form attaches a capture object to
''' the nested CaptureEventHandler, builds an identification object over the shared _Users
''' collection with the nested IdentificationEventHandler, and then starts capture. Each good reader
''' sample goes from OnComplete through IdentifyFeatureSet into the identification object: matches
''' come back through OnIdentify, and an empty result is logged by the form itself. Registering,
''' removing and clearing change _Users and the user list box together. All log text is appended
''' through UpdateEventLog, which moves calls that arrive off the UI thread onto it.
''' </summary>
Public Class IdentificationForm
    Inherits Form

#Region "GUI Delegates"

    ''' <summary>
    ''' Has the same signature as UpdateEventLog, so that method can hand itself to Control.Invoke
    ''' when called from another thread.
    ''' </summary>
    Private Delegate Sub UpdateGUIDelegate(ByVal data As String)

#End Region


#Region "Members"

    ''' <summary>
    ''' Lookup keyed by finger position. Its Keys fill the finger combo box, and its indexer gives
    ''' the text shown for a position in the user details and in the overwrite prompt.
    ''' </summary>
    Private _Fingers As New Fingers()

    ''' <summary>
    ''' Finger that the next registered template is bound to. It stays Undefined until the combo box
    ''' handler runs, which first happens when _fillFingersComboBox selects index 0 during Load.
    ''' </summary>
    Private _AssignedFinger As DPFP.ID.FingerPosition = DPFP.ID.FingerPosition.Undefined
    ''' <summary>
    ''' The identification object built in Load is given this same collection, so the users added or
    ''' removed here are the set that live samples are matched against. Its TemplateCount and
    ''' TemplateCapacity feed the status label.
    ''' </summary>
    Private _Users As New DPFP.ID.UserCollection(100)
    ''' <summary>
    ''' The user picked in the list box or being registered. When it is Nothing, _syncUI hides the
    ''' view group and disables Remove.
    ''' </summary>
    Private _ActiveUser As DPFP.ID.User = Nothing

#End Region

#Region "Properties"

    Private _MyCapture As DPFP.Capture.Capture
    Private _CaptureEventHandler As CaptureEventHandler = Nothing
    Private _Identification As DPFP.ID.Identification = Nothing
    Private _IdentificationEventHandler As IdentificationEventHandler = Nothing

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Receives identification callbacks and forwards results to the host form's log.
    ''' </summary>
    Public Class IdentificationEventHandler
        Implements DPFP.ID.EventHandler
#Region "Members"

        Private _HostForm As IdentificationForm = Nothing


#End Region

#Region "Constructors"

        Public Sub New(ByVal HostForm As IdentificationForm)
            _HostForm = HostForm
        End Sub

#End Region

#Region "IdentificationEventHandler Members:"

        ''' <summary>
        ''' CandidatesFound and the abort flag are ignored here, so a search is never cut short from
        ''' this side.
        ''' </summary>
        Public Sub OnStatus(ByVal Identification As Object, ByVal CandidatesFound As UInt32, ByRef AbortIdentification As Boolean) Implements DPFP.ID.EventHandler.OnStatus
            ' Do not use this 
        End Sub

        Public Sub OnIdentify(ByVal Identification As Object, ByVal Candidate As DPFP.ID.Candidate, ByRef AbortIdentification As Boolean) Implements DPFP.ID.EventHandler.OnIdentify
            ' Casts the candidate to User, which relies on the searched collection holding User
            ' objects, and logs that user's ID.
            _HostForm.UpdateEventLog(String.Format("{0}: Identified.", CType(Candidate, DPFP.ID.User).ID.ToString()))
        End Sub

#End Region

    End Class


    ''' <summary>
    ''' Receives reader events; only OnComplete does more than log, turning a sample into a feature
    ''' set.
    ''' </summary>
    Public Class CaptureEventHandler
        Implements DPFP.Capture.EventHandler

#Region "Members"

        Private _HostForm As IdentificationForm = Nothing
        ''' <summary>
        ''' One extractor per handler, reused for every completed sample.
        ''' </summary>
        Private _FeatureExtraction As New DPFP.Processing.FeatureExtraction

#End Region

#Region "Constructors"

        Public Sub New(ByVal HostForm As IdentificationForm)
            _HostForm = HostForm
        End Sub

#End Region

#Region "EventHandler Members:"

        ''' <summary>
        ''' Builds a feature set for the Verification purpose. Only Good feedback passes it on to
        ''' IdentifyFeatureSet; any other feedback drops the sample without a log entry.
        ''' </summary>
        Public Sub OnComplete(ByVal Capture As Object, ByVal ReaderSerialNumber As String, ByVal Sample As DPFP.Sample) Implements DPFP.Capture.EventHandler.OnComplete
            Dim CaptureFeedback As DPFP.Capture.CaptureFeedback = Nothing
            Dim FeatureSet As New DPFP.FeatureSet

            Try
                _FeatureExtraction.CreateFeatureSet(Sample, DPFP.Processing.DataPurpose.Verification, CaptureFeedback, FeatureSet)
                If (CaptureFeedback = DPFP.Capture.CaptureFeedback.Good) Then
                    _HostForm.IdentifyFeatureSet(FeatureSet)
                End If
            Catch Ex As Exception
                _HostForm.UpdateEventLog("Failed to extract a feature set: " + CaptureFeedback.ToString)
                Trace.WriteLine(Ex.ToString())
            End Try
        End Sub

        ''' <summary>
        ''' This and the next three reader callbacks only log; they change no state.
        ''' </summary>
        Public Sub OnFingerGone(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnFingerGone
            _HostForm.UpdateEventLog("Finger gone.")
        End Sub

        Public Sub OnFingerTouch(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnFingerTouch
            _HostForm.UpdateEventLog("Finger touch.")
        End Sub

        Public Sub OnReaderConnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnReaderConnect
            _HostForm.UpdateEventLog("Reader connected.")
        End Sub

        Public Sub OnReaderDisconnect(ByVal Capture As Object, ByVal ReaderSerialNumber As String) Implements DPFP.Capture.EventHandler.OnReaderDisconnect
            _HostForm.UpdateEventLog("Reader disconnected.")
        End Sub

        ''' <summary>
        ''' Per-sample quality feedback is ignored; quality is judged only from the extraction
        ''' feedback in OnComplete.
        ''' </summary>
        Public Sub OnSampleQuality(ByVal Capture As Object, ByVal ReaderSerialNumber As String, ByVal CaptureFeedback As DPFP.Capture.CaptureFeedback) Implements DPFP.Capture.EventHandler.OnSampleQuality
        End Sub

#End Region

    End Class


#Region "Processes"

    ''' <summary>
    ''' Runs on whatever thread delivers the sample, so logging relies on UpdateEventLog's
    ''' marshalling. Matches are reported through IdentificationEventHandler.OnIdentify, so only a
    ''' zero-count result is logged here.
    ''' </summary>
    Public Sub IdentifyFeatureSet(ByRef FeatureSet As DPFP.FeatureSet)
        Try
            Dim idResult As DPFP.ID.CandidateIDList = _Identification.Identify(FeatureSet)
            If idResult.Count = 0 Then
                UpdateEventLog("No enrolled fingerprints match supplied fingerprint.")
            End If
        Catch ex As DPFP.Error.SDKException
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        Catch ex As Exception
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The reverse of the live check: a non-empty result means the file's template already matches
    ''' an enrolled one. This only warns, and the caller goes on to register it anyway.
    ''' </summary>
    Public Sub IdentifyTemplate(ByRef Template As DPFP.Template)
        Try
            Dim idResult As DPFP.ID.CandidateIDList = _Identification.Identify(Template)
            If idResult.Count > 0 Then
                UpdateEventLog("Please note: this template is already registered.")
            End If

        Catch ex As DPFP.Error.SDKException
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        Catch ex As Exception
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        End Try

    End Sub
#End Region

#Region "GUI"

    Public Sub UpdateEventLog(ByVal data As String)
        ' Off the UI thread, Invoke re-runs this method with the same text synchronously on the UI
        ' thread, where the else branch does the append.
        If (textBoxStatus.InvokeRequired) Then
            Dim d As New UpdateGUIDelegate(AddressOf UpdateEventLog)
            textBoxStatus.Invoke(d, New Object() {data})
        Else
            textBoxStatus.Text = textBoxStatus.Text + data + vbCrLf
            ' Moving the caret to the end and scrolling keeps the newest line in view.
            textBoxStatus.SelectionStart = textBoxStatus.Text.Length
            textBoxStatus.ScrollToCaret()
        End If

    End Sub

    ''' <summary>
    ''' Needs at least one key in _Fingers. Setting SelectedIndex to 0 raises SelectedIndexChanged,
    ''' which sets _AssignedFinger.
    ''' </summary>
    Private Sub _fillFingersComboBox()
        comboBoxAssignedFinger.Items.Clear()
        For Each finger As DPFP.ID.FingerPosition In _Fingers.Keys
            comboBoxAssignedFinger.Items.Add(finger)
        Next
        comboBoxAssignedFinger.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' While the add-template group is shown, Add, Clear and the user list are disabled and the
    ''' view group is hidden, so the selection cannot change mid-registration. Register needs both a
    ''' user name and a template file name.
    ''' </summary>
    Private Sub _syncUI()
        buttonAdd.Enabled = Not (groupAddTemplate.Visible)
        buttonRegister.Enabled = (Not (textBoxUserName.Text = "")) And (Not (textBoxTemplateFilename.Text = ""))
        buttonClear.Enabled = Not (groupAddTemplate.Visible)
        listBoxUsers.Enabled = Not (groupAddTemplate.Visible)
        groupViewUser.Visible = (Not (groupAddTemplate.Visible)) And (Not (_ActiveUser Is Nothing))
        buttonRemove.Enabled = (groupViewUser.Visible) And (Not (_ActiveUser Is Nothing))
        labelTemplateCountStatus.Text = "Template status: " + _Users.TemplateCount.ToString + "/" + _Users.TemplateCapacity.ToString
    End Sub

    ''' <summary>
    ''' Does nothing when no user is active. Otherwise it writes one "  - &lt;finger text&gt;" line
    ''' for each position the user has a template on.
    ''' </summary>
    Private Sub _syncViewUser()
        If (_ActiveUser Is Nothing) Then Return

        groupViewUser.Visible = True
        textBoxViewUserName.Text = _ActiveUser.ID.ToString()

        ' Cleared first so the lines of a previously viewed user don't pile up.
        labelUserInfo.Text = Nothing
        For Each fpos As DPFP.ID.FingerPosition In _ActiveUser.FingerPositions()
            labelUserInfo.Text = labelUserInfo.Text + "  - " + _Fingers(fpos) + vbCrLf
        Next
    End Sub
#End Region

#Region "Form Events"

    ''' <summary>
    ''' The order matters: capture is created and given its handler, identification is built over
    ''' _Users, the combo box is filled, the UI is synced, and capture starts last, so samples
    ''' arrive only after _Identification exists.
    ''' </summary>
    Private Sub IdentificationForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        'Initilalize Capture
        Try
            _MyCapture = New DPFP.Capture.Capture
            _CaptureEventHandler = New CaptureEventHandler(Me)
            If Not _MyCapture Is Nothing Then
                _MyCapture.EventHandler = _CaptureEventHandler
            Else
                UpdateEventLog("Can't initiate capture operation!")
            End If

        Catch ex As Exception
            MessageBox.Show("Aborting: Can't initiate capture operation!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

        'Initiate Identification
        _Identification = New DPFP.ID.Identification(_Users)
        _IdentificationEventHandler = New IdentificationEventHandler(Me)
        _Identification.EventHandler = _IdentificationEventHandler

        'Fill Fingers Combobox
        _fillFingersComboBox()
        _syncUI()

        'Start Capture                  
        If (Not _MyCapture Is Nothing) Then
            Try
                _MyCapture.StartCapture()
            Catch ex As Exception
                UpdateEventLog("Can't initiate capture!")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Prefills the name with the active user so another finger can be added to that user. Clearing
    ''' the file name keeps Register disabled until a file is chosen.
    ''' </summary>
    Private Sub buttonAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonAdd.Click
        textBoxTemplateFilename.Text = Nothing
        If (Not (_ActiveUser Is Nothing)) Then textBoxUserName.Text = _ActiveUser.ID.ToString()
        groupAddTemplate.Visible = True
        _syncUI()
    End Sub

    ''' <summary>
    ''' Empties the collection, the list and the log, and drops the active user so the view group
    ''' hides on sync.
    ''' </summary>
    Private Sub buttonClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonClear.Click
        Try
            _Users.ClearUsers()
            listBoxUsers.Items.Clear()
            textBoxStatus.Clear()
            _ActiveUser = Nothing
        Catch ex As DPFP.Error.SDKException
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        Catch ex As Exception
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        End Try
        _syncUI()
    End Sub

    Private Sub buttonRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonRemove.Click
        Try
            ' List items are the ID strings added at registration, so the same ID.ToString removes
            ' the matching entry.
            _Users.RemoveUser(_ActiveUser.ID)
            listBoxUsers.Items.Remove(_ActiveUser.ID.ToString())
            _ActiveUser = Nothing
        Catch ex As DPFP.Error.SDKException
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        Catch ex As Exception
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        End Try
        _syncUI()
    End Sub

    Private Sub listBoxUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listBoxUsers.SelectedIndexChanged
        ' A change to no selection is ignored, so the active user is kept.
        If (listBoxUsers.SelectedIndices.Count() = 0) Then Return

        ' The list text is turned back into a UserID to fetch the user from the collection.
        _ActiveUser = _Users.Item(New DPFP.ID.UserID(listBoxUsers.SelectedItem.ToString()))
        _syncViewUser()
        _syncUI()
    End Sub

    Private Sub buttonOpenTemplateFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonOpenTemplateFile.Click
        openTemplate.ShowDialog(Me)
    End Sub

    Private Sub comboBoxAssignedFinger_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboBoxAssignedFinger.SelectedIndexChanged
        ' The combo box items are the FingerPosition values added in _fillFingersComboBox, so the
        ' selected item is one of those.
        _AssignedFinger = comboBoxAssignedFinger.SelectedItem
    End Sub

    Private Sub textBoxTemplateFilename_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textBoxTemplateFilename.TextChanged
        _syncUI()
    End Sub

    Private Sub buttonCancelRegistration_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonCancelRegistration.Click
        groupAddTemplate.Visible = False
        _syncUI()
    End Sub

    Private Sub openTemplate_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles openTemplate.FileOk
        ' FileOk fires only when the dialog is accepted, so cancelling leaves the file name
        ' unchanged.
        textBoxTemplateFilename.Text = openTemplate.FileName
    End Sub

    ''' <summary>
    ''' Resolves the user by the typed name, confirms any overwrite of a finger, loads the template
    ''' file, binds it to _AssignedFinger and adds a new user to both the collection and the list.
    ''' </summary>
    Private Sub buttonRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonRegister.Click
        Dim IsEnrolledUser As Boolean = _Users.UserExists(New DPFP.ID.UserID(textBoxUserName.Text))

        ' A new User is built when the typed name is unknown; otherwise the stored user of that
        ' name is fetched, whatever is selected or was left active by a failed enroll.
        If (Not (IsEnrolledUser)) Then
            _ActiveUser = New DPFP.ID.User(textBoxUserName.Text)
        Else
            _ActiveUser = _Users.Item(New DPFP.ID.UserID(textBoxUserName.Text))
        End If

        'Check if selected finger has been already registered
        If (_ActiveUser.TemplateExists(_AssignedFinger)) Then
            Dim result As DialogResult
            result = MessageBox.Show(Me, String.Format("Oops!" + vbCrLf + "{0} has a template enrolled to his/her {1} finger." + vbCrLf + vbCrLf + "Shall the old template be discarded?",
                                     _ActiveUser.ID.ToString(), _Fingers(_AssignedFinger)),
                "Template already assigned!", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
            If (result = Windows.Forms.DialogResult.No) Then
                Return
            End If
        End If

        'Register Template
        Try
            Dim myTemplate As DPFP.Template
            ' The stream is closed once the template has been read from it.
            Using templateStream As System.IO.FileStream = System.IO.File.OpenRead(textBoxTemplateFilename.Text)
                myTemplate = New DPFP.Template(templateStream)
            End Using

            'Check if template is already registered
            IdentifyTemplate(myTemplate)

            'Add Template
            If (_ActiveUser.TemplateExists(_AssignedFinger)) Then
                _ActiveUser.RemoveTemplate(_AssignedFinger)
            End If
            _ActiveUser.AddTemplate(myTemplate, _AssignedFinger)
            ' A user already in the collection is not added to the list or the collection a second
            ' time.
            If (Not _Users.UserExists(_ActiveUser.ID)) Then
                listBoxUsers.Items.Add(_ActiveUser.ID.ToString())
                _Users.AddUser(_ActiveUser)
            End If
            UpdateEventLog(String.Format("{0}: Template successfully assigned to {1} finger.",
                           _ActiveUser.ID.ToString(), _AssignedFinger.ToString()))
            groupAddTemplate.Visible = False
            ' Selecting the item raises SelectedIndexChanged when the selection actually changes;
            ' the explicit _syncViewUser below also covers the case where it was already selected.
            listBoxUsers.SelectedItem = _ActiveUser.ID.ToString()
            _syncUI()
            _syncViewUser()

        Catch ex As DPFP.Error.SDKException
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        Catch eFile As System.IO.FileNotFoundException
            UpdateEventLog("Template file not found or is inaccessible.")
            Trace.WriteLine(eFile.ToString())
        Catch ex As Exception
            UpdateEventLog(ex.ToString())
            Trace.WriteLine(ex.ToString())
        End Try

    End Sub

    Private Sub textBoxUserName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textBoxUserName.TextChanged
        ' Applies only _syncUI's Register rule, leaving the other controls unchanged.
        buttonRegister.Enabled = (Not (textBoxUserName.Text = "")) And (Not (textBoxTemplateFilename.Text = ""))
    End Sub

#End Region


End Class
