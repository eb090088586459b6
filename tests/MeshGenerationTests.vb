''' <summary>部分メッシュ生成 (MeshAuz5M), 交差メッシュ生成 (MeshAuc5M) and 生成データ保存.</summary>
Public Class MeshGenerationTests

    ''' <summary>Reads a spec from tests/data, points it at a section there, and generates through the menu item.</summary>
    Private Shared Function Generate(item As Func(Of SolDMenu, MenuItem), spec As String, Optional change As Action = Nothing) As List(Of String)
        ' The extension picks the reader: .auz for a part-mesh spec, otherwise a crossing-mesh
        ' spec.
        If spec.EndsWith(".auz") Then AuzFileInputU(Path.Combine(DataDir, spec)) Else AucFileInputU(Path.Combine(DataDir, spec))
        ' The spec names its section file on its own, so it is joined to the data folder.
        Faum = Path.Combine(DataDir, Faum)
        ' Runs after the spec is read, so its settings override those from the file.
        If change IsNot Nothing Then change()
        ' Starting from no elements means the counts asserted afterwards come only from this
        ' generation.
        Nelem = 0
        ' The No answer declines the save prompt that ends each generation.
        Using menu = StartMenu(), ui As New UiDriver(DialogResult.No)
            item(menu).PerformClick()
            UiDriver.Pump()
            Return ui.Messages
        End Using
    End Function

    Private Shared Sub AssertGenerated(messages As List(Of String), elements As Integer, Optional nodes As Integer = 0)
        ' A successful run shows exactly one message, the save prompt.
        Assert.StartsWith("計算終了確認|", Assert.Single(messages))
        Assert.Equal(elements, Nelem)
        If nodes > 0 Then Assert.Equal(nodes, Npoint)
        ' Mesh generation marks the model with change flag 2, where the whole-model edits set 1.
        Assert.Equal(2, KdataChange5)
    End Sub

    <Fact>
    Public Sub PartMeshFromSampleAndSavedUnderSpecName()
        AssertGenerated(Generate(Function(m) m.PartData1, "part1.auz"), 2, 32)
        ' Moves the spec name to a fresh folder so the save lands beside it with the .au3
        ' extension.
        Fauz = Path.Combine(NewFolder(), "part1.auz")
        Using menu = StartMenu(), ui As New UiDriver(Path.ChangeExtension(Fauz, ".au3"))
            menu.PartData2.PerformClick()
            UiDriver.Pump()
        End Using
        Assert.Equal(Path.ChangeExtension(Fauz, ".au3"), Fm)
        Npoint = 0
        ' Reading the saved file back must give the same 32 nodes.
        DfileInputU(Fm)
        Assert.Equal(32, Npoint)
    End Sub

    <Fact>
    Public Sub MissingSectionFileEndsGenerationOverAModelInMemory()
        AssertGenerated(Generate(Function(m) m.PartData1, "part1.auz"), 2, 32)
        ' A missing left section file ends the run with one error and leaves no elements.
        Dim messages = Generate(Function(m) m.PartData1, "part1.auz", Sub() Faum = Path.Combine(DataDir, "none.aum"))
        Assert.Equal("ファイルエラー|左端断面データファイルを読み込めません！", Assert.Single(messages))
        Assert.Equal(0, Nelem)
    End Sub

    <Fact>
    Public Sub PartMeshBranchesOfEndSectionsConnectionAndTwist()
        ' Similar end sections at half size, with a twist.
        AssertGenerated(Generate(Function(m) m.PartData1, "part1.auz", Sub()
                                                                            ' KindSect 1: similar end sections, the right one at
                                                                            ' half size and turned 30°.
                                                                            KindSect = 1 : RatioSim = 0.5 : AngleMesh = 30
                                                                        End Sub), 2, 32)
        ' A right section file of its own, twice as large.
        AssertGenerated(Generate(Function(m) m.PartData1, "part1.auz", Sub()
                                                                            ' KindSect 2: the right section comes from its own
                                                                            ' file, placed by base point and direction cosines.
                                                                            KindSect = 2 : Fadd = Path.Combine(DataDir, "sect2.aum")
                                                                            KeLeft = 1 : KpLeft = 1 : KeRight = 1 : KpRight = 1
                                                                            XBR = 2 : YBR = 2 : CosRX = {0, 1, 0, 0} : CosRY = {0, 0, 0, 1}
                                                                        End Sub), 2, 32)
        ' A curved path through every section position.
        AssertGenerated(Generate(Function(m) m.PartData1, "part1.auz", Sub()
                                                                            KindConnect = 1
                                                                            For j = 0 To 4
                                                                                ' Section positions x = 0.3j², y = 2.5j for j =
                                                                                ' 0..4, giving (0,0), (0.3,2.5), (1.2,5), (2.7,7.5),
                                                                                ' (4.8,10): a bent path, not a line.
                                                                                Xsect(j) = j * j * 0.3! : Ysect(j) = 2.5! * j : Zsect(j) = 0
                                                                            Next
                                                                        End Sub), 2, 32)
    End Sub

    <Fact>
    Public Sub RevolutionSectorAndFullRing()
        ' The default sector gives 2 elements. Four sections over 360° give a closed ring of 4.
        AssertGenerated(Generate(Function(m) m.PartData1, "rot1.auz"), 2)
        AssertGenerated(Generate(Function(m) m.PartData1, "rot1.auz", Sub()
                                                                           Nsect = 4 : AngleMesh2 = 360
                                                                       End Sub), 4)
    End Sub

    <Fact>
    Public Sub RevolutionAboutAnAxisSideWithCurvedRadialSide()
        ' Side 7-8-1 lies on the axis, and midside 2 is off the chord of side 1-2-3.
        AssertGenerated(Generate(Function(m) m.PartData1, "rot1.auz", Sub()
                                                                           ' XBL = 0 puts the section's side 7-8-1 on the axis
                                                                           ' of revolution.
                                                                           Faum = Path.Combine(DataDir, "sectcurve.aum") : XBL = 0
                                                                       End Sub), 2)
        ' The points added on side 1-2-3 lie on its arc through (0,0), (1,-0.3), (2,0): centre (1, 1.5167).
        Dim onArc = Enumerable.Range(1, Npoint).Count(Function(i) Math.Abs(Math.Sqrt((Math.Sqrt(Xdata(i) ^ 2 + Ydata(i) ^ 2) - 1) ^ 2 + (Zdata(i) - 1.51667) ^ 2) - 1.81667) < 0.001)
        Assert.True(onArc >= 5, "points on the arc: " & onArc)
    End Sub

    <Fact>
    Public Sub RevolutionAboutTheAxisWithAnOddSectionCountPassesTheCheck()
        ' Three sections about the axis give 3 elements and 39 nodes, and the check passes.
        AssertGenerated(Generate(Function(m) m.PartData1, "rot1.auz", Sub()
                                                                           Faum = Path.Combine(DataDir, "sectcurve.aum") : XBL = 0 : Nsect = 3
                                                                       End Sub), 3, 39)
        Assert.Equal("データＯＫ|データのエラーチェックが終了しました！", CheckFromMenu())
        ' A full ring pairs its sections about the axis, so an odd count is refused.
        Dim messages = Generate(Function(m) m.PartData1, "rot1.auz", Sub()
                                                                          ' The same odd section count over a full 360° ring
                                                                          ' is refused.
                                                                          Faum = Path.Combine(DataDir, "sectcurve.aum") : XBL = 0 : Nsect = 3 : AngleMesh2 = 360
                                                                      End Sub)
        Assert.Equal("データエラー|周の分割数が偶数になっていません！", Assert.Single(messages))
    End Sub

    <Fact>
    Public Sub CrossingMeshOnPrismAndCylinderAndSaved()
        ' The crossing mesh gives 2 elements and 32 nodes, then CrosData2 saves it beside the spec
        ' as .au3.
        AssertGenerated(Generate(Function(m) m.CrosData1, "cros1.auc"), 2, 32)
        Fauc = Path.Combine(NewFolder(), "cros1.auc")
        Using menu = StartMenu(), ui As New UiDriver(Path.ChangeExtension(Fauc, ".au3"))
            menu.CrosData2.PerformClick()
            UiDriver.Pump()
        End Using
        Assert.True(File.Exists(Path.ChangeExtension(Fauc, ".au3")))
        AssertGenerated(Generate(Function(m) m.CrosData1, "cros1.auc", Sub()
                                                                                  ' KindBase 0 with the first section moved to y = −20
                                                                                  ' must still yield the same mesh counts.
                                                                                  KindBase = 0 : Ysect(0) = -20
                                                                              End Sub), 2, 32)
    End Sub
End Class
