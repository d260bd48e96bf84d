''' <summary>
''' Checks what the main window showed at the first start, and runs ValidateLicense and the install
''' helper against the harness's LicenseFile. Each test changes that file's presence, date or
''' content, then restores it in a Finally block.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartCopiesDefaultsListsFilesLoadsQueueAndOpensPort()
        Harness.Start()
        Dim shown As String() = Harness.AtStart
        Assert.Equal("CNC*Dnc Version 1.50  (05/12/2015)  (30 Days Left until Demo expires!  Contact your vendor and supply them with your License Seed to obtain an Activation Code!)", shown(0))
        ' O0001.NC is the file the harness writes into the program's default NC folder before the
        ' first start.
        Assert.Equal("O0001.NC", shown(1))
        Assert.Equal("0", shown(2))
        Assert.Equal("True", shown(3))
        Assert.Equal("Queue.xml,Settings.xml", shown(4))
    End Sub

End Class

Public Class LicenceTests

    ''' <summary>Validates with a licence file made the given number of days ago, then gives the file its date back.</summary>
    Private Function Aged(ByVal days As Integer, ByRef msg As String) As Boolean
        Dim made As Date = File.GetLastWriteTime(LicenseFile)
        File.SetLastWriteTime(LicenseFile, Now.AddDays(-days))
        Try
            ' The date is put back in Finally so that later tests see the licence file as it was.
            Return CNCDNC.Licensing.ValidateLicense("", msg)
        Finally
            File.SetLastWriteTime(LicenseFile, made)
        End Try
    End Function

    <Fact>
    Public Sub ValidateLicenseRefusesMissingAndExpiredDemoAndCountsDaysLeft()
        Harness.Start()
        Dim msg As String = ""
        File.Move(LicenseFile, LicenseFile & ".away")
        Try
            Assert.False(CNCDNC.Licensing.ValidateLicense("", msg))
            Assert.Equal("License File Not Found!  Contact your vendor for support!", msg)
        Finally
            File.Move(LicenseFile & ".away", LicenseFile)
        End Try
        Assert.False(Aged(40, msg))
        Assert.Equal("30 Day Demo has Expired!  Contact your vendor for an Activation Code!", msg)
        ' A licence file aged 10 days in a 30-day demo leaves 20 days; at 40 days the demo has
        ' expired.
        Assert.True(Aged(10, msg))
        Assert.StartsWith("20 Days Left until Demo expires!", msg)
    End Sub

    <Fact>
    Public Sub InstallHelperMakesFolderAndLicenceFileAndKeepsAnExistingOne()
        Harness.Start()
        Assert.True(Directory.Exists(CompanyDir))
        File.Move(LicenseFile, LicenseFile & ".away")
        Try
            Assert.Contains("not supported", Harness.Install())
            ' With no licence file, the helper creates one holding 1024; a second run keeps the
            ' file it finds.
            Assert.Equal("1024", File.ReadAllText(LicenseFile).Trim())
            File.WriteAllText(LicenseFile, "kept")
            Harness.Install()
            Assert.Equal("kept", File.ReadAllText(LicenseFile))
        Finally
            File.Delete(LicenseFile)
            File.Move(LicenseFile & ".away", LicenseFile)
        End Try
    End Sub

End Class
