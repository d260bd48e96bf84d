' Runs a serial link to a machine control from a Windows form. It keeps a queue of program files
' in an XML file, sends a queued file one character at a time through the MSComm control, captures
' incoming blocks into a file, and can then read that file for a program request or a program
' name. The text of lblComStatus acts as the transfer state (Idle, Sending, Receiving), and every
' handler checks it before acting. A send starts in BeginFileXmit, and each comEvSend, XON, CTS
' rise or EOB-delay tick then calls XmitFile to send the next character. A receive fills mRcvBuf
' in AxMSComm1_OnComm, ExtractProgramBlock writes its complete lines, and tmrRcvFile ends the
' receive through EndFileXfer, which may call DecodeRcvFile.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.IO
Public Class Main

    ''' <summary>
    ''' Column indexes into the LVQueue sub-items: 0 is the queue number, 1 the full file path, 2
    ''' the status text.
    ''' </summary>
    Const QUECOL_QUENO As Short = 0
    Const QUECOL_FNAME As Short = 1
    Const QUECOL_STATUS As Short = 2
    ''' <summary>
    ''' These status strings are shown in lblComStatus and also written into the Status element of
    ''' queue entries, so the comparisons against them throughout the form must use the same text.
    ''' </summary>
    Const COM_IDLE As String = "Idle"
    Const COM_SEND As String = "Sending"
    Const COM_RCV As String = "Receiving"
    Const COM_ABORT As String = "Aborted"

    ''' <summary>
    ''' mRcvBuf holds received characters that no EOB has ended yet. mRcvLine holds the last
    ''' complete line cut from it.
    ''' </summary>
    Dim mRcvBuf As String
    Dim mRcvLine As String
    Dim mThread As System.Threading.Thread
    ''' <summary>
    ''' msw writes the file being received. btnRcv_Click or tmrRcvFile_Tick opens it, and
    ''' EndFileXfer closes it.
    ''' </summary>
    Dim msw As System.IO.StreamWriter
    ''' <summary>
    ''' msr reads the file being sent. BeginFileXmit opens it; XmitFile closes it at end of file, or
    ''' EndFileXfer closes it on cancel or timeout.
    ''' </summary>
    Dim msr As System.IO.StreamReader
    ''' <summary>
    ''' mSendLine shrinks by one character on each XmitFile call. mSentLine keeps the whole line so
    ''' it can be logged once its EOB has gone out.
    ''' </summary>
    Dim mSendLine As String
    Dim mSentLine As String
    ''' <summary>
    ''' Stays True until Main_Load has opened the port, so closing the form before then asks no
    ''' confirmation.
    ''' </summary>
    Dim bOk2Close As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Private Functions "
    ''' <summary>
    ''' Copies the default settings file from the startup folder into AppDataPath only when no copy
    ''' exists there, so user changes survive. The document is loaded and then discarded: a file
    ''' that fails to parse throws here, and Main_Load reports the error and ends the program.
    ''' </summary>
    Private Sub UpgradeSettingsXML()
        Dim xdoc As XmlDocument

        xdoc = New XmlDocument
        If (Not System.IO.File.Exists(AppDataPath & CfgFName)) Then
            'Copy the default file to ALL USERS Folder
            System.IO.File.Copy(Application.StartupPath & "\" & CfgFName, AppDataPath & CfgFName)
        End If

        'Open the Settings.XML file for Read/Write
        xdoc.Load(AppDataPath & CfgFName)
    End Sub

    ''' <summary>
    ''' Handles every EOB that mRcvBuf holds, not just the first. For each one, the text before it
    ''' is decoded, written as one line to msw and shown in lstXferData. The text after the last EOB
    ''' stays buffered for the next call. Example: with the buffer "G01X1" &amp; EOB &amp; "G0", the
    ''' method writes "G01X1" and leaves "G0". msw must already be open.
    ''' </summary>
    Private Sub ExtractProgramBlock()
        Dim iPos As Integer
        Dim szLine As String

        iPos = mRcvBuf.IndexOf(Chr(gCOMEOB))
        While (iPos >= 0)
            mRcvLine = mRcvBuf.Substring(0, iPos)
            If (mRcvLine.Length > 0) Then
                szLine = DecodeLine(mRcvLine)
            Else
                szLine = ""
            End If

            msw.WriteLine(szLine)
            ' Works out how many rows fit in the list. Once the list holds that many, the oldest
            ' row is removed before the new one is added, so the list scrolls like a log.
            COMBOX_LINES = lstXferData.ClientSize.Height / lstXferData.ItemHeight
            If (lstXferData.Items.Count = COMBOX_LINES) Then
                lstXferData.Items.RemoveAt(0)
            End If
            lstXferData.Items.Add(szLine)
            lstXferData.Refresh()

            ' Drops the line and its EOB. When the EOB was the last character, the buffer becomes
            ' empty and the loop ends.
            mRcvBuf = mRcvBuf.Substring(iPos + 1)
            iPos = mRcvBuf.IndexOf(Chr(gCOMEOB))
        End While
    End Sub

    ''' <summary>
    ''' Drops the line-end character that is not the EOB (CR when EOB is 10, LF when EOB is 13), and
    ''' also the tape start and end characters (18 and 20). With any other EOB value, every
    ''' character is dropped and the result is empty.
    ''' </summary>
    Private Function DecodeLine(ByVal LineIn As String) As String
        Dim i As Integer
        Dim ch As String
        Dim szRet As String

        szRet = ""
        ' Example with EOB 10: the input "N10G0" & Chr(13) comes out as "N10G0".
        For i = 0 To LineIn.Length - 1
            ch = LineIn.Substring(i, 1)
            If ((gCOMEOB = 10 And ch <> Chr(13)) Or (gCOMEOB = 13 And ch <> Chr(10))) Then
                If ((ch <> DNC_TAPESTRT) And (ch <> DNC_TAPEEND)) Then
                    szRet = szRet & ch
                End If
            End If
        Next
        If (szRet Is Nothing) Then szRet = ""
        Return szRet
    End Function

    ''' <summary>
    ''' Expects a selected queue entry. It marks the entry Sending in the label, in the queue XML
    ''' and in the list, opens the file named in the entry, and sends the first character. Setting
    ''' gXonReceived to True first means an XOFF left over from an earlier transfer does not hold
    ''' back this one.
    ''' </summary>
    Private Sub BeginFileXmit()
        Dim xdoc As XmlDocument
        Dim xnode As XmlNode

        gXonReceived = True
        lblComStatus.Text = COM_SEND
        lblCOMFile.Text = LVQueue.SelectedItems(0).SubItems(QUECOL_FNAME).Text
        lblSendQNo.Text = LVQueue.SelectedItems(0).Text
        lstXferData.Items.Clear()
        lstXferData.Visible = True
        btnCancelXfer.Visible = True
        lblCOMFile.Visible = True
        UpdateCOMButtons()

        xdoc = New XmlDocument
        xdoc.Load(AppDataPath & QFName)
        ' Finds the queue element whose QueueNo child equals the selected number. This relies on
        ' that number being present in the file, which UpdateQueList guarantees because it fills
        ' the list from the same file.
        xnode = xdoc.SelectSingleNode("//Queues/queue[QueueNo=" & Val(LVQueue.SelectedItems(0).Text) & "]")
        xnode.Item("Status").InnerText = COM_SEND
        xdoc.Save(AppDataPath & QFName)
        UpdateQueList()

        Dim fi As New IO.FileInfo(lblCOMFile.Text)
        msr = fi.OpenText
        ' An empty file gives one empty line.
        mSendLine = msr.ReadLine & ""
        ' Keeps the full first line for the log, because XmitFile consumes mSendLine one character
        ' at a time.
        mSentLine = mSendLine
        ' With hardware handshaking and CTS low, nothing is sent here; the CTS-raised
        ' event starts it. Otherwise the first character written here is what makes the control
        ' raise comEvSend.
        If (gCOMHandshaking <> HS_RTSCTS Or (gCOMHandshaking = HS_RTSCTS And AxMSComm1.CTSHolding)) Then
            XmitFile()
        End If
    End Sub

    ''' <summary>
    ''' Each call sends one unit. That is either the next character of the current line, or, once
    ''' the line is used up, the EOB, after which the line is logged and the next line is read. At
    ''' end of file it sends the KT end sequence if that option is on, closes the reader, opens the
    ''' matching PDF, returns to Idle and deletes the queue entry.
    ''' </summary>
    Private Sub XmitFile()
        ' While the EOB delay timer runs, every caller is ignored. tmrEOBDelay_Tick turns the
        ' timer off and calls back in to resume.
        If (tmrEOBDelay.Enabled = True) Then
            Exit Sub
        End If
        Dim fi As IO.FileInfo
        ' Writes a single character and returns. With SThreshold set to 1, the control raises
        ' comEvSend again as its transmit buffer empties, and that event calls back here, which
        ' chains the characters one by one.
        If (mSendLine.Length > 0) Then
            AxMSComm1.Output = mSendLine.Substring(0, 1)
            mSendLine = mSendLine.Substring(1)
            Exit Sub
        End If

        ' Reached only when the line is empty. Example: "G01X1" takes five calls for its
        ' characters, and the sixth call sends the EOB.
        AxMSComm1.Output = Chr(gCOMEOB) & ""
        COMBOX_LINES = lstXferData.ClientSize.Height / lstXferData.ItemHeight
        If (lstXferData.Items.Count = COMBOX_LINES) Then
            lstXferData.Items.RemoveAt(0)
        End If
        lstXferData.Items.Add(mSentLine)
        lstXferData.Refresh()

        ' Peek returns -1 once the file is exhausted, which leads to the end-of-transfer branch.
        If (msr.Peek() > 0) Then
            mSendLine = msr.ReadLine
            mSentLine = mSendLine
            ' After an EOB, the next line waits gCOMEobDelay milliseconds. Send events that arrive
            ' in the meantime are dropped at the check at the top, and the timer tick starts the
            ' chain again.
            If (gCOMEobDelay > 0) Then
                tmrEOBDelay.Interval = gCOMEobDelay
                tmrEOBDelay.Enabled = True
            End If
        Else
            ' With the KT protocol option on, Chr(4) and the tape end character follow the final
            ' EOB.
            If (gKTProtocol = True) Then
                AxMSComm1.Output = Chr(4) & DNC_TAPEEND
            End If
            msr.Close()

            ' Builds the PDF name from the sent file's name minus its extension. Example:
            ' "C:\NC\PART1.NC" gives gPDFFilePath & "\PART1.pdf", and a file with no extension,
            ' "PART1", gives the same result.
            Dim szFiletoMove As String
            fi = New IO.FileInfo(lblCOMFile.Text)
            If (fi.Extension = "") Then
                szFiletoMove = gPDFFilePath & "\" & fi.Name & ".pdf"
            Else
                szFiletoMove = gPDFFilePath & "\" & fi.Name.Substring(0, fi.Name.IndexOf(fi.Extension)) & ".pdf"
            End If
            fi = Nothing
            fi = New IO.FileInfo(szFiletoMove)

            ' Opens the PDF with its Open verb. If that PDF is absent, Default.pdf from the same
            ' folder is tried, and if neither exists nothing opens. A failure to start is shown,
            ' and the transfer still finishes below.
            Dim myProcess As System.Diagnostics.Process = New System.Diagnostics.Process()
            myProcess.StartInfo.Verb = "Open"
            myProcess.StartInfo.FileName = szFiletoMove
            Try
                If fi.Exists = True Then
                    myProcess.Start()
                Else
                    fi = Nothing
                    fi = New IO.FileInfo(gPDFFilePath & "\" & "Default.pdf")
                    If fi.Exists = True Then
                        myProcess.StartInfo.FileName = gPDFFilePath & "\" & "Default.pdf"
                        myProcess.Start()
                    End If

                End If

            Catch ex As Exception
                MsgBox("Error Opening PDF file!  " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            End Try


            lblComStatus.Text = COM_IDLE
            lstXferData.Visible = False
            btnCancelXfer.Visible = False
            lblCOMFile.Visible = False
            UpdateCOMButtons()
            ' lblSendQNo holds the queue number captured in BeginFileXmit. Deleting the entry
            ' renumbers the entries after it.
            If (Val(lblSendQNo.Text) <> -1) Then
                DeleteQueEntry(Val(lblSendQNo.Text))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called from the Cancel button and from tmrRcvFile_Tick on timeouts. It stops both timers,
    ''' then branches on the current state: a send is aborted, and anything else is treated as the
    ''' end of a receive.
    ''' </summary>
    Private Sub EndFileXfer()
        Dim xdoc As XmlDocument
        Dim xnode As XmlNode

        tmrRcvFile.Enabled = False
        tmrEOBDelay.Enabled = False
        lstXferData.Visible = False
        btnCancelXfer.Visible = False
        lblCOMFile.Visible = False

        ' The entry is kept with the status Aborted rather than deleted, so it stays in the queue
        ' and can be sent again.
        If (lblComStatus.Text = COM_SEND) Then
            'User aborted the send, set Queue status to Aborted!
            msr.Close()
            xdoc = New XmlDocument
            xdoc.Load(AppDataPath & QFName)
            xnode = xdoc.SelectSingleNode("//Queues/queue[QueueNo=" & Val(lblSendQNo.Text) & "]")
            xnode.Item("Status").InnerText = COM_ABORT
            xdoc.Save(AppDataPath & QFName)
            UpdateQueList()
            lblComStatus.Text = COM_IDLE
            UpdateCOMButtons()
        Else
            ' Text after the last EOB is written as a final line as it arrived, without going
            ' through DecodeLine.
            If (mRcvBuf.Length > 0) Then
                msw.WriteLine(mRcvBuf)
            End If
            msw.Close()
            lblComStatus.Text = COM_IDLE
            UpdateCOMButtons()
            mRcvBuf = ""
            mRcvLine = ""
            ' lblCOMFile still names the file just received, and DecodeRcvFile reads that path.
            If (gRemoteRequest = True Or gDirectIn = True) Then
                DecodeRcvFile()
            End If
            UpdateFileList()
        End If

    End Sub

    ''' <summary>
    ''' Scans the received file for the first line that starts with "O" or ":" followed by a nonzero
    ''' number, then looks only at the line right after it. For the remote-request program number, a
    ''' line starting with "P" names a file in gFilePath, which is then queued for sending. For any
    ''' other number, a line starting with "(#P" names a file to save in gRcvFilePath. When no name
    ''' is found, the file is copied under a numbered name. The received file is deleted at the end.
    ''' </summary>
    Private Sub DecodeRcvFile()
        Dim fi As IO.FileInfo
        Dim sr As System.IO.StreamReader
        Dim szLine As String
        Dim iPos As Integer
        Dim iLineNo As Integer
        Dim iCmd As Integer
        Dim iCmdLine As Integer
        Dim szPrgFilename As String

        iLineNo = 0
        iCmdLine = 0
        iCmd = 0
        fi = New IO.FileInfo(lblCOMFile.Text)
        sr = fi.OpenText

        While sr.Peek >= 0
            szLine = sr.ReadLine
            iLineNo = iLineNo + 1
            ' Val reads the leading number after the first character, so "O1234 (PART)" gives
            ' 1234. A header whose number reads as 0 leaves iCmd at 0, and the search goes on.
            If (iCmd = 0 And szLine.Length > 0) Then

                    If (szLine.Substring(0, 1) = "O" Or szLine.Substring(0, 1) = ":") Then
                        iCmd = Val(szLine.Substring(1))
                        iCmdLine = iLineNo
                    End If

            Else
                If (iCmdLine > 0) Then
                    ' Only the line directly after the header counts. Any other line, or one
                    ' shorter than two characters, ends the scan without a name.
                    If ((iCmdLine + 1 <> iLineNo) Or (szLine.Length < 2)) Then
                        Exit While
                    Else
                        ' Example with remote-request number 9000: "O9000" followed by "P1234.NC"
                        ' names gFilePath & "\1234.NC".
                        If ((gRemoteRequest = True And iCmd = gRemoteReqProgram)) Then
                            iPos = szLine.IndexOf("P")
                        Else
                            iPos = szLine.IndexOf("(#P")
                        End If
                        If ((gRemoteRequest = True And iCmd = gRemoteReqProgram And iPos = 0) Or (iCmd <> gRemoteReqProgram And iPos = 0)) Then
                            szLine = szLine.TrimEnd()
                            If ((gRemoteRequest = True And iCmd = gRemoteReqProgram)) Then
                                szPrgFilename = gFilePath & "\" & szLine.Substring(iPos + 1)
                            Else
                                ' Example: "(#PPART.NC)" is 11 characters, so Substring(3, 7)
                                ' gives "PART.NC", dropping the closing character.
                                szPrgFilename = gRcvFilePath & "\" & szLine.Substring(iPos + 3, szLine.Length - 4)
                            End If
                            Exit While
                        End If
                    End If
                End If
            End If
        End While
        sr.Close()
        ' A named program must resolve inside gRcvFilePath. A name such as "..\X.NC" that points
        ' outside it is dropped, and the file then takes the numbered-copy path.
        If (szPrgFilename IsNot Nothing AndAlso Not (gRemoteRequest = True And iCmd = gRemoteReqProgram)) Then
            If (Not IsInsideFolder(gRcvFilePath, szPrgFilename)) Then
                szPrgFilename = Nothing
            End If
        End If
        If (szPrgFilename Is Nothing) Then
            'Not a Program Request, Copy it to the Receive File Folder as a numbered file
            Dim j As Integer

            ' Uses the first free name from MachineName.001 to MachineName.999. When all 999
            ' exist, no copy is made, yet the received file is still deleted further down.
            For j = 1 To 999
                Dim fi2 As System.IO.FileInfo = New FileInfo(gRcvFilePath & "\" & Environment.MachineName & "." & Format(j, "000"))
                If (fi2.Exists = False) Then
                    Try
                        fi.CopyTo(fi2.FullName, True)
                    Catch ex As Exception
                        MsgBox("Error Copying file to " & fi2.FullName, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                    End Try
                    Exit For
                Else
                    fi2 = Nothing
                End If
            Next j
        Else
            If (gRemoteRequest = True And iCmd = gRemoteReqProgram) Then
                'Program Request, Queue the requested program
                Dim fi2 As System.IO.FileInfo = New FileInfo(szPrgFilename)
                ' The requested program must lie inside gFilePath and must exist. Otherwise
                ' gRRErrorProgram from gFilePath is queued in its place.
                If (Not IsInsideFolder(gFilePath, szPrgFilename) OrElse fi2.Exists = False) Then
                    'No file found, queue the error program instead
                    szPrgFilename = gFilePath & "\" & gRRErrorProgram

                End If
                ' AddQueEntry also selects the new entry, which is the last one.
                AddQueEntry(szPrgFilename)
            Else
                'Named program, Copy to the Receive File Folder
                Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(gRcvFilePath)
                If (di.Exists = True) Then
                    ' Overwrites any existing file of that name. When the folder is missing, the
                    ' program is not saved and only lblCOMErrors reports it.
                    fi.CopyTo(szPrgFilename, True)
                Else
                    lblCOMErrors.Text = "Recieve File Folder does not exist!" & Chr(13) & Chr(10) & di.FullName
                End If
            End If
        End If

        ' Runs in every branch, so the temporary received file does not build up.
        fi.Delete()
    End Sub

    ''' <summary>
    ''' Both paths are made absolute, so ".." parts are resolved before comparing. A separator is
    ''' added to the base so that "C:\Rcv" does not match "C:\Rcv2\a.nc". The path must be longer
    ''' than the base, so the folder itself does not count, and the comparison ignores case. An
    ''' empty base becomes "\", the root of the current drive. Any exception, such as from invalid
    ''' path characters, gives False. Example: "C:\Rcv\..\Other\a.nc" resolves to "C:\Other\a.nc"
    ''' and fails for the base "C:\Rcv".
    ''' </summary>
    Private Function IsInsideFolder(ByVal szBase As String, ByVal szPath As String) As Boolean
        Try
            Dim szRoot As String = szBase
            If (szRoot Is Nothing OrElse szRoot.Length = 0) Then szRoot = "\"
            Dim szFullBase As String = Path.GetFullPath(szRoot).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim szFull As String = Path.GetFullPath(szPath)
            Return szFull.Length > szFullBase.Length AndAlso szFull.StartsWith(szFullBase, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Numbers the new entry as count + 1. That relies on ReorderQueNo keeping the numbers at 1..n
    ''' after each delete.
    ''' </summary>
    Private Sub AddQueEntry(ByVal szFname As String)
        Dim xdoc As XmlDocument
        Dim xroot As XmlNode
        Dim xnode As XmlNode

        xdoc = New XmlDocument
        xdoc.Load(AppDataPath & QFName)
        xroot = xdoc.SelectSingleNode("Queues")
        xnode = xdoc.CreateNode(XmlNodeType.Element, "queue", "")
        ' Escape replaces the XML special characters in the path, so the file name stays text
        ' inside InnerXml instead of being read as markup.
        xnode.InnerXml = "<QueueNo>" & xroot.ChildNodes.Count + 1 & "</QueueNo><FileName>" & System.Security.SecurityElement.Escape(szFname) & "</FileName><Status>Idle</Status>"
        xroot.AppendChild(xnode)
        xdoc.Save(AppDataPath & QFName)
        UpdateQueList()
        LVQueue.Items(LVQueue.Items.Count - 1).Selected = True
        LVQueue.SelectedItems(0).EnsureVisible()
    End Sub

    ''' <summary>
    ''' Removes the child at position QNo - 1, not the one whose QueueNo text matches, so queue
    ''' numbers must equal positions. ReorderQueNo restores that afterwards. The selected index is
    ''' read before the list is rebuilt, and then the same row, or the last row if that index is
    ''' gone, is selected again. A queue item must be selected when this runs.
    ''' </summary>
    Private Sub DeleteQueEntry(ByVal QNo As Integer)
        Dim xdoc As XmlDocument
        Dim xroot As XmlNode
        Dim iIndex As Integer

        SyncLock Me
            xdoc = New XmlDocument
            xdoc.Load(AppDataPath & QFName)
            xroot = xdoc.SelectSingleNode("//Queues")
            xroot.RemoveChild(xroot.ChildNodes(QNo - 1))
            xdoc.Save(AppDataPath & QFName)
            ReorderQueNo()
            iIndex = LVQueue.SelectedItems(0).Index
            UpdateQueList()
            If (LVQueue.Items.Count > 0) Then
                If (iIndex > LVQueue.Items.Count - 1) Then
                    LVQueue.Items(LVQueue.Items.Count - 1).Selected = True
                Else
                    LVQueue.Items(iIndex).Selected = True
                End If
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Lists files in lblPath.Text whose names start with the pattern text, because a "*" is added
    ''' after it. Adding rows with the sorter attached would sort after each one, so the sorter is
    ''' detached during the fill and the list is sorted once at the end. btnQue is enabled only when
    ''' files are listed. A missing folder leaves the old list in place.
    ''' </summary>
    Private Sub UpdateFileList()
        Dim itmv As System.Windows.Forms.ListViewItem
        Dim fileItem As System.IO.FileInfo
        Dim szPattern As String
        Dim collator As System.Collections.IComparer
        Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(lblPath.Text)

        'If the Directory does not exist, then let operator know and exit;
        If (di.Exists = False) Then
            MsgBox("NC File Path Does Not Exist!  Please Update Settings!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        LVFile.BeginUpdate()
        LVFile.Items.Clear()
        collator = LVFile.ListViewItemSorter
        LVFile.ListViewItemSorter = Nothing

        If (txtPattern.Text = "") Then
            szPattern = "*"
        Else
            szPattern = txtPattern.Text & "*"
        End If
        For Each fileItem In di.GetFiles(szPattern)
            itmv = New System.Windows.Forms.ListViewItem(fileItem.Name)
            LVFile.Items.Add(itmv)
            itmv.SubItems.Add(fileItem.LastWriteTime)
            ' Example: a size of 1234567 shows as "1,234,567", and 0 shows as "0".
            itmv.SubItems.Add(Format(fileItem.Length, "###,###,##0"))
        Next

        If (LVFile.Items.Count > 0) Then
            'Add to Queue Buttons Should Be Enabled
            btnQue.Enabled = True
            LVFile.Items(0).Selected = True
        Else
            'No Program or Folder Selected
            btnQue.Enabled = False
        End If
        LVFile.ListViewItemSorter = collator
        LVFile.Sort()
        If (LVFile.Items.Count > 0) Then
            LVFile.Items(0).Selected = True
        End If

        LVFile.EndUpdate()

    End Sub

    ''' <summary>
    ''' Rebuilds LVQueue from the queue file and keeps the selection by position. An empty list
    ''' beforehand selects the first row, and an index past the new end selects the last row.
    ''' Example: with row 4 of 5 selected, a delete leaves 4 rows, and row 3 is selected.
    ''' </summary>
    Private Sub UpdateQueList()
        Dim i, iSelectedIndex As Integer
        Dim xdoc As XmlDocument
        Dim root As XmlNode

        'Get Que Listview Elemnts and Add to Listview
        If (LVQueue.Items.Count > 0) Then
            If (LVQueue.SelectedItems.Count > 0) Then
                iSelectedIndex = LVQueue.SelectedItems(0).Index
            Else
                iSelectedIndex = 0
            End If
        Else
            iSelectedIndex = -1
        End If

        LVQueue.BeginUpdate()
        LVQueue.Items.Clear()

        xdoc = New XmlDocument
        xdoc.Load(AppDataPath & QFName)
        root = xdoc.SelectSingleNode("Queues")
        Dim Itm As System.Windows.Forms.ListViewItem

        For i = 0 To root.ChildNodes.Count - 1
            Itm = New System.Windows.Forms.ListViewItem(root.ChildNodes(i).Item("QueueNo").InnerText)
            LVQueue.Items.Add(Itm)
            Itm.SubItems.Add(root.ChildNodes(i).Item("FileName").InnerText)
            Itm.SubItems.Add(root.ChildNodes(i).Item("Status").InnerText)
        Next i

        LVQueue.EndUpdate()
        If (LVQueue.Items.Count > 0) Then
            If (iSelectedIndex > LVQueue.Items.Count - 1) Then
                LVQueue.Items(LVQueue.Items.Count - 1).Selected = True
            Else
                If (iSelectedIndex = -1) Then
                    LVQueue.Items(0).Selected = True
                Else
                    LVQueue.Items(iSelectedIndex).Selected = True
                End If
            End If
        End If
        UpdateCOMButtons()
    End Sub

    ''' <summary>
    ''' Sets the buttons from the state and from whether the queue has entries. With an empty queue,
    ''' Send, Delete and Clear are always off, and Receive and Settings are on only while Idle. A
    ''' status outside the three cases leaves the buttons as they are.
    ''' </summary>
    Private Sub UpdateCOMButtons()
        If (LVQueue.Items.Count > 0) Then
            Select Case (lblComStatus.Text)
                Case COM_IDLE
                    btnSend.Enabled = True
                    btnRcv.Enabled = True
                    btnDelete.Enabled = True
                    btnClear.Enabled = True
                    mnSettings.Enabled = True
                Case COM_SEND
                    btnSend.Enabled = False
                    btnRcv.Enabled = False
                    btnDelete.Enabled = False
                    btnClear.Enabled = False
                    mnSettings.Enabled = False
                Case COM_RCV
                    btnSend.Enabled = False
                    btnRcv.Enabled = False
                    btnDelete.Enabled = True
                    btnClear.Enabled = True
                    mnSettings.Enabled = False
            End Select

        Else
            btnSend.Enabled = False
            If (lblComStatus.Text = COM_IDLE) Then
                btnRcv.Enabled = True
                mnSettings.Enabled = True
            Else
                btnRcv.Enabled = False
                mnSettings.Enabled = False
            End If
            btnDelete.Enabled = False
            btnClear.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shows at most the first 200 lines of the selected file. When the file cannot be opened, for
    ''' example because another program holds it, the preview is cleared and the header says so.
    ''' </summary>
    Private Sub UpdatePreview()
        Dim fi As System.IO.FileInfo
        Dim sr As System.IO.StreamReader
        Dim iLineNo As Integer

        fi = New IO.FileInfo(lblPath.Text & "\" & LVFile.SelectedItems(0).Text)
        Try
            sr = fi.OpenText
        Catch
            lblPreview.Text = LVFile.SelectedItems(0).Text & " Share Violation!"
            lstPreview.Items.Clear()
            Exit Sub
        End Try

        lblPreview.Text = LVFile.SelectedItems(0).Text & " File Preview"
        lstPreview.Items.Clear()
        iLineNo = 0
        While (sr.Peek >= 0)
            lstPreview.Items.Add(sr.ReadLine())
            iLineNo = iLineNo + 1
            If (iLineNo >= 200) Then Exit While
        End While
        sr.Close()

    End Sub

    ''' <summary>
    ''' Rewrites QueueNo as 1..n in document order. Example: after entry 2 of 1, 2, 3 is removed,
    ''' the remaining 1 and 3 become 1 and 2.
    ''' </summary>
    Private Sub ReorderQueNo()
        Dim i As Integer
        Dim xdoc As XmlDocument
        Dim root As XmlNode

        xdoc = New XmlDocument
        xdoc.Load(AppDataPath & QFName)
        root = xdoc.SelectSingleNode("//Queues")
        For i = 0 To root.ChildNodes.Count - 1
            root.ChildNodes(i).Item("QueueNo").InnerText = i + 1
        Next
        xdoc.Save(AppDataPath & QFName)
    End Sub
#End Region

    Private Sub Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'Close the COM Port
        Try
            ' Any error is ignored here, such as when the port never opened.
            AxMSComm1.PortOpen = False
        Catch ex As Exception
            'ignore error!
        End Try

    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing asks for confirmation only after Main_Load has finished. Before that, bOk2Close
        ' is still True.
        If (bOk2Close = True) Then
            e.Cancel = False
        Else
            If (MsgBox("Are You Sure You Want To EXIT CNCDNC?", MsgBoxStyle.YesNo, "Exit CNCDnc") = MsgBoxResult.No) Then
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub


    ''' <summary>
    ''' Startup runs in this order: check that serial ports exist, make sure the settings and queue
    ''' files are in AppDataPath, read the settings into the Data globals, default empty paths, fill
    ''' the file and queue lists, check the license, and open the port. Each failure shows a message
    ''' and ends the program with End, so nothing after a failed step runs.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bRet As Boolean
        Dim szSN As String

        mRcvBuf = ""
        mRcvLine = ""
        Me.Text = "CNC*Dnc " & APP_VERSION

        'Check for serial ports!
        Dim portnames() As String = System.IO.Ports.SerialPort.GetPortNames()
        If (portnames.Length = 0) Then
            MessageBox.Show("No Serial Ports Found on this PC!" & Chr(13) & "This application requires a Serial Port to communicate with a CNC Control.", "No COM Port Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        'Ensure the settings file exists in the application data folder
        Try
            UpgradeSettingsXML()
        Catch ex As Exception
            MsgBox("Error reading Setting.xml file!  " & ex.Message, MsgBoxStyle.Critical)
            End
        End Try

        Try
            If (System.IO.File.Exists(AppDataPath & QFName) = False) Then
                'Copy the default file to ALL USERS Folder
                System.IO.File.Copy(Application.StartupPath & "\" & QFName, AppDataPath & QFName)
            End If
        Catch ex As Exception
            MsgBox("Error Copying Queue.xml file to All Users folder!  " & Chr(13) & ex.Message, MsgBoxStyle.Critical)
            End
        End Try

        'Load the Setting.xml file
        Dim xDoc As XmlDocument
        Dim xnode As XmlNode

        'Get the Configuration settings and set them globally
        xDoc = New XmlDocument
        Try
            xDoc.Load(Data.AppDataPath & CfgFName)
        Catch ex As Exception
            MsgBox("Error loading Settings.xml file!  " & ex.Message, MsgBoxStyle.Critical)
            End
        End Try
        ' Each setting is read as element text. With Option Strict Off, the assignment converts it
        ' to the type of the Data field, and CBool accepts "True", "False" or a number.
        xnode = xDoc.SelectSingleNode("config/COMPort")
        Data.gCOMPort = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/COMHandshaking")
        Data.gCOMHandshaking = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/COMSettings")
        Data.gCOMSettings = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/COMEOB")
        Data.gCOMEOB = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/COMEOBDelay")
        Data.gCOMEobDelay = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/COMXonChar")
        Data.gXonChar = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/COMXoffChar")
        Data.gXoffChar = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/COMRemoteInputChar")
        Data.gRemoteInputChar = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/RcvFilePath")
        Data.gRcvFilePath = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/PDFFilePath")
        Data.gPDFFilePath = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/RcvFileTimeout")
        Data.gRcvFileTimeout = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/FileListPath")
        Data.gFilePath = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/DirectIn")
        Data.gDirectIn = CBool(xnode.InnerText)
        xnode = xDoc.SelectSingleNode("config/RemoteRequest")
        Data.gRemoteRequest = CBool(xnode.InnerText)
        xnode = xDoc.SelectSingleNode("config/RemoteReqProgram")
        Data.gRemoteReqProgram = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/RRErrorProgram")
        Data.gRRErrorProgram = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/KTProtocol")
        Data.gKTProtocol = CBool(xnode.InnerText)
        xnode = xDoc.SelectSingleNode("config/NCEditor")
        Data.gNCEditor = xnode.InnerText
        xnode = xDoc.SelectSingleNode("config/lcode")
        Data.gLicenseCode = xnode.InnerText

        'Set User Options
        If (Data.gNCEditor.Length = 0) Then
            btnEdit.Visible = False
        End If

        'Ensure Recieve File Path Exist 
        Try
            ' An empty path setting falls back to the per-user application data folder for this
            ' session, and the fallback is not saved to the settings file.
            If (Data.gFilePath.Length = 0) Then
                Data.gFilePath = Application.UserAppDataPath
            End If

            If (Data.gRcvFilePath.Length = 0) Then
                Data.gRcvFilePath = Application.UserAppDataPath
            End If

            If (Data.gPDFFilePath.Length = 0) Then
                Data.gPDFFilePath = Application.UserAppDataPath
            End If

            ' A missing receive folder only brings a warning. Startup carries on, and
            ' DecodeRcvFile checks for the folder again before copying.
            Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Data.gRcvFilePath)
            If (di.Exists = False) Then
                MsgBox("Recieve File Folder does not exist!  " & Data.gRcvFilePath, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Warning")
            End If

        Catch ex As Exception
            MsgBox("Error configuring file paths!  " & ex.Message, MsgBoxStyle.Critical)
            End
        End Try

        lblPath.Text = Data.gFilePath
        xnode = xDoc.SelectSingleNode("config/FileListPattern")
        If (xnode.InnerText <> "") Then
            txtPattern.Text = xnode.InnerText
        End If

        UpdateFileList()
        ' The name comparer is installed after the first fill. From then on, UpdateFileList saves
        ' and restores it around each refill.
        LVFile.ListViewItemSorter = New ListViewItemComparer(FVCOL_NAME)
        LVFile.Sort()

        'Get Que entries and Add to Listview
        UpdateQueList()
        If (LVQueue.Items.Count > 0) Then
            LVQueue.Items(0).Selected = True
        End If

        'Set Initial Comm Status
        lblComStatus.Text = COM_IDLE

        szSN = ""
        Try
            ' The serial number placed in szSN is added to the title bar below. Cancelling the
            ' license dialog ends the program.
            bRet = ValidateLicense(gLicenseCode, szSN)
            If (bRet = False) Then
                'No License Key or bad license key
                Dim newfrm As New frmLicensing
                If (newfrm.ShowDialog() = DialogResult.Cancel) Then
                    End
                End If
            End If
        Catch ex As Exception
            MsgBox("Error Validating License!  " & ex.Message, MsgBoxStyle.Critical)
            End
        End Try

        Me.Text = Me.Text & "  (" & szSN & ")"

        Try
            ' The control's own handshaking is set to none, so flow control is done in
            ' AxMSComm1_OnComm through the XON/XOFF characters and CTS checks. SThreshold = 1 is
            ' what makes comEvSend drive XmitFile one character at a time. If any step fails, the
            ' settings dialog is offered, and the program ends either way.
            Data.DecodeCOMSettings(Data.gCOMSettings)
            gXonReceived = True
            AxMSComm1.CommPort = gCOMPort
            AxMSComm1.Handshaking = MSCommLib.HandshakeConstants.comNone
            AxMSComm1.Settings = gCOMSettings
            AxMSComm1.RTSEnable = True
            AxMSComm1.SThreshold = 1
            AxMSComm1.PortOpen = True
        Catch
            'Error Trying To Connect to a Com Port
            '   Could Be an Incorrect Comm Port Setting
            MsgBox("Error Setting up Serial Port COM" & Data.gCOMPort & "!  Setup your COM Port setting and try again.", MsgBoxStyle.Exclamation)
            'Change settings
            Dim frmSettings As New COMSetup
            If (frmSettings.ShowDialog() = DialogResult.OK) Then
                'Prompt First to Restart Program
                MsgBox("Restart the application for the changes to take effect.")
            End If
            End
        End Try
        bOk2Close = False
    End Sub

    Private Sub Splitter2_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        Panel4.Height = Panel2.Height
    End Sub

    Private Sub Splitter3_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        Panel2.Height = Panel4.Height
    End Sub

    ''' <summary>
    ''' Saves the pattern to the settings file on every change but does not refresh the list;
    ''' btnFListRefresh does that. Setting the text in Main_Load also fires this and writes the same
    ''' value back.
    ''' </summary>
    Private Sub txtPattern_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPattern.TextChanged
        'Add Path to the XML File
        Dim xdoc As XmlDocument
        Dim xnode As XmlNode

        xdoc = New XmlDocument

        'Open the Settings.XML file for Read/Write
        xdoc.Load(Data.AppDataPath & CfgFName)

        'Get to the pattern node
        xnode = xdoc.SelectSingleNode("config/FileListPattern")
        xnode.InnerText = txtPattern.Text
        xdoc.Save(Data.AppDataPath & CfgFName)
    End Sub

    Private Sub LVFile_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LVFile.ColumnClick
        ' Sorts by the clicked column and scrolls so the selected file stays in view.
        LVFile.ListViewItemSorter = New ListViewItemComparer(e.Column)
        LVFile.Sort()
        If (LVFile.SelectedItems.Count > 0) Then
            LVFile.SelectedItems(0).EnsureVisible()
        End If
    End Sub

    Private Sub btnQue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQue.Click
        If (LVFile.SelectedItems.Count = 0) Then
            MsgBox("Highllight The Program You Wish To Queue!")
            Exit Sub
        End If

        ' Queues the full path, so the entry still points to the file after lblPath changes.
        AddQueEntry(lblPath.Text & "\" & LVFile.SelectedItems(0).Text)
    End Sub

    Private Sub LVFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVFile.SelectedIndexChanged
        If (LVFile.SelectedItems.Count > 0) Then
            UpdatePreview()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Refuses to exit during a transfer. Only the Idle state allows closing from this menu.
        If (lblComStatus.Text <> COM_IDLE) Then
            MsgBox("Caonnot Exit Application while Transfer In Progress!")
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' An entry being sent cannot be deleted, because XmitFile deletes it by number when the
        ' send ends. A queue row must be selected when this runs.
        If (LVQueue.SelectedItems(0).SubItems(QUECOL_STATUS).Text = COM_SEND) Then
            MsgBox("Cannot Delete Entry While BUSY!")
            Exit Sub
        End If
        If (MsgBox("Are you sure you want to Delete this Queued entry?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
            Exit Sub
        End If
        DeleteQueEntry(Val(LVQueue.SelectedItems(0).Text))
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim xdoc As XmlDocument
        Dim xroot As XmlNode

        'Ask User if they reall want to Delete All Entries!
        If (MsgBox("Are you sure you want to CLEAR ALL Queued entries?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
            Exit Sub
        End If

        xdoc = New XmlDocument
        xdoc.Load(AppDataPath & QFName)
        xroot = xdoc.SelectSingleNode("//Queues")
        ' RemoveAll drops every child and attribute of the Queues element and leaves an empty
        ' root, which AddQueEntry can fill again starting from number 1.
        xroot.RemoveAll()
        xdoc.Save(AppDataPath & QFName)
        UpdateQueList()
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If (lblComStatus.Text <> COM_IDLE) Then
            MsgBox("Cannot Send Program while Transfer In Progress!")
            Exit Sub
        End If

        If (LVQueue.SelectedItems.Count = 0) Then
            MsgBox("Highllight The Program You Wish To Send!")
            Exit Sub
        End If
        ' BeginFileXmit sends the selected entry, which is not necessarily the first one in the
        ' queue.
        BeginFileXmit()
    End Sub

    Private Sub btnCancelXfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelXfer.Click
        EndFileXfer()
    End Sub

    Private Sub mnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnSettings.Click
        'Change settings
        Dim frmSettings As New COMSetup

        ' After OK, the port is closed and reopened with the current global settings. If reopening
        ' fails, the error is shown and the port stays closed.
        If (frmSettings.ShowDialog() = DialogResult.Cancel) Then
            Exit Sub
        End If

        If (gNCEditor.Length = 0) Then
            btnEdit.Visible = False
        Else
            btnEdit.Visible = True
        End If

        'Reset COM Port Settings
        AxMSComm1.PortOpen = False
        gXonReceived = True
        AxMSComm1.CommPort = gCOMPort
        AxMSComm1.Handshaking = MSCommLib.HandshakeConstants.comNone
        AxMSComm1.Settings = gCOMSettings
        AxMSComm1.SThreshold = 1
        Try
            AxMSComm1.PortOpen = True
        Catch ex As Exception
            MsgBox("Error opening COM" & gCOMPort & "!  " & ex.Message, MsgBoxStyle.Critical)
        End Try


        'Update List
        lblPath.Text = gFilePath
        UpdateFileList()

    End Sub

    ''' <summary>
    ''' Starts a manual receive. Without DirectIn, the user picks the target file, and a new folder
    ''' choice is saved as the receive path. Example: "C:\Rcv\PART.NC" gives the path "C:\Rcv". With
    ''' DirectIn, data goes to MachineName.TMP in gFilePath without an overwrite prompt, and
    ''' EndFileXfer later decodes it. Incoming data is then handled by the Receiving branch of
    ''' AxMSComm1_OnComm.
    ''' </summary>
    Private Sub btnRcv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRcv.Click
        Dim xdoc As XmlDocument
        Dim xnode As XmlNode

        If Not (gDirectIn = True) Then
            OpenFileDialog1.InitialDirectory = gRcvFilePath
            If (OpenFileDialog1.ShowDialog() <> DialogResult.OK) Then Exit Sub

            'Check For a Changed Recieve Path and save it if changed
            If (Data.gRcvFilePath <> OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\"))) Then
                gRcvFilePath = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\"))
                'Save the New Recieve Path

                xdoc = New XmlDocument

                'Open the Settings.XML file for Read/Write
                xdoc.Load(AppDataPath & CfgFName)

                'Get to the receive path node
                xnode = xdoc.SelectSingleNode("//config/RcvFilePath")
                xnode.InnerText = gRcvFilePath
                xdoc.Save(AppDataPath & CfgFName)
            End If
            lblCOMFile.Text = OpenFileDialog1.FileName
        Else
            OpenFileDialog1.FileName = gFilePath & "\" & Environment.MachineName & ".TMP"
            lblCOMFile.Text = OpenFileDialog1.FileName
        End If


        'Check to see if File exists
        If Not (gDirectIn = True) Then
            Dim fi As New System.IO.FileInfo(lblCOMFile.Text)
            If (fi.Exists = True) Then
                If (MsgBox(" File " & fi.Name & " Already Exists!  Overwrite It?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            End If
        End If

        ' A new StreamWriter replaces any existing file of that name.
        msw = New System.IO.StreamWriter(lblCOMFile.Text)

        mRcvBuf = ""
        mRcvLine = ""
        ' Discards bytes already waiting in the input buffer so they do not go into the new file.
        AxMSComm1.InBufferCount = 0
        lblComStatus.Text = COM_RCV
        lstXferData.Items.Clear()
        lstXferData.Visible = True
        btnCancelXfer.Visible = True
        lblCOMFile.Visible = True
        UpdateCOMButtons()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim frmAboutBox As New frmAbout
        frmAboutBox.ShowDialog()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If (LVFile.Items.Count > 0) Then
                ' The file path is quoted so that spaces in it reach the editor as a single
                ' argument.
                Process.Start(gNCEditor, """" & lblPath.Text & "\" & LVFile.SelectedItems(0).Text & """")
            Else
                Process.Start(gNCEditor)
            End If
        Catch ex As Exception
            MsgBox("Error Starting NC Program Editor!  " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' 512 is the width at which the panel resize handlers start stretching their lists.
        Panel1.Width = 512
        Panel2.Width = 512
    End Sub

    Private Sub txtPattern_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPattern.KeyPress
        ' Blocks typing "*", because UpdateFileList adds its own "*" after the pattern.
        If (e.KeyChar = "*") Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnFListRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFListRefresh.Click
        UpdateFileList()
    End Sub

    ''' <summary>
    ''' From a width of 512 upward, the queue list fills the panel less 32 and the file-name column
    ''' grows with it. Example: a width of 600 gives a column of 300 + 120 = 420. The buttons sit
    ''' half a button height below the list.
    ''' </summary>
    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize
        If (Panel1.Width >= 512) Then
            LVQueue.Width = Panel1.Width - 32
            If (LVQueue.Columns.Count > 0) Then
                LVQueue.Columns(QUECOL_FNAME).Width = 300 + (Panel1.Width - 480)
            End If
        End If
        LVQueue.Height = Panel1.Height - Panel2.Height - (btnSend.Height * 2) - 48
        btnSend.Top = LVQueue.Top + LVQueue.Height + (btnSend.Height / 2)
        btnRcv.Top = LVQueue.Top + LVQueue.Height + (btnSend.Height / 2)
        btnDelete.Top = LVQueue.Top + LVQueue.Height + (btnSend.Height / 2)
        btnClear.Top = LVQueue.Top + LVQueue.Height + (btnSend.Height / 2)

    End Sub

    Private Sub Panel2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.Resize
        If (Panel2.Width >= 512) Then
            lstPreview.Width = Panel2.Width - 32
        End If
        ' The preview list takes the panel height below its own top, less a 48 margin.
        lstPreview.Height = Panel2.Height - lstPreview.Top - 48
    End Sub

    Private Sub Panel3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Resize
        If (Panel3.Width >= 512) Then
            lstXferData.Width = Panel3.Width - 32
        End If
        ' Lays out the transfer log like the queue panel, leaving room for Panel4 and for the
        ' Cancel button and queue number below the log.
        lstXferData.Height = Panel3.Height - Panel4.Height - (btnCancelXfer.Height * 2) - 48
        btnCancelXfer.Top = lstXferData.Top + lstXferData.Height + (btnCancelXfer.Height / 2)
        lblSendQNo.Top = lstXferData.Top + lstXferData.Height + (btnCancelXfer.Height / 2)
    End Sub

    Private Sub Panel4_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.Resize
        ' Example: at the minimum width of 497, the name column is 145 + 27 = 172.
        If (Panel4.Width >= 497) Then
            LVFile.Width = Panel4.Width - 27
            If (LVFile.Columns.Count > 0) Then
                LVFile.Columns(FVCOL_NAME).Width = 145 + (Panel4.Width - 470)
            End If
        End If
        LVFile.Height = Panel4.Height - LVFile.Top - (btnQue.Height * 2) - 48
        btnQue.Top = LVFile.Top + LVFile.Height + (btnQue.Height / 2)
        btnEdit.Top = LVFile.Top + LVFile.Height + (btnQue.Height / 2)
    End Sub

    ''' <summary>
    ''' The timer serves three roles, chosen by the current state. While Receiving, it ends the
    ''' transfer once gRcvFileTimeout seconds pass without data. While Sending, it fires only after
    ''' CTS has stayed low for 3 seconds, and it aborts the send. While Idle, it fires 100 ms after
    ''' the first data arrives and decides whether that data begins a program.
    ''' </summary>
    Private Sub tmrRcvFile_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRcvFile.Tick
        If (lblComStatus.Text = COM_RCV) Then
            If (DateDiff(DateInterval.Second, gLastRcvTime, Now) >= gRcvFileTimeout) Then
                EndFileXfer()
            End If
        Else
            If (lblComStatus.Text = COM_SEND) Then
                EndFileXfer()
            Else
                tmrRcvFile.Enabled = False
                ' A buffer holding at least one EOB starts an automatic receive into
                ' MachineName.TMP under the common application data folder. Without an EOB, the
                ' buffered characters are dropped.
                If ((mRcvBuf.IndexOf(Chr(gCOMEOB))) >= 0) Then
                    lblCOMFile.Text = Application.CommonAppDataPath & "\" & Environment.MachineName & ".TMP"
                    msw = New System.IO.StreamWriter(lblCOMFile.Text)
                    lblComStatus.Text = COM_RCV
                    lstXferData.Items.Clear()
                    lstXferData.Visible = True
                    btnCancelXfer.Visible = True
                    lblCOMFile.Visible = True
                    UpdateCOMButtons()
                    ' Writes the blocks already buffered, then switches the timer to 1-second
                    ' timeout checks.
                    ExtractProgramBlock()
                    gLastRcvTime = Now()

                    'Update the Timer and Start It up!  Set the interval to 1 second
                    tmrRcvFile.Interval = 1000
                    tmrRcvFile.Enabled = True
                Else
                    'Start Over with a Fresh Buffer
                    mRcvBuf = ""
                End If
            End If
        End If
    End Sub

    Private Sub tmrEOBDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEOBDelay.Tick
        ' The timer is a one-shot. Turning it off first lets the check at the top of XmitFile
        ' pass.
        tmrEOBDelay.Enabled = False

        XmitFile()
    End Sub

    Private Sub mnuLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicense.Click
        Dim frmLicense As New frmLicensing
        frmLicense.ShowDialog()
    End Sub

    Private Sub AxMSComm1_OnComm(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSComm1.OnComm
        Dim i As Integer
        Dim iVal As Integer
        Dim ch As String
        Dim buffstr As String

        Select Case AxMSComm1.CommEvent
            Case MSCommLib.CommEventConstants.comEvSend
                ' Sending pauses here while XOFF is in force or CTS is low. The chain resumes when
                ' an XON arrives or CTS rises, since both call XmitFile directly.
                If (lblComStatus.Text <> COM_SEND) Then Exit Sub
                If (gCOMHandshaking = HS_XONXOFF And Not (gXonReceived = True)) Then Exit Sub
                If (gCOMHandshaking = HS_RTSCTS And AxMSComm1.CTSHolding = False) Then Exit Sub
                XmitFile()
            Case MSCommLib.CommEventConstants.comEvReceive
                lblCOMErrors.Text = "None"

                If (lblComStatus.Text = COM_SEND) Then
                    'This Routine monitors the COMMPORT for Input Chars.
                    'The Key is to get the XOFF char and set gXonReceived = FALSE to prevent 
                    'any more data being sent to the MSCOMM1. The moment, we receive an XON,
                    'set the gXonReceived = TRUE and allow more data to be sent to MSCOMM
                    If (gCOMHandshaking = HS_XONXOFF) Then
                        ' Scans the whole chunk, so the last flow-control character in it wins. An
                        ' XON that arrives while sending is already running triggers nothing, so
                        ' it adds no second XmitFile call beside the comEvSend chain.
                        buffstr = AxMSComm1.Input
                        For i = 0 To buffstr.Length - 1
                            ch = buffstr.Substring(i, 1)
                            If (ch = Chr(gXonChar)) Then
                                If (gXonReceived = False) Then
                                    gXonReceived = True
                                    XmitFile()
                                End If
                            ElseIf (ch = Chr(gXoffChar)) Then
                                gXonReceived = False
                            End If
                        Next
                    Else
                        ' Without XON/XOFF, input during a send is discarded.
                        AxMSComm1.InBufferCount = 0
                    End If
                Else
                    If (lblComStatus.Text = COM_IDLE) Then
                        buffstr = AxMSComm1.Input
                        ' With KT protocol, a tape start character anywhere in the chunk gets the XON
                        ' character back, and the chunk is still processed below.
                        If ((gKTProtocol = True) AndAlso (buffstr.IndexOf(DNC_TAPESTRT) >= 0)) Then
                            AxMSComm1.Output = Chr(gXonChar) & ""
                        End If

                        ' In Visual Basic, comparing a string with Nothing treats Nothing as "",
                        ' so this tests for a non-empty chunk. The remote input character anywhere
                        ' in the chunk starts sending the first queued entry, and the rest of the
                        ' chunk is dropped.
                        If ((LVQueue.Items.Count > 0) AndAlso (buffstr <> Nothing) AndAlso (buffstr.IndexOf(Chr(gRemoteInputChar)) >= 0)) Then
                            LVQueue.Items(0).Selected = True
                            BeginFileXmit()
                            Exit Sub
                        End If

                        ' At the start of a buffer, leading characters below 20 other than EOB and
                        ' tab are skipped. Example with EOB 10: Chr(18) & "O100" & Chr(10) keeps
                        ' "O100" & Chr(10). When no character qualifies, the chunk is kept whole.
                        If ((mRcvBuf.Length = 0) And (buffstr.Length > 0)) Then
                            For i = 0 To buffstr.Length - 1
                                iVal = Asc(buffstr.Substring(i, 1))
                                If ((iVal >= 20) Or (iVal = gCOMEOB) Or (iVal = 9)) Then
                                    'Woo Hoo!  We have a printable character OR 9 or the EOB END Of Block Character!
                                    '   Not sure about the 9 (Tab character) but some systems like to 
                                    '   inject like this to signal a local file transfer
                                    buffstr = buffstr.Substring(i)
                                    Exit For
                                End If
                            Next
                        End If
                        If (buffstr.Length > 0) Then
                            'Received a DNC request.  Launch and catch the file
                            mRcvBuf = mRcvBuf & buffstr

                            ' The 100 ms delay gives an EOB time to arrive before tmrRcvFile_Tick
                            ' decides whether a program is starting.
                            If (tmrRcvFile.Enabled = False) Then
                                'Initialize and Enable the Timer
                                'Set the interval to .1 seconds
                                tmrRcvFile.Interval = 100
                                tmrRcvFile.Enabled = True
                            End If
                        End If
                    Else
                        ' Refreshing gLastRcvTime on each chunk is what keeps the receive timeout
                        ' from ending a transfer that is still active.
                        gLastRcvTime = Now
                        If (tmrRcvFile.Enabled = False) Then
                            'Initialize and Enable the Timer. Set the Interval to 1 second
                            tmrRcvFile.Interval = 1000
                            tmrRcvFile.Enabled = True
                        End If
                        mRcvBuf = mRcvBuf + AxMSComm1.Input
                        ExtractProgramBlock()
                    End If
                End If

            ' Applies only with RTS/CTS handshaking. A rise in CTS resumes a send and cancels the
            ' 3-second timeout, or, while Idle with queued entries, starts sending the first
            ' entry. A drop during a send starts the 3-second timeout.
            Case MSCommLib.CommEventConstants.comEvCTS
                If gCOMHandshaking <> HS_RTSCTS Then Exit Select
                If (AxMSComm1.CTSHolding = True) Then
                    'Resume Transmitting
                    If (lblComStatus.Text = COM_SEND) Then
                        tmrRcvFile.Enabled = False
                        XmitFile()
                    ElseIf (lblComStatus.Text = COM_IDLE And LVQueue.Items.Count > 0) Then
                        'Begin Sending Qued File
                        LVQueue.Items(0).Selected = True
                        BeginFileXmit()
                    End If
                Else
                    If (lblComStatus.Text = COM_SEND) Then
                        'Set a timeout period if CTSHolding stays dropped for a period of time
                        tmrRcvFile.Interval = 3000
                        tmrRcvFile.Enabled = True
                    End If
                End If
            ' Event codes above 1000 are the control's error events. The port is closed, both
            ' buffers are cleared, the error is shown and the port is reopened. The transfer state
            ' is left as it was.
            Case Is > 1000
                AxMSComm1.PortOpen = False
                AxMSComm1.InBufferCount = 0
                AxMSComm1.OutBufferCount = 0
                Select Case AxMSComm1.CommEvent
                    Case MSCommLib.CommEventConstants.comEventBreak
                        lblCOMErrors.Text = "Break signal was received."
                    Case MSCommLib.CommEventConstants.comEventFrame
                        lblCOMErrors.Text = "Framing Error."
                    Case MSCommLib.CommEventConstants.comEventOverrun
                        lblCOMErrors.Text = "Port Overrun."
                    Case MSCommLib.CommEventConstants.comEventRxOver
                        lblCOMErrors.Text = "Receive Buffer Overflow."
                    Case MSCommLib.CommEventConstants.comEventRxParity
                        lblCOMErrors.Text = "Parity Error."
                    Case MSCommLib.CommEventConstants.comEventTxFull
                        lblCOMErrors.Text = "Xmit Buffer Full."
                    Case MSCommLib.CommEventConstants.comEventDCB
                        lblCOMErrors.Text = "Unexpected Error."
                    Case Else
                        lblCOMErrors.Text = "Unknown Error #" & AxMSComm1.CommEvent & "."
                End Select
                AxMSComm1.PortOpen = True
        End Select
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Process.Start("CNCDnc Help.chm")
    End Sub
End Class
