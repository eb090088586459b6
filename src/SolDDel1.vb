''' <summary>
''' Deletes the elements numbered from–to (Kdel, Ndel) and the nodes no element uses any more,
''' renumbering what is left in order.
''' </summary>
Public Class SolDDel1
    ''' <summary>
    ''' Both boxes start at the last element number, so confirming without edits deletes only that
    ''' element.
    ''' </summary>
    Private Sub SolDDel1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = LTrim(Str(Nelem))
        TextBox2.Text = LTrim(Str(Nelem))
    End Sub
    ''' <summary>Drops the elements flagged in Kdel and compacts nodes and elements.</summary>
    Private Sub ElemDelete()
        ' newNode is first a flag of which old nodes a kept element uses, then the new number of
        ' each old node. Index 0 is left unused.
        Dim newNode(Npoint), newElem, newPoint As Integer
        For ne = 1 To Nelem
            If Kdel(ne) = 0 Then
                For j = 1 To 20
                    newNode(NNelem(ne, j)) = 1
                Next
            End If
        Next
        ' newPoint never exceeds i, so copying down to slot newPoint never overwrites a node that
        ' has not been read yet. Unused nodes are dropped and the rest keep their order.
        For i = 1 To Npoint
            If newNode(i) > 0 Then
                newPoint = newPoint + 1
                newNode(i) = newPoint
                Xdata(newPoint) = Xdata(i) : Ydata(newPoint) = Ydata(i) : Zdata(newPoint) = Zdata(i)
            End If
        Next
        ' The same in-place compaction for elements: newElem never exceeds ne, and each element's
        ' material moves with it.
        For ne = 1 To Nelem
            If Kdel(ne) = 0 Then
                newElem = newElem + 1
                NumMat(newElem) = NumMat(ne)
                For j = 1 To 20
                    ' Every node of a kept element was flagged above, so every renumbered entry is
                    ' a nonzero new number.
                    NNelem(newElem, j) = newNode(NNelem(ne, j))
                Next
            End If
        Next
        Npoint = newPoint
        Nelem = newElem
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim k1 As Integer = Val(TextBox1.Text), k2 As Integer = Val(TextBox2.Text)
        ' The range must lie within 1..Nelem with from ≤ to.
        If k1 < 1 Or k2 < k1 Or k2 > Nelem Then
            MsgBox("要素番号が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Ndel = k2 - k1 + 1
        ' A range covering every element would leave an empty model, so it is refused before
        ' anything changes.
        If Ndel >= Nelem Then
            MsgBox("全要素は削除できません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        ' ReDim clears the flags to zero, so only the range marked below is deleted.
        ReDim Kdel(Nelem)
        For ne = k1 To k2
            Kdel(ne) = 1
        Next
        ElemDelete()
        SolDDat5.SaveAsk()
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
