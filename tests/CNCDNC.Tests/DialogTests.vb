''' <summary>
''' Drives the settings, licence and About dialogs from the main window's menu as a user would, and
''' reads their fields on the UI thread through the harness. A click that opens a modal dialog or
''' message box goes through Later, because a blocking Invoke would not return while the box is up.
''' The test then waits for the box with Dialog or Answer, and reads the saved Settings.xml to see
''' what was stored or kept.
''' </summary>
Public Class DialogTests

    ''' <summary>Clicks a menu item and returns the dialog it opens.</summary>
    Private Function Opened(Of T As Form)(ByVal item As MenuItem) As T
        Later(Sub() item.PerformClick())
        Return Dialog(Of T)()
    End Function

    ''' <summary>Saves, says Yes to the warning, and returns the refusal that follows.</summary>
    Private Function SaveRefused(ByVal s As CNCDNC.COMSetup) As String
        ' Save first asks for confirmation, which is answered Yes; the refusal that follows is an
        ' OK box, and its text is returned.
        Later(Sub() s.btnSave.PerformClick())
        Answer(DialogResult.Yes)
        Return Answer(DialogResult.OK)
    End Function

    <Fact>
    Public Sub SettingsShowStoredValuesAndSaveChanges()
        Dim m As CNCDNC.Main = Open("COMEOBDelay", "250", "COMSettings", "115200,N,8,1")
        Dim s As CNCDNC.COMSetup = Opened(Of CNCDNC.COMSetup)(m.mnSettings)
        Assert.Equal(NcDir, Ui(Function() s.txtPath.Text))
        Assert.Equal(250D, Ui(Function() s.nudEOBDelay.Value))
        ' Handshake is not among the settings passed to Open, so this value comes from the default
        ' Settings.xml that Open copies.
        Assert.Equal("Xon/Xoff", Ui(Function() s.cbHandshake.Text))
        Assert.Equal("115200", Ui(Function() s.cbBaud.Text))
        Ui(Sub() s.nudEOBDelay.Value = 500)
        Later(Sub() s.btnSave.PerformClick())
        Answer(DialogResult.Yes)
        ' Save runs on the UI thread through Later, so the file is polled until the new delay
        ' appears.
        WaitFor(Function() Setting("COMEOBDelay") = "500")
        ' The port list holds no COM number under Linux, so no port is selected: the stored one stays.
        Assert.Equal("1", Setting("COMPort"))
        Assert.Equal("115200,N,8,1", Setting("COMSettings"))
    End Sub

    <Fact>
    Public Sub SettingsRefuseEmptyOrMissingProductionPath()
        Dim s As CNCDNC.COMSetup = Opened(Of CNCDNC.COMSetup)(Open().mnSettings)
        Ui(Sub()
               s.nudEOBDelay.Value = 700
               s.txtPath.Text = ""
           End Sub)
        Assert.Equal("Production NC File Path is required!", SaveRefused(s))
        Ui(Sub() s.txtPath.Text = Path.Combine(Work, "missing"))
        Assert.Equal("Production NC File Path does Not Exist!", SaveRefused(s))
        ' After both refusals the changed delay of 700 was never written, so the stored value is
        ' still 0.
        Assert.Equal("0", Setting("COMEOBDelay"))
        Ui(Sub() s.btnCancel.PerformClick())
    End Sub

    <Fact>
    Public Sub LicenceDialogRefusesBadCodesAndSavesNothing()
        Dim m As CNCDNC.Main = Open()
        Dim f As CNCDNC.frmLicensing = Opened(Of CNCDNC.frmLicensing)(m.mnuLicense)
        Assert.Contains("Days Left", Ui(Function() f.txtProductStatus.Text))
        For Each code As String In {"", "X12", "LXYZ", "L1234"}
            Ui(Sub() f.txtActCode.Text = code)
            Later(Sub() f.btnSave.PerformClick())
            ' An empty code and each malformed one are refused with an OK box, and nothing reaches
            ' lcode.
            Assert.Equal(If(code = "", "Activation Code Required!", "Invalide Activation Code!"), Answer(DialogResult.OK))
        Next
        Assert.Equal("", Setting("lcode"))
        Ui(Sub() f.btnCancel.PerformClick())
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndCopyrightAndClosesOnOk()
        Dim m As CNCDNC.Main = Open()
        Dim a As CNCDNC.frmAbout = Opened(Of CNCDNC.frmAbout)(m.MenuItem2)
        Assert.Equal(CNCDNC.Data.APP_VERSION, Ui(Function() a.lblVersion.Text))
        Assert.Equal(CNCDNC.Data.APP_COPYR, Ui(Function() a.lblCopyright.Text))
        Ui(Sub() a.btnOK.PerformClick())
        WaitFor(Function() Not Ui(Function() a.Visible))
    End Sub

End Class
