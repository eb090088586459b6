''' <summary>
''' Ring with a tube section: the annulus of 円筒 (SolDDat11c) at 360°, moved out by R and
''' revolved over α by 円断面のリング's routines (SolDDat11f).
''' </summary>
Public Class SolDDat11g
    ''' <summary>
    ''' Path of the temp file under DirOpen that keeps the box values between openings. Load sets
    ''' it, and Button1 passes it back to BoxValues.
    ''' </summary>
    Dim Fx As String

    ''' <summary>
    ''' Box order fixes the meaning of v(): v(0) ring radius, v(1) angle in degrees, v(2) tube
    ''' radius, v(3) inner radius, v(4) to v(6) division counts, as the Title line spells out.
    ''' </summary>
    Private Function Boxes() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7}
    End Function
    Private Sub SolDDat11g_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fx = DirOpen & "\SolDDat11g.tmp"
        Plate3D1.TmpBoxesIn(Fx, Boxes())
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v() As Single = SolDDat11c.BoxValues(Fx, Boxes())
        ' Requires 0 < inner radius < tube radius < ring radius, so the section is a true annulus
        ' that stays clear of the ring axis. For example, tube 10 with inner 12 is refused.
        If v(3) <= 0 Or v(3) >= v(2) Or v(2) >= v(0) Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If v(1) <= 0 Or v(1) > 360 Then
            MsgBox("角度が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If v(4) < 1 Or v(5) < 1 Or v(6) < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' The annulus is always built over a full 360°, using the divisions in v(5) and v(6). The
        ' user's angle v(1) and division v(4) only go to RevolveSection, which sweeps the section
        ' around the ring radius v(0).
        SolDDat11c.AnnulusSection(v(3), v(2), 360, v(5), v(6))
        Using ring As New SolDDat11f
            ring.RevolveSection(v(0), v(1), v(4))
        End Using
        Title = "円筒断面のリング（リング半径" & LTrim(Str(v(0))) & "×角度（°）" & LTrim(Str(v(1))) & "×円筒半径" & LTrim(Str(v(2))) & "×内半径" & LTrim(Str(v(3))) & "）"
        ' Runs after Title is set and after the ring object's Using block has disposed it.
        SolDDat11b.SweepEnd()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
