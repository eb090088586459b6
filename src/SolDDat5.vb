''' <summary>
''' Mirrors the whole model in the plane normal to an axis at a position. A mirror reverses the hand
''' of every element, so each element swaps its two end faces to keep a positive volume.
''' </summary>
Public Class SolDDat5
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim v As Single = Val(TextBox1.Text)
        Dim c() As Single = If(RadioButton1.Checked, Xdata, If(RadioButton2.Checked, Ydata, Zdata))
        Dim k As Integer
        For i = 1 To Npoint
            c(i) = 2 * v - c(i)
        Next
        For ne = 1 To Nelem
            For i = 1 To 8
                k = NNelem(ne, i)
                NNelem(ne, i) = NNelem(ne, i + 12)
                NNelem(ne, i + 12) = k
            Next
        Next
        SaveAsk()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub SolDDat5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RadioButton1.Checked = True
    End Sub
    ''' <summary>Marks the model changed and offers the save, as the whole-model windows do.</summary>
    Friend Shared Sub SaveAsk()
        KdataChange5 = 1
        If MsgBox("新しい構造データをファイルへ出力しますか？", MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
            InOut = 1
            Dim frm6 As New SolDDat6
            frm6.Show()
        End If
    End Sub
End Class
