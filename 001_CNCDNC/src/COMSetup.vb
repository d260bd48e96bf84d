Imports System.Xml
Public Class COMSetup
    Inherits System.Windows.Forms.Form

    Const HS_KANDT As Integer = 3 'K&T defined Handshaking Mode.  PRogress updates come in 4 character blocks.  See gKTProtocol in Data.vb

    Private Sub COMSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Baud() As Integer = {300, 600, 1200, 2400, 4800, 9600, 14400, 19200, 28800, 38400, 57600, 115200, 230400}
        Dim Parity() As String = {"Even", "Odd", "None"}
        Dim [Stop]() As Single = {1, 1.5, 2}
        Dim DataBit() As Integer = {4, 5, 6, 7, 8}
        Dim Handshaking() As String = {"None", "Xon/Xoff", "RTS/CTS", "K&T Protocol"}
        Dim i As Integer
        Dim Ports() As String
        'Set Combo Lists

        Ports = IO.Ports.SerialPort.GetPortNames
        If Ports.Length = 0 Then
            MessageBox.Show("No Serial Ports Found on this PC!" & vbCr & _
            "This application requires a Serial Port to communicate with a CNC Control.", "No COM Port Found", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
        Else
            For i = 0 To Ports.Length - 1
                ' Strips the "COM" prefix, e.g. "COM3" becomes "3", so gCOMPort holds only the
                ' number and FindStringExact below matches it.
                cbPort.Items.Add(Ports(i).Substring(3))
            Next
        End If
        ' A stored port that is not present gives -1, which leaves no port selected.
        cbPort.SelectedIndex = cbPort.FindStringExact(gCOMPort)

        'Populate Baud List
        For i = 0 To Baud.Length - 1
            cbBaud.Items.Add(Baud(i))
        Next
        ' A stored rate that is not in the list gives -1 and leaves nothing selected. The same
        ' applies to stop and data bits below.
        cbBaud.SelectedIndex = cbBaud.Items.IndexOf(gCOMBaud)
        'Populate Parity List
        For i = 0 To Parity.Length - 1
            cbParity.Items.Add(Parity(i))
            ' Parity is matched on its first letter only, because the save stores just that
            ' letter, e.g. "E" for Even. gCOMParity must hold at least one character.
            If Parity(i).Substring(0, 1) = gCOMParity.Substring(0, 1) Then
                cbParity.SelectedIndex = i
            End If
        Next
        'Populate Stop Bit List
        For i = 0 To [Stop].Length - 1
            cbStop.Items.Add([Stop](i))
        Next
        cbStop.SelectedIndex = cbStop.Items.IndexOf(gCOMStop)
        'Populate Data Bits List
        For i = 0 To DataBit.Length - 1
            cbData.Items.Add(DataBit(i))
        Next
        cbData.SelectedIndex = cbData.Items.IndexOf(gCOMData)
        'Populate Handshaking List
        For i = 0 To Handshaking.Length - 1
            cbHandshake.Items.Add(Handshaking(i))
        Next
        ' With K&T on, the stored handshaking value is 1, so index HS_KANDT has to be forced here.
        ' Otherwise the index is the stored code, so the list order must stay None=0, Xon/Xoff=1,
        ' RTS/CTS=2.
        If gKTProtocol Then
            cbHandshake.SelectedIndex = HS_KANDT 'Handshaking Settting really N/A
        Else
            cbHandshake.SelectedIndex = gCOMHandshaking
        End If
        ' NumericUpDown.Value throws if a stored value is outside the control's range: EOB, Xon,
        ' Xoff and remote input 1-128, EOB delay 0-5000, timeout 1-60.
        nudEOB.Value = gCOMEOB 'Set End Of Block Character.  Usualy Carriage Return.
        nudEOBDelay.Value = gCOMEobDelay 'Set Length in msec we need to delay at EOB
        nudXon.Value = gXonChar 'Set XON Char.
        nudXoff.Value = gXoffChar 'Set Xoff Char.
        nudRemoteInput.Value = gRemoteInputChar 'Set Request Send Program Char
        nudTimeout.Value = gRcvFileTimeout 'Set a reciever file timeout in seconds.
        cbDirectIn.Checked = gDirectIn
        txtPath.Text = gFilePath  'NC File Folder Path.
        txtRcvFilePath.Text = gRcvFilePath 'Recieve NC Folder Path.
        txtPDFPath.Text = gPDFFilePath
        txtFileEditor.Text = gNCEditor
        ' When remote request is off, both program boxes stay empty and read-only.
        If gRemoteRequest Then 'Remote Request File ON.
            cbRemoteReq.Checked = True
            txtRRProgram.ReadOnly = False
            txtRRProgram.Text = gRemoteReqProgram 'Set Remote Request File Program Number to Send.
            txtRRErrProg.ReadOnly = False
            txtRRErrProg.Text = gRRErrorProgram 'Set Remote Request Error Program.
        Else
            cbRemoteReq.Checked = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim xdoc As XmlDocument
        Dim xnode As XmlNode
        ' Only No aborts. Yes falls through to the validation checks.
        If MsgBox("Saving these Settings will effect your Communications Configuration!  Press Yes to Save?", MsgBoxStyle.Question Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' The production and receive folders are required and must exist. The PDF folder may be
        ' left empty.
        If txtPath.Text.Length = 0 Then
            MsgBox("Production NC File Path is required!", MsgBoxStyle.Information)
            txtPath.Focus()
            Exit Sub
        End If
        If Not IO.Directory.Exists(txtPath.Text) Then
            MsgBox("Production NC File Path does Not Exist!", MsgBoxStyle.Information)
            txtPath.Focus()
            Exit Sub
        End If
        If txtRcvFilePath.Text.Length = 0 Then
            MsgBox("Recieve NC File Path is required!", MsgBoxStyle.Information)
            txtRcvFilePath.Focus()
            Exit Sub
        End If
        If Not IO.Directory.Exists(txtRcvFilePath.Text) Then
            MsgBox("Recieve NC File Path does Not Exist!", MsgBoxStyle.Information)
            txtRcvFilePath.Focus()
            Exit Sub
        End If
        If txtPDFPath.Text.Length > 0 Then
            If Not IO.Directory.Exists(txtPDFPath.Text) Then
                MsgBox("PDF File Path does Not Exist!", MsgBoxStyle.Information)
                txtPDFPath.Focus()
                Exit Sub
            End If
        End If
        ' The globals are updated as each node is written, so an exception partway leaves some
        ' globals changed while the file on disk keeps its old values.
        xdoc = New XmlDocument
        xdoc.Load(AppDataPath & CfgFName)
        ' An empty selection (a stored value not in its list) keeps the stored value.
        If cbPort.SelectedIndex >= 0 Then gCOMPort = cbPort.SelectedItem
        ' Every config/... node must already exist in the file, because SelectSingleNode returns
        ' Nothing for a missing node and setting InnerText on it then throws.
        xnode = xdoc.SelectSingleNode("config/COMPort")
        xnode.InnerText = gCOMPort
        If cbBaud.SelectedIndex >= 0 Then gCOMBaud = cbBaud.SelectedItem
        If cbParity.SelectedIndex >= 0 Then gCOMParity = Mid(cbParity.SelectedItem, 1, 1)
        If cbData.SelectedIndex >= 0 Then gCOMData = cbData.SelectedItem
        If cbStop.SelectedIndex >= 0 Then gCOMStop = cbStop.SelectedItem
        ' Produces e.g. "9600,E,8,1".
        gCOMSettings = gCOMBaud.ToString & "," & gCOMParity & "," & gCOMData.ToString & "," & gCOMStop.ToString
        xnode = xdoc.SelectSingleNode("config/COMSettings")
        xnode.InnerText = gCOMSettings
        ' K&T is stored as handshaking 1 (Xon/Xoff) with KTProtocol True. Load maps that pair back
        ' to list index 3.
        If (cbHandshake.SelectedIndex = HS_KANDT) Then
            gCOMHandshaking = HS_XONXOFF 'Set Handshaking to Xon/Xoff
            gKTProtocol = True 'and APPLY K&T Protocol
        Else
            gCOMHandshaking = cbHandshake.SelectedIndex
            gKTProtocol = False
        End If
        xnode = xdoc.SelectSingleNode("config/COMHandshaking")
        xnode.InnerText = gCOMHandshaking
        xnode = xdoc.SelectSingleNode("config/KTProtocol")
        ' The Boolean is written as "True" or "False".
        xnode.InnerText = gKTProtocol
        gFilePath = txtPath.Text
        xnode = xdoc.SelectSingleNode("config/FileListPath")
        xnode.InnerText = gFilePath
        gRcvFilePath = txtRcvFilePath.Text
        xnode = xdoc.SelectSingleNode("config/RcvFilePath")
        xnode.InnerText = gRcvFilePath
        gPDFFilePath = txtPDFPath.Text
        xnode = xdoc.SelectSingleNode("config/PDFFilePath")
        xnode.InnerText = gPDFFilePath
        gCOMEOB = Convert.ToInt32(nudEOB.Value)
        xnode = xdoc.SelectSingleNode("config/COMEOB")
        xnode.InnerText = gCOMEOB
        gCOMEobDelay = Convert.ToInt32(nudEOBDelay.Value)
        xnode = xdoc.SelectSingleNode("config/COMEOBDelay")
        xnode.InnerText = gCOMEobDelay
        ' The byte conversion cannot overflow, because these controls allow at most 128.
        gXonChar = Convert.ToByte(nudXon.Value)
        xnode = xdoc.SelectSingleNode("config/COMXonChar")
        xnode.InnerText = gXonChar
        gXoffChar = Convert.ToByte(nudXoff.Value)
        xnode = xdoc.SelectSingleNode("config/COMXoffChar")
        xnode.InnerText = gXoffChar
        gRemoteInputChar = Convert.ToByte(nudRemoteInput.Value)
        xnode = xdoc.SelectSingleNode("config/COMRemoteInputChar")
        xnode.InnerText = gRemoteInputChar
        gRcvFileTimeout = Convert.ToInt32(nudTimeout.Value)
        xnode = xdoc.SelectSingleNode("config/RcvFileTimeout")
        xnode.InnerText = gRcvFileTimeout
        gDirectIn = cbDirectIn.Checked
        xnode = xdoc.SelectSingleNode("config/DirectIn")
        xnode.InnerText = gDirectIn
        gRemoteRequest = cbRemoteReq.Checked
        xnode = xdoc.SelectSingleNode("config/RemoteRequest")
        xnode.InnerText = gRemoteRequest
        ' When the option is unchecked, the stored program numbers are left unchanged in both the
        ' globals and the file.
        If cbRemoteReq.Checked Then 'Remote Request File ON. 
            gRemoteReqProgram = txtRRProgram.Text
            xnode = xdoc.SelectSingleNode("config/RemoteReqProgram")
            xnode.InnerText = gRemoteReqProgram
            gRRErrorProgram = txtRRErrProg.Text  'Set Remote Request Error Program. 
            xnode = xdoc.SelectSingleNode("config/RRErrorProgram")
            xnode.InnerText = gRRErrorProgram
        End If
        gNCEditor = txtFileEditor.Text
        xnode = xdoc.SelectSingleNode("config/NCEditor")
        xnode.InnerText = gNCEditor
        xdoc.Save(AppDataPath & CfgFName) 'Save to Configuration File.
        ' The caller sees OK only after a successful save. The Cancel button returns Cancel.
        Me.DialogResult = DialogResult.OK 'Get Back to Main Form.
        Me.Close()
    End Sub

    Private Sub btnSrcPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSrcPath.Click
        FolderBrowserDialog1.Description = "Select NC File Folder" 'Change Dialog Title.
        FolderBrowserDialog1.SelectedPath = txtPath.Text 'Set to current Folder
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then 'Get New Path.
            txtPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The program number boxes are editable only while remote request is checked.
    ''' </summary>
    Private Sub cbRemoteReq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRemoteReq.CheckedChanged
        If cbRemoteReq.Checked = True Then
            txtRRProgram.ReadOnly = False
            txtRRErrProg.ReadOnly = False
        Else
            txtRRProgram.ReadOnly = True
            txtRRErrProg.ReadOnly = True
        End If
    End Sub

    Private Sub btnRcvPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRcvPath.Click
        FolderBrowserDialog1.Description = "Select Recieve NC File Folder" 'Change Dialog Title.
        FolderBrowserDialog1.SelectedPath = txtRcvFilePath.Text   'Set to current Folder
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then 'Get New Path.
            txtRcvFilePath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnPDFPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPDFPath.Click
        FolderBrowserDialog1.Description = "Select PDF File Folder" 'Change Dialog Title.
        FolderBrowserDialog1.SelectedPath = txtPDFPath.Text   'Set to current Folder
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then 'Get New Path.
            txtPDFPath.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    Private Sub btnFindEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindEditor.Click
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.DefaultExt = ".exe"
        ' Starts the dialog on the currently chosen editor. CheckFileExists rejects names that do
        ' not exist.
        OpenFileDialog1.FileName = txtFileEditor.Text
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFileEditor.Text = OpenFileDialog1.FileName
        End If
    End Sub

End Class
