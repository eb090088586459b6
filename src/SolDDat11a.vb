''' <summary>
''' Rectangular prism: a B × H section of m2 × m3 8-node quadrilaterals, swept over L in m1
''' elements by SolDDat11b's sweep.
''' </summary>
Public Class SolDDat11a
    Dim Fx As String

    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
    End Function
    Private Sub SolDDat11a_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\SolDDat11a.tmp"
        Plate3D1.TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v() As Single = SolDDat11c.BoxValues(Fx, Boxes())
        ' Unset entries stay 0, so the section corners are (0,0), (B,0), (B,H) and (0,H) at Z = 0,
        ' running counter-clockwise.
        Dim p(4, 3) As Single
        If v(0) <= 0 Or v(1) <= 0 Or v(2) <= 0 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If v(3) < 1 Or v(4) < 1 Or v(5) < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' 断面（幅×高さ、反時計回り）
        p(2, 1) = v(1) : p(3, 1) = v(1) : p(3, 2) = v(2) : p(4, 2) = v(2)
        ' Room for the (2·m2+1)·(2·m3+1) grid points and m2·m3 elements of one patch, for example
        ' 35 and 6 for 3 × 2.
        Plate3D1.PlaneReset((2 * v(4) + 1) * (2 * v(5) + 1), v(4) * v(5))
        Plate3D1.QuadPatch(p, v(4), v(5))
        ReNumberEP(1, 0, v(5), v(4))
        ' The sweep is given m1 and L before SweepSection uses them, and is disposed when the
        ' block ends.
        Using sweep As New SolDDat11b
            sweep.SweepSet(v(3), v(0))
            sweep.SweepSection()
        End Using
        Title = "四角柱（幅" & LTrim(Str(v(1))) & "×高さ" & LTrim(Str(v(2))) & "×長さ" & LTrim(Str(v(0))) & "）"
        ' SweepEnd is called only after Title is set, just as the other sweep forms do.
        SolDDat11b.SweepEnd()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
