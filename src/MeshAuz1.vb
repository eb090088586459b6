''' <summary>
''' Part spec input: shows the spec in memory (the values AuzFileInputU reads) and stores the
''' entered one back for MeshAuz5M and AuzFileOutU.
''' </summary>
Public Class MeshAuz1
    Private Sub CondDisp()
        ' column is the first body kind (KindBody 0). differ adds the third section kind (KindSect
        ' 2), and is the only case that shows the second file and the left and right element and
        ' node numbers.
        Dim column As Boolean = RadioButton1.Checked
        Dim differ As Boolean = column And RadioButton5.Checked
        GroupBox2.Visible = column
        GroupBox3.Visible = column
        If column Then
            Label2.Text = "両端面間のメッシュ数"
            Label3.Text = "右捩れ角（°）"
            Label6.Text = "[左端面のデータファイル名]"
            Label10.Text = "左端面内の基準位置ＸB、ＹB"
        Else
            Label2.Text = "放射メッシュ数"
            Label3.Text = "放射メッシュ開始角（°）"
            Label6.Text = "[半断面のデータファイル名]"
            Label10.Text = "半断面内の基準位置ＸB、ＹB"
        End If
        ' The similarity ratio shows only for the column with the second section kind, and the
        ' AngleMesh2 box only for the other body kind.
        Label4.Visible = column And RadioButton4.Checked
        TextBox4.Visible = Label4.Visible
        Label5.Visible = Not column
        TextBox5.Visible = Not column
        For Each c As Control In {Label7, TextBox7, Button4, Label8, TextBox8, TextBox9, Label9, TextBox10, TextBox11, Label11, TextBox14, TextBox15}
            c.Visible = differ
        Next
        For Each c As Control In {Label12, TextBox16, Label13, TextBox17, Label14, TextBox18, Label15, TextBox19, Label16, TextBox20}
            c.Visible = column
        Next
    End Sub
    Private Sub MeshAuz1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nz, ns1 As Integer
        TextBox1.Text = Title
        ' Each radio button is set from a stored kind; a KindSect other than 0, 1 or 2 leaves all
        ' three section buttons unchecked.
        RadioButton1.Checked = KindBody = 0
        RadioButton2.Checked = KindBody <> 0
        RadioButton3.Checked = KindSect = 0
        RadioButton4.Checked = KindSect = 1
        RadioButton5.Checked = KindSect = 2
        RadioButton6.Checked = KindConnect = 0
        RadioButton7.Checked = KindConnect <> 0
        TextBox2.Text = LTrim(Str(Nsect))
        TextBox3.Text = LTrim(Str(AngleMesh))
        TextBox4.Text = LTrim(Str(RatioSim))
        TextBox5.Text = LTrim(Str(AngleMesh2))
        TextBox6.Text = Faum
        TextBox7.Text = Fadd
        TextBox8.Text = LTrim(Str(KeLeft)) : TextBox9.Text = LTrim(Str(KpLeft))
        TextBox10.Text = LTrim(Str(KeRight)) : TextBox11.Text = LTrim(Str(KpRight))
        TextBox12.Text = LTrim(Str(XBL)) : TextBox13.Text = LTrim(Str(YBL))
        TextBox14.Text = LTrim(Str(XBR)) : TextBox15.Text = LTrim(Str(YBR))
        TextBox16.Text = CosText(CosLX)
        TextBox17.Text = CosText(CosLY)
        TextBox18.Text = CosText(CosRX)
        TextBox19.Text = CosText(CosRY)
        ' 直線接続は両端面、曲線接続は全断面の位置
        nz = 2 * Nsect
        ' Straight connection (KindConnect 0) steps by nz and lists only sections 0 and 2n, while
        ' curved steps by 1 and lists every one. Nsect 3 gives 0 and 6, or 0 to 6. Math.Max keeps
        ' the step above zero when Nsect is 0.
        ns1 = If(KindConnect > 0, 1, Math.Max(nz, 1))
        TextBox20.Text = ""
        If Xsect IsNot Nothing Then
            ' Math.Min keeps the loop inside section arrays shorter than 2n + 1 entries.
            For j = 0 To Math.Min(nz, UBound(Xsect)) Step ns1
                TextBox20.AppendText(LTrim(Str(Xsect(j))) & ", " & LTrim(Str(Ysect(j))) & ", " & LTrim(Str(Zsect(j))) & vbCrLf)
            Next
        End If
        CondDisp()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim n, nz, ns1, k As Integer
        Dim lines() As String
        n = Val(TextBox2.Text)
        If n < 1 Then
            MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' The second file name is required only for the column with KindSect 2.
        If Trim(TextBox6.Text) = "" Or (RadioButton1.Checked And RadioButton5.Checked And Trim(TextBox7.Text) = "") Then
            MsgBox("断面データファイル名が入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' The ratio must be positive only for the column with the similarity section kind.
        If RadioButton1.Checked And RadioButton4.Checked And Val(TextBox4.Text) <= 0 Then
            MsgBox("相似倍率が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Title = TextBox1.Text
        KindBody = If(RadioButton1.Checked, 0, 1)
        ' For the second body kind, the section and connection kinds are stored as 0 whatever the
        ' buttons show.
        KindSect = 0
        KindConnect = 0
        If KindBody = 0 Then
            KindSect = If(RadioButton4.Checked, 1, If(RadioButton5.Checked, 2, 0))
            KindConnect = If(RadioButton7.Checked, 1, 0)
        End If
        Nsect = n
        AngleMesh = Val(TextBox3.Text)
        RatioSim = Val(TextBox4.Text)
        AngleMesh2 = Val(TextBox5.Text)
        Faum = Trim(TextBox6.Text)
        Fadd = Trim(TextBox7.Text)
        If KindSect = 2 Then
            KeLeft = Val(TextBox8.Text) : KpLeft = Val(TextBox9.Text)
            KeRight = Val(TextBox10.Text) : KpRight = Val(TextBox11.Text)
        Else
            ' Without the third section kind, the left and right element and node numbers are set
            ' to 1.
            KeLeft = 1 : KpLeft = 1
            KeRight = 1 : KpRight = 1
        End If
        XBL = Val(TextBox12.Text) : YBL = Val(TextBox13.Text)
        XBR = Val(TextBox14.Text) : YBR = Val(TextBox15.Text)
        CosStore(TextBox16.Text, CosLX)
        CosStore(TextBox17.Text, CosLY)
        CosStore(TextBox18.Text, CosRX)
        CosStore(TextBox19.Text, CosRY)
        nz = 2 * Nsect
        ' The arrays are remade cleared for entries 0 to 2n, so sections that get no text line
        ' stay at zero.
        ReDim Xsect(nz), Ysect(nz), Zsect(nz)
        ns1 = If(KindConnect > 0, 1, nz)
        lines = TextBox20.Lines
        k = 0
        For j = 0 To nz Step ns1
            If k < lines.Length Then
                ' Fields are split at commas and read with Val, and a missing Y or Z stays 0; "1,
                ' 2" gives X 1, Y 2, Z 0.
                Dim v() As String = lines(k).Split(","c)
                Xsect(j) = Val(v(0))
                If v.Length > 1 Then Ysect(j) = Val(v(1))
                If v.Length > 2 Then Zsect(j) = Val(v(2))
            End If
            k = k + 1
        Next
        ' Marks the part spec as changed; MeshAuz6 clears the mark after a read or a save.
        KdataChange3 = 1
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SectFileSelect(TextBox6)
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        SectFileSelect(TextBox7)
    End Sub
    Private Sub RadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton3.Click, RadioButton4.Click, RadioButton5.Click
        CondDisp()
    End Sub
    ''' <summary>参照: takes only the section file's name; the section itself is read at generation.</summary>
    Friend Shared Sub SectFileSelect(ByVal box As TextBox)
        ' Using disposes the dialog, and a cancel keeps the box text as it was.
        Using dlg As New OpenFileDialog
            dlg.Filter = "すべてのファイル(*.*)|*.*"
            dlg.FileName = box.Text
            If dlg.ShowDialog() = DialogResult.OK Then box.Text = dlg.FileName
        End Using
    End Sub
    ''' <summary>
    ''' Joins entries 1 to 3 of c with ", "; entry 0 is not used.
    ''' </summary>
    Friend Shared Function CosText(ByVal c() As Single) As String
        CosText = LTrim(Str(c(1))) & ", " & LTrim(Str(c(2))) & ", " & LTrim(Str(c(3)))
    End Function
    ''' <summary>
    ''' Missing entries become 0 and extra ones are ignored, so "0.6, 0.8" stores 0.6, 0.8 and 0; c
    ''' needs an index 3.
    ''' </summary>
    Friend Shared Sub CosStore(ByVal s As String, ByRef c() As Single)
        Dim v() As String = s.Split(","c)
        For i = 1 To 3
            c(i) = If(i <= v.Length, Val(v(i - 1)), 0)
        Next
    End Sub
End Class
