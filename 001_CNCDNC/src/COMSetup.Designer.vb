<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class COMSetup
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

    Friend WithEvents cbPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbBaud As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbParity As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbStop As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbData As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbHandshake As System.Windows.Forms.ComboBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pnlCOM As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudXon As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudXoff As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtRRErrProg As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtRRProgram As System.Windows.Forms.TextBox
    Friend WithEvents lblRRProgram As System.Windows.Forms.Label
    Friend WithEvents cbRemoteReq As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents nudEOBDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents nudRemoteInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cbDirectIn As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSrcPath As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudEOB As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nudTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtRcvFilePath As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnRcvPath As System.Windows.Forms.Button
    Friend WithEvents txtPDFPath As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnPDFPath As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnFindEditor As System.Windows.Forms.Button
    Friend WithEvents txtFileEditor As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private WithEvents Panel1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cbPort = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbBaud = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbParity = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbStop = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbData = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbHandshake = New System.Windows.Forms.ComboBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnlCOM = New System.Windows.Forms.Panel()
        Me.nudXoff = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.nudXon = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtRRErrProg = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtRRProgram = New System.Windows.Forms.TextBox()
        Me.lblRRProgram = New System.Windows.Forms.Label()
        Me.cbRemoteReq = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.nudEOBDelay = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.nudRemoteInput = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbDirectIn = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.btnSrcPath = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudEOB = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nudTimeout = New System.Windows.Forms.NumericUpDown()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnFindEditor = New System.Windows.Forms.Button()
        Me.txtFileEditor = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnPDFPath = New System.Windows.Forms.Button()
        Me.txtPDFPath = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnRcvPath = New System.Windows.Forms.Button()
        Me.txtRcvFilePath = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.pnlCOM.SuspendLayout()
        CType(Me.nudXoff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudXon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEOBDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRemoteInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbPort
        '
        Me.cbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPort.Location = New System.Drawing.Point(96, 16)
        Me.cbPort.Name = "cbPort"
        Me.cbPort.Size = New System.Drawing.Size(56, 21)
        Me.cbPort.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "BAUD Rate:"
        '
        'cbBaud
        '
        Me.cbBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBaud.Location = New System.Drawing.Point(96, 40)
        Me.cbBaud.Name = "cbBaud"
        Me.cbBaud.Size = New System.Drawing.Size(80, 21)
        Me.cbBaud.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Parity:"
        '
        'cbParity
        '
        Me.cbParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParity.Location = New System.Drawing.Point(96, 64)
        Me.cbParity.Name = "cbParity"
        Me.cbParity.Size = New System.Drawing.Size(80, 21)
        Me.cbParity.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 23)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Stop Bits:"
        '
        'cbStop
        '
        Me.cbStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStop.Location = New System.Drawing.Point(96, 112)
        Me.cbStop.Name = "cbStop"
        Me.cbStop.Size = New System.Drawing.Size(48, 21)
        Me.cbStop.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Data Bits:"
        '
        'cbData
        '
        Me.cbData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbData.Location = New System.Drawing.Point(96, 88)
        Me.cbData.Name = "cbData"
        Me.cbData.Size = New System.Drawing.Size(48, 21)
        Me.cbData.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(148, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(15, 320)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 18
        Me.btnSave.Text = "Save"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 23)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Handshaking:"
        '
        'cbHandshake
        '
        Me.cbHandshake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHandshake.Location = New System.Drawing.Point(96, 144)
        Me.cbHandshake.Name = "cbHandshake"
        Me.cbHandshake.Size = New System.Drawing.Size(121, 21)
        Me.cbHandshake.TabIndex = 5
        '
        'pnlCOM
        '
        Me.pnlCOM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCOM.Controls.Add(Me.nudXoff)
        Me.pnlCOM.Controls.Add(Me.Label14)
        Me.pnlCOM.Controls.Add(Me.nudXon)
        Me.pnlCOM.Controls.Add(Me.Label13)
        Me.pnlCOM.Controls.Add(Me.Label1)
        Me.pnlCOM.Controls.Add(Me.cbPort)
        Me.pnlCOM.Controls.Add(Me.Label2)
        Me.pnlCOM.Controls.Add(Me.cbBaud)
        Me.pnlCOM.Controls.Add(Me.Label3)
        Me.pnlCOM.Controls.Add(Me.cbParity)
        Me.pnlCOM.Controls.Add(Me.Label5)
        Me.pnlCOM.Controls.Add(Me.cbData)
        Me.pnlCOM.Controls.Add(Me.cbStop)
        Me.pnlCOM.Controls.Add(Me.Label4)
        Me.pnlCOM.Controls.Add(Me.Label6)
        Me.pnlCOM.Controls.Add(Me.cbHandshake)
        Me.pnlCOM.Location = New System.Drawing.Point(16, 24)
        Me.pnlCOM.Name = "pnlCOM"
        Me.pnlCOM.Size = New System.Drawing.Size(248, 224)
        Me.pnlCOM.TabIndex = 25
        '
        'nudXoff
        '
        Me.nudXoff.Location = New System.Drawing.Point(96, 192)
        Me.nudXoff.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.nudXoff.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudXoff.Name = "nudXoff"
        Me.nudXoff.Size = New System.Drawing.Size(64, 20)
        Me.nudXoff.TabIndex = 7
        Me.nudXoff.Value = New Decimal(New Integer() {19, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 194)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 23)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Xoff Char:"
        '
        'nudXon
        '
        Me.nudXon.Location = New System.Drawing.Point(96, 168)
        Me.nudXon.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.nudXon.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudXon.Name = "nudXon"
        Me.nudXon.Size = New System.Drawing.Size(64, 20)
        Me.nudXon.TabIndex = 6
        Me.nudXon.Value = New Decimal(New Integer() {17, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 168)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 23)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Xon Char:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "COM Port #:"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(64, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 16)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Communication Parameters"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(344, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 16)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "File Parameters"
        '
        'txtRRErrProg
        '
        Me.txtRRErrProg.Location = New System.Drawing.Point(258, 354)
        Me.txtRRErrProg.MaxLength = 4
        Me.txtRRErrProg.Name = "txtRRErrProg"
        Me.txtRRErrProg.ReadOnly = True
        Me.txtRRErrProg.Size = New System.Drawing.Size(64, 20)
        Me.txtRRErrProg.TabIndex = 17
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(172, 347)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 36)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "Remote Req. Err Program #"
        '
        'txtRRProgram
        '
        Me.txtRRProgram.Location = New System.Drawing.Point(102, 357)
        Me.txtRRProgram.MaxLength = 4
        Me.txtRRProgram.Name = "txtRRProgram"
        Me.txtRRProgram.ReadOnly = True
        Me.txtRRProgram.Size = New System.Drawing.Size(64, 20)
        Me.txtRRProgram.TabIndex = 16
        '
        'lblRRProgram
        '
        Me.lblRRProgram.Location = New System.Drawing.Point(29, 353)
        Me.lblRRProgram.Name = "lblRRProgram"
        Me.lblRRProgram.Size = New System.Drawing.Size(72, 29)
        Me.lblRRProgram.TabIndex = 31
        Me.lblRRProgram.Text = "Remote Req. Program #"
        '
        'cbRemoteReq
        '
        Me.cbRemoteReq.Checked = True
        Me.cbRemoteReq.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbRemoteReq.Location = New System.Drawing.Point(8, 308)
        Me.cbRemoteReq.Name = "cbRemoteReq"
        Me.cbRemoteReq.Size = New System.Drawing.Size(384, 24)
        Me.cbRemoteReq.TabIndex = 15
        Me.cbRemoteReq.Text = "Remote Request Option  P<Program Name> -> MUST be line following O#"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(315, 173)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(41, 13)
        Me.Label18.TabIndex = 29
        Me.Label18.Text = "(msec.)"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(160, 209)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 13)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "(sec.)"
        '
        'nudEOBDelay
        '
        Me.nudEOBDelay.Location = New System.Drawing.Point(242, 166)
        Me.nudEOBDelay.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudEOBDelay.Name = "nudEOBDelay"
        Me.nudEOBDelay.Size = New System.Drawing.Size(64, 20)
        Me.nudEOBDelay.TabIndex = 11
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(172, 159)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 32)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Send File EOB Delay"
        '
        'nudRemoteInput
        '
        Me.nudRemoteInput.Location = New System.Drawing.Point(94, 243)
        Me.nudRemoteInput.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.nudRemoteInput.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRemoteInput.Name = "nudRemoteInput"
        Me.nudRemoteInput.Size = New System.Drawing.Size(64, 20)
        Me.nudRemoteInput.TabIndex = 13
        Me.nudRemoteInput.Value = New Decimal(New Integer() {17, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 239)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 32)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "Remote Input Req. Char"
        '
        'cbDirectIn
        '
        Me.cbDirectIn.Location = New System.Drawing.Point(8, 272)
        Me.cbDirectIn.Name = "cbDirectIn"
        Me.cbDirectIn.Size = New System.Drawing.Size(336, 32)
        Me.cbDirectIn.TabIndex = 14
        Me.cbDirectIn.Text = "Direct In (#P<Program Name>) -> MUST be line following O#"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 37)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Production NC File Path:"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(88, 16)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(234, 20)
        Me.txtPath.TabIndex = 18
        Me.txtPath.TabStop = False
        Me.txtPath.Text = "TextBox1"
        '
        'btnSrcPath
        '
        Me.btnSrcPath.Location = New System.Drawing.Point(343, 16)
        Me.btnSrcPath.Name = "btnSrcPath"
        Me.btnSrcPath.Size = New System.Drawing.Size(32, 23)
        Me.btnSrcPath.TabIndex = 8
        Me.btnSrcPath.Text = "..."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 40)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "EOB Character:"
        '
        'nudEOB
        '
        Me.nudEOB.Location = New System.Drawing.Point(94, 166)
        Me.nudEOB.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.nudEOB.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudEOB.Name = "nudEOB"
        Me.nudEOB.Size = New System.Drawing.Size(64, 20)
        Me.nudEOB.TabIndex = 10
        Me.nudEOB.Value = New Decimal(New Integer() {13, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 193)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 37)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Rcv File Timeout"
        '
        'nudTimeout
        '
        Me.nudTimeout.Location = New System.Drawing.Point(94, 202)
        Me.nudTimeout.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTimeout.Name = "nudTimeout"
        Me.nudTimeout.Size = New System.Drawing.Size(64, 20)
        Me.nudTimeout.TabIndex = 12
        Me.nudTimeout.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.btnFindEditor)
        Me.Panel1.Controls.Add(Me.txtFileEditor)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.btnPDFPath)
        Me.Panel1.Controls.Add(Me.txtPDFPath)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.btnRcvPath)
        Me.Panel1.Controls.Add(Me.txtRcvFilePath)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtRRErrProg)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txtRRProgram)
        Me.Panel1.Controls.Add(Me.lblRRProgram)
        Me.Panel1.Controls.Add(Me.cbRemoteReq)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.nudEOBDelay)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.nudRemoteInput)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.cbDirectIn)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtPath)
        Me.Panel1.Controls.Add(Me.btnSrcPath)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.nudEOB)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.nudTimeout)
        Me.Panel1.Location = New System.Drawing.Point(272, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(399, 459)
        Me.Panel1.TabIndex = 0
        '
        'btnFindEditor
        '
        Me.btnFindEditor.Location = New System.Drawing.Point(343, 412)
        Me.btnFindEditor.Name = "btnFindEditor"
        Me.btnFindEditor.Size = New System.Drawing.Size(32, 23)
        Me.btnFindEditor.TabIndex = 41
        Me.btnFindEditor.Text = "..."
        '
        'txtFileEditor
        '
        Me.txtFileEditor.Location = New System.Drawing.Point(86, 415)
        Me.txtFileEditor.Name = "txtFileEditor"
        Me.txtFileEditor.ReadOnly = True
        Me.txtFileEditor.Size = New System.Drawing.Size(236, 20)
        Me.txtFileEditor.TabIndex = 40
        Me.txtFileEditor.TabStop = False
        Me.txtFileEditor.Text = "TextBox1"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(3, 410)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 32)
        Me.Label21.TabIndex = 39
        Me.Label21.Text = "NC Program Editor:"
        '
        'btnPDFPath
        '
        Me.btnPDFPath.Location = New System.Drawing.Point(343, 96)
        Me.btnPDFPath.Name = "btnPDFPath"
        Me.btnPDFPath.Size = New System.Drawing.Size(32, 23)
        Me.btnPDFPath.TabIndex = 38
        Me.btnPDFPath.Text = "..."
        '
        'txtPDFPath
        '
        Me.txtPDFPath.Location = New System.Drawing.Point(86, 101)
        Me.txtPDFPath.Name = "txtPDFPath"
        Me.txtPDFPath.ReadOnly = True
        Me.txtPDFPath.Size = New System.Drawing.Size(236, 20)
        Me.txtPDFPath.TabIndex = 37
        Me.txtPDFPath.TabStop = False
        Me.txtPDFPath.Text = "TextBox1"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 37)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "PDF File Path:"
        '
        'btnRcvPath
        '
        Me.btnRcvPath.Location = New System.Drawing.Point(343, 54)
        Me.btnRcvPath.Name = "btnRcvPath"
        Me.btnRcvPath.Size = New System.Drawing.Size(32, 23)
        Me.btnRcvPath.TabIndex = 35
        Me.btnRcvPath.Text = "..."
        '
        'txtRcvFilePath
        '
        Me.txtRcvFilePath.Location = New System.Drawing.Point(88, 58)
        Me.txtRcvFilePath.Name = "txtRcvFilePath"
        Me.txtRcvFilePath.ReadOnly = True
        Me.txtRcvFilePath.Size = New System.Drawing.Size(234, 20)
        Me.txtRcvFilePath.TabIndex = 34
        Me.txtRcvFilePath.TabStop = False
        Me.txtRcvFilePath.Text = "TextBox1"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 37)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Recieve NC File Path:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.RestoreDirectory = True
        '
        'COMSetup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(683, 495)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.pnlCOM)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "COMSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Communications Port Setup"
        Me.pnlCOM.ResumeLayout(False)
        CType(Me.nudXoff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudXon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEOBDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRemoteInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
