Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as a user does: the install helper first, then CNCDNC.exe's own start on a UI
''' thread, with the virtual serial line of stubs/ in the working folder. The test plays the machine
''' at the line's other end (CNC1) and answers the program's dialogs.
''' </summary>
Friend Module Harness

    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "cncdnc-tests")
    Public ReadOnly NcDir As String = Path.Combine(Work, "nc")
    Public ReadOnly RcvDir As String = Path.Combine(Work, "rcv")
    Public ReadOnly LicenseFile As String = "/mslamctl.dll"
    Public ReadOnly CompanyDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Sample Tooling Co")
    ''' <summary>What the first start showed: the title, the NC files listed, the queue, the port, and the app-data files.</summary>
    Public AtStart As String()

    Private mStarted As Boolean
    Private uiThread As Thread
    Private mUi As Control
    Private mMain As CNCDNC.Main
    Private mMachine As FileStream
    Private ReadOnly mFromProgram As New Text.StringBuilder

    ''' <summary>The program's app-data folder, read only once the program has started.</summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function AppDataFolder() As String
        Return CNCDNC.Data.AppDataPath
    End Function

    Public ReadOnly Property Bin As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>The install helper's Main, answering its message box (no ACLs under Mono).</summary>
    Public Function Install() As String
        Dim msg As String = Nothing
        Dim t As New Thread(Sub() ChgAppDataACL.Main.Main())
        t.Start()
        While t.IsAlive
            Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
            If box IsNot Nothing Then
                msg = BoxText(box)
                box.Invoke(Sub() box.DialogResult = DialogResult.OK)
            End If
            Thread.Sleep(50)
        End While
        Return msg
    End Function

    ''' <summary>Starts CNCDNC.exe once, on fresh app data.</summary>
    Public Sub Start()
        If mStarted Then Exit Sub
        mStarted = True
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(NcDir)
        Directory.CreateDirectory(RcvDir)
        Environment.CurrentDirectory = Work
        Dim socat As Process = Process.Start("socat", "pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=CNC1")
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(s, e)
                                                             socat.Kill()
                                                             Later(Sub() Application.ExitThread())
                                                             uiThread.Join(5000)
                                                         End Sub
        WaitFor(Function() File.Exists("COM1") AndAlso File.Exists("CNC1"))
        mMachine = New FileStream("CNC1", FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Dim reader As New Thread(AddressOf MachineReads)
        reader.IsBackground = True
        reader.Start()

        Install()
        Dim appData As String = Path.Combine(CompanyDir, "CNCDNC")
        If Directory.Exists(appData) Then Directory.Delete(appData, True)
        Dim ncDefault As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Sample Tooling Co", "CNCDNC", "1.50")
        If Directory.Exists(ncDefault) Then Directory.Delete(ncDefault, True)
        Directory.CreateDirectory(ncDefault)
        File.WriteAllText(Path.Combine(ncDefault, "O0001.NC"), "O0001" & vbCrLf)

        uiThread = New Thread(Sub()
                                 mUi = New Control()
                                 mUi.CreateControl()
                                 AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(Bin, "CNCDNC.exe"))
                                 Application.Run(New ApplicationContext())
                             End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        WaitFor(Function() mUi IsNot Nothing AndAlso mUi.IsHandleCreated)
        WaitFor(Function() Ui(Function() Application.OpenForms.OfType(Of CNCDNC.Main).Any(Function(f) f.Visible)))
        mMain = Ui(Function() Application.OpenForms.OfType(Of CNCDNC.Main).First())
        WaitFor(Function() mMain.AxMSComm1.PortOpen)
        AtStart = Ui(Function() New String() {mMain.Text,
            String.Join(",", mMain.LVFile.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)),
            mMain.LVQueue.Items.Count.ToString(), mMain.AxMSComm1.PortOpen.ToString(),
            String.Join(",", Directory.GetFiles(AppDataFolder()).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))})
    End Sub

    ''' <summary>
    ''' Closes the open main window and opens a new one on the default settings, the NC and receive
    ''' folders of the test, a one-second receive timeout, the given settings, and an empty queue.
    ''' </summary>
    Public Function Open(ParamArray settings As String()) As CNCDNC.Main
        Start()
        If mMain IsNot Nothing Then
            Dim old As CNCDNC.Main = mMain
            Later(Sub() old.Close())
            Answer(DialogResult.Yes)
            WaitFor(Function() old.IsDisposed)
        End If
        Dim cfg As New XmlDocument
        cfg.Load(Path.Combine(Bin, "Settings.xml"))
        Dim values As New List(Of String) From {"FileListPath", NcDir, "RcvFilePath", RcvDir, "RcvFileTimeout", "1"}
        values.AddRange(settings)
        For i As Integer = 0 To values.Count - 1 Step 2
            cfg.SelectSingleNode("config/" & values(i)).InnerText = values(i + 1)
        Next
        cfg.Save(AppDataFolder() & "Settings.xml")
        File.Copy(Path.Combine(Bin, "Queue.xml"), AppDataFolder() & "Queue.xml", True)
        Received()
        mMain = Ui(Function()
                       Dim f As New CNCDNC.Main
                       f.Show()
                       Return f
                   End Function)
        WaitFor(Function() mMain.AxMSComm1.PortOpen)
        Return mMain
    End Function

    Public Sub Ui(ByVal action As Action)
        mUi.Invoke(action)
    End Sub

    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(mUi.Invoke(f), T)
    End Function

    ''' <summary>Runs an action on the UI thread without waiting, for one that opens a dialog.</summary>
    Public Sub Later(ByVal action As Action)
        mUi.BeginInvoke(action)
    End Sub

    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition()
            If Now > until Then Throw New TimeoutException("Waited in vain")
            Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Waits for a dialog of the given type to be open and returns it.</summary>
    Public Function Dialog(Of T As Form)() As T
        Dim d As T = Nothing
        WaitFor(Function()
                    d = Ui(Function() Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible))
                    Return d IsNot Nothing
                End Function)
        Return d
    End Function

    ''' <summary>Waits for a message box, answers it and returns its text.</summary>
    Public Function Answer(ByVal result As DialogResult) As String
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Ui(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible))
                    Return box IsNot Nothing
                End Function)
        Dim text As String = BoxText(box)
        Ui(Sub() box.DialogResult = result)
        WaitFor(Function() Not Ui(Function() box.Visible))
        Return text
    End Function

    Private Function BoxText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Writes at the machine's end of the line.</summary>
    Public Sub MachineSends(ByVal data As String)
        Dim b() As Byte = Text.Encoding.GetEncoding(28591).GetBytes(data)
        mMachine.Write(b, 0, b.Length)
        mMachine.Flush()
    End Sub

    ''' <summary>Returns and clears what the machine's end has received.</summary>
    Public Function Received() As String
        SyncLock mFromProgram
            Received = mFromProgram.ToString()
            mFromProgram.Length = 0
        End SyncLock
    End Function

    ''' <summary>Waits until what the machine's end has received ends with the given text, and returns it.</summary>
    Public Function ReceivedUntil(ByVal ending As String) As String
        Dim got As String = ""
        WaitFor(Function()
                    got &= Received()
                    Return got.EndsWith(ending)
                End Function)
        Return got
    End Function

    Public Function Queue() As String()
        Dim q As New XmlDocument
        Ui(Sub() q.Load(AppDataFolder() & "Queue.xml"))
        Return q.SelectNodes("Queues/queue").Cast(Of XmlNode).Select(Function(n) n("QueueNo").InnerText & " " & Path.GetFileName(n("FileName").InnerText) & " " & n("Status").InnerText).ToArray()
    End Function

    Public Function Setting(ByVal name As String) As String
        Dim cfg As New XmlDocument
        Ui(Sub() cfg.Load(AppDataFolder() & "Settings.xml"))
        Return cfg.SelectSingleNode("config/" & name).InnerText
    End Function

    Public Function NcFile(ByVal name As String, ByVal lines As Integer) As String
        Start()
        Dim p As String = Path.Combine(NcDir, name)
        File.WriteAllLines(p, Enumerable.Range(1, lines).Select(Function(i) "N" & i & " G01 X" & i))
        Return p
    End Function

    Private Sub MachineReads()
        Dim buf(1023) As Byte
        Dim n As Integer
        Try
            Do
                n = mMachine.Read(buf, 0, buf.Length)
                SyncLock mFromProgram
                    mFromProgram.Append(Text.Encoding.GetEncoding(28591).GetString(buf, 0, n))
                End SyncLock
            Loop While n > 0
        Catch ex As IOException
            ' The line was taken down at the end of the run.
        End Try
    End Sub

End Module
