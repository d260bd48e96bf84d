' Stand-in for the MSComm serial ActiveX control and its interop assemblies (AxMSCommLib, MSCommLib),
' which can't be had here: there is no COM. It holds only the members that CNCDNC calls, and drives
' the device named "COM" & CommPort in the working folder as a file stream (on Windows that name is
' the port itself; here it is a link to a pseudo-terminal, see stubs/virtual-serial.sh).
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms

Namespace MSCommLib

    Public Enum CommEventConstants
        comEvSend = 1
        comEvReceive = 2
        comEvCTS = 3
        comEventBreak = 1001
        comEventFrame = 1004
        comEventOverrun = 1006
        comEventRxOver = 1008
        comEventRxParity = 1009
        comEventTxFull = 1010
        comEventDCB = 1011
    End Enum

    Public Enum HandshakeConstants
        comNone = 0
    End Enum

End Namespace

Namespace AxMSCommLib

    Public Class AxMSComm
        Inherits Control
        Implements ISupportInitialize

        Private Const TIOCMGET As Long = &H5415
        Private Const TIOCM_CTS As Integer = &H20
        Private Shared ReadOnly Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)

        Public Event OnComm(ByVal sender As Object, ByVal e As EventArgs)

        Public Property OcxState As AxHost.State
        Public Property CommPort As Short = 1
        ''' <summary>
        ''' Settings, Handshaking and RTSEnable are only stored in this stub, unlike the MSComm
        ''' control, which applies them to the port.
        ''' </summary>
        Public Property Settings As String = "9600,N,8,1"
        Public Property Handshaking As MSCommLib.HandshakeConstants
        Public Property RTSEnable As Boolean
        Public Property SThreshold As Short
        Public Property CommEvent As Short

        Private mReader As FileStream
        Private mWriter As FileStream
        Private mOutQueue As BlockingCollection(Of Byte())
        Private ReadOnly mInBuf As New System.Text.StringBuilder
        Private mCTS As Boolean
        Private WithEvents mCTSTimer As New System.Windows.Forms.Timer With {.Interval = 200}

        <StructLayout(LayoutKind.Sequential)>
        Private Structure PollFd
            Public fd As Integer
            Public events As Short
            Public revents As Short
        End Structure

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function poll(ByRef fds As PollFd, ByVal nfds As UInteger, ByVal timeout As Integer) As Integer
        End Function

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function ioctl(ByVal fd As Integer, ByVal request As Long, ByRef arg As Integer) As Integer
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property PortOpen As Boolean
            Get
                Return mReader IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If value = PortOpen Then Exit Property
                If value Then
                    Dim szName As String = "COM" & CommPort
                    Dim reader As New FileStream(szName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
                    Dim writer As New FileStream(szName, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                    Dim queue As New BlockingCollection(Of Byte())
                    mReader = reader
                    mWriter = writer
                    mOutQueue = queue
                    If Not IsHandleCreated Then CreateHandle()
                    StartThread(Sub() ReadLoop(reader))
                    StartThread(Sub() WriteLoop(writer, queue))
                    mCTS = CTSHolding
                    mCTSTimer.Enabled = True
                Else
                    mCTSTimer.Enabled = False
                    mOutQueue.CompleteAdding()
                    mReader.Close()
                    mWriter.Close()
                    mReader = Nothing
                    mWriter = Nothing
                End If
            End Set
        End Property

        Public WriteOnly Property Output As String
            Set(ByVal value As String)
                mOutQueue.Add(Latin1.GetBytes(value))
            End Set
        End Property

        Public ReadOnly Property Input As String
            Get
                SyncLock mInBuf
                    ' Input always returns and clears the whole buffer here, whereas MSComm
                    ' returns at most InputLen characters, and all of them only when InputLen is
                    ' 0.
                    Input = mInBuf.ToString()
                    mInBuf.Length = 0
                End SyncLock
            End Get
        End Property

        Public Property InBufferCount As Short
            Get
                SyncLock mInBuf
                    Return mInBuf.Length
                End SyncLock
            End Get
            Set(ByVal value As Short)
                If value = 0 Then
                    SyncLock mInBuf
                        mInBuf.Length = 0
                    End SyncLock
                End If
            End Set
        End Property

        Public Property OutBufferCount As Short
            Get
                Return mOutQueue.Count
            End Get
            Set(ByVal value As Short)
                Dim b() As Byte = Nothing
                If value = 0 Then
                    While mOutQueue.TryTake(b)
                    End While
                End If
            End Set
        End Property

        ''' <summary>The line's CTS; a device with no modem lines (a pseudo-terminal) reads False.</summary>
        Public ReadOnly Property CTSHolding As Boolean
            Get
                Dim bits As Integer
                If mWriter Is Nothing Then Return False
                If ioctl(mWriter.SafeFileHandle.DangerousGetHandle().ToInt32(), TIOCMGET, bits) <> 0 Then Return False
                Return (bits And TIOCM_CTS) <> 0
            End Get
        End Property

        Private Shared Sub StartThread(ByVal work As ThreadStart)
            Dim t As New Thread(work)
            t.IsBackground = True
            t.Start()
        End Sub

        Private Sub ReadLoop(ByVal reader As FileStream)
            Dim buf(1023) As Byte
            Dim n As Integer
            ' Waits in poll rather than in Read, so that a closed port's thread ends and takes no
            ' data from the port opened after it.
            Dim pfd As New PollFd With {.fd = reader.SafeFileHandle.DangerousGetHandle().ToInt32(), .events = 1}
            Try
                Do
                    If poll(pfd, 1, 100) <= 0 Then Continue Do
                    n = reader.Read(buf, 0, buf.Length)
                    If n <= 0 Then Exit Do
                    SyncLock mInBuf
                        mInBuf.Append(Latin1.GetString(buf, 0, n))
                    End SyncLock
                    BeginInvoke(New Action(AddressOf RaiseReceive))
                Loop While reader Is mReader
            Catch
                ' The port was closed.
            End Try
        End Sub

        Private Sub WriteLoop(ByVal writer As FileStream, ByVal queue As BlockingCollection(Of Byte()))
            Try
                For Each b As Byte() In queue.GetConsumingEnumerable()
                    writer.Write(b, 0, b.Length)
                    writer.Flush()
                    BeginInvoke(New Action(AddressOf RaiseSend))
                Next
            Catch
                ' The port was closed.
            End Try
        End Sub

        Private Sub Raise(ByVal ev As MSCommLib.CommEventConstants)
            CommEvent = ev
            RaiseEvent OnComm(Me, EventArgs.Empty)
        End Sub

        Private Sub RaiseReceive()
            ' This stub raises comEvReceive on any arrived data, having no RThreshold; MSComm
            ' raises it only once RThreshold characters have come in, and not at all while
            ' RThreshold is 0.
            If InBufferCount > 0 Then Raise(MSCommLib.CommEventConstants.comEvReceive)
        End Sub

        Private Sub RaiseSend()
            ' Here comEvSend follows every written block while SThreshold is above 0; MSComm
            ' raises it when the transmit buffer falls below SThreshold characters.
            If PortOpen AndAlso SThreshold > 0 Then Raise(MSCommLib.CommEventConstants.comEvSend)
        End Sub

        Private Sub mCTSTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mCTSTimer.Tick
            Dim cts As Boolean = CTSHolding
            If cts <> mCTS Then
                mCTS = cts
                Raise(MSCommLib.CommEventConstants.comEvCTS)
            End If
        End Sub

    End Class

End Namespace
