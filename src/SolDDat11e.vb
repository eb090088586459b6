''' <summary>
''' Triangular prism (isosceles section, base B, height H): SolDDat11b's sector section with the
''' rim points laid evenly along the base and the apex as its centre node, swept over L.
''' </summary>
Public Class SolDDat11e
    Dim Fx As String

    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
    End Function
    Private Sub SolDDat11e_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\SolDDat11e.tmp"
        Plate3D1.TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v() As Single = SolDDat11c.BoxValues(Fx, Boxes())
        Dim nn As Integer
        If v(0) <= 0 Or v(1) <= 0 Or v(2) <= 0 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If v(3) < 1 Or v(4) < 1 Or v(5) < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' 底辺上の点（頂点から見て反時計回り）
        nn = 2 * v(4)
        Dim rimX(nn + 1), rimY(nn + 1) As Single
        For i = 1 To nn + 1
            rimX(i) = v(1) * ((i - 1) / nn - 0.5)
            rimY(i) = -v(2)
        Next
        Using sweep As New SolDDat11b
            sweep.RimSection(180, v(4), v(5), rimX, rimY)
            ' 底辺を y = 0 に
            For i = 1 To Npoint
                Y(i) = Y(i) + v(2)
            Next
            sweep.SweepSet(v(3), v(0))
            sweep.SweepSection()
        End Using
        Title = "三角柱（底辺" & LTrim(Str(v(1))) & "×高さ" & LTrim(Str(v(2))) & "×長さ" & LTrim(Str(v(0))) & "）"
        SolDDat11b.SweepEnd()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
