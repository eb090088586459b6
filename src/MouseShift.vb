''' <summary>
''' Help for SecNDraw's 説明 button: how the Shift-drag rotation (MouseUp and RotateCalc) works.
''' </summary>
Public Class MouseShift
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
