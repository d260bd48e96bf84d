Imports System
Imports System.Data
Imports System.Data.SqlClient

Public Class frmLicensing

    Public dtCollector As DataTable
    Public mszCon As String

    ''' <summary>
    ''' Shows the local seed, the stored activation code and the license status.
    ''' </summary>
    Private Sub frmLicensing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lic As New GetMacAddressFromIPAddress
        txtLicenseSeed.Text = lic.GetLocalMacAddress()

        txtActCode.Text = gLicenseCode
        Dim bValidated As Boolean
        Dim szMsg As String = ""
        bValidated = Licensing.ValidateLicense(gLicenseCode, szMsg)
        ' ValidateLicense also returns True during the trial, so editing is locked only when the
        ' message says the product is activated.
        If bValidated And szMsg.StartsWith("Product") Then
            txtActCode.Enabled = False
            btnSave.Enabled = False
        End If
        txtProductStatus.Text = szMsg
    End Sub

    ''' <summary>
    ''' Runs cheap checks first (non-empty, leading L, hex after it) so each failure shows a message
    ''' and returns focus to the box. Only a code that passes ValidateActivationCode is written to
    ''' gLicenseCode and the settings file.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtActCode.Text.Length = 0 Then
            MsgBox("Activation Code Required!", MsgBoxStyle.Exclamation)
            txtActCode.Focus()
            Exit Sub
        End If
        ' This test is case-sensitive, so a lowercase l is refused before the case-insensitive
        ' comparison in ValidateActivationCode is reached.
        If txtActCode.Text.Substring(0, 1) <> "L" Then
            MsgBox("Invalide Activation Code!", MsgBoxStyle.Exclamation)
            txtActCode.Focus()
            Exit Sub
        End If
        Dim lngACode As Long
        Try
            ' Rejects codes whose part after L is not hexadecimal or does not fit in 64 bits.
            lngACode = Convert.ToInt64(txtActCode.Text.Substring(1), 16)
        Catch ex As Exception
            MsgBox("Invalide Activation Code!", MsgBoxStyle.Exclamation)
            txtActCode.Focus()
            Exit Sub
        End Try
        If Licensing.ValidateActivationCode(txtActCode.Text) = False Then
            MsgBox("Invalide Activation Code!", MsgBoxStyle.Exclamation)
            txtActCode.Focus()
            Exit Sub
        End If

        gLicenseCode = txtActCode.Text
        Dim Config As New System.Xml.XmlDocument
        ' The settings file must already exist and contain a config/lcode element; otherwise
        ' SelectSingleNode returns Nothing and setting InnerText throws.
        Config.Load(AppDataPath & CfgFName)
        Dim ACodeNode As System.Xml.XmlNode = Config.SelectSingleNode("config/lcode")
        ACodeNode.InnerText = gLicenseCode
        Config.Save(AppDataPath & CfgFName)

        ' OK tells the caller that the new code was accepted and saved.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

End Class
'================================================================================================
Public Class GetMacAddressFromIPAddress

    Private Const MACADDR_LEN As Integer = 6


    ''' <summary>
    ''' Get Mac Address from Host Name.
    ''' </summary>
    ''' <param name="sName">Remote host name or IP Address</param>
    ''' <returns>Mac Address</returns>
    ''' <remarks></remarks>
    Public Function GetMacAddress(ByVal sName As String) As String
        Dim sRet As String = String.Empty
        Dim eName As System.Net.IPHostEntry = Nothing
        eName = System.Net.Dns.GetHostEntry(sName)
        Dim aIP() As System.Net.IPAddress = eName.AddressList
        Dim sAryOneMacRecord(3) As String
        ' Every address of the host gets an ARP request and the loop keeps the last result, so for
        ' a host with several addresses the MAC returned belongs to the last one listed.
        For Each ip As System.Net.IPAddress In aIP
            sAryOneMacRecord(1) = ip.ToString
            ' An upper bound of MACADDR_LEN gives 7 bytes, and only the first 6 are formatted
            ' below.
            Dim aMac(MACADDR_LEN) As Byte    '0 --MACADDR_LEN: for all MAC address
            Dim iLength As Integer = aMac.Length
            ' A non-IPv4 address is passed as 0.
            Dim I As Integer = SendARP(IPv4AddressBytesToInteger(ip), 0, aMac, iLength)
            ' BitConverter writes hyphen-separated hex pairs, and the Return removes the hyphens,
            ' so 00-1A-2B-3C-4D-5E becomes 001A2B3C4D5E.
            Dim sMacTpm As String = System.BitConverter.ToString(aMac, 0, 6)
            sAryOneMacRecord(2) = sMacTpm
            sRet = sMacTpm
        Next
        Return sRet.Replace("-", "")

    End Function

    ''' <summary>
    ''' Send an ARP request (Address Resolution Protocol) to the destination Host/IP
    ''' </summary>
    ''' <param name="DestIP">Destination IP address</param>
    ''' <param name="SrcIP">Source IP address (easier to leave it to 0...)</param>
    ''' <param name="pMacAddr">Array will be filled with the Mac Address</param>
    ''' <param name="PhyAddrLen">Array's length. Please be sure to respect memory allocation (initial array is filled with zero).</param>
    ''' <returns>The return value should be 0.</returns>
    ''' <remarks>Uses the SendARP Win32 API function, which sends an ARP request</remarks>
    <System.Runtime.InteropServices.DllImport("iphlpapi.dll", ExactSpelling:=True)> _
    Public Shared Function SendARP(ByVal DestIP As Integer, ByVal SrcIP As Integer, _
                                   <System.Runtime.InteropServices.Out()> ByVal pMacAddr As Byte(), ByRef PhyAddrLen As Integer) As Integer
    End Function
    Public Overloads Function IPv4AddressBytesToInteger(ByVal ipaAddress As System.Net.IPAddress) As Integer
        Dim aIPAddressBytes() As Byte = Nothing
        If ipaAddress IsNot Nothing Then
            If ipaAddress.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                aIPAddressBytes = ipaAddress.GetAddressBytes
                Return aIPAddressBytes(0) + (CInt(aIPAddressBytes(1)) << 8) + (CInt(aIPAddressBytes(2)) << 16) + (CInt(aIPAddressBytes(3)) << 24)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns the physical address of the first Ethernet interface in enumeration order, as hex
    ''' with no separators, or an empty string when there is none. This string is the seed shown on
    ''' the form and the input to ValidateActivationCode, so a code keeps validating only while the
    ''' same interface comes first.
    ''' </summary>
    Function GetLocalMacAddress() As String
        Dim sTmp As String
        For Each nic As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
            sTmp = nic.GetPhysicalAddress.ToString
            If nic.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Ethernet Then Return sTmp
        Next
        Return ""
    End Function
End Class
'================================================================================================================
