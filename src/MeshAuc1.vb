''' <summary>
''' Crossing spec input: shows the spec in memory (the values AucFileInputU reads) and stores the
''' entered one back for MeshAuc5M and AucFileOutU.
''' </summary>
Public Class MeshAuc1
    Private Sub CondDisp()
        ' The radio choice switches the label of TextBox2 between the cylinder radius and the Y
        ' coordinate of the prism side.
        Label2.Text = If(RadioButton1.Checked, "円柱の半径", "角柱側面のＹ座標")
    End Sub
    Private Sub MeshAuc1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Title
        ' KindBase 0 selects the first button, and any other value selects the second.
        RadioButton1.Checked = KindBase = 0
        RadioButton2.Checked = KindBase <> 0
        TextBox2.Text = LTrim(Str(Vbase))
        TextBox3.Text = LTrim(Str(AngleMesh))
        TextBox4.Text = LTrim(Str(Nsect))
        TextBox5.Text = Faum
        TextBox6.Text = LTrim(Str(XBL)) : TextBox7.Text = LTrim(Str(YBL))
        TextBox8.Text = MeshAuz1.CosText(CosLX)
        TextBox9.Text = MeshAuz1.CosText(CosLY)
        ' Section positions exist only after a spec has been read or entered; only entry 0 is
        ' shown and edited here.
        If Xsect IsNot Nothing Then
            TextBox10.Text = LTrim(Str(Xsect(0)))
            TextBox11.Text = LTrim(Str(Ysect(0)))
            TextBox12.Text = LTrim(Str(Zsect(0)))
        End If
        CondDisp()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim n As Integer = Val(TextBox4.Text)
        ' Val turns empty or non-numeric text into 0, which is rejected along with any value below
        ' 1.
        If n < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If Trim(TextBox5.Text) = "" Then
            MsgBox("断面データファイル名が入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Title = TextBox1.Text
        KindBase = If(RadioButton1.Checked, 0, 1)
        Vbase = Val(TextBox2.Text)
        AngleMesh = Val(TextBox3.Text)
        Nsect = n
        Faum = Trim(TextBox5.Text)
        XBL = Val(TextBox6.Text) : YBL = Val(TextBox7.Text)
        MeshAuz1.CosStore(TextBox8.Text, CosLX)
        MeshAuz1.CosStore(TextBox9.Text, CosLY)
        ' The section arrays are remade for entries 0 to 2n, so n = 5 gives 0 to 10. All entries
        ' are cleared except entry 0, which is taken from the boxes.
        ReDim Xsect(2 * n), Ysect(2 * n), Zsect(2 * n)
        Xsect(0) = Val(TextBox10.Text)
        Ysect(0) = Val(TextBox11.Text)
        Zsect(0) = Val(TextBox12.Text)
        ' Marks the spec as changed; MeshAuc6 clears the mark after a read or a save.
        KdataChange4 = 1
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        MeshAuz1.SectFileSelect(TextBox5)
    End Sub
    Private Sub RadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        CondDisp()
    End Sub
End Class
