Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Collections

Module Data

    Public Const APP_VERSION As String = "Version 1.50  (05/12/2015)"
    Public Const APP_COPYR As String = "Copyright (c) 2015 By:  NorneRex, LLC  All Rights Reserved."
    ''' <summary>
    ''' Ends with a backslash so file names such as CfgFName can be appended directly, as in
    ''' AppDataPath &amp; CfgFName.
    ''' </summary>
    Public AppDataPath As String = Application.CommonAppDataPath & "\"
    Public CfgFName As String = "Settings.xml"
    Public QFName As String = "Queue.xml"

    ' Objects
    Public gCOMPort As Integer
    Public gCOMHandshaking As Integer
    Public gCOMSettings As String
    Public gCOMBaud As Integer
    Public gCOMParity As String
    Public gCOMStop As Single
    Public gCOMData As Integer
    Public gCOMEOB As Integer
    Public gCOMEobDelay As Integer
    Public gFilePath As String
    Public gRcvFilePath As String
    Public gPDFFilePath As String
    Public gRcvFileTimeout As Integer
    Public gDirectIn As Boolean

    Public gXonChar As Byte
    Public gXoffChar As Byte
    Public gRemoteInputChar As Byte
    Public gRemoteRequest As Boolean
    Public gRemoteReqProgram As Integer
    Public gRRErrorProgram As Integer
    Public gKTProtocol As Boolean
    Public gNCEditor As String
    Public gLicenseCode As String

    Public gLastRcvTime As DateTime
    Public gXonReceived As Boolean


    Public Const HS_NONE As Short = 0
    Public Const HS_XONXOFF As Short = 1
    Public Const HS_RTSCTS As Short = 2
    Public Const DNC_TAPESTRT As Char = Chr(18) 'DEC18  TAPE START
    Public Const DNC_TAPEEND As Char = Chr(20) 'DEC20   TAPE END

    'COM Port
    Public COMBOX_LINES As Int16 = 15


    Public Const FVCOL_NAME As Short = 0
    Public Const FVCOL_MOD As Short = 1
    Public Const FVCOL_SIZE As Short = 2

    ''' <summary>
    ''' Splits a comma-separated baud,parity,data,stop string into gCOMBaud, gCOMParity, gCOMData
    ''' and gCOMStop. When a comma is missing it stops and fills the current and later fields with
    ''' 9600, N, 8 and 1, keeping fields already read.
    ''' </summary>
    Public Sub DecodeCOMSettings(ByVal Settings As String)
        Dim dFind As Integer
        Dim iNewFind As Integer

        'examine COMSetting.  if less than baud,partity,data,stop,
        'use default values:
        '9600,N,8,1

        dFind = Settings.IndexOf(",", iNewFind)
        ' A comma at index 0 counts as missing, so a string that starts with a comma falls back to
        ' all defaults.
        If dFind > 0 Then
            ' The substring can run past the field, but Val reads only the leading number. For
            ' 9600,N,8,1 the length is 10 - 4 + 1 = 7, giving 9600,N, and Val returns 9600.
            gCOMBaud = Val(Settings.Substring(iNewFind, Settings.Length - dFind + 1))

        Else
            gCOMBaud = 9600
            gCOMParity = "N"
            gCOMData = 8
            gCOMStop = 1
            Exit Sub
        End If

        iNewFind = dFind + 1
        dFind = Settings.IndexOf(",", iNewFind)
        If dFind > 0 Then
            ' Only the first character after the comma is kept as parity.
            gCOMParity = Settings.Substring(iNewFind, 1)
        Else
            gCOMParity = "N"
            gCOMData = 8
            gCOMStop = 1
            Exit Sub
        End If

        iNewFind = dFind + 1
        dFind = Settings.IndexOf(",", iNewFind)
        If dFind > 0 Then
            ' For 9600,N,8,1 this takes 8,1 from index 7, and Val yields 8.
            gCOMData = Val(Settings.Substring(iNewFind, Settings.Length - dFind + 1))
        Else
            gCOMData = 8
            gCOMStop = 1
            Exit Sub
        End If
        'we are passed the last comma, so, the rest will be the rest of the string
        iNewFind = dFind + 1
        ' Val returns a Double, so a stop value such as 1.5 keeps its fraction in the Single.
        gCOMStop = Val(Settings.Substring(iNewFind))

    End Sub

End Module
