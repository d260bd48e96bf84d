''' <summary>
''' Plays the machine sending programs over the line, and checks where the received text is stored:
''' a temporary file, the receive folder under DirectIn, or the queue under RemoteRequest.
''' </summary>
Public Class ReceiveTests

    ''' <summary>Plays a program from the machine and waits until the receive has timed out.</summary>
    Private Sub MachineSendsProgram(ByVal m As CNCDNC.Main, ByVal program As String)
        MachineSends(program)
        WaitFor(Function() Ui(Function() m.lblComStatus.Text) = "Receiving")
        ' Idle comes back only once the one-second receive timeout set by Open has passed with no
        ' more data.
        WaitFor(Function() Ui(Function() m.lblComStatus.Text) = "Idle")
    End Sub

    <Fact>
    Public Sub ProgramFromMachineIsWrittenLineByLineOnceTimeoutPasses()
        Dim m As CNCDNC.Main = Open()
        Dim tmp As String = AppDataFolder() & Environment.MachineName & ".TMP"
        File.Delete(tmp)
        ' The Chr(18) and Chr(20) control bytes are dropped, so "G01" & Chr(18) & " X1" & Chr(20)
        ' is stored as G01 X1.
        MachineSendsProgram(m, Chr(18) & "O1000" & vbCrLf & "G01" & Chr(18) & " X1" & Chr(20) & vbCrLf & "M30" & vbCrLf)
        Assert.Equal({"O1000", "G01 X1", "M30"}, File.ReadAllLines(tmp).Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub DirectInStoresNamedProgramAndNumbersOneLeadingOutOfFolder()
        Dim m As CNCDNC.Main = Open("DirectIn", "True")
        Dim numbered As String = Path.Combine(RcvDir, Environment.MachineName & ".001")
        File.Delete(Path.Combine(RcvDir, "NAMED.NC"))
        File.Delete(numbered)
        MachineSendsProgram(m, "O1001" & vbCrLf & "(#PNAMED.NC)" & vbCrLf & "M30" & vbCrLf)
        Assert.Equal({"O1001", "(#PNAMED.NC)", "M30"}, File.ReadAllLines(Path.Combine(RcvDir, "NAMED.NC")).Take(3).ToArray())
        ' A name leading out of the receive folder is not used; the program goes to the numbered
        ' file instead.
        MachineSendsProgram(m, "O1002" & vbCrLf & "(#P../OUT.NC)" & vbCrLf & "M30" & vbCrLf)
        Assert.False(File.Exists(Path.Combine(Work, "OUT.NC")))
        Assert.Equal("O1002", File.ReadAllLines(numbered)(0))
    End Sub

    <Fact>
    Public Sub RemoteRequestQueuesRequestedProgramOrErrorProgram()
        NcFile("REQ1.NC", 1)
        Dim m As CNCDNC.Main = Open("RemoteRequest", "True", "RemoteReqProgram", "9000", "RRErrorProgram", "9999")
        MachineSendsProgram(m, "O9000" & vbCrLf & "PREQ1.NC" & vbCrLf)
        MachineSendsProgram(m, "O9000" & vbCrLf & "PNONE.NC" & vbCrLf)
        ' REQ1.NC exists and is queued; PNONE.NC does not, so the error program 9999 is queued in
        ' its place.
        Assert.Equal({"1 REQ1.NC Idle", "2 9999 Idle"}, Queue())
    End Sub

End Class
