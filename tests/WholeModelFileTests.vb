''' <summary>全体データ: read, save, recent files, backup option, midside nodes, renumbering, exit, guards.</summary>
Public Class WholeModelFileTests

    ''' <summary>
    ''' The path is queued after firstAnswers, so any earlier boxes take their answers first and the
    ''' file dialog then receives the path. The driver is returned still running, and the caller
    ''' disposes of it.
    ''' </summary>
    Private Shared Function ReadThroughMenu(menu As SolDMenu, file As String, ParamArray firstAnswers() As Object) As UiDriver
        Dim ui As New UiDriver(firstAnswers.Concat({file}).ToArray())
        menu.MainData0.PerformClick()
        UiDriver.Pump()
        Return ui
    End Function

    <Fact>
    Public Sub ReadMakesBackupAndPutsFileOnTopOfRecentList()
        Dim file = CopyOf("hex2.au3")
        Using menu = StartMenu()
            ' With backup on, the read must leave a .bak copy beside the file.
            KdataBackup = 1
            ' Cleared so that the 32 asserted below can only come from the read.
            Npoint = 0
            ReadThroughMenu(menu, file).Dispose()
            Assert.Equal(32, Npoint)
            Assert.Equal(2, Nelem)
            Assert.Equal(0, KdataChange5)
            Assert.True(IO.File.Exists(Path.ChangeExtension(file, ".bak")))
            Assert.Equal(file, IO.File.ReadAllLines(Path.Combine(DirOpen, "UseFile.tmp"))(24))
            Assert.Equal(file, IO.File.ReadAllLines(Path.Combine(DirOpen, "SolidData.tmp"))(4))
            ' OnPopup is protected, so it is invoked through reflection to raise the popup that
            ' refreshes the recent items' texts.
            GetType(MenuItem).GetMethod("OnPopup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(menu.UseFileE, {EventArgs.Empty})
            Assert.Equal("1: " & file, menu.UseFileE1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FileNameCutsOnlyAtTheDotOfTheFileName()
        Dim root = ""
        ' The folder names contain dots, but only the dot in the last name is cut, so "v1.2"
        ' survives; a name with no dot is returned unchanged.
        FileName("/home/a.b/v1.2\m.au3", root)
        Assert.Equal("/home/a.b/v1.2\m", root)
        FileName("/home/a.b/m", root)
        Assert.Equal("/home/a.b/m", root)
    End Sub

    <Fact>
    Public Sub ReadOverUnsavedModelAsksFirstAndNoKeepsTheModel()
        Dim file = CopyOf("hex2.au3")
        Using menu = StartMenu()
            ' Nodes present and KdataChange5 set to 1 mark an unsaved model, so reading must first
            ' ask whether to discard it.
            Npoint = 5
            KdataChange5 = 1
            Using ui As New UiDriver(DialogResult.No)
                menu.MainData0.PerformClick()
                UiDriver.Pump()
                Assert.Contains("立体データ変更の警告|", ui.LastMessage)
            End Using
            Assert.Equal(5, Npoint)
            ' Yes answers the warning, and the path then goes to the file dialog.
            ReadThroughMenu(menu, file, DialogResult.Yes).Dispose()
            Assert.Equal(32, Npoint)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesWhatReadGivesBack()
        LoadModel("hex2.au3")
        Dim file = Path.Combine(NewFolder(), "out.au3")
        Using menu = StartMenu(), ui As New UiDriver(file)
            Dim x7 = Xdata(7)
            ' 0.25 is exact in Single, so the value read back can be compared for equality.
            Xdata(7) = 0.25
            KdataChange5 = 1
            menu.MainData3.PerformClick()
            UiDriver.Pump()
            Assert.Equal("ファイル保存完了|データをファイルへ保存しました。", ui.LastMessage)
            Assert.Equal(0, KdataChange5)
            ' The connectivity is copied before the re-read, which overwrites NNelem.
            Dim nodes = CType(NNelem.Clone(), Integer(,))
            Npoint = 0
            DfileInputU(file)
            Assert.Equal(32, Npoint)
            Assert.Equal(0.25!, Xdata(7))
            Assert.Equal(nodes, NNelem)
        End Using
    End Sub

    <Fact>
    Public Sub RecentFileItemOpensThatFile()
        Dim file = CopyOf("hex2.au3")
        Using menu = StartMenu()
            ' Row 5, column 1 is the first recent entry shown as UseFileE1.
            UFile(5, 1) = file
            Npoint = 0
            Using ui As New UiDriver(file)
                menu.UseFileE1.PerformClick()
                UiDriver.Pump()
            End Using
            Assert.Equal(32, Npoint)
            Assert.Equal(file, Fm)
        End Using
    End Sub

    <Fact>
    Public Sub RecentListMovesEntryToTopAndDropsTheSeventh()
        For i = 1 To 6
            UFile(5, i) = "f" & i
        Next
        ' A fresh folder, so any list file written here stays apart from other tests' files.
        DirOpen = NewFolder()
        ' Slot 0 holds the incoming name. "f4" is already fourth, so it moves to the top: f1 to f3
        ' shift down one place, and f5 and f6 stay where they are.
        UFile(5, 0) = "f4"
        UFileAdd(5)
        Assert.Equal({"f4", "f1", "f2", "f3", "f5", "f6"}, Enumerable.Range(1, 6).Select(Function(i) UFile(5, i)))
        ' A name not yet listed pushes every entry down one place, and f6 falls off the end.
        UFile(5, 0) = "new"
        UFileAdd(5)
        Assert.Equal({"new", "f4", "f1", "f2", "f3", "f5"}, Enumerable.Range(1, 6).Select(Function(i) UFile(5, i)))
    End Sub

    <Fact>
    Public Sub BackupOptionTogglesAndIsKept()
        Using menu = StartMenu()
            KdataBackup = 1
            ' The click toggles the check, so Checked True becomes False; KdataBackup becomes 0
            ' and is written as the first line of SolDMenu.tmp, which OptFileIn then reads back.
            menu.MenuItem9.Checked = True
            menu.MenuItem9.PerformClick()
            Assert.False(menu.MenuItem9.Checked)
            Assert.Equal(0, KdataBackup)
            Assert.Equal("0", IO.File.ReadAllLines(Path.Combine(DirOpen, "SolDMenu.tmp"))(0))
            KdataBackup = 1
            OptFileIn()
            Assert.Equal(0, KdataBackup)
        End Using
    End Sub

    <Fact>
    Public Sub ReaderRefusesOtherElementKinds()
        LoadModel("hex2.au3")
        Dim file = Path.Combine(NewFolder(), "tet.au3")
        ' The first line declares element kind 1; the reader refuses the file, and the 32 nodes
        ' loaded from the sample stay in memory.
        IO.File.WriteAllLines(file, {"要素種類（0:六面体、1:四面体）, 1", "tet", "節点数, 4", "要素数, 1"})
        Using ui As New UiDriver()
            DfileInputU(file)
            Assert.Equal("データエラー|六面体要素以外は使用できません！", ui.LastMessage)
        End Using
        Assert.Equal(32, Npoint)
    End Sub

    <Fact>
    Public Sub MidsideNodesMoveToTheMiddleOfSkewedEdges()
        LoadModel("hex2.au3")
        ' Corner 3 (shared by both elements) is moved off the grid; midsides 2, 4, 10, 21 and 8 keep old places.
        Xdata(3) = 2.6 : Ydata(3) = -0.4 : Zdata(3) = 2.2
        ' Midside node 8 is displaced; regenerating the midside nodes puts it back at X 0.
        Xdata(8) = 0.3
        ' Answered No, so the offer to save is declined.
        Using menu = StartMenu(), ui As New UiDriver(DialogResult.No)
            menu.MainData2.PerformClick()
            Assert.Contains("ファイル保存|", ui.LastMessage)
        End Using
        ' Each midside node goes to the mean of its edge's two corners; for example, node 2's X of
        ' 1.3 is half of corner 3's 2.6, since its other corner lies at X 0.
        Assert.Equal({1.3!, -0.2!, 2.1!}, {Xdata(2), Ydata(2), Zdata(2)})
        Assert.Equal({2.3!, 0.8!, 2.1!}, {Xdata(4), Ydata(4), Zdata(4)})
        Assert.Equal({2.3!, -0.2!, 1.1!}, {Xdata(10), Ydata(10), Zdata(10)})
        Assert.Equal({3.3!, -0.2!, 2.1!}, {Xdata(21), Ydata(21), Zdata(21)})
        Assert.Equal(0.0!, Xdata(8))
    End Sub

    <Fact>
    Public Sub RenumberingLowersBandWidthOfSample()
        LoadModel("hex2.au3")
        Using menu = StartMenu(), ui As New UiDriver(DialogResult.No)
            ' Renumbering the sample lowers the band width from 30 to 20 and sets KdataChange5 to
            ' 1.
            menu.MainData10.PerformClick()
            Assert.Contains("バンド幅が 30から 20に改良されます！", ui.LastMessage)
            Assert.Equal(1, KdataChange5)
            ' Renumbered once more, it cannot improve.
            menu.MainData10.PerformClick()
            Assert.Contains("バンド幅は 20のままで改良されません！", ui.LastMessage)
        End Using
        ' All 20 positions of both elements still use 32 distinct nodes, so renumbering only
        ' permutes the numbers.
        Dim used = Enumerable.Range(1, 2).SelectMany(Function(e) Enumerable.Range(1, 20).Select(Function(i) NNelem(e, i))).Distinct()
        Assert.Equal(32, used.Count())
    End Sub

    <Fact>
    Public Sub BandWidthIsLargestNodeGapInAnElementPlusOne()
        LoadModel("hex2.au3")
        ' The identity map from 0 to 32 measures the numbering as loaded, and gives the same 30
        ' that renumbering starts from.
        Dim same = Enumerable.Range(0, 33).ToArray()
        Dim mb As Integer
        BandWidth2(mb, same)
        Assert.Equal(30, mb)
    End Sub

    <Fact>
    Public Sub ExitAsksForEachUnsavedSetAndNoCancels()
        Using menu = StartMenu()
            ' Three data sets are marked unsaved, so exiting shows three boxes; Yes, Yes and then
            ' No on the third, about the solid mesh, cancels the exit.
            KdataChange3 = 1
            KdataChange4 = 1
            KdataChange5 = 2
            Using ui As New UiDriver(DialogResult.Yes, DialogResult.Yes, DialogResult.No)
                menu.MenuEnd.PerformClick()
                Assert.Equal(3, ui.Messages.Count)
                Assert.StartsWith("立体データ変更の警告|立体メッシュデータが保存されていません", ui.LastMessage)
            End Using
            ' The flags are cleared so that closing the menu and later tests meet no unsaved data.
            KdataChange3 = 0 : KdataChange4 = 0 : KdataChange5 = 0
        End Using
    End Sub

    <Fact>
    Public Sub ItemsThatNeedAModelRefuseWithoutOne()
        ' With no elements, each of the 12 items shows the same error box, and the driver closes
        ' each of them with OK.
        Nelem = 0
        Using menu = StartMenu(), ui As New UiDriver()
            For Each item In {menu.MainData2, menu.MainData5, menu.MainData6, menu.MainData8, menu.MainData9,
                              menu.MainData10, menu.MenuDivide2, menu.MenuSlope, menu.MenuCircBR, menu.MenuReverse2,
                              menu.PartData4, menu.CrosData4}
                item.PerformClick()
            Next
            Assert.Equal(12, ui.Messages.Count)
            Assert.All(ui.Messages, Sub(m) Assert.Equal("データエラー|構造データが入力されていません！", m))
        End Using
    End Sub
End Class
