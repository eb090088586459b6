''' <summary>立体直接生成: 四角柱, 円筒, 三角柱, 円柱 and 円断面のリング.</summary>
Public Class DirectSolidTests

    ''' <summary>Fills the form's TextBox1.. in order, presses 設定 (declining the save), then runs the data check from the menu.</summary>
    Friend Shared Function Generate(Of T As Form)(item As Func(Of SolDMenu, MenuItem), ParamArray values() As String) As List(Of String)
        ' Fills TextBox1, TextBox2, … with the values in order, then presses 設定.
        Dim msgs = RunForm(Of T)(item, Sub(f) FillBoxes(f, values))
        ' The data check runs only when generation succeeded, shown by the save prompt being the
        ' sole message. Error messages come back alone.
        If msgs.Count = 1 AndAlso msgs(0).StartsWith("計算終了確認|") Then msgs.Add(CheckFromMenu())
        Return msgs
    End Function

    ''' <summary>Volume of the model by 3 × 3 × 3 Gauss integration of each element's Jacobian.</summary>
    Friend Shared Function Volume() As Double
        ' Three-point Gauss–Legendre rule: points −√0.6, 0, √0.6 with weights 5/9, 8/9, 5/9. The
        ' 27 weight products sum to 8, the volume of the reference cube.
        Dim g = {-Math.Sqrt(0.6), 0, Math.Sqrt(0.6)}, w = {5 / 9, 8 / 9, 5 / 9}
        Dim v As Double = 0, ih As Integer, dj As Single
        For e = 1 To Nelem
            For i = 1 To 20
                ' Loads the element's 20 node coordinates into XE, YE and ZE ahead of the
                ' shape-function and Jacobian calls.
                XE(i) = Xdata(NNelem(e, i)) : YE(i) = Ydata(NNelem(e, i)) : ZE(i) = Zdata(NNelem(e, i))
            Next
            For a = 0 To 2 : For b = 0 To 2 : For c = 0 To 2
                        ShapeFunc(g(a), g(b), g(c))
                        JacobElem(ih, dj)
                        ' Each point adds its weight product times dj. For an element whose dj is
                        ' 1 everywhere this adds 8.
                        v += w(a) * w(b) * w(c) * dj
                    Next : Next : Next
        Next
        Return v
    End Function

    Private Shared Sub AssertGenerated(messages As List(Of String), elements As Integer, nodes As Integer, expected As Double, tolerance As Double)
        ' Expects the save prompt, declined, then a clean data check.
        Assert.Equal({"計算終了確認|新しい構造データをファイルへ出力しますか？", "データＯＫ|データのエラーチェックが終了しました！"}, messages)
        Assert.Equal(elements, Nelem)
        ' A node count of 0 skips the node check for shapes whose count is not pinned.
        If nodes > 0 Then Assert.Equal(nodes, Npoint)
        Assert.InRange(Volume(), expected * (1 - tolerance), expected * (1 + tolerance))
    End Sub

    <Fact>
    Public Sub RectangularPrism()
        ' Divisions 3, 2, 2 give 12 bricks. Nodes are 4·3·3 = 36 corners plus edge midsides 3·3·3
        ' + 2·4·3 + 2·4·3 = 75, for 111. The volume is 50·20·10.
        AssertGenerated(Generate(Of SolDDat11a)(Function(m) m.MenuRectCol, "50", "20", "10", "3", "2", "2"), 12, 111, 50 * 20 * 10, 0.00001)
        Assert.StartsWith("四角柱", Title)
    End Sub

    <Fact>
    Public Sub TubeSectorAndClosedTube()
        ' Tube of outer radius 10 and inner radius 6: π(100 − 36)·60. At 360° the divisions 3·8·2
        ' give 48 elements; at 90° they give 3·4·2 = 24 and a quarter of the volume. Curved sides
        ' keep the error near 0.2%.
        AssertGenerated(Generate(Of SolDDat11c)(Function(m) m.MenuCylinder2, "60", "10", "6", "360", "3", "8", "2"), 48, 0, Math.PI * (100 - 36) * 60, 0.002)
        AssertGenerated(Generate(Of SolDDat11c)(Function(m) m.MenuCylinder2, "60", "10", "6", "90", "3", "4", "2"), 24, 0, Math.PI * (100 - 36) * 60 / 4, 0.002)
    End Sub

    <Fact>
    Public Sub TriangularPrism()
        ' Divisions 2·4·2 give 16 elements, and the volume is base 20 × height 15 / 2 × length 40
        ' = 6000.
        AssertGenerated(Generate(Of SolDDat11e)(Function(m) m.MenuTriCol, "40", "20", "15", "2", "4", "2"), 16, 0, 20 * 15 / 2 * 40, 0.00001)
        ' Node heights must run from 0 to 15, which shows the base was moved onto the zero plane.
        Assert.Equal({0!, 15.0!}, {Zdata.Skip(1).Take(Npoint).Min(), Zdata.Skip(1).Take(Npoint).Max()})
    End Sub

    <Fact>
    Public Sub Cylinder()
        ' Radius 10 and length 60 with divisions 3·4·2 give 24 elements, 149 nodes and volume
        ' π·100·60.
        AssertGenerated(Generate(Of SolDDat11b)(Function(m) m.MenuCylinder, "60", "10", "360", "3", "4", "2"), 24, 149, Math.PI * 100 * 60, 0.02)
    End Sub

    <Fact>
    Public Sub ClosedRingCountsOneStationFewer()
        ' Pappus: a circle of radius 10 revolved at radius 50 encloses 2π·50·π·100. Divisions
        ' 4·4·2 give 32 elements.
        AssertGenerated(Generate(Of SolDDat11f)(Function(m) m.MenuCyl1Ring, "50", "360", "10", "4", "4", "2"), 32, 160, 2 * Math.PI * 50 * Math.PI * 100, 0.06)
    End Sub

    <Fact>
    Public Sub GeneratorsRefuseBadSizesAnglesAndDivisions()
        ' Refused in turn: inner radius 12 above radius 10, angle 400 above 360, a zero division,
        ' and a negative base.
        Assert.Equal({"データエラー|寸法が間違っています！"}, Generate(Of SolDDat11c)(Function(m) m.MenuCylinder2, "60", "10", "12", "360", "3", "8", "2"))
        Assert.Equal({"データエラー|角度が間違っています！"}, Generate(Of SolDDat11c)(Function(m) m.MenuCylinder2, "60", "10", "6", "400", "3", "8", "2"))
        Assert.Equal({"データエラー|分割数が間違っています！"}, Generate(Of SolDDat11a)(Function(m) m.MenuRectCol, "50", "20", "10", "3", "0", "2"))
        Assert.Equal({"データエラー|寸法が間違っています！"}, Generate(Of SolDDat11e)(Function(m) m.MenuTriCol, "40", "-20", "15", "2", "4", "2"))
    End Sub
End Class

''' <summary>立体直接生成 › 円筒断面のリング (SolDDat11g).</summary>
Public Class TubeRingTests
    Private Shared Function Ring(alpha As String, m1 As String) As List(Of String)
        ' Ring radius 50, tube radius 10, inner radius 6 and section divisions 8 and 2. Only the
        ' angle and the ring division vary.
        Return DirectSolidTests.Generate(Of SolDDat11g)(Function(m) m.MenuCyl2Ring, "50", alpha, "10", "6", m1, "8", "2")
    End Function

    <Fact>
    Public Sub RingSectorAndClosedRing()
        ' Pappus volume of the closed ring: 2π·50 × π(10² − 6²).
        Dim exact = 2 * Math.PI * 50 * Math.PI * (100 - 36)
        ' 90° with ring division 3 gives 3·8·2 = 48 elements. 360° with 8 gives 128 and the full
        ' volume.
        Assert.Equal({"計算終了確認|新しい構造データをファイルへ出力しますか？", "データＯＫ|データのエラーチェックが終了しました！"}, Ring("90", "3"))
        Assert.Equal(48, Nelem)
        Assert.InRange(DirectSolidTests.Volume(), exact / 4 * 0.98, exact / 4 * 1.02)
        Assert.StartsWith("円筒断面のリング", Title)
        Assert.Equal({"計算終了確認|新しい構造データをファイルへ出力しますか？", "データＯＫ|データのエラーチェックが終了しました！"}, Ring("360", "8"))
        Assert.Equal(128, Nelem)
        Assert.InRange(DirectSolidTests.Volume(), exact * 0.98, exact * 1.02)
    End Sub

    <Fact>
    Public Sub RingRefusesAnInnerRadiusOutsideTheSection()
        ' Inner radius 12 is not below the tube radius 10.
        Assert.Equal({"データエラー|寸法が間違っています！"}, DirectSolidTests.Generate(Of SolDDat11g)(Function(m) m.MenuCyl2Ring, "50", "90", "10", "12", "3", "8", "2"))
    End Sub
