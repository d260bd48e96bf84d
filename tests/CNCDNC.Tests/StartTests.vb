Public Class StartTests

    <Fact>
    Public Sub StartCopiesDefaultsListsFilesLoadsQueueAndOpensPort()
        Harness.Start()
        Dim shown As String() = Harness.AtStart
        Assert.Equal("CNC*Dnc Version 1.50  (05/12/2015)  (30 Days Left until Demo expires!  Contact your vendor and supply them with your License Seed to obtain an Activation Code!)", shown(0))
        Assert.Equal("O0001.NC", shown(1))
        Assert.Equal("0", shown(2))
        Assert.Equal("True", shown(3))
        Assert.Equal("Queue.xml,Settings.xml", shown(4))
    End Sub

End Class
