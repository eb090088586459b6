''' <summary>
''' Writes the whole model as an Abaqus/CalculiX input deck (.inp): *NODE, then one
''' *ELEMENT, TYPE=C3D20 set per material (ELSET=M1, M2, …). The model holds no loads, supports or
''' material constants, so the deck holds none.
''' </summary>
Public Class SolDDat10
    ''' <summary>Program position written as C3D20 node 1..20.</summary>
    Friend Shared ReadOnly C3D20Order() As Integer = {13, 15, 17, 19, 1, 3, 5, 7, 14, 16, 18, 20, 2, 4, 6, 8, 9, 10, 11, 12}

    Private Sub SolDDat10_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim root As String = ""
        ' TmpFileIn runs only when Fm is empty, before Fy and Fm are read for the default name.
        If Fm = "" Then TmpFileIn()
        If Fy <> "" Then
            TextBox1.Text = Fy
        ElseIf Fm <> "" Then
            FileName(Fm, root)
            TextBox1.Text = root & ".inp"
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Using dlg As New SaveFileDialog
            dlg.Filter = "すべてのファイル(*.*)|*.*|解析用データ(*.inp)|*.inp"
            ' FilterIndex is 1-based, so 2 preselects the .inp filter.
            dlg.FilterIndex = 2
            dlg.FileName = TextBox1.Text
            If dlg.ShowDialog() = DialogResult.OK Then TextBox1.Text = dlg.FileName
        End Using
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim line As String
        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' 最大の材料番号（Elem3DPrep は作画中の表示を消すので使わない）
        Dim matMax = Enumerable.Range(1, Nelem).Max(Function(ne) NumMat(ne))
        Dim w As System.IO.StreamWriter
        Try
            ' A bad path fails in the constructor, so nothing is written and the form stays open.
            w = New System.IO.StreamWriter(TextBox1.Text)
        Catch ex As Exception
            MsgBox("出力ファイル名が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End Try
        Using w
            w.WriteLine("*HEADING")
            w.WriteLine(Title)
            w.WriteLine("*NODE")
            For i = 1 To Npoint
                ' Str puts a space before non-negative numbers, which LTrim strips.
                w.WriteLine(LTrim(Str(i)) & ", " & LTrim(Str(Xdata(i))) & ", " & LTrim(Str(Ydata(i))) & ", " & LTrim(Str(Zdata(i))))
            Next
            For m = 1 To matMax
                Dim mat = m
                Dim elems = Enumerable.Range(1, Nelem).Where(Function(ne) NumMat(ne) = mat).ToList()
                If elems.Count = 0 Then Continue For
                w.WriteLine("*ELEMENT, TYPE=C3D20, ELSET=M" & LTrim(Str(m)))
                For Each ne In elems
                    ' 1行は16項目まで：要素番号と15節点、続きの行に5節点
                    line = LTrim(Str(ne))
                    For k = 0 To 19
                        ' C3D20Order(k) is the program position written as C3D20 node k+1; for
                        ' example, k = 0 writes position 13.
                        line = line & ", " & LTrim(Str(NNelem(ne, C3D20Order(k))))
                        ' After the 15th node the line holds 16 items, so it ends with a comma to
                        ' continue and starts again empty.
                        If k = 14 Then
                            w.WriteLine(line & ",")
                            line = ""
                        End If
                    Next
                    ' The continuation begins with ", ", which Substring(2) drops, so the second
                    ' line reads "n16, …, n20".
                    w.WriteLine(line.Substring(2))
                Next
            Next
        End Using
        ' Kept and written out by TmpFileOut, so the next Load proposes the same name.
        Fy = TextBox1.Text
        TmpFileOut()
        MsgBox("データをファイルへ保存しました。", , "ファイル保存完了")
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