End Class

''' <summary>立体直接生成 › 横穴付き円柱 (SolDDat11d) and 横穴付き円筒 (SolDDat11).</summary>
Public Class SideHoleTests
    ''' <summary>
    ''' Final message of a generation that passed the data check.
    ''' </summary>
    Private Const Ok = "データＯＫ|データのエラーチェックが終了しました！"

    <Fact>
    Public Sub CylinderWithSideHole()
        ' Cylinder of radius 20 and length 100 with a side hole of radius 6 (from the comment
        ' below).
        Dim msgs = DirectSolidTests.Generate(Of SolDDat11d)(Function(m) m.MenuSpec0, "100", "20", "6", "4", "8", "2")
        Assert.Equal(Ok, msgs.Last())
        ' Exact: the cylinder less the hole, a cylinder of radius 6 through the diameter (less its two end caps' curvature).
        Dim exact = Math.PI * 400 * 100 - Math.PI * 36 * 40
        Assert.InRange(DirectSolidTests.Volume(), exact * 0.99, exact * 1.01)
        ' The hole's wall is round: every node near the hole's axis lies at radius 6 from it.
        Dim nearHole = Enumerable.Range(1, Npoint).Where(Function(i) Math.Sqrt((Xdata(i) - 50) ^ 2 + Ydata(i) ^ 2) < 6.5).ToList()
        Assert.NotEmpty(nearHole)
        Assert.All(nearHole, Sub(i) Assert.InRange(Math.Sqrt((Xdata(i) - 50) ^ 2 + Ydata(i) ^ 2), 5.999, 6.001))
    End Sub

    <Fact>
    Public Sub TubeWithSideHole()
        Dim msgs = DirectSolidTests.Generate(Of SolDDat11)(Function(m) m.MenuSpec1, "100", "20", "16", "5", "4", "8", "2", "2")
        Assert.Equal(Ok, msgs.Last())
        ' Tube of outer radius 20 and inner radius 16, length 100, less a radius-5 hole through
        ' one wall 4 thick: π·25·4.
        Dim exact = Math.PI * (400 - 256) * 100 - Math.PI * 25 * 4
        Assert.InRange(DirectSolidTests.Volume(), exact * 0.99, exact * 1.01)
        ' Zdata > 0 keeps the wall the hole passes through.
        Dim nearHole = Enumerable.Range(1, Npoint).Where(Function(i) Zdata(i) > 0 And Math.Sqrt((Xdata(i) - 50) ^ 2 + Ydata(i) ^ 2) < 5.5).ToList()
        Assert.NotEmpty(nearHole)
        Assert.All(nearHole, Sub(i) Assert.InRange(Math.Sqrt((Xdata(i) - 50) ^ 2 + Ydata(i) ^ 2), 4.999, 5.001))
    End Sub

    <Fact>
    Public Sub SideHoleGeneratorsRefuseAHoleTooLarge()
        ' A hole of 12 in the radius-20 cylinder, or of 9 in the tube of wall 4, is refused, as is
        ' a zero last division.
        Assert.Equal({"データエラー|寸法が間違っています！"}, DirectSolidTests.Generate(Of SolDDat11d)(Function(m) m.MenuSpec0, "100", "20", "12", "4", "8", "2"))
        Assert.Equal({"データエラー|寸法が間違っています！"}, DirectSolidTests.Generate(Of SolDDat11)(Function(m) m.MenuSpec1, "100", "20", "16", "9", "4", "8", "2", "2"))
        Assert.Equal({"データエラー|分割数が間違っています！"}, DirectSolidTests.Generate(Of SolDDat11)(Function(m) m.MenuSpec1, "100", "20", "16", "5", "4", "8", "2", "0"))
    End Sub
End Class
