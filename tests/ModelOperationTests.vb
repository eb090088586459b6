''' <summary>全体データ: 構造の合成 (SolDDat9), ２分割 (SolDDat7), 面の傾斜化 (SolDDat3), 円穴の底・入口のＲ (SolDDat4).</summary>
Public Class ModelOperationTests

    ''' <summary>
    ''' The base model is always hex2.au3. In joint mode, RadioButton2 is chosen and node 22 of the
    ''' base is paired with node 1 of the added model; without it, the form's own joining of nearby
    ''' nodes applies. Button5 runs the merge.
    ''' </summary>
    Private Shared Function Merge(added As String, joint As Boolean) As List(Of String)
        Return RunForm(Of SolDDat9)(Function(m) m.MainData7, Sub(f)
                                                                  f.TextBox1.Text = Path.Combine(DataDir, "hex2.au3")
                                                                  f.TextBox2.Text = Path.Combine(DataDir, added)
                                                                  If joint Then
                                                                      f.RadioButton2.PerformClick()
                                                                      f.TextBox3.Text = "22" : f.TextBox4.Text = "1"
                                                                  End If
                                                                  f.Button5.PerformClick()
                                                              End Sub)
    End Function

    <Fact>
    Public Sub MergeMovesTheAddedModelOntoAJointNode()
        ' Two 32-node models give 64 nodes; 56 means the 8 nodes of one shared 20-node face were
        ' joined. With node 22 at X 4, the added copy reaches X 8.
        Assert.Equal({"計算終了確認|合成構造をデータファイルへ出力しますか？"}, Merge("hex2.au3", True))
        Assert.Equal({56, 4}, {Npoint, Nelem})
        Assert.Equal(8.0!, Xdata.Skip(1).Take(Npoint).Max())
        ' After a merge KdataChange5 is 2, where the edits in the other tests leave it at 1.
        Assert.Equal(2, KdataChange5)
    End Sub

    <Fact>
    Public Sub MergeJoinsOnlyNodesWithinTheDistanceLimit()
        Merge("hex2x4.au3", False)
        ' Without a joint node, hex2x4.au3 still loses 8 nodes to joining, as in the joint case.
        Assert.Equal({56, 4}, {Npoint, Nelem})
        ' Shifted 0.3 further, the facing nodes join within a limit of 0.5 but not of 0.1.
        Dim counts As New List(Of Integer)
        ' TextBox5 sets the joining distance. At 0.5 the 8 facing nodes join (64 − 8 = 56); at 0.1
        ' none join, so all 64 remain.
        For Each limit In {"0.5", "0.1"}
            RunForm(Of SolDDat9)(Function(m) m.MainData7, Sub(f)
                                                              f.TextBox1.Text = Path.Combine(DataDir, "hex2.au3")
                                                              f.TextBox2.Text = Path.Combine(DataDir, "hex2x43.au3")
                                                              f.TextBox5.Text = limit
                                                          End Sub)
            counts.Add(Npoint)
        Next
        Assert.Equal({56, 64}, counts)
    End Sub

    <Fact>
    Public Sub CrossingOnATubeSnapsTheBaseAndKeepsItsArcBelowTheAxis()
        ' The crossing column's far face runs from the bottom of the tube to the point y = 0, z = -10.
        Dim messages = RunForm(Of SolDDat9)(Function(m) m.MainData7, Sub(f)
                                                                        f.TextBox1.Text = Path.Combine(DataDir, "tube4.au3")
                                                                        ' The tube is the base and the crossing column is
                                                                        ' the added model. Only the message and the element
                                                                        ' count of 18 are checked.
                                                                        f.TextBox2.Text = Path.Combine(DataDir, "crostube4.au3")
                                                                    End Sub)
        Assert.Equal({"計算終了確認|合成構造をデータファイルへ出力しますか？"}, messages)
        Assert.Equal(18, Nelem)
    End Sub

    <Fact>
    Public Sub DivideKeepsTheChosenSide()
        LoadModel("hex2.au3")
        RunForm(Of SolDDat7)(Function(m) m.MenuDivide2, Sub(f)
                                                            f.RadioButton1.Checked = True : f.RadioButton3.Checked = True
                                                            f.TextBox1.Text = "2" : f.TextBox2.Text = "0.001"
                                                        End Sub)
        ' Each half is one 20-node element. NumMat(1) = 2 shows that the kept element takes the
        ' material of the old element 2.
        Assert.Equal({1, 20, 2}, {Nelem, Npoint, NumMat(1)})
        Assert.Equal(2.0!, Xdata.Skip(1).Take(Npoint).Min())
        LoadModel("hex2.au3")
        RunForm(Of SolDDat7)(Function(m) m.MenuDivide2, Sub(f)
                                                            ' RadioButton4 keeps the other side: the maximum X
                                                            ' is 2, and the material is that of the old element
                                                            ' 1.
                                                            f.RadioButton1.Checked = True : f.RadioButton4.Checked = True
                                                            f.TextBox1.Text = "2" : f.TextBox2.Text = "0.001"
                                                        End Sub)
        Assert.Equal({1, 20, 1}, {Nelem, Npoint, NumMat(1)})
        Assert.Equal(2.0!, Xdata.Skip(1).Take(Npoint).Max())
    End Sub

    <Fact>
    Public Sub ConstantSlopeRaisesZByXTimesSlope()
        LoadModel("hex2.au3")
        RunForm(Of SolDDat3)(Function(m) m.MenuSlope, Sub(f)
                                                          ' A slope of 0.5 from the plane Z = 0 adds X × 0.5
                                                          ' to Z. Node 22 goes from 2 to 2 + 4·0.5 = 4, and
                                                          ' node 29 from 0 to 2.
                                                          f.RadioButton8.PerformClick() : f.RadioButton1.Checked = True
                                                          f.TextBox1.Text = "0" : f.TextBox2.Text = "0.5"
                                                      End Sub)
        ' Node 22 at (4, 0, 2) and node 29 at (4, 0, 0).
        Assert.Equal({4.0!, 2.0!}, {Zdata(22), Zdata(29)})
        Assert.Equal(1, KdataChange5)
    End Sub

    <Fact>
    Public Sub VariableSlopeStepsFromPlaneToPlane()
        LoadModel("hex2.au3")
        RunForm(Of SolDDat3)(Function(m) m.MenuSlope, Sub(f)
                                                          f.RadioButton8.PerformClick() : f.RadioButton1.Checked = True
                                                          ' RadioButton5 switches to a slope that varies
                                                          ' between two planes.
                                                          f.RadioButton5.PerformClick()
                                                          f.TextBox1.Text = "0" : f.TextBox2.Text = "0" : f.TextBox3.Text = "0.5"
                                                          f.TextBox4.Text = "2" : f.TextBox5.Text = "0" : f.TextBox6.Text = "0.001"
                                                      End Sub)
        ' The plane Z = 0 keeps slope 0; the top plane takes 0.5; the midsides between follow.
        Assert.Equal({4.0!, 2.0!, 0!}, {Zdata(22), Zdata(26), Zdata(29)})
    End Sub

    ''' <summary>
    ''' A tube along X (r 6..10, X −2..2, from 円筒) whose hole opens (entrance) or closes (bottom) as a
    ''' cone of 45° beyond X = 0, then rounded with R 2 from the plane X = 0.
    ''' </summary>
    Private Shared Sub RoundHole(entrance As Boolean)
        ' The values go into the SolDDat11c boxes in order, through the cylinder menu item.
        DirectSolidTests.Generate(Of SolDDat11c)(Function(m) m.MenuCylinder2, "4", "10", "6", "360", "2", "8", "2")
        For i = 1 To Npoint
            ' The tube is shifted by −2 in X, to span −2..2 as the summary says.
            Xdata(i) -= 2
            Dim r = Math.Sqrt(Ydata(i) ^ 2 + Zdata(i) ^ 2)
            ' The inner radius changes by one unit per unit of X beyond 0: it grows for an
            ' entrance and shrinks for a bottom. Where X ≤ 0 it stays 6, so r2 = r there.
            Dim inner = 6 + If(entrance, 1, -1) * Math.Max(0, Xdata(i))
            ' The wall maps linearly from 6..10 onto inner..10. For an entrance node at X = 1 and
            ' r = 8: inner = 7, so r2 = 7 + 2/4·3 = 8.5.
            Dim r2 = inner + (r - 6) / 4 * (10 - inner)
            ' Scaling Y and Z by the same ratio changes the radius but keeps the node's angle
            ' about the axis.
            Ydata(i) = CSng(Ydata(i) * r2 / r) : Zdata(i) = CSng(Zdata(i) * r2 / r)
        Next
        Dim msgs = RunForm(Of SolDDat4)(Function(m) m.MenuCircBR, Sub(f)
                                                                      ' RadioButton5 picks the entrance and RadioButton4
                                                                      ' the bottom. TextBox7 carries the 2 of the rounding
                                                                      ' radius.
                                                                      If entrance Then f.RadioButton5.PerformClick() Else f.RadioButton4.PerformClick()
                                                                      f.RadioButton6.PerformClick()
                                                                      f.TextBox1.Text = "6" : f.TextBox2.Text = "0" : f.TextBox3.Text = "0"
                                                                      f.TextBox4.Text = "2" : f.TextBox5.Text = "0" : f.TextBox6.Text = "0.001"
                                                                      f.TextBox7.Text = "2"
                                                                  End Sub)
        Assert.Equal({"計算終了確認|新しい構造データをファイルへ出力しますか？"}, msgs)
    End Sub

    ''' <summary>
    ''' A node counts when it lies strictly inside 0.01 &lt; X &lt; 1.99 and its distance from (0,
    ''' centreRadius) in the (X, radius) plane is 2 within 0.001.
    ''' </summary>
    Private Shared Function NodesOnArc(centreRadius As Double) As Integer
        ' Wall nodes between X = 0 and 2 on the arc of radius 2 about (X 0, r centreRadius).
        Return Enumerable.Range(1, Npoint).Count(Function(i) Xdata(i) > 0.01 And Xdata(i) < 1.99 And Math.Abs(Math.Sqrt(Xdata(i) ^ 2 + (Math.Sqrt(Ydata(i) ^ 2 + Zdata(i) ^ 2) - centreRadius) ^ 2) - 2) < 0.001)
    End Function

    <Fact>
    Public Sub EntranceRoundingPutsTheWallOnTheArc()
        RoundHole(True)
        ' The eight wall midsides, at X = 1 and radius 7 on the cone, move onto the arc.
        Assert.Equal(8, NodesOnArc(8))
        Assert.Equal(1, KdataChange5)
    End Sub

    <Fact>
    Public Sub BottomRoundingPutsTheWallOnTheArc()
        RoundHole(False)
        ' For a bottom, the cone narrows to radius 6 − 2 = 4 at X = 2. The arc therefore centres
        ' at radius 4, and runs from (0, 6) to (2, 4).
        Assert.Equal(8, NodesOnArc(4))
    End Sub
End Class
