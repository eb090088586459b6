''' <summary>Moves and turns the whole model: turns about Z, Y and X, then the shift (TmatrixCalA).</summary>
Public Class SolDDat8
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        XRotate = Val(TextBox4.Text)
        YRotate = Val(TextBox5.Text)
        ZRotate = Val(TextBox6.Text)
        TmatrixCalA(Val(TextBox1.Text), Val(TextBox2.Text), Val(TextBox3.Text), XRotate, YRotate, ZRotate)
        ModelTrans(Npoint, Xdata, Ydata, Zdata)
        SolDDat5.SaveAsk()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
