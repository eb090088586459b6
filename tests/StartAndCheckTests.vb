''' <summary>The start (SolDMenu_Load) and 全体データ › データチェック（含積分）.</summary>
Public Class StartAndCheckTests

    <Fact>
    Public Sub StartReadsBackupOptionAndRecentFiles()
        ' The option and recent-file files go to the startup folder, because the menu reads them
        ' while loading, before StartMenu moves DirOpen to a fresh folder.
        Dim dir = Application.StartupPath
        File.WriteAllLines(Path.Combine(dir, "SolDMenu.tmp"), {"0", "0"})
        Dim lines = Enumerable.Repeat("", 30).ToArray()
        lines(24) = "model1.au3"
        lines(25) = "model2.au3"
        File.WriteAllLines(Path.Combine(dir, "UseFile.tmp"), lines)
        Try
            Using menu = StartMenu()
                Console.WriteLine("StartupPath " & dir & " DirOpen " & DirOpen)
                Assert.False(menu.MenuItem9.Checked)
                Assert.Equal("1: model1.au3", menu.UseFileE1.Text)
                Assert.Equal("2: model2.au3", menu.UseFileE2.Text)
                Assert.False(menu.UseFileE3.Enabled)
            End Using
        Finally
            File.Delete(Path.Combine(dir, "SolDMenu.tmp"))
            File.Delete(Path.Combine(dir, "UseFile.tmp"))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the two-element sample, lets change alter the globals, then runs the check from the
    ''' menu and returns the text of the last box shown.
    ''' </summary>
    Private Shared Function CheckMessage(Optional change As Action = Nothing) As String
        LoadModel("hex2.au3")
        If change IsNot Nothing Then change()
        Return CheckFromMenu()
    End Function

    <Fact>
    Public Sub DataCheckPassesValidModel()
        Assert.StartsWith("データＯＫ|", CheckMessage())
    End Sub

    <Fact>
    Public Sub DataCheckWithNoModelReportsMissingNodesAndElements()
        Dim msg = CheckMessage(Sub()
                                   Npoint = 0
                                   Nelem = 0
                               End Sub)
        Assert.StartsWith("データエラー|", msg)
        Assert.Contains("節点数が不足です！", msg)
        Assert.Contains("要素数が 0", msg)
    End Sub

    <Fact>
    Public Sub DataCheckStopsAtUndefinedNode()
        ' Node 99 lies far beyond the 32 nodes of the sample, so the check reports it and stops.
        Dim msg = CheckMessage(Sub() NNelem(2, 5) = 99)
        Assert.Contains("節点番号 99は定義されていません！", msg)
        Assert.Contains("データチェックを打切りました！！", msg)
    End Sub

    <Fact>
    Public Sub DataCheckRejectsCornerUsedAsMidside()
        ' Node 1 is a corner of element 1; put it at midside position 2 of element 2 instead of 21.
        Dim msg = CheckMessage(Sub() NNelem(2, 2) = 1)
        Assert.Contains("節点番号 1が頂点と中間節点に使われています！", msg)
    End Sub

    <Fact>
    Public Sub DataCheckRejectsNegativeJacobian()
        ' Swapping the two end faces turns element 1 inside out.
        Dim msg = CheckMessage(Sub()
                                   ' Exchanges node positions 1–8 with 13–20, putting each of one
                                   ' end face's nodes in the place of the other's.
                                   For i = 1 To 8
                                       Dim t = NNelem(1, i)
                                       NNelem(1, i) = NNelem(1, i + 12)
                                       NNelem(1, i + 12) = t
                                   Next
                               End Sub)
        ' The message names the element and its integration point where the Jacobian is negative
        ' or zero.
        Assert.Contains("要素 1の積分点", msg)
        Assert.Contains("面積が負か0", msg)
    End Sub
End Class
