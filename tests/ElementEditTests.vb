''' <summary>全体データ › 要素の削除 (SolDDel1) and 要素の追加 (SolDAdd).</summary>
Public Class ElementEditTests

    Private Shared Function Delete(k1 As String, k2 As String) As List(Of String)
        ' MainData8 opens SolDDel1, which gets the from and to element numbers.
        Return RunForm(Of SolDDel1)(Function(m) m.MainData8, Sub(f)
                                                                                    f.TextBox1.Text = k1 : f.TextBox2.Text = k2
                                                                                End Sub)
    End Function

    Private Shared Function Add(elem As Integer, face As Integer, Optional thickness As String = "1") As List(Of String)
        ' MainData9 opens SolDAdd with the element, its face number and the thickness of the new
        ' element.
        Return RunForm(Of SolDAdd)(Function(m) m.MainData9, Sub(f)
                                                                                   f.TextBox1.Text = elem.ToString() : f.TextBox2.Text = face.ToString()
                                                                                   f.TextBox3.Text = thickness : f.TextBox4.Text = "3"
                                                                               End Sub)
    End Function

    <Fact>
    Public Sub DeleteDropsTheElementAndItsUnusedNodes()
        LoadModel("hex2.au3")
        Assert.Equal({"計算終了確認|新しい構造データをファイルへ出力しますか？"}, Delete("1", "1"))
        ' Deleting element 1 leaves one element and its 20 nodes, with its material 2 moved to
        ' slot 1, and Ndel 1.
        Assert.Equal({1, 20, 2, 1}, {Nelem, Npoint, NumMat(1), Ndel})
        ' The kept element's nodes are renumbered 1..20 in their old order: old node 3 becomes 1.
        Assert.Equal({1, 2.0!}, {NNelem(1, 1), Xdata(1)})
        ' The kept element's node numbers stay distinct after renumbering.
        Assert.Equal(20, Enumerable.Range(1, 20).Select(Function(j) NNelem(1, j)).Distinct().Count())
        ' SaveAsk sets the change flag to 1.
        Assert.Equal(1, KdataChange5)
    End Sub

    <Fact>
    Public Sub DeletingEveryElementIsRefused()
        LoadModel("hex2.au3")
        ' Elements 1 to 2 are the whole model, so nothing may change.
        Assert.Equal({"データエラー|全要素は削除できません！"}, Delete("1", "2"))
        Assert.Equal({2, 32}, {Nelem, Npoint})
    End Sub

    <Theory>
    <InlineData(1, 1, 2, 3.0!)>
    <InlineData(1, 2, 2, -1.0!)>
    <InlineData(1, 3, 1, -1.0!)>
    <InlineData(1, 4, 1, 3.0!)>
    <InlineData(1, 6, 0, -1.0!)>
    <InlineData(2, 5, 0, 5.0!)>
    Public Sub AddGrowsAnElementOutOfEachFace(elem As Integer, face As Integer, axis As Integer, far As Single)
        LoadModel("hex2.au3")
        Assert.Equal({"計算終了確認|新しい構造データをファイルへ出力しますか？"}, Add(elem, face))
        ' The new element shares the face's 8 nodes and adds 12: 32 + 12 = 44. It takes the source
        ' element's material.
        Assert.Equal({3, 44, 3}, {Nelem, Npoint, NumMat(3)})
        ' axis 0, 1, 2 picks X, Y or Z, the direction the chosen face points.
        Dim c = {Xdata, Ydata, Zdata}(axis)
        ' The far face lies one unit out, the corner midsides half way.
        Assert.Equal(far, c(NNelem(3, 1)))
        ' Midside 9 lies half way between far node 1 and node 13 on the source face.
        Assert.Equal((far + c(NNelem(3, 13))) / 2, c(NNelem(3, 9)))
        Dim kh As Integer
        ' DataCheckS returns its error count in kh, and 0 means the added element is well formed.
        DataCheckS(kh)
        Assert.Equal(0, kh)
    End Sub

    <Fact>
    Public Sub ElementsAddedSideBySideShareTheirNodes()
        LoadModel("hex2.au3")
        Add(1, 1)
        Add(2, 1)
        ' The second shares two corners, two corner midsides and one far midside with the first.
        Assert.Equal({4, 51}, {Nelem, Npoint})
        Assert.StartsWith("データＯＫ|", CheckFromMenu())
    End Sub

    <Fact>
    Public Sub AddingOnASharedFaceIsRefused()
        LoadModel("hex2.au3")
        ' Face 5 of element 1 touches element 2, so growing out of it is refused.
        Assert.Equal({"データエラー|他の要素と共有している面です！"}, Add(1, 5))
        Assert.Equal(2, Nelem)
    End Sub
End Class
