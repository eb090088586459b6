''' <summary>解析用へ変換 (SolDDat10): the Abaqus/CalculiX input deck.</summary>
Public Class AnalysisOutputTests

    <Fact>
    Public Sub DeckHoldsNodesAndOneElementSetPerMaterial()
        ' hex2 is a two-element, 32-node model with one material per element.
        LoadModel("hex2.au3")
        Dim file = Path.Combine(NewFolder(), "hex2.inp")
        ' Opens SolDDat10 from the AnalFile menu item, fills in the output name, presses 設定 and
        ' collects the messages shown.
        Dim msgs = RunForm(Of SolDDat10)(Function(m) m.AnalFile, Sub(f) f.TextBox1.Text = file)
        Assert.Equal({"ファイル保存完了|データをファイルへ保存しました。"}, msgs)
        Dim lines = IO.File.ReadAllLines(file)
        ' The deck starts with a heading, the model title and *NODE, followed by one line per node
        ' as number and coordinates.
        Assert.Equal({"*HEADING", "TEST two hex 4x2x2", "*NODE", "1, 0, 0, 2"}, lines.Take(4))
        ' The *NODE header is at index 2 and 32 node lines follow it, so the first element header
        ' sits at index 3 + 32 = 35.
        Assert.Equal(3 + 32, Array.IndexOf(lines, "*ELEMENT, TYPE=C3D20, ELSET=M1"))
        ' Each element's 20 nodes are written 16 to a line with a trailing comma, then the last 4
        ' on the next line. The second material then opens its own ELSET.
        Assert.Equal({"1, 13, 15, 17, 19, 1, 3, 5, 7, 14, 16, 18, 20, 2, 4, 6,", "8, 9, 10, 11, 12", "*ELEMENT, TYPE=C3D20, ELSET=M2"}, lines.Skip(36).Take(3))
        Assert.Equal(file, Fy)
        ' The output name is kept in Fy and also written as the seventh line of SolidData.tmp.
        Assert.Equal(file, IO.File.ReadAllLines(Path.Combine(DirOpen, "SolidData.tmp"))(6))
    End Sub

    <Fact>
    Public Sub OutputRefusesAnEmptyNameAndLeavesTheOpenViewAsItWas()
        LoadModel("hex2.au3")
        Using menu = StartMenu()
            menu.MainData5.PerformClick()
            menu.AnalFile.PerformClick()
            ' Pumps messages so the view and the deck form are both open before they are looked
            ' up.
            UiDriver.Pump(100)
            Dim view = Application.OpenForms.OfType(Of E3DDrawC)().Single()
            Dim deck = Application.OpenForms.OfType(Of SolDDat10)().Single()
            Using ui As New UiDriver()
                ' An empty name must bring up the error and leave the deck form open for another
                ' try.
                deck.TextBox1.Text = ""
                deck.Button1.PerformClick()
                Assert.Equal({"データエラー|出力ファイル名が間違っています！"}, ui.Messages)
                Assert.False(deck.IsDisposed)
                deck.TextBox1.Text = Path.Combine(NewFolder(), "hex2.inp")
                deck.Button1.PerformClick()
                ' Closing the view after a good output must add only the save message. No further
                ' dialog appears.
                view.Button4.PerformClick()
                UiDriver.Pump()
                Assert.Equal("ファイル保存完了|データをファイルへ保存しました。", Assert.Single(ui.Messages.Skip(1)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeckNeedsAModel()
        ' With no elements the deck form refuses to write anything.
        Nelem = 0
        Assert.Equal({"データエラー|構造データが入力されていません！"}, RunForm(Of SolDDat10)(Function(m) m.AnalFile, Sub(f) f.TextBox1.Text = Path.Combine(NewFolder(), "x.inp")))
    End Sub

    <Fact>
    Public Sub C3D20OrderGivesPositiveVolumeAndMidsidesBetweenCorners()
        LoadModel("hex2.au3")
        For e = 1 To Nelem
            ' C3D20Order lists which of the element's 20 node slots goes in each deck position.
            Dim n = SolDDat10.C3D20Order.Select(Function(p) NNelem(e, p)).ToArray()
            Dim v = Function(i As Integer) New Double() {Xdata(n(i - 1)), Ydata(n(i - 1)), Zdata(n(i - 1))}
            ' Edges from corner 1 to corners 2, 4 and 5. A positive triple product means the
            ' corner order is right-handed, so the element has positive volume.
            Dim a = v(2).Zip(v(1), Function(p, q) p - q).ToArray(), b = v(4).Zip(v(1), Function(p, q) p - q).ToArray(), c = v(5).Zip(v(1), Function(p, q) p - q).ToArray()
            Dim triple = (a(1) * b(2) - a(2) * b(1)) * c(0) + (a(2) * b(0) - a(0) * b(2)) * c(1) + (a(0) * b(1) - a(1) * b(0)) * c(2)
            Assert.True(triple > 0, "element " & e)
            ' C3D20 midsides 9..20 lie between corners (1,2) (2,3) (3,4) (4,1) (5,6) (6,7) (7,8) (8,5) (1,5) (2,6) (3,7) (4,8).
            Dim pairs = {{1, 2}, {2, 3}, {3, 4}, {4, 1}, {5, 6}, {6, 7}, {7, 8}, {8, 5}, {1, 5}, {2, 6}, {3, 7}, {4, 8}}
            ' Midside 9 + k must lie at the mean of pair k, to four decimals.
            For k = 0 To 11
                Dim p1 = v(pairs(k, 0)), p2 = v(pairs(k, 1)), mid = v(9 + k)
                For d = 0 To 2
                    Assert.Equal((p1(d) + p2(d)) / 2, mid(d), 4)
                Next
            Next
        Next
    End Sub
End Class
