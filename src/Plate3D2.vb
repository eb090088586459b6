''' <summary>
''' Plane mesh of a triangle in 3D, filled with 8-node quadrilaterals: three patches (vertex, edge
''' midpoint, centroid, edge midpoint), each meshed n × n by Plate3D1.QuadPatch.
''' </summary>
Public Class Plate3D2
    ''' <summary>
    ''' Path of the file that keeps the ten input texts between openings of the form; it is set on
    ''' Load and rewritten on each 設定 before any check.
    ''' </summary>
    Dim Fx As String

    ''' <summary>
    ''' The order fixes the meaning of each box: boxes 1–9 hold vertices 1–3 as X, Y, Z and box 10
    ''' the division count.
    ''' </summary>
    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10}
    End Function
    Private Sub Plate3D2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\Plate3D2.tmp"
        Plate3D1.TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v(3, 3), q(4, 3) As Single, n, i2, i3 As Integer
        Dim b() As TextBox = Boxes()
        System.IO.File.WriteAllLines(Fx, b.Select(Function(x) x.Text).ToArray())
        For i = 1 To 3
            For k = 1 To 3
                ' Vertex i, coordinate k is box 3(i−1)+k; for example, vertex 2's Z is index 5,
                ' TextBox6.
                v(i, k) = Val(b(3 * (i - 1) + k - 1).Text)
            Next
        Next
        n = Val(TextBox10.Text)
        If n < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' A zero result stops here, before PlaneReset clears the plane mesh.
        If Plate3D1.CrossLen(v, 1, 2, 1, 3) = 0 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' Sized for three patches, each of (2n+1)² grid points and n² elements; n = 2 gives 75 and
        ' 12.
        Plate3D1.PlaneReset(3 * (2 * n + 1) ^ 2, 3 * n * n)
        For i = 1 To 3
            ' i2 and i3 are the next and previous vertices round the triangle; for example, i = 3
            ' gives i2 = 1 and i3 = 2.
            i2 = i Mod 3 + 1
            i3 = i2 Mod 3 + 1
            For k = 1 To 3
                ' Corners run vertex, midpoint toward the next vertex, centroid, midpoint toward
                ' the previous one, so patch i's fourth corner is the previous patch's second
                ' corner and the patches meet along centroid–midpoint lines.
                q(1, k) = v(i, k)
                q(2, k) = (v(i, k) + v(i2, k)) / 2
                q(3, k) = (v(1, k) + v(2, k) + v(3, k)) / 3
                q(4, k) = (v(i, k) + v(i3, k)) / 2
            Next
            Plate3D1.QuadPatch(q, n, n)
        Next
        Title = "三角形（辺長" & LTrim(Str(Plate3D1.Dist(v, 1, 2))) & "、" & LTrim(Str(Plate3D1.Dist(v, 2, 3))) & "、" & LTrim(Str(Plate3D1.Dist(v, 3, 1))) & "）"
        Plate3D1.PlaneSaveAsk()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
