''' <summary>
''' Tube: an annulus section (sector α, or the whole ring closing on itself at 360°) of m2 × m3
''' 8-node quadrilaterals, swept over L in m1 elements by SolDDat11b's sweep.
''' </summary>
Public Class SolDDat11c
    Dim Fx As String

    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7}
    End Function
    ''' <summary>Keeps the inputs in Name.tmp and returns their values, in order.</summary>
    Friend Shared Function BoxValues(ByVal fxx As String, ByVal boxes() As TextBox) As Single()
        System.IO.File.WriteAllLines(fxx, boxes.Select(Function(x) x.Text).ToArray())
        Return boxes.Select(Function(x) CSng(Val(x.Text))).ToArray()
    End Function
    ''' <summary>
    ''' Annulus of radii ri..ro over alpha degrees in the section arrays: m2 strips round, m3
    ''' through the wall, each element running counter-clockwise.
    ''' </summary>
    Friend Shared Sub AnnulusSection(ByVal ri As Single, ByVal ro As Single, ByVal alpha As Single, ByVal m2 As Integer, ByVal m3 As Integer)
        Dim node(2 * m2, 2 * m3), a0, r0 As Integer
        Dim th, rr As Single, v(3) As Single
        Plate3D1.PlaneReset((2 * m2 + 1) * (2 * m3 + 1), m2 * m3)
        For a = 0 To 2 * m2
            For r = 0 To 2 * m3
                If a Mod 2 = 1 And r Mod 2 = 1 Then Continue For
                th = Math.PI * alpha / 180 * a / (2 * m2)
                rr = ri + (ro - ri) * r / (2 * m3)
                v(1) = rr * Math.Cos(th) : v(2) = rr * Math.Sin(th)
                ' 360°では最後の放射線が最初の放射線の節点になる
                node(a, r) = Plate3D1.NodeAt(v)
            Next
        Next
        For s = 0 To m2 - 1
            For k = 0 To m3 - 1
                Nelem = Nelem + 1
                a0 = 2 * s : r0 = 2 * k
                NNelem(Nelem, 1) = node(a0, r0) : NNelem(Nelem, 2) = node(a0, r0 + 1)
                NNelem(Nelem, 3) = node(a0, r0 + 2) : NNelem(Nelem, 4) = node(a0 + 1, r0 + 2)
                NNelem(Nelem, 5) = node(a0 + 2, r0 + 2) : NNelem(Nelem, 6) = node(a0 + 2, r0 + 1)
                NNelem(Nelem, 7) = node(a0 + 2, r0) : NNelem(Nelem, 8) = node(a0 + 1, r0)
            Next
        Next
        ReNumberEP(1, 0, m2, m3)
    End Sub
    Private Sub SolDDat11c_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\SolDDat11c.tmp"
        Plate3D1.TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v() As Single = BoxValues(Fx, Boxes())
        If v(0) <= 0 Or v(2) <= 0 Or v(2) >= v(1) Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If v(3) <= 0 Or v(3) > 360 Then
            MsgBox("角度が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If v(4) < 1 Or v(5) < 1 Or v(6) < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        AnnulusSection(v(2), v(1), v(3), v(5), v(6))
        Using sweep As New SolDDat11b
            sweep.SweepSet(v(4), v(0))
            sweep.SweepSection()
        End Using
        Title = "円筒（外半径" & LTrim(Str(v(1))) & "×内半径" & LTrim(Str(v(2))) & "×長さ" & LTrim(Str(v(0))) & "×角度（°）" & LTrim(Str(v(3))) & "）"
        SolDDat11b.SweepEnd()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
