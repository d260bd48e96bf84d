''' <summary>
''' Checks the main window's NC file list and its send queue. The tests make NC files with NcFile,
''' then read back the list view, the saved FileListPattern and Queue.xml. Each test opens a fresh
''' main window whose FileListPattern narrows the list to its own files, so files made by other
''' tests do not show.
''' </summary>
Public Class FileListTests

    Private Function Names(ByVal m As CNCDNC.Main) As String()
        Return Ui(Function() m.LVFile.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
    End Function

    <Fact>
    Public Sub PatternIsPrefixMatchAndSavedAsTyped()
        NcFile("F100.NC", 1)
        NcFile("F200.NC", 1)
        NcFile("XF100.NC", 1)
        Dim m As CNCDNC.Main = Open()
        Ui(Sub() m.txtPattern.Text = "F1")
        Ui(Sub() m.btnFListRefresh.PerformClick())
        ' F1 keeps F100.NC but not F200.NC or XF100.NC, so the pattern matches from the start of
        ' the name only.
        Assert.Equal({"F100.NC"}, Names(m))
        Assert.Equal("F1", Setting("FileListPattern"))
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByNameDateOrSize()
        File.SetLastWriteTime(NcFile("SA.NC", 30), Now.AddHours(-2))
        File.SetLastWriteTime(NcFile("SB.NC", 1), Now.AddHours(-1))
        File.SetLastWriteTime(NcFile("SC.NC", 10), Now.AddHours(-3))
        Dim m As CNCDNC.Main = Open("FileListPattern", "S")
        ' OnColumnClick is protected, so a header click is simulated by calling it through
        ' reflection.
        Dim click As Reflection.MethodInfo = GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Equal({"SA.NC", "SB.NC", "SC.NC"}, Names(m))
        Ui(Sub() click.Invoke(m.LVFile, {New ColumnClickEventArgs(1)}))
        ' Column 1 orders by date with the oldest first: SC at 3 hours ago, SA at 2, SB at 1.
        Assert.Equal({"SC.NC", "SA.NC", "SB.NC"}, Names(m))
        Ui(Sub() click.Invoke(m.LVFile, {New ColumnClickEventArgs(2)}))
        ' Column 2 orders by size, that is 1, 10 and 30 lines; column 0 then returns to name
        ' order.
        Assert.Equal({"SB.NC", "SC.NC", "SA.NC"}, Names(m))
        Ui(Sub() click.Invoke(m.LVFile, {New ColumnClickEventArgs(0)}))
        Assert.Equal({"SA.NC", "SB.NC", "SC.NC"}, Names(m))
    End Sub

    <Fact>
    Public Sub PreviewShowsTheFirst200Lines()
        NcFile("V250.NC", 250)
        Dim m As CNCDNC.Main = Open("FileListPattern", "V250")
        Assert.Equal("V250.NC File Preview", Ui(Function() m.lblPreview.Text))
        Assert.Equal(200, Ui(Function() m.lstPreview.Items.Count))
        ' Item 199 is the 200th line written by NcFile, so the last 50 of the 250 lines are left
        ' out.
        Assert.Equal("N200 G01 X200", Ui(Function() m.lstPreview.Items(199)))
    End Sub

End Class

Public Class QueueTests

    <Fact>
    Public Sub QueueAddsNumberedEntriesDeleteRenumbersAndClearAllEmpties()
        NcFile("Q1.NC", 1)
        NcFile("Q2.NC", 1)
        NcFile("Q3.NC", 1)
        Dim m As CNCDNC.Main = Open("FileListPattern", "Q")
        For i As Integer = 0 To 2
            Dim row As Integer = i
            Ui(Sub()
                   m.LVFile.Items(row).Selected = True
                   m.btnQue.PerformClick()
               End Sub)
        Next
        Assert.Equal({"1 Q1.NC Idle", "2 Q2.NC Idle", "3 Q3.NC Idle"}, Queue())
        Ui(Sub() m.LVQueue.Items(1).Selected = True)
        Later(Sub() m.btnDelete.PerformClick())
        Assert.Equal("Are you sure you want to Delete this Queued entry?", Answer(DialogResult.Yes))
        WaitFor(Function() Queue().Length = 2)
        ' Deleting entry 2 renumbers Q3.NC from 3 to 2.
        Assert.Equal({"1 Q1.NC Idle", "2 Q3.NC Idle"}, Queue())
        Later(Sub() m.btnClear.PerformClick())
        Answer(DialogResult.Yes)
        WaitFor(Function() Queue().Length = 0)
        Assert.Equal(0, Ui(Function() m.LVQueue.Items.Count))
    End Sub

End Class
