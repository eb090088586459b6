''' <summary>
''' Plane mesh of a quadrilateral in 3D: 8-node quadrilaterals placed by bilinear interpolation
''' between the corners P1..P4, into the plane mesh arrays (X, Y, Z, NNelem(,8), NumMat).
''' </summary>
Public Class Plate3D1
    Dim Fx As String

    ''' <summary>
    ''' Meshes the patch with corners p(1..4, 1..3), in order round the edge, m1 × m2 elements that
    ''' run the same way round as the corners. Nodes at places already held are used again, so
    ''' patches that share an edge join up.
    ''' </summary>
    Friend Shared Sub QuadPatch(ByVal p(,) As Single, ByVal m1 As Integer, ByVal m2 As Integer)
        Dim node(2 * m2, 2 * m1), r0, c0 As Integer
        Dim s, t As Single, v(3) As Single
        For r = 0 To 2 * m2
            For c = 0 To 2 * m1
                ' 中間節点の行は両端の列のみ（８節点要素に中央節点はない）
                If r Mod 2 = 1 And c Mod 2 = 1 Then Continue For
                s = c / (2 * m1)
                t = r / (2 * m2)
                For k = 1 To 3
                    v(k) = (1 - s) * (1 - t) * p(1, k) + s * (1 - t) * p(2, k) + s * t * p(3, k) + (1 - s) * t * p(4, k)
                Next
                node(r, c) = NodeAt(v)
            Next
        Next
        For j = 0 To m2 - 1
            For i = 0 To m1 - 1
                Nelem = Nelem + 1
                r0 = 2 * j : c0 = 2 * i
                NNelem(Nelem, 1) = node(r0, c0) : NNelem(Nelem, 2) = node(r0, c0 + 1)
                NNelem(Nelem, 3) = node(r0, c0 + 2) : NNelem(Nelem, 4) = node(r0 + 1, c0 + 2)
                NNelem(Nelem, 5) = node(r0 + 2, c0 + 2) : NNelem(Nelem, 6) = node(r0 + 2, c0 + 1)
                NNelem(Nelem, 7) = node(r0 + 2, c0) : NNelem(Nelem, 8) = node(r0 + 1, c0)
                NumMat(Nelem) = 1
            Next
        Next
    End Sub
    ''' <summary>Number of the node at v, added when no node lies there yet.</summary>
    Friend Shared Function NodeAt(ByVal v() As Single) As Integer
        For i = 1 To Npoint
            If Math.Abs(X(i) - v(1)) + Math.Abs(Y(i) - v(2)) + Math.Abs(Z(i) - v(3)) < 0.000001 * (1 + Math.Abs(v(1)) + Math.Abs(v(2)) + Math.Abs(v(3))) Then Return i
        Next
        Npoint = Npoint + 1
        X(Npoint) = v(1) : Y(Npoint) = v(2) : Z(Npoint) = v(3)
        Return Npoint
    End Function
    ''' <summary>Empties the plane mesh arrays for up to nodeMax nodes and elemMax elements.</summary>
    Friend Shared Sub PlaneReset(ByVal nodeMax As Integer, ByVal elemMax As Integer)
        Npoint = 0 : Nelem = 0
        ReDim X(nodeMax), Y(nodeMax), Z(nodeMax), NNelem(elemMax, 8), NumMat(elemMax)
    End Sub
    Friend Shared Function Dist(ByVal p(,) As Single, ByVal i As Integer, ByVal j As Integer) As Single
        Return Math.Sqrt((p(i, 1) - p(j, 1)) ^ 2 + (p(i, 2) - p(j, 2)) ^ 2 + (p(i, 3) - p(j, 3)) ^ 2)
    End Function
    ''' <summary>Length of (b - a) × (d - c), zero when the two lines are parallel or a side is missing.</summary>
    Friend Shared Function CrossLen(ByVal p(,) As Single, ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer) As Single
        Dim u(3), w(3) As Single
        For k = 1 To 3
            u(k) = p(b, k) - p(a, k) : w(k) = p(d, k) - p(c, k)
        Next
        Return Math.Sqrt((u(2) * w(3) - u(3) * w(2)) ^ 2 + (u(3) * w(1) - u(1) * w(3)) ^ 2 + (u(1) * w(2) - u(2) * w(1)) ^ 2)
    End Function
    ''' <summary>Reads the last inputs from Name.tmp into the boxes, in order.</summary>
    Friend Shared Sub TmpBoxesIn(ByVal fxx As String, ByVal boxes() As TextBox)
        Try
            Dim lines() As String = System.IO.File.ReadAllLines(fxx)
            For i = 0 To Math.Min(lines.Length, boxes.Length) - 1
                boxes(i).Text = lines(i)
            Next
        Catch
        End Try
    End Sub
    ''' <summary>Asks for the save, as the generators do, and opens MeshAun6 on Yes.</summary>
    Friend Shared Sub PlaneSaveAsk()
        If MsgBox("平面メッシュデータをファイルへ出力しますか？", MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
            InOut = 1
            Dim wnd As New MeshAun6
            wnd.Show()
        End If
    End Sub
    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12, TextBox13, TextBox14}
    End Function
    Private Sub Plate3D1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\Plate3D1.tmp"
        TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim p(4, 3) As Single, m1, m2 As Integer
        Dim b() As TextBox = Boxes()
        System.IO.File.WriteAllLines(Fx, b.Select(Function(x) x.Text).ToArray())
        For i = 1 To 4
            For k = 1 To 3
                p(i, k) = Val(b(3 * (i - 1) + k - 1).Text)
            Next
        Next
        m1 = Val(TextBox13.Text)
        m2 = Val(TextBox14.Text)
        If m1 < 1 Or m2 < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If CrossLen(p, 1, 3, 2, 4) = 0 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        PlaneReset((2 * m1 + 1) * (2 * m2 + 1), m1 * m2)
        QuadPatch(p, m1, m2)
        Title = "四角形（辺長" & LTrim(Str(Dist(p, 1, 2))) & "×" & LTrim(Str(Dist(p, 1, 4))) & "）"
        PlaneSaveAsk()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
