''' <summary>
''' Sends queued NC files down the line to the machine's end and checks what arrives there. The
''' tests cover flow control with XON (Chr(17)) and XOFF (Chr(19)), the K and T ending, and
''' cancelling a transfer part way through. Each test lists only its own file through
''' FileListPattern, queues it with the queue button, and reads the machine's received text with
''' ReceivedUntil.
''' </summary>
Public Class TransferTests

    Private Function Queued(ByVal name As String, ParamArray settings As String()) As CNCDNC.Main
        Dim m As CNCDNC.Main = Open({"FileListPattern", name}.Concat(settings).ToArray())
        Ui(Sub() m.btnQue.PerformClick())
        Return m
    End Function

    ''' <summary>Queues and sends a long file, and pauses it with XOFF once its first line is out.</summary>
    Private Function PausedSend(ByVal name As String) As CNCDNC.Main
        NcFile(name & ".NC", 300)
        Dim m As CNCDNC.Main = Queued(name)
        Ui(Sub() m.btnSend.PerformClick())
        ReceivedUntil(vbCr)
        MachineSends(Chr(19))
        Return m
    End Function

    <Fact>
    Public Sub SendDeliversEachLineWithEobAndLeavesQueue()
        NcFile("T1.NC", 3)
        Dim m As CNCDNC.Main = Queued("T1")
        Ui(Sub() m.btnSend.PerformClick())
        ' Every line arrives ending in a bare carriage return, and a sent entry leaves the queue.
        Assert.Equal("N1 G01 X1" & vbCr & "N2 G01 X2" & vbCr & "N3 G01 X3" & vbCr, ReceivedUntil("X3" & vbCr))
        WaitFor(Function() Queue().Length = 0)
        Assert.Equal("Idle", Ui(Function() m.lblComStatus.Text))
    End Sub

    <Fact>
    Public Sub XoffPausesSendAndXonResumes()
        Dim m As CNCDNC.Main = PausedSend("X1")
        Threading.Thread.Sleep(500)
        ' Lines already on their way before the XOFF took effect are discarded, so the next second
        ' must bring nothing.
        Received()
        Threading.Thread.Sleep(1000)
        Assert.Equal("", Received())
        Assert.Equal("Sending", Ui(Function() m.lblComStatus.Text))
        MachineSends(Chr(17))
        ReceivedUntil("N300 G01 X300" & vbCr)
        WaitFor(Function() Queue().Length = 0)
    End Sub

    <Fact>
    Public Sub KAndTEndsTheTransferWithEotAndTapeEnd()
        NcFile("K1.NC", 2)
        Dim m As CNCDNC.Main = Queued("K1", "KTProtocol", "True")
        Ui(Sub() m.btnSend.PerformClick())
        ' With KTProtocol on, the last line is followed by Chr(4) and then Chr(20).
        Assert.EndsWith("N2 G01 X2" & vbCr & Chr(4) & Chr(20), ReceivedUntil(Chr(20)))
    End Sub

    <Fact>
    Public Sub WhileSendingExitAndDeleteAreRefusedAndCancelMarksAborted()
        Dim m As CNCDNC.Main = PausedSend("C1")
        Later(Sub() m.MenuItem1.PerformClick())
        Assert.Equal("Caonnot Exit Application while Transfer In Progress!", Answer(DialogResult.OK))
        Assert.True(Ui(Function() m.Visible))
        Later(Sub() m.btnDelete.PerformClick())
        Threading.Thread.Sleep(300)
        ' The delete click sent through Later has no effect while sending: the entry stays, marked
        ' Sending.
        Assert.Equal({"1 C1.NC Sending"}, Queue())
        Ui(Sub() m.btnCancelXfer.PerformClick())
        Assert.Equal({"1 C1.NC Aborted"}, Queue())
        Assert.Equal("Idle", Ui(Function() m.lblComStatus.Text))
    End Sub

    <Fact>
    Public Sub RemoteInputCharWhileIdleSendsFirstQueueEntry()
        NcFile("R1.NC", 2)
        Queued("R1")
        ' An XON from the machine while nothing is sending starts the first queued entry.
        MachineSends(Chr(17))
        ReceivedUntil("N2 G01 X2" & vbCr)
        WaitFor(Function() Queue().Length = 0)
    End Sub

End Class
