''' <summary>
''' Solid cylinder (axis X, length L, radius R) with a round hole of radius a along Z through the
''' diameter at mid-length. Built from blocks: a core square |Y|, |Z| ≤ c with four blocks out to
''' the rim, swept along X; in the hole's zone the column through the hole (core, top and bottom
''' blocks) is an O-grid round the hole on every level. Coincident nodes are joined.
''' </summary>
Public Class SolDDat11d
    Dim Fx As String
    Shared Elems As New List(Of Integer())

    ''' <summary>Empties the block mesh; nodes are gathered in X, Y, Z as the plane meshes do.</summary>
    Friend Shared Sub BlockReset()
        Plate3D1.PlaneReset(1000, 0)
        Elems.Clear()
    End Sub
    ''' <summary>
    ''' Meshes the block f(ξ, η, ζ), ξ, η, ζ in 0..1, with n1 × n2 × n3 20-node elements. Nodes at
    ''' places already held are used again, so blocks that meet face to face join up.
    ''' </summary>
    Friend Shared Sub BlockMesh(ByVal f As Func(Of Double, Double, Double, Double()), ByVal n1 As Integer, ByVal n2 As Integer, ByVal n3 As Integer)
        Dim node(2 * n1, 2 * n2, 2 * n3), a, b, c As Integer
        Dim v(3) As Single, p() As Double
        For a = 0 To 2 * n1
            For b = 0 To 2 * n2
                For c = 0 To 2 * n3
                    ' ２０節点要素の節点は辺上のみ（面・中心の点は作らない）
                    If (a Mod 2) + (b Mod 2) + (c Mod 2) > 1 Then Continue For
                    If Npoint + 1 >= X.Length Then ReDim Preserve X(2 * Npoint), Y(2 * Npoint), Z(2 * Npoint)
                    p = f(a / (2 * n1), b / (2 * n2), c / (2 * n3))
                    v(1) = p(0) : v(2) = p(1) : v(3) = p(2)
                    node(a, b, c) = Plate3D1.NodeAt(v)
                Next
            Next
        Next
        For i = 0 To 2 * n1 - 2 Step 2
            For j = 0 To 2 * n2 - 2 Step 2
                For k = 0 To 2 * n3 - 2 Step 2
                    Dim e(20) As Integer
                    For lay = 0 To 1
                        c = k + 2 - 2 * lay
                        e(1 + 12 * lay) = node(i, j, c) : e(2 + 12 * lay) = node(i + 1, j, c)
                        e(3 + 12 * lay) = node(i + 2, j, c) : e(4 + 12 * lay) = node(i + 2, j + 1, c)
                        e(5 + 12 * lay) = node(i + 2, j + 2, c) : e(6 + 12 * lay) = node(i + 1, j + 2, c)
                        e(7 + 12 * lay) = node(i, j + 2, c) : e(8 + 12 * lay) = node(i, j + 1, c)
                    Next
                    e(9) = node(i, j, k + 1) : e(10) = node(i + 2, j, k + 1)
                    e(11) = node(i + 2, j + 2, k + 1) : e(12) = node(i, j + 2, k + 1)
                    Elems.Add(e)
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Moves the block mesh into the model. An element whose Jacobian is negative at its centre has
    ''' its faces 1–8 and 13–20 swapped.
    ''' </summary>
    Friend Shared Sub BlockFinish()
        Dim ih, k As Integer, dj As Single
        Nelem = Elems.Count
        ReDim NNelem(Nelem, 20), Xdata(Npoint), Ydata(Npoint), Zdata(Npoint)
        For i = 1 To Npoint
            Xdata(i) = X(i) : Ydata(i) = Y(i) : Zdata(i) = Z(i)
        Next
        KindElem = 0
        For ne = 1 To Nelem
            For j = 1 To 20
                NNelem(ne, j) = Elems(ne - 1)(j)
                XE(j) = Xdata(NNelem(ne, j)) : YE(j) = Ydata(NNelem(ne, j)) : ZE(j) = Zdata(NNelem(ne, j))
            Next
            ShapeFunc(0, 0, 0)
            JacobElem(ih, dj)
            If dj < 0 Then
                For j = 1 To 8
                    k = NNelem(ne, j) : NNelem(ne, j) = NNelem(ne, j + 12) : NNelem(ne, j + 12) = k
                Next
            End If
        Next
    End Sub
    ''' <summary>Point of the (Y, Z) section: across ξ in −1..1 and out η in 0..1 in block 1 (top), 2 (right), 3 (bottom), 4 (left).</summary>
    Private Shared Function SideBlock(ByVal kb As Integer, ByVal c As Double, ByVal r As Double, ByVal xi As Double, ByVal eta As Double) As Double()
        Dim across = (1 - eta) * c * xi + eta * r * Math.Sin(Math.PI / 4 * xi)
        Dim out = (1 - eta) * c + eta * r * Math.Cos(Math.PI / 4 * xi)
        Select Case kb
            Case 1 : Return {across, out}
            Case 2 : Return {out, across}
            Case 3 : Return {across, -out}
            Case Else : Return {-out, across}
        End Select
    End Function
    Private Sub SolDDat11d_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\SolDDat11d.tmp"
        Plate3D1.TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v() As Single = SolDDat11c.BoxValues(Fx, Boxes())
        Dim len As Double = v(0), r As Double = v(1), a As Double = v(2)
        Dim m1 As Integer = v(3), n As Integer = Math.Max(1, Math.Ceiling(v(4) / 4)), m3 As Integer = v(5)
        Dim c As Double = Math.Max(0.5 * r, 1.5 * a), b As Double = 2 * a, xc As Double = len / 2
        If len <= 0 Or a <= 0 Or c >= r / Math.Sqrt(2) Or b >= len / 2 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If v(3) < 1 Or v(4) < 1 Or v(5) < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        BlockReset()
        ' 穴のない区間：断面（中心の正方形と周囲の４ブロック）をＸ方向に掃引
        For Each zone In {({0.0, xc - b}), ({xc + b, len})}
            Dim x0 = zone(0), x1 = zone(1)
            BlockMesh(Function(p, q, s) {x0 + p * (x1 - x0), c * (2 * q - 1), c * (2 * s - 1)}, m1, n, n)
            For kb = 1 To 4
                Dim k = kb
                BlockMesh(Function(p, q, s)
                              Dim yz = SideBlock(k, c, r, 2 * q - 1, s)
                              Return {x0 + p * (x1 - x0), yz(0), yz(1)}
                          End Function, m1, n, m3)
            Next
        Next
        ' 穴の区間：左右のブロックはそのまま掃引
        For Each kb In {2, 4}
            Dim k = kb
            BlockMesh(Function(p, q, s)
                          Dim yz = SideBlock(k, c, r, 2 * q - 1, s)
                          Return {xc - b + p * 2 * b, yz(0), yz(1)}
                      End Function, n, n, m3)
        Next
        ' 穴を通る柱（中心、上、下）は各レベルで穴の周りの O-grid
        For part = 1 To 3
            Dim pt = part
            ' level λ in 0..1 → the column's section across ξ: (Y, Z)
            Dim column = Function(xi As Double, lam As Double) As Double()
                             Select Case pt
                                 Case 1 : Return {c * xi, c * (2 * lam - 1)}
                                 Case 2 : Return SideBlock(1, c, r, xi, lam)
                                 Case Else : Return SideBlock(3, c, r, xi, lam)
                             End Select
                         End Function
            Dim levels = If(pt = 1, n, m3)
            For side = 0 To 3
                Dim sd = side
                BlockMesh(Function(p, q, lam)
                              ' rectangle point in (X, ξ) on side sd at p, then in actual (X, Y)
                              Dim rx, rxi As Double
                              Select Case sd
                                  Case 0 : rx = xc + b : rxi = 2 * p - 1
                                  Case 1 : rx = xc + b - 2 * b * p : rxi = 1
                                  Case 2 : rx = xc - b : rxi = 1 - 2 * p
                                  Case Else : rx = xc - b + 2 * b * p : rxi = -1
                              End Select
                              Dim ry = column(rxi, lam)(0)
                              ' the hole's arc between the angles of the side's corners
                              Dim ang0 = CornerAngle(sd, xc, b, column, lam), ang1 = CornerAngle((sd + 1) Mod 4, xc, b, column, lam)
                              If ang1 < ang0 Then ang1 += 2 * Math.PI
                              Dim ang = ang0 + p * (ang1 - ang0)
                              Dim px = (1 - q) * (xc + a * Math.Cos(ang)) + q * rx
                              Dim py = (1 - q) * a * Math.Sin(ang) + q * ry
                              ' ξ of the actual Y on this level, by bisection, gives Z
                              Dim lo = -1.0, hi = 1.0
                              For it = 1 To 50
                                  Dim mid = (lo + hi) / 2
                                  If column(mid, lam)(0) < py Then lo = mid Else hi = mid
                              Next
                              Return {px, py, column((lo + hi) / 2, lam)(1)}
                          End Function, n, m3, levels)
            Next
        Next
        BlockFinish()
        Title = "横穴付き円柱（半径" & LTrim(Str(v(1))) & "×長さ" & LTrim(Str(v(0))) & "×穴半径" & LTrim(Str(v(2))) & "）"
        SolDDat11b.SweepEnd()
        Me.Close()
    End Sub
    ''' <summary>Angle round the hole's centre of corner k (0: X+ ξ−, 1: X+ ξ+, 2: X− ξ+, 3: X− ξ−) of the column's rectangle.</summary>
    Friend Shared Function CornerAngle(ByVal k As Integer, ByVal xc As Double, ByVal b As Double, ByVal column As Func(Of Double, Double, Double()), ByVal lam As Double) As Double
        Dim cx = If(k < 2, b, -b)
        Dim cy = column(If(k = 1 Or k = 2, 1, -1), lam)(0)
        Dim ang = Math.Atan2(cy, cx)
        Return If(ang < 0, ang + 2 * Math.PI, ang)
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
