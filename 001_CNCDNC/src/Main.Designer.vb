Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnDelete = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnRcv = New System.Windows.Forms.Button
        Me.btnSend = New System.Windows.Forms.Button
        Me.LVQueue = New System.Windows.Forms.ListView
        Me.ColQueNo = New System.Windows.Forms.ColumnHeader
        Me.ColFName = New System.Windows.Forms.ColumnHeader
        Me.ColStatus = New System.Windows.Forms.ColumnHeader
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblPreview = New System.Windows.Forms.Label
        Me.lstPreview = New System.Windows.Forms.ListBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.AxMSComm1 = New AxMSCommLib.AxMSComm
        Me.lblCOMErrors = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblSendQNo = New System.Windows.Forms.Label
        Me.lblCOMFile = New System.Windows.Forms.Label
        Me.btnCancelXfer = New System.Windows.Forms.Button
        Me.lstXferData = New System.Windows.Forms.ListBox
        Me.lblComStatus = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnFListRefresh = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnQue = New System.Windows.Forms.Button
        Me.txtPattern = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.LVFile = New System.Windows.Forms.ListView
        Me.ColFNFame = New System.Windows.Forms.ColumnHeader
        Me.ColModified = New System.Windows.Forms.ColumnHeader
        Me.ColSize = New System.Windows.Forms.ColumnHeader
        Me.lblPath = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.File = New System.Windows.Forms.MenuItem
        Me.mnuLicense = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnSettings = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.Help = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.tmrRcvFile = New System.Windows.Forms.Timer(Me.components)
        Me.tmrEOBDelay = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.AxMSComm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.btnClear)
        Me.Panel1.Controls.Add(Me.btnRcv)
        Me.Panel1.Controls.Add(Me.btnSend)
        Me.Panel1.Controls.Add(Me.LVQueue)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(512, 721)
        Me.Panel1.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(192, 280)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "Clear"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "File Queue"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(280, 280)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "Clear All"
        '
        'btnRcv
        '
        Me.btnRcv.Location = New System.Drawing.Point(104, 280)
        Me.btnRcv.Name = "btnRcv"
        Me.btnRcv.Size = New System.Drawing.Size(75, 23)
        Me.btnRcv.TabIndex = 4
        Me.btnRcv.Text = "Receive"
        Me.btnRcv.Visible = False
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(16, 280)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "Send"
        '
        'LVQueue
        '
        Me.LVQueue.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColQueNo, Me.ColFName, Me.ColStatus})
        Me.LVQueue.FullRowSelect = True
        Me.LVQueue.GridLines = True
        Me.LVQueue.HideSelection = False
        Me.LVQueue.Location = New System.Drawing.Point(8, 24)
        Me.LVQueue.MultiSelect = False
        Me.LVQueue.Name = "LVQueue"
        Me.LVQueue.Size = New System.Drawing.Size(480, 240)
        Me.LVQueue.TabIndex = 2
        Me.LVQueue.UseCompatibleStateImageBehavior = False
        Me.LVQueue.View = System.Windows.Forms.View.Details
        '
        'ColQueNo
        '
        Me.ColQueNo.Text = "Queue #"
        '
        'ColFName
        '
        Me.ColFName.Text = "File Name"
        Me.ColFName.Width = 329
        '
        'ColStatus
        '
        Me.ColStatus.Text = "Status"
        Me.ColStatus.Width = 77
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.lblPreview)
        Me.Panel2.Controls.Add(Me.lstPreview)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 333)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(508, 384)
        Me.Panel2.TabIndex = 0
        '
        'lblPreview
        '
        Me.lblPreview.AutoSize = True
        Me.lblPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.Location = New System.Drawing.Point(8, 8)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(113, 13)
        Me.lblPreview.TabIndex = 1
        Me.lblPreview.Text = "No File Selected..."
        '
        'lstPreview
        '
        Me.lstPreview.HorizontalScrollbar = True
        Me.lstPreview.Location = New System.Drawing.Point(8, 32)
        Me.lstPreview.Name = "lstPreview"
        Me.lstPreview.Size = New System.Drawing.Size(480, 316)
        Me.lstPreview.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(512, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 721)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.AxMSComm1)
        Me.Panel3.Controls.Add(Me.lblCOMErrors)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.lblSendQNo)
        Me.Panel3.Controls.Add(Me.lblCOMFile)
        Me.Panel3.Controls.Add(Me.btnCancelXfer)
        Me.Panel3.Controls.Add(Me.lstXferData)
        Me.Panel3.Controls.Add(Me.lblComStatus)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(515, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(501, 721)
        Me.Panel3.TabIndex = 2
        '
        'AxMSComm1
        '
        Me.AxMSComm1.Enabled = True
        Me.AxMSComm1.Location = New System.Drawing.Point(303, 280)
        Me.AxMSComm1.Name = "AxMSComm1"
        Me.AxMSComm1.OcxState = CType(resources.GetObject("AxMSComm1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSComm1.Size = New System.Drawing.Size(38, 38)
        Me.AxMSComm1.TabIndex = 17
        '
        'lblCOMErrors
        '
        Me.lblCOMErrors.Location = New System.Drawing.Point(144, 24)
        Me.lblCOMErrors.Name = "lblCOMErrors"
        Me.lblCOMErrors.Size = New System.Drawing.Size(216, 16)
        Me.lblCOMErrors.TabIndex = 16
        Me.lblCOMErrors.Text = "None"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Communication Errors:"
        '
        'lblSendQNo
        '
        Me.lblSendQNo.Location = New System.Drawing.Point(8, 280)
        Me.lblSendQNo.Name = "lblSendQNo"
        Me.lblSendQNo.Size = New System.Drawing.Size(72, 16)
        Me.lblSendQNo.TabIndex = 14
        Me.lblSendQNo.Text = "lblSendQNo"
        Me.lblSendQNo.Visible = False
        '
        'lblCOMFile
        '
        Me.lblCOMFile.AutoSize = True
        Me.lblCOMFile.Location = New System.Drawing.Point(204, 5)
        Me.lblCOMFile.Name = "lblCOMFile"
        Me.lblCOMFile.Size = New System.Drawing.Size(57, 13)
        Me.lblCOMFile.TabIndex = 13
        Me.lblCOMFile.Text = "lblCOMFile"
        Me.lblCOMFile.Visible = False
        '
        'btnCancelXfer
        '
        Me.btnCancelXfer.Location = New System.Drawing.Point(208, 280)
        Me.btnCancelXfer.Name = "btnCancelXfer"
        Me.btnCancelXfer.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelXfer.TabIndex = 10
        Me.btnCancelXfer.Text = "Cancel"
        Me.btnCancelXfer.Visible = False
        '
        'lstXferData
        '
        Me.lstXferData.HorizontalScrollbar = True
        Me.lstXferData.Location = New System.Drawing.Point(8, 48)
        Me.lstXferData.Name = "lstXferData"
        Me.lstXferData.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstXferData.Size = New System.Drawing.Size(480, 199)
        Me.lstXferData.TabIndex = 9
        Me.lstXferData.Visible = False
        '
        'lblComStatus
        '
        Me.lblComStatus.AutoSize = True
        Me.lblComStatus.Location = New System.Drawing.Point(144, 5)
        Me.lblComStatus.Name = "lblComStatus"
        Me.lblComStatus.Size = New System.Drawing.Size(24, 13)
        Me.lblComStatus.TabIndex = 8
        Me.lblComStatus.Text = "Idle"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Communication Status:"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.btnFListRefresh)
        Me.Panel4.Controls.Add(Me.btnEdit)
        Me.Panel4.Controls.Add(Me.btnQue)
        Me.Panel4.Controls.Add(Me.txtPattern)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.LVFile)
        Me.Panel4.Controls.Add(Me.lblPath)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 333)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(497, 384)
        Me.Panel4.TabIndex = 0
        '
        'btnFListRefresh
        '
        Me.btnFListRefresh.Location = New System.Drawing.Point(184, 24)
        Me.btnFListRefresh.Name = "btnFListRefresh"
        Me.btnFListRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnFListRefresh.TabIndex = 7
        Me.btnFListRefresh.Text = "Search"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(264, 352)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnEdit.TabIndex = 6
        Me.btnEdit.Text = "Editor"
        '
        'btnQue
        '
        Me.btnQue.Location = New System.Drawing.Point(48, 352)
        Me.btnQue.Name = "btnQue"
        Me.btnQue.Size = New System.Drawing.Size(75, 23)
        Me.btnQue.TabIndex = 5
        Me.btnQue.Text = "Queue"
        '
        'txtPattern
        '
        Me.txtPattern.Location = New System.Drawing.Point(72, 24)
        Me.txtPattern.MaxLength = 20
        Me.txtPattern.Name = "txtPattern"
        Me.txtPattern.Size = New System.Drawing.Size(100, 20)
        Me.txtPattern.TabIndex = 4
        Me.txtPattern.WordWrap = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "File Pattern:"
        '
        'LVFile
        '
        Me.LVFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColFNFame, Me.ColModified, Me.ColSize})
        Me.LVFile.FullRowSelect = True
        Me.LVFile.HideSelection = False
        Me.LVFile.Location = New System.Drawing.Point(8, 48)
        Me.LVFile.MultiSelect = False
        Me.LVFile.Name = "LVFile"
        Me.LVFile.Size = New System.Drawing.Size(470, 296)
        Me.LVFile.TabIndex = 2
        Me.LVFile.UseCompatibleStateImageBehavior = False
        Me.LVFile.View = System.Windows.Forms.View.Details
        '
        'ColFNFame
        '
        Me.ColFNFame.Text = "Name"
        Me.ColFNFame.Width = 190
        '
        'ColModified
        '
        Me.ColModified.Text = "Modified"
        Me.ColModified.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColModified.Width = 161
        '
        'ColSize
        '
        Me.ColSize.Text = "Size"
        Me.ColSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColSize.Width = 103
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(72, 8)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(43, 13)
        Me.lblPath.TabIndex = 0
        Me.lblPath.Text = "C:\Tmp"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "NC Path:"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Select File Path"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.File, Me.mnSettings, Me.MenuItem3, Me.Help})
        '
        'File
        '
        Me.File.Index = 0
        Me.File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLicense, Me.MenuItem1})
        Me.File.Text = "System"
        '
        'mnuLicense
        '
        Me.mnuLicense.Index = 0
        Me.mnuLicense.Text = "License Activation"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "Exit"
        '
        'mnSettings
        '
        Me.mnSettings.Index = 1
        Me.mnSettings.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnSettings.ShowShortcut = False
        Me.mnSettings.Text = "Settings"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4})
        Me.MenuItem3.Text = "Window"
        '
        'MenuItem4
        '
        Me.MenuItem4.DefaultItem = True
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.MenuItem4.Text = "ReSize"
        '
        'Help
        '
        Me.Help.Index = 3
        Me.Help.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem2})
        Me.Help.Text = "Help"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 0
        Me.MenuItem5.Text = "Help"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "About"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.CheckFileExists = False
        Me.OpenFileDialog1.Filter = "All files (*.*)|*.*"
        Me.OpenFileDialog1.RestoreDirectory = True
        Me.OpenFileDialog1.Title = "Receive File Name"
        '
        'tmrRcvFile
        '
        Me.tmrRcvFile.Interval = 1000
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1016, 721)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Main"
        Me.Text = "CNC DNC System"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.AxMSComm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents mnuLicense As System.Windows.Forms.MenuItem
    Friend WithEvents AxMSComm1 As AxMSCommLib.AxMSComm
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPattern As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColFNFame As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVFile As System.Windows.Forms.ListView
    Friend WithEvents LVQueue As System.Windows.Forms.ListView
    Friend WithEvents ColQueNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColFName As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents lstPreview As System.Windows.Forms.ListBox
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents File As System.Windows.Forms.MenuItem
    Friend WithEvents Help As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnRcv As System.Windows.Forms.Button
    Friend WithEvents btnQue As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents lstXferData As System.Windows.Forms.ListBox
    Friend WithEvents btnCancelXfer As System.Windows.Forms.Button
    Friend WithEvents lblComStatus As System.Windows.Forms.Label
    Friend WithEvents mnSettings As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblCOMFile As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents btnFListRefresh As System.Windows.Forms.Button
    Friend WithEvents tmrRcvFile As System.Windows.Forms.Timer
    Friend WithEvents lblSendQNo As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCOMErrors As System.Windows.Forms.Label
    Friend WithEvents tmrEOBDelay As System.Windows.Forms.Timer
End Class
