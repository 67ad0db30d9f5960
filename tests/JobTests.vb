''' <summary>
''' Each job of the window, tried as a user would: the real form shown, its controls found by name,
''' pressed and filled; the reader is a temporary folder that samples are moved into.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own random temporary folder; sample and template files are written here
    ''' first, and only the reader subfolder below it acts as the fingerprint reader.
    ''' </summary>
    Private ReadOnly _Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private ReadOnly _Reader As String = IO.Path.Combine(_Folder, "reader")
    Private ReadOnly _Form As New IdentificationForm()

    Public Sub New()
        IO.Directory.CreateDirectory(_Reader)
        ' The stub reader takes its folder from READER_FOLDER when a Capture is created, so this
        ' must be set before the form creates one; the variable is process-wide, so the latest
        ' test's folder is the one used.
        Environment.SetEnvironmentVariable("READER_FOLDER", _Reader)
        _Form.Show()
        ' The stub reports a connect on its first poll because the folder already exists; WaitFor
        ' pumps messages so the form can log it before any test starts.
        WaitFor("Reader connected.")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the form first means the stub watcher's next handler call fails, which ends its
        ' polling loop before the folder is removed.
        _Form.Close()
        IO.Directory.Delete(_Folder, True)
    End Sub

    Private Function Find(Of T As Control)(ByVal Name As String) As T
        ' Searching all children reaches controls nested in group boxes; a renamed control makes
        ' index 0 throw, and a control of another type fails the cast, so the test fails right
        ' here.
        Return CType(_Form.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>
    ''' Read anew on every access, so WaitFor sees text appended while it pumps messages.
    ''' </summary>
    Private ReadOnly Property Log As String
        Get
            Return Find(Of TextBox)("textBoxStatus").Text
        End Get
    End Property

    Private ReadOnly Property Status As String
        Get
            Return Find(Of Label)("labelTemplateCountStatus").Text
        End Get
    End Property

    Private ReadOnly Property Users As ListBox.ObjectCollection
        Get
            Return Find(Of ListBox)("listBoxUsers").Items
        End Get
    End Property

    ''' <summary>Pumps the window's messages until the log, from the given length on, holds the text; ten seconds at most.</summary>
    Private Sub WaitFor(ByVal Text As String, Optional ByVal From As Integer = 0)
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        ' IndexOf starts at From, so text logged before the caller noted the log's length is
        ' ignored; if ten seconds pass without a match, the Assert below fails with the log tail.
        Do Until Log.IndexOf(Text, From) >= 0 OrElse Watch.Elapsed.TotalSeconds > 10
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.Contains(Text, Log.Substring(From))
    End Sub

    ''' <summary>
    ''' Files are written outside the reader folder, so a template file is never taken as a touch,
    ''' and a sample is complete before it is moved in.
    ''' </summary>
    Private Function WriteFile(ByVal Name As String, ByVal Content As String) As String
        Dim Path As String = IO.Path.Combine(_Folder, Name)
        IO.File.WriteAllText(Path, Content)
        Return Path
    End Function

    ''' <summary>Moves a sample into the reader and waits until the finger is gone again.</summary>
    Private Sub Touch(ByVal Content As String)
        Dim From As Integer = Log.Length
        ' Moving the file rather than writing it inside the reader keeps the stub's polling from
        ' reading a partly written sample.
        IO.File.Move(WriteFile("sample", Content), IO.Path.Combine(_Reader, "sample"))
        ' Waiting from the noted length means an earlier touch's "Finger gone." cannot end this
        ' wait early.
        WaitFor("Finger gone.", From)
    End Sub

    Private Sub Enroll(ByVal Name As String, ByVal Finger As DPFP.ID.FingerPosition, ByVal TemplateFile As String)
        Find(Of Button)("buttonAdd").PerformClick()
        Find(Of TextBox)("textBoxTemplateFilename").Text = TemplateFile
        ' Setting the enum value as SelectedItem only selects something if the combo box lists
        ' FingerPosition values.
        Find(Of ComboBox)("comboBoxAssignedFinger").SelectedItem = Finger
        Find(Of TextBox)("textBoxUserName").Text = Name
        ' Enroll checks no outcome, and on failure it leaves the form as Register left it; callers
        ' assert on the log, the list or the count.
        Find(Of Button)("buttonRegister").PerformClick()
    End Sub

    Private Sub SelectUser(ByVal Name As String)
        Find(Of ListBox)("listBoxUsers").SelectedItem = Name
    End Sub

    <Fact>
    Public Sub StartConnectsTheReaderWithAnEmptyCollection()
        Assert.Contains("Reader connected.", Log)
        ' A new form shows zero templates out of a capacity of 100.
        Assert.Equal("Template status: 0/100", Status)
    End Sub

    <Fact>
    Public Sub EnrollAddsEachUserOnceAndCountsEveryFinger()
        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, WriteFile("a1.fpt", "alice-left"))
        Enroll("alice", DPFP.ID.FingerPosition.RightThumb, WriteFile("a2.fpt", "alice-right"))
        Enroll("bob", DPFP.ID.FingerPosition.LeftIndex, WriteFile("b1.fpt", "bob-left"))

        ' alice enrolled twice appears once in the list, while the status counts templates across
        ' all users: alice's 2 plus bob's 1 gives 3.
        Assert.Equal({"alice", "bob"}, Users.Cast(Of String)())
        Assert.Contains("alice: Template successfully assigned to LeftIndex finger.", Log)
        Assert.Contains("alice: Template successfully assigned to RightThumb finger.", Log)
        Assert.Contains("bob: Template successfully assigned to LeftIndex finger.", Log)
        Assert.Equal("Template status: 3/100", Status)
    End Sub

    <Fact>
    Public Sub EnrollRefusesWhatItChecks()
        Find(Of Button)("buttonAdd").PerformClick()
        Find(Of TextBox)("textBoxTemplateFilename").Text = WriteFile("a.fpt", "alice-left")
        Find(Of TextBox)("textBoxUserName").Text = ""
        ' With an empty user name, the form disables Register, so nothing is submitted.
        Assert.False(Find(Of Button)("buttonRegister").Enabled)
        Find(Of Button)("buttonCancelRegistration").PerformClick()

        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, IO.Path.Combine(_Folder, "missing.fpt"))
        Assert.Contains("Template file not found or is inaccessible.", Log)
        Find(Of Button)("buttonCancelRegistration").PerformClick()

        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, WriteFile("empty.fpt", ""))
        ' An empty file makes the stub Template constructor throw SDKException, and the form logs
        ' the exception's type name.
        Assert.Contains("SDKException", Log)
        Find(Of Button)("buttonCancelRegistration").PerformClick()
        ' None of the three refused attempts added a user.
        Assert.Equal(0, Users.Count)

        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, WriteFile("a.fpt", "alice-left"))
        Assert.DoesNotContain("already registered", Log)
        ' bob's file has the same bytes as alice's, so identifying the template against the
        ' collection finds alice and the form warns; this test does not check whether bob is then
        ' registered.
        Enroll("bob", DPFP.ID.FingerPosition.LeftIndex, WriteFile("b.fpt", "alice-left"))
        Assert.Contains("Please note: this template is already registered.", Log)
    End Sub

    <Fact>
    Public Sub CancelEnrollsNothing()
        Find(Of Button)("buttonAdd").PerformClick()
        Assert.True(Find(Of GroupBox)("groupAddTemplate").Visible)
        Find(Of TextBox)("textBoxTemplateFilename").Text = WriteFile("a.fpt", "alice-left")
        Find(Of TextBox)("textBoxUserName").Text = "alice"
        Find(Of Button)("buttonCancelRegistration").PerformClick()

        Assert.False(Find(Of GroupBox)("groupAddTemplate").Visible)
        Assert.Equal(0, Users.Count)
        Assert.Equal("Template status: 0/100", Status)
    End Sub

    <Fact>
    Public Sub SelectingAUserShowsTheirFingers()
        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, WriteFile("a1.fpt", "alice-left"))
        Enroll("alice", DPFP.ID.FingerPosition.RightThumb, WriteFile("a2.fpt", "alice-right"))
        Enroll("bob", DPFP.ID.FingerPosition.LeftMiddle, WriteFile("b1.fpt", "bob-left"))
        SelectUser("alice")

        Assert.True(Find(Of GroupBox)("groupViewUser").Visible)
        Assert.Equal("alice", Find(Of TextBox)("textBoxViewUserName").Text)
        ' Only alice's fingers are listed, with a space between the words of each finger name, and
        ' each line ends in CRLF; they come in enrollment order, not enum order, since RightThumb
        ' precedes LeftIndex in FingerPosition.
        Assert.Equal("  - Left Index" + vbCrLf + "  - Right Thumb" + vbCrLf, Find(Of Label)("labelUserInfo").Text)
    End Sub

    <Fact>
    Public Sub RemovedUserIsNoLongerIdentified()
        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, WriteFile("a.fpt", "alice-left"))
        Enroll("bob", DPFP.ID.FingerPosition.LeftIndex, WriteFile("b.fpt", "bob-left"))
        SelectUser("alice")
        Find(Of Button)("buttonRemove").PerformClick()

        Assert.Equal({"bob"}, Users.Cast(Of String)())
        ' Removing alice takes her template out of the count, leaving bob's one.
        Assert.Equal("Template status: 1/100", Status)
        Touch("alice-left")
        Assert.Contains("No enrolled fingerprints match supplied fingerprint.", Log)
        Assert.DoesNotContain("alice: Identified.", Log)

        Enroll("bob", DPFP.ID.FingerPosition.RightThumb, WriteFile("b2.fpt", "bob-right"))
        ' Adding a finger to an existing user raises the count from 1 to 2 without adding a list
        ' entry.
        Assert.Equal("Template status: 2/100", Status)
        Touch("bob-right")
        Assert.Contains("bob: Identified.", Log)

        Enroll("carol", DPFP.ID.FingerPosition.LeftIndex, IO.Path.Combine(_Folder, "missing.fpt"))
        Enroll("bob", DPFP.ID.FingerPosition.RightMiddle, WriteFile("b3.fpt", "bob-middle"))
        ' carol's template file is missing, so she is never added, but bob's third finger still
        ' is.
        Assert.Equal({"bob"}, Users.Cast(Of String)())
        Assert.Equal("Template status: 3/100", Status)
    End Sub

    <Fact>
    Public Sub ClearEmptiesCollectionListAndLog()
        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, WriteFile("a.fpt", "alice-left"))
        Find(Of Button)("buttonClear").PerformClick()

        Assert.Equal(0, Users.Count)
        ' Clear also empties the log, which is why the log is exactly empty here.
        Assert.Equal("", Log)
        Assert.Equal("Template status: 0/100", Status)
        Touch("alice-left")
        Assert.Contains("No enrolled fingerprints match supplied fingerprint.", Log)
    End Sub

    <Fact>
    Public Sub TouchIdentifiesEveryMatchingUser()
        Enroll("alice", DPFP.ID.FingerPosition.LeftIndex, WriteFile("a.fpt", "alice-left"))
        Enroll("bob", DPFP.ID.FingerPosition.LeftIndex, WriteFile("b.fpt", "bob-left"))
        ' carol holds bob's bytes under another finger, so one touch matches two users.
        Enroll("carol", DPFP.ID.FingerPosition.RightIndex, WriteFile("c.fpt", "bob-left"))

        Touch("bob-left")
        ' EndsWith pins the whole sequence from touch to gone: both matches, in enrollment order,
        ' with no other lines between.
        Assert.EndsWith("Finger touch." + vbCrLf + "bob: Identified." + vbCrLf + "carol: Identified." + vbCrLf + "Finger gone." + vbCrLf, Log)
        Touch("dave-left")
        Assert.EndsWith("Finger touch." + vbCrLf + "No enrolled fingerprints match supplied fingerprint." + vbCrLf + "Finger gone." + vbCrLf, Log)
    End Sub

    <Fact>
    Public Sub EmptySampleFailsExtraction()
        Touch("")
        ' The stub throws on an empty sample before it sets the feedback, so the feedback logged
        ' is still None.
        Assert.Contains("Failed to extract a feature set: None", Log)
    End Sub

    <Fact>
    Public Sub UnpluggingAndPluggingTheReaderIsLogged()
        ' The stub polls every 100 ms and reports a disconnect once the folder no longer exists.
        IO.Directory.Delete(_Reader)
        WaitFor("Reader disconnected.")
        IO.Directory.CreateDirectory(_Reader)
        ' Searching for both lines together means the startup "Reader connected." cannot satisfy
        ' this wait; only a connect logged after the disconnect can.
        WaitFor("Reader disconnected." + vbCrLf + "Reader connected.")
    End Sub

End Class
