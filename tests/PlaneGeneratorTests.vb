''' <summary>３次元平面の利用 › 四角形 / 三角形のメッシュ生成: Plate3D1 and Plate3D2.</summary>
Public Class PlaneGeneratorTests

    ''' <summary>
    ''' FillBoxes puts the values into the form's boxes, and the answers are queued for the dialogs
    ''' that follow.
    ''' </summary>
    Private Shared Function Generate(Of T As Form)(item As Func(Of SolDMenu, MenuItem), values As String(), ParamArray answers() As Object) As List(Of String)
        Return RunForm(Of T)(item, Sub(f) FillBoxes(f, values), answers)
    End Function

    ''' <summary>Every node used, no two at one place, and every element turning the same way round as the first.</summary>
    Private Shared Sub AssertSoundMesh()
        ' All node numbers in columns 1 to 8 of NNelem are collected. If the distinct count equals
        ' Npoint, every node is used by some element.
        Dim used = Enumerable.Range(1, Nelem).SelectMany(Function(e) Enumerable.Range(1, 8).Select(Function(i) NNelem(e, i))).Distinct().Count()
        Assert.Equal(Npoint, used)
        ' Coordinates are formatted to four decimals, so two nodes that agree to that precision
        ' count as one place.
        Dim places = Enumerable.Range(1, Npoint).Select(Function(i) $"{X(i):F4} {Y(i):F4} {Z(i):F4}").Distinct().Count()
        Assert.Equal(Npoint, places)
        Dim normal = Function(e As Integer) As Double()
                         ' Entries 1, 3 and 7 are three corners of the element, so (b − a) × (c −
                         ' a) is its face normal.
                         Dim a = NNelem(e, 1), b = NNelem(e, 3), c = NNelem(e, 7)
                         Dim u = {X(b) - X(a), Y(b) - Y(a), Z(b) - Z(a)}, w = {X(c) - X(a), Y(c) - Y(a), Z(c) - Z(a)}
                         Return {u(1) * w(2) - u(2) * w(1), u(2) * w(0) - u(0) * w(2), u(0) * w(1) - u(1) * w(0)}
                     End Function
        Dim n1 = normal(1)
        For e = 1 To Nelem
            Dim n = normal(e)
            ' A positive dot product with element 1's normal means the element faces the same
            ' side.
            Assert.True(n(0) * n1(0) + n(1) * n1(1) + n(2) * n1(2) > 0, "element " & e & " turns the other way")
        Next
    End Sub

    <Fact>
    Public Sub TiltedQuadrilateral()
        ' The values are four corners, (0,0,0), (30,0,0), (30,20,10) and (0,20,10), followed by 3
        ' and 2 divisions.
        Dim msgs = Generate(Of Plate3D1)(Function(m) m.MenuPL3D1, {"0", "0", "0", "30", "0", "0", "30", "20", "10", "0", "20", "10", "3", "2"}, DialogResult.No)
        Assert.Equal({"計算終了確認|平面メッシュデータをファイルへ出力しますか？"}, msgs)
        ' A 3 × 2 mesh of 8-node quadrilaterals has 6 elements and (2·3 + 1)(2·2 + 1) − 3·2 = 35 −
        ' 6 = 29 nodes.
        Assert.Equal({29, 6}, {Npoint, Nelem})
        AssertSoundMesh()
        ' Seen from the default eye (−Y, above +Z) the corners run counter-clockwise, and so do the elements.
        Dim a = NNelem(1, 1), b = NNelem(1, 3), c = NNelem(1, 7)
        ' This is the Z part of the cross product on the XY projection, and it is positive for a
        ' counter-clockwise turn seen from +Z.
        Assert.True((X(b) - X(a)) * (Y(c) - Y(a)) - (Y(b) - Y(a)) * (X(c) - X(a)) > 0)
        ' On this plane z = y/2, so the node at y = 5 lies at z = 2.5.
        Assert.Equal({20.0!, 5.0!, 2.5!}, {X(NNelem(2, 4)), Y(NNelem(2, 4)), Z(NNelem(2, 4))})
    End Sub

    <Fact>
    Public Sub TriangleSavedAndExtruded()
        Dim file = Path.Combine(NewFolder(), "tri.aun")
        ' The values are three corners and 2 divisions. The queued Yes and file name save the
        ' mesh.
        Dim msgs = Generate(Of Plate3D2)(Function(m) m.MenuPL3D2, {"0", "0", "0", "20", "0", "0", "0", "20", "0", "2"}, DialogResult.Yes, file)
        Assert.Equal("ファイル保存完了|データをファイルへ保存しました。", msgs.Last())
        Assert.Equal({49, 12}, {Npoint, Nelem})
        AssertSoundMesh()
        Using menu = StartMenu()
            menu.MenuPL3D5.PerformClick()
            UiDriver.Pump(100)
            Using form = Application.OpenForms.OfType(Of MeshAuzN)().Single(), ui As New UiDriver(DialogResult.No)
                form.RadioButton2.PerformClick()
                form.TextBox2.Text = "1"
                form.TextBox3.Text = file
                form.TextBox5.Text = "4"
                form.Button3.PerformClick()
                UiDriver.Pump()
                Assert.Equal("計算終了確認|構造データファイルへ出力しますか？", ui.LastMessage)
            End Using
        End Using
        Assert.Equal(12, Nelem)
    End Sub

    <Fact>
    Public Sub GeneratorsRefuseNoDivisionsAndFlatShapes()
        ' Zero divisions are refused.
        Assert.Equal({"データエラー|分割数が間違っています！"}, Generate(Of Plate3D1)(Function(m) m.MenuPL3D1, {"0", "0", "0", "1", "0", "0", "1", "1", "0", "0", "1", "0", "0", "2"}))
        ' Four corners on one line are refused as a dimension error.
        Assert.Equal({"データエラー|寸法が間違っています！"}, Generate(Of Plate3D1)(Function(m) m.MenuPL3D1, {"0", "0", "0", "1", "0", "0", "2", "0", "0", "3", "0", "0", "2", "2"}))
        ' Three corners on one line are refused the same way.
        Assert.Equal({"データエラー|寸法が間違っています！"}, Generate(Of Plate3D2)(Function(m) m.MenuPL3D2, {"0", "0", "0", "1", "1", "1", "2", "2", "2", "2"}))
    End Sub
End Class
