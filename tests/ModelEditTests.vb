''' <summary>全体データ › データ入力・修正 (SolDDat1), 構造モデルの移動 (SolDDat8), 構造の反転 (SolDDat5).</summary>
Public Class ModelEditTests

    ''' <summary>
    ''' The expected result of CheckFromMenu, as a title and a message joined by "|"; several tests
    ''' compare against it after an edit to show the changed model still passes the data check.
    ''' </summary>
    Private Const DataOk = "データＯＫ|データのエラーチェックが終了しました！"

    <Fact>
    Public Sub DataInputShowsTheModelAndStoresChanges()
        LoadModel("hex2.au3")
        ' RunForm opens SolDDat1 from the MainData1 menu item and runs the lambda on the open
        ' form. The messages it returns are compared as "title|text" strings.
        Dim msgs = RunForm(Of SolDDat1)(Function(m) m.MainData1, Sub(f)
                                                                                        ' hex2.au3 holds 32 nodes and 2 elements. Rows with
                                                                                        ' IsNewRow are left out of the count, because an
                                                                                        ' editable grid keeps a blank row for new input at
                                                                                        ' its end.
                                                                                        Assert.Equal(32, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                                                                                        Assert.Equal(2, f.DataGridView2.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                                                                                        f.DataGridView1.Rows(6).Cells(1).Value = "0.25"
                                                                                        f.DataGridView2.Rows(0).Cells(1).Value = "3"
                                                                                    End Sub)
        Assert.Equal({"計算終了確認|新しい構造データをファイルへ出力しますか？"}, msgs)
        Assert.Equal({0.25!, 3.0!}, {Xdata(7), NumMat(1)})
        ' The counts are unchanged, and KdataChange5 = 1 marks the model as changed by the edit.
        Assert.Equal({32, 2, 1}, {Npoint, Nelem, KdataChange5})
    End Sub

    <Fact>
    Public Sub DataInputEntersAModelFromNothingAndDropsDeletedRows()
        LoadModel("hex2.au3")
        ' The node and element arrays are copied before the counts are zeroed, so the rows typed
        ' below can be taken from the loaded model.
        Dim xs = Xdata.Clone(), ys = Ydata.Clone(), zs = Zdata.Clone(), nn = NNelem.Clone()
        Npoint = 0 : Nelem = 0 : NEcross = 3
        Dim file = Path.Combine(NewFolder(), "one.au3")
        Using menu = StartMenu()
            menu.MainData1.PerformClick()
            UiDriver.Pump(100)
            ' UiDriver answers the dialogs in order: Yes to the output question, then the file
            ' name for the save dialog.
            Using f = Application.OpenForms.OfType(Of SolDDat1)().Single(), ui As New UiDriver(DialogResult.Yes, file)
                For i = 1 To 21
                    ' Each node row holds its number and its three coordinates.
                    f.DataGridView1.Rows.Add(i, xs(i), ys(i), zs(i))
                Next
                For e = 1 To 2
                    Dim row As New List(Of Object) From {e, e}
                    row.AddRange(Enumerable.Range(1, 20).Select(Function(j) CObj(nn(e, j))))
                    f.DataGridView2.Rows.Add(row.ToArray())
                Next
                ' The second element and the 21st node are deleted again.
                f.DataGridView2.Rows.RemoveAt(1)
                f.DataGridView1.Rows.RemoveAt(20)
                f.Button1.PerformClick()
                UiDriver.Pump()
                Assert.Equal("ファイル保存完了|データをファイルへ保存しました。", ui.LastMessage)
            End Using
        End Using
        Assert.Equal(0, NEcross)
        Npoint = 0
        DfileInputU(file)
        Assert.Equal({20, 1}, {Npoint, Nelem})
        Assert.Equal(DataOk, CheckFromMenu())
    End Sub

    <Fact>
    Public Sub DataInputRefusesACellThatIsNotANumber()
        LoadModel("hex2.au3")
        Dim msgs = RunForm(Of SolDDat1)(Function(m) m.MainData1, Sub(f)
                                                                                        ' Typed into the cell's editor, as a person types it over the value.
                                                                                        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(1)
                                                                                        ' BeginEdit(True) selects the cell's text, and
                                                                                        ' setting EditingControl.Text replaces it through
                                                                                        ' the editor, not through Cell.Value.
                                                                                        f.DataGridView1.BeginEdit(True)
                                                                                        f.DataGridView1.EditingControl.Text = "abc"
                                                                                        f.DataGridView1.EndEdit()
                                                                                        f.DataGridView1.Rows.RemoveAt(31)
                                                                                    End Sub)
        Assert.Equal({"データエラー|数値でないデータがあります！"}, msgs)
        ' Npoint is converted with CSng so both values share one element type in the array.
        Assert.Equal({32, 0!}, {CSng(Npoint), Xdata(1)})
    End Sub

    <Fact>
    Public Sub MoveTurnsThenShifts()
        LoadModel("hex2.au3")
        RunForm(Of SolDDat8)(Function(m) m.MainData6, Sub(f)
                                                                              ' The shift of 10 goes in TextBox1 and the 90° turn
                                                                              ' in TextBox6. Turning first gives (4, 0, 2) → (0,
                                                                              ' 4, 2) → (10, 4, 2); shifting first would give (14,
                                                                              ' 0, 2) → (0, 14, 2).
                                                                              f.TextBox1.Text = "10" : f.TextBox6.Text = "90"
                                                                          End Sub)
        ' Node 22 at (4, 0, 2) turns to (0, 4, 2) and moves to (10, 4, 2).
        Assert.Equal({10.0, 4.0, 2.0}, {Math.Round(Xdata(22), 4), Math.Round(Ydata(22), 4), Math.Round(Zdata(22), 4)})
        Assert.Equal(1, KdataChange5)
        Assert.Equal(DataOk, CheckFromMenu())
    End Sub

    ''' <summary>
    ''' Each case is a right-hand turn of the point (4, 0, 2). About X: y' = y·cos − z·sin = −2 and
    ''' z' = 0. About Y: x' = x·cos + z·sin = 2 and z' = −x·sin + z·cos = −4. About Z: (0, 4, 2).
    ''' </summary>
    <Theory>
    <InlineData(90, 0, 0, 4, -2, 0)>
    <InlineData(0, 90, 0, 2, 0, -4)>
    <InlineData(0, 0, 90, 0, 4, 2)>
    Public Sub TurnAboutEachAxis(xr As Single, yr As Single, zr As Single, x As Double, y As Double, z As Double)
        ' Index 0 is a placeholder, so ModelTrans(1, …) moves only the point (4, 0, 2) at index 1.
        Dim px = {0!, 4.0!}, py = {0!, 0!}, pz = {0!, 2.0!}
        ' All shifts are zero, so the matrix built here only turns the point.
        TmatrixCalA(0, 0, 0, xr, yr, zr)
        ModelTrans(1, px, py, pz)
        Assert.Equal({x, y, z}, {Math.Round(px(1), 4), Math.Round(py(1), 4), Math.Round(pz(1), 4)})
    End Sub

    <Fact>
    Public Sub MirrorNegatesCoordinatesAndKeepsElementsPositive()
        LoadModel("hex2.au3")
        RunForm(Of SolDDat5)(Function(m) m.MenuReverse2, Sub(f)
                                                                                 ' RadioButton1 with 0 reflects through the plane X =
                                                                                 ' 0. The X range 0..4 becomes −4..0, and
                                                                                 ' CheckFromMenu must still accept the elements
                                                                                 ' afterwards.
                                                                                 f.RadioButton1.Checked = True : f.TextBox1.Text = "0"
                                                                             End Sub)
        Assert.Equal({-4.0!, 0!}, {Xdata.Skip(1).Min(), Xdata.Skip(1).Max()})
        Assert.Equal(DataOk, CheckFromMenu())
        ' The model is reloaded so the second reflection starts from the original coordinates.
        LoadModel("hex2.au3")
        RunForm(Of SolDDat5)(Function(m) m.MenuReverse2, Sub(f)
                                                                                 ' RadioButton3 with 1 reflects through Z = 1 by z' =
                                                                                 ' 2·1 − z. The range 0..2 maps onto itself, and node
                                                                                 ' 13 ends at 2 because it started at 0.
                                                                                 f.RadioButton3.Checked = True : f.TextBox1.Text = "1"
                                                                             End Sub)
        Assert.Equal({0!, 2.0!}, {Zdata.Skip(1).Min(), Zdata.Skip(1).Max()})
        Assert.Equal(2.0!, Zdata(13))
        Assert.Equal(DataOk, CheckFromMenu())
    End Sub
End Class
