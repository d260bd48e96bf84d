Imports System
Imports System.IO
Module Licensing
    Public Const DEMO_PERIOD As Integer = 30

    ''' <summary>
    ''' Returns True while the product is activated or the trial is running, and always sets szMsg;
    ''' callers can tell the two cases apart only by the message text. Trial age is the number of
    ''' days since the creation time of a file in the system folder.
    ''' </summary>
    Public Function ValidateLicense(ByVal LicenseCode As String, ByRef szMsg As String) As Boolean
        Dim bValidateLicense As Boolean
        bValidateLicense = ValidateActivationCode(LicenseCode)

        Dim bExpired As Boolean = False, bMissing As Boolean = False
        Dim uptimeFI As FileInfo
        Dim windir As String
        windir = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
        If File.Exists(windir & "\mslamctl.dll") Then
            uptimeFI = New FileInfo(windir & "\mslamctl.dll")
            ' Only more than DEMO_PERIOD days counts as expired, so day 30 itself is still inside
            ' the trial.
            If DateDiff(DateInterval.Day, uptimeFI.CreationTime, Now()) > DEMO_PERIOD Then
                bExpired = True
            End If
        Else
            bMissing = True
        End If

        ValidateLicense = False  'init value
        ' A valid code wins even when the file is missing or the trial has run out.
        If bValidateLicense = True Then
            szMsg = "Product Is Activated!"
            ValidateLicense = True
        ElseIf bMissing = True Then
            szMsg = "License File Not Found!  Contact your vendor for support!"
        ElseIf bExpired = True Then
            szMsg = DEMO_PERIOD.ToString + " Day Demo has Expired!  Contact your vendor for an Activation Code!"
        Else
            ' For a file created 12 days ago this reports 18 Days Left.
            szMsg = CStr(DEMO_PERIOD - DateDiff(DateInterval.Day, uptimeFI.CreationTime, Now())).ToString + " Days Left until Demo expires!  Contact your vendor and supply them with your License Seed to obtain an Activation Code!"
            ValidateLicense = True
        End If

    End Function

    Public Function ValidateActivationCode(ByVal szActCode As String) As Boolean
        Dim bValidated As Boolean = False

        Dim lic As New GetMacAddressFromIPAddress
        Dim szMacAddr As String = lic.GetLocalMacAddress()
        Dim bValidateLicense As Boolean = False
        Dim Seed As UInt64 = Convert.ToUInt64(szMacAddr, 16)
        ' / divides as Double, so the result is rounded back into a UInt64; a seed of 590 gives
        ' 590 / 59 * 7 + 9 = 79, and the expected code is L4F.
        Dim Seed1 As UInt64 = (((Seed) / 59) * 7) + 9
        ' The comparison ignores case, and an empty code is rejected before it is made.
        If szActCode.Length > 0 AndAlso "L" + Hex(Seed1).ToUpper = szActCode.ToUpper Then bValidated = True
        Return bValidated
    End Function
    Public Function GetLicenseDate() As String
        Dim lngDT As Long = Now().ToBinary
        Dim strDT As String = lngDT.ToString
        Dim cr32 As New CRC32
        Dim crcRes As Integer = cr32.Calculate(strDT)
        ' Hex of a positive Integer can be shorter than 8 digits, so the CRC is zero-padded to a
        ' fixed width; the date part is not padded.
        Return Hex(lngDT) & Hex(crcRes).PadLeft(8, "0"c)
    End Function


End Module
