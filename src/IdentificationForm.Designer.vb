<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IdentificationForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IdentificationForm))
        Me.textBoxUserName = New System.Windows.Forms.TextBox
        Me.openTemplate = New System.Windows.Forms.OpenFileDialog
        Me.buttonCancelRegistration = New System.Windows.Forms.Button
        Me.labelUserName = New System.Windows.Forms.Label
        Me.groupIdentification = New System.Windows.Forms.GroupBox
        Me.textBoxStatus = New System.Windows.Forms.TextBox
        Me.buttonRegister = New System.Windows.Forms.Button
        Me.buttonClear = New System.Windows.Forms.Button
        Me.labelAssignedFinger = New System.Windows.Forms.Label
        Me.labelTemplateFilename = New System.Windows.Forms.Label
        Me.buttonAdd = New System.Windows.Forms.Button
        Me.labelTemplateCountStatus = New System.Windows.Forms.Label
        Me.textBoxTemplateFilename = New System.Windows.Forms.TextBox
        Me.listBoxUsers = New System.Windows.Forms.ListBox
        Me.groupUserCollection = New System.Windows.Forms.GroupBox
        Me.groupAddTemplate = New System.Windows.Forms.GroupBox
        Me.comboBoxAssignedFinger = New System.Windows.Forms.ComboBox
        Me.buttonOpenTemplateFile = New System.Windows.Forms.Button
        Me.groupViewUser = New System.Windows.Forms.GroupBox
        Me.textBoxViewUserName = New System.Windows.Forms.TextBox
        Me.labelViewUser = New System.Windows.Forms.Label
        Me.labelUserInfo = New System.Windows.Forms.Label
        Me.buttonRemove = New System.Windows.Forms.Button
        Me.groupIdentification.SuspendLayout()
        Me.groupUserCollection.SuspendLayout()
        Me.groupAddTemplate.SuspendLayout()
        Me.groupViewUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'textBoxUserName
        '
        Me.textBoxUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textBoxUserName.Location = New System.Drawing.Point(99, 21)
        Me.textBoxUserName.MaxLength = 10
        Me.textBoxUserName.Name = "textBoxUserName"
        Me.textBoxUserName.Size = New System.Drawing.Size(176, 20)
        Me.textBoxUserName.TabIndex = 7
        Me.textBoxUserName.Text = "John Smith"
        '
        'openTemplate
        '
        Me.openTemplate.FileName = "My Template.fpt"
        Me.openTemplate.Filter = "*.fpt|*.*"
        Me.openTemplate.Title = "Open template file..."
        '
        'buttonCancelRegistration
        '
        Me.buttonCancelRegistration.Location = New System.Drawing.Point(200, 117)
        Me.buttonCancelRegistration.Name = "buttonCancelRegistration"
        Me.buttonCancelRegistration.Size = New System.Drawing.Size(75, 29)
        Me.buttonCancelRegistration.TabIndex = 8
        Me.buttonCancelRegistration.Text = "Cancel"
        Me.buttonCancelRegistration.UseVisualStyleBackColor = True
        '
        'labelUserName
        '
        Me.labelUserName.AutoSize = True
        Me.labelUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelUserName.Location = New System.Drawing.Point(16, 24)
        Me.labelUserName.Name = "labelUserName"
        Me.labelUserName.Size = New System.Drawing.Size(71, 13)
        Me.labelUserName.TabIndex = 6
        Me.labelUserName.Text = "User name:"
        '
        'groupIdentification
        '
        Me.groupIdentification.Controls.Add(Me.textBoxStatus)
        Me.groupIdentification.Location = New System.Drawing.Point(46, 181)
        Me.groupIdentification.Name = "groupIdentification"
        Me.groupIdentification.Size = New System.Drawing.Size(662, 240)
        Me.groupIdentification.TabIndex = 12
        Me.groupIdentification.TabStop = False
        Me.groupIdentification.Text = "Identification"
        '
        'textBoxStatus
        '
        Me.textBoxStatus.BackColor = System.Drawing.SystemColors.Window
        Me.textBoxStatus.Location = New System.Drawing.Point(15, 26)
        Me.textBoxStatus.Multiline = True
        Me.textBoxStatus.Name = "textBoxStatus"
        Me.textBoxStatus.ReadOnly = True
        Me.textBoxStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textBoxStatus.Size = New System.Drawing.Size(627, 195)
        Me.textBoxStatus.TabIndex = 0
        '
        'buttonRegister
        '
        Me.buttonRegister.Location = New System.Drawing.Point(99, 117)
        Me.buttonRegister.Name = "buttonRegister"
        Me.buttonRegister.Size = New System.Drawing.Size(75, 29)
        Me.buttonRegister.TabIndex = 5
        Me.buttonRegister.Text = "Enroll"
        Me.buttonRegister.UseVisualStyleBackColor = True
        '
        'buttonClear
        '
        Me.buttonClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.buttonClear.Location = New System.Drawing.Point(297, 126)
        Me.buttonClear.Name = "buttonClear"
        Me.buttonClear.Size = New System.Drawing.Size(68, 29)
        Me.buttonClear.TabIndex = 11
        Me.buttonClear.Text = "Clear"
        Me.buttonClear.UseVisualStyleBackColor = False
        '
        'labelAssignedFinger
        '
        Me.labelAssignedFinger.AutoSize = True
        Me.labelAssignedFinger.Location = New System.Drawing.Point(16, 80)
        Me.labelAssignedFinger.Name = "labelAssignedFinger"
        Me.labelAssignedFinger.Size = New System.Drawing.Size(82, 13)
        Me.labelAssignedFinger.TabIndex = 4
        Me.labelAssignedFinger.Text = "Assigned finger:"
        '
        'labelTemplateFilename
        '
        Me.labelTemplateFilename.AutoSize = True
        Me.labelTemplateFilename.Location = New System.Drawing.Point(16, 58)
        Me.labelTemplateFilename.Name = "labelTemplateFilename"
        Me.labelTemplateFilename.Size = New System.Drawing.Size(70, 13)
        Me.labelTemplateFilename.TabIndex = 3
        Me.labelTemplateFilename.Text = "Template file:"
        '
        'buttonAdd
        '
        Me.buttonAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonAdd.Location = New System.Drawing.Point(297, 80)
        Me.buttonAdd.Name = "buttonAdd"
        Me.buttonAdd.Size = New System.Drawing.Size(68, 30)
        Me.buttonAdd.TabIndex = 8
        Me.buttonAdd.Text = "<< Add   "
        Me.buttonAdd.UseVisualStyleBackColor = True
        '
        'labelTemplateCountStatus
        '
        Me.labelTemplateCountStatus.AutoSize = True
        Me.labelTemplateCountStatus.Location = New System.Drawing.Point(13, 125)
        Me.labelTemplateCountStatus.Name = "labelTemplateCountStatus"
        Me.labelTemplateCountStatus.Size = New System.Drawing.Size(131, 13)
        Me.labelTemplateCountStatus.TabIndex = 6
        Me.labelTemplateCountStatus.Text = "labelTemplateCountStatus"
        '
        'textBoxTemplateFilename
        '
        Me.textBoxTemplateFilename.Location = New System.Drawing.Point(99, 54)
        Me.textBoxTemplateFilename.Name = "textBoxTemplateFilename"
        Me.textBoxTemplateFilename.ReadOnly = True
        Me.textBoxTemplateFilename.Size = New System.Drawing.Size(176, 20)
        Me.textBoxTemplateFilename.TabIndex = 0
        '
        'listBoxUsers
        '
        Me.listBoxUsers.FormattingEnabled = True
        Me.listBoxUsers.Location = New System.Drawing.Point(15, 19)
        Me.listBoxUsers.Name = "listBoxUsers"
        Me.listBoxUsers.Size = New System.Drawing.Size(210, 82)
        Me.listBoxUsers.TabIndex = 5
        '
        'groupUserCollection
        '
        Me.groupUserCollection.Controls.Add(Me.labelTemplateCountStatus)
        Me.groupUserCollection.Controls.Add(Me.listBoxUsers)
        Me.groupUserCollection.Location = New System.Drawing.Point(45, 9)
        Me.groupUserCollection.Name = "groupUserCollection"
        Me.groupUserCollection.Size = New System.Drawing.Size(238, 158)
        Me.groupUserCollection.TabIndex = 7
        Me.groupUserCollection.TabStop = False
        Me.groupUserCollection.Text = "User Collection"
        '
        'groupAddTemplate
        '
        Me.groupAddTemplate.Controls.Add(Me.buttonCancelRegistration)
        Me.groupAddTemplate.Controls.Add(Me.textBoxUserName)
        Me.groupAddTemplate.Controls.Add(Me.labelUserName)
        Me.groupAddTemplate.Controls.Add(Me.buttonRegister)
        Me.groupAddTemplate.Controls.Add(Me.labelAssignedFinger)
        Me.groupAddTemplate.Controls.Add(Me.labelTemplateFilename)
        Me.groupAddTemplate.Controls.Add(Me.comboBoxAssignedFinger)
        Me.groupAddTemplate.Controls.Add(Me.buttonOpenTemplateFile)
        Me.groupAddTemplate.Controls.Add(Me.textBoxTemplateFilename)
        Me.groupAddTemplate.Location = New System.Drawing.Point(380, 9)
        Me.groupAddTemplate.Name = "groupAddTemplate"
        Me.groupAddTemplate.Size = New System.Drawing.Size(329, 158)
        Me.groupAddTemplate.TabIndex = 9
        Me.groupAddTemplate.TabStop = False
        Me.groupAddTemplate.Text = "Enroll New Template"
        Me.groupAddTemplate.Visible = False
        '
        'comboBoxAssignedFinger
        '
        Me.comboBoxAssignedFinger.FormattingEnabled = True
        Me.comboBoxAssignedFinger.Location = New System.Drawing.Point(99, 77)
        Me.comboBoxAssignedFinger.MaxDropDownItems = 10
        Me.comboBoxAssignedFinger.Name = "comboBoxAssignedFinger"
        Me.comboBoxAssignedFinger.Size = New System.Drawing.Size(176, 21)
        Me.comboBoxAssignedFinger.TabIndex = 2
        '
        'buttonOpenTemplateFile
        '
        Me.buttonOpenTemplateFile.Location = New System.Drawing.Point(281, 54)
        Me.buttonOpenTemplateFile.Name = "buttonOpenTemplateFile"
        Me.buttonOpenTemplateFile.Size = New System.Drawing.Size(28, 20)
        Me.buttonOpenTemplateFile.TabIndex = 1
        Me.buttonOpenTemplateFile.Text = ".."
        Me.buttonOpenTemplateFile.UseVisualStyleBackColor = True
        '
        'groupViewUser
        '
        Me.groupViewUser.Controls.Add(Me.textBoxViewUserName)
        Me.groupViewUser.Controls.Add(Me.labelViewUser)
        Me.groupViewUser.Controls.Add(Me.labelUserInfo)
        Me.groupViewUser.Controls.Add(Me.buttonRemove)
        Me.groupViewUser.Location = New System.Drawing.Point(379, 9)
        Me.groupViewUser.Name = "groupViewUser"
        Me.groupViewUser.Size = New System.Drawing.Size(329, 158)
        Me.groupViewUser.TabIndex = 17
        Me.groupViewUser.TabStop = False
        Me.groupViewUser.Text = "View Enrolled User"
        '
        'textBoxViewUserName
        '
        Me.textBoxViewUserName.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.textBoxViewUserName.Enabled = False
        Me.textBoxViewUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textBoxViewUserName.Location = New System.Drawing.Point(99, 21)
        Me.textBoxViewUserName.MaxLength = 64
        Me.textBoxViewUserName.Name = "textBoxViewUserName"
        Me.textBoxViewUserName.Size = New System.Drawing.Size(176, 20)
        Me.textBoxViewUserName.TabIndex = 4
        '
        'labelViewUser
        '
        Me.labelViewUser.AutoSize = True
        Me.labelViewUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelViewUser.Location = New System.Drawing.Point(16, 24)
        Me.labelViewUser.Name = "labelViewUser"
        Me.labelViewUser.Size = New System.Drawing.Size(71, 13)
        Me.labelViewUser.TabIndex = 3
        Me.labelViewUser.Text = "User name:"
        '
        'labelUserInfo
        '
        Me.labelUserInfo.AutoSize = True
        Me.labelUserInfo.Location = New System.Drawing.Point(96, 51)
        Me.labelUserInfo.Name = "labelUserInfo"
        Me.labelUserInfo.Size = New System.Drawing.Size(69, 13)
        Me.labelUserInfo.TabIndex = 0
        Me.labelUserInfo.Text = "labelUserInfo"
        '
        'buttonRemove
        '
        Me.buttonRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonRemove.Location = New System.Drawing.Point(18, 117)
        Me.buttonRemove.Name = "buttonRemove"
        Me.buttonRemove.Size = New System.Drawing.Size(68, 29)
        Me.buttonRemove.TabIndex = 2
        Me.buttonRemove.Text = "Remove"
        Me.buttonRemove.UseVisualStyleBackColor = True
        '
        'IdentificationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 431)
        Me.Controls.Add(Me.groupViewUser)
        Me.Controls.Add(Me.groupIdentification)
        Me.Controls.Add(Me.buttonClear)
        Me.Controls.Add(Me.buttonAdd)
        Me.Controls.Add(Me.groupUserCollection)
        Me.Controls.Add(Me.groupAddTemplate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IdentificationForm"
        Me.Text = "Identification Sample, VB"
        Me.groupIdentification.ResumeLayout(False)
        Me.groupIdentification.PerformLayout()
        Me.groupUserCollection.ResumeLayout(False)
        Me.groupUserCollection.PerformLayout()
        Me.groupAddTemplate.ResumeLayout(False)
        Me.groupAddTemplate.PerformLayout()
        Me.groupViewUser.ResumeLayout(False)
        Me.groupViewUser.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents textBoxUserName As System.Windows.Forms.TextBox
    Private WithEvents openTemplate As System.Windows.Forms.OpenFileDialog
    Private WithEvents buttonCancelRegistration As System.Windows.Forms.Button
    Private WithEvents labelUserName As System.Windows.Forms.Label
    Private WithEvents groupIdentification As System.Windows.Forms.GroupBox
    Private WithEvents textBoxStatus As System.Windows.Forms.TextBox
    Private WithEvents buttonRegister As System.Windows.Forms.Button
    Private WithEvents buttonClear As System.Windows.Forms.Button
    Private WithEvents labelAssignedFinger As System.Windows.Forms.Label
    Private WithEvents labelTemplateFilename As System.Windows.Forms.Label
    Private WithEvents buttonAdd As System.Windows.Forms.Button
    Private WithEvents labelTemplateCountStatus As System.Windows.Forms.Label
    Private WithEvents textBoxTemplateFilename As System.Windows.Forms.TextBox
    Private WithEvents listBoxUsers As System.Windows.Forms.ListBox
    Private WithEvents groupUserCollection As System.Windows.Forms.GroupBox
    Private WithEvents groupAddTemplate As System.Windows.Forms.GroupBox
    Private WithEvents comboBoxAssignedFinger As System.Windows.Forms.ComboBox
    Private WithEvents buttonOpenTemplateFile As System.Windows.Forms.Button
    Private WithEvents groupViewUser As System.Windows.Forms.GroupBox
    Private WithEvents textBoxViewUserName As System.Windows.Forms.TextBox
    Private WithEvents labelViewUser As System.Windows.Forms.Label
    Private WithEvents labelUserInfo As System.Windows.Forms.Label
    Private WithEvents buttonRemove As System.Windows.Forms.Button

End Class
