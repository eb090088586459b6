''' <summary>
''' Grows a new element out of an open face (SurfaceSet order, which runs round the outward
''' normal): the face's nodes become positions 13–20, new nodes at the thickness along the normal
''' positions 1–8, and at half of it under each corner positions 9–12.
''' </summary>
Public Class SolDAdd
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ie As Integer = Val(TextBox1.Text), kf As Integer = Val(TextBox2.Text), mat As Integer = Val(TextBox4.Text)
        Dim t As Single = Val(TextBox3.Text)
        Dim kbuf(8), nn(Nelem + 1, 20) As Integer
        Dim p(8, 3), n(3), d As Single
        If ie < 1 Or ie > Nelem Then
            MsgBox("要素番号が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If kf < 1 Or kf > 6 Then
            MsgBox("面番号が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If t <= 0 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If mat < 1 Then
            MsgBox("材料番号に" & Str(mat) & "が入力されました！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' 他の要素と共有する面には追加できない
        ReDim KSelem(Nelem, 6)
        Elem3DPrep()
        InnerCheck2(1, Nelem)
        If KSelem(ie, kf) > 0 Then
            MsgBox("他の要素と共有している面です！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        SurfaceSet(ie, kf, kbuf)
        For i = 1 To 8
            p(i, 1) = Xdata(kbuf(i)) : p(i, 2) = Ydata(kbuf(i)) : p(i, 3) = Zdata(kbuf(i))
        Next
        ' 外向き法線 = (P5 - P1) × (P7 - P3)
        n(1) = (p(5, 2) - p(1, 2)) * (p(7, 3) - p(3, 3)) - (p(5, 3) - p(1, 3)) * (p(7, 2) - p(3, 2))
        n(2) = (p(5, 3) - p(1, 3)) * (p(7, 1) - p(3, 1)) - (p(5, 1) - p(1, 1)) * (p(7, 3) - p(3, 3))
        n(3) = (p(5, 1) - p(1, 1)) * (p(7, 2) - p(3, 2)) - (p(5, 2) - p(1, 2)) * (p(7, 1) - p(3, 1))
        d = Math.Sqrt(n(1) ^ 2 + n(2) ^ 2 + n(3) ^ 2)
        For i = 1 To Nelem
            For j = 1 To 20
                nn(i, j) = NNelem(i, j)
            Next
        Next
        NNelem = nn
        Nelem = Nelem + 1
        ReDim Preserve NumMat(Nelem), Xdata(Npoint + 12), Ydata(Npoint + 12), Zdata(Npoint + 12)
        NumMat(Nelem) = mat
        For i = 1 To 8
            NNelem(Nelem, 12 + i) = kbuf(i)
            NNelem(Nelem, i) = NewPoint(p, i, t * n(1) / d, t * n(2) / d, t * n(3) / d)
            If i Mod 2 = 1 Then NNelem(Nelem, 9 + i \ 2) = NewPoint(p, i, t * n(1) / d / 2, t * n(2) / d / 2, t * n(3) / d / 2)
        Next
        SolDDat5.SaveAsk()
        Me.Close()
    End Sub
    ''' <summary>The node at face point i moved by (dx, dy, dz): an existing node there (within a thousandth of the move) or a new one.</summary>
    Private Function NewPoint(ByVal p(,) As Single, ByVal i As Integer, ByVal dx As Single, ByVal dy As Single, ByVal dz As Single) As Integer
        Dim x As Single = p(i, 1) + dx, y As Single = p(i, 2) + dy, z As Single = p(i, 3) + dz
        Dim tol As Single = 0.001 * Math.Sqrt(dx * dx + dy * dy + dz * dz)
        For k = 1 To Npoint
            If Math.Abs(Xdata(k) - x) <= tol And Math.Abs(Ydata(k) - y) <= tol And Math.Abs(Zdata(k) - z) <= tol Then Return k
        Next
        Npoint = Npoint + 1
        Xdata(Npoint) = x : Ydata(Npoint) = y : Zdata(Npoint) = z
        Return Npoint
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
