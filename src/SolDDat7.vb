''' <summary>
''' A form that trims the shared mesh in SolDCom: it keeps only the elements whose every node lies
''' on one side of a coordinate threshold Vstd, widened by the tolerance DeltaV, then renumbers the
''' surviving elements and nodes. Button1 copies the axis, side, threshold and tolerance from the
''' controls into the fields, runs TwoDivide3 on the 20-node X/Y/Z data, sets SolDCom.KdataChange5,
''' and can open SolDDat6. Both trim routines read these fields, so the fields must be set before
''' either routine runs. TwoDivide does the same work on 8-node elements using X and Y only.
''' </summary>
Public Class SolDDat7
    ''' <summary>
    ''' 1, 2 and 3 pick the X, Y or Z coordinate to test; TwoDivide handles only 1 and 2.
    ''' </summary>
    Dim KindAxis As Integer
    ''' <summary>
    ''' 1 drops an element if any of its nodes is below Vmin; 2 drops it if any node is above Vmax;
    ''' any other value keeps every element.
    ''' </summary>
    Dim KindSide As Integer
    Dim DeltaV As Single
    Dim Vstd As Single

    Private Sub TwoDivide()
        Dim IElem As Integer
        Dim i As Integer
        Dim kk As Integer
        Dim node As Integer
        Dim Newp As Integer
        Dim NBexist As Integer
        Dim Kelem As Integer
        Dim nn As Integer
        Dim AA As Single
        Dim Vmax As Single
        Dim Vmin As Single
        ' Index 0 is never used. KOpo first flags nodes used by kept elements, then holds their
        ' new numbers; KOem holds the new element numbers. 0 means removed.
        Dim KOpo(SolDCom.Npoint) As Integer
        Dim KOem(SolDCom.Nelem) As Integer
        ' Example: with Vstd=10 and DeltaV=0.5, Vmin is 9.5; on side 1, a node at 9.6 keeps the
        ' element and a node at 9.4 removes it.
        Vmax = Vstd + DeltaV
        Vmin = Vstd - DeltaV
        Kelem = 0
        For IElem = 1 To SolDCom.Nelem
            NBexist = 0
            For nn = 1 To 8
                node = SolDCom.NNelem(IElem, nn)
                Select Case KindAxis
                    Case 1
                        AA = SolDCom.X(node)
                    Case 2
                        AA = SolDCom.Y(node)
                End Select

                Select Case KindSide
                    Case 1
                        If AA < Vmin Then
                            NBexist = -1
                            Exit For
                        End If
                    Case 2
                        If AA > Vmax Then
                            NBexist = -1
                            Exit For
                        End If
                End Select
            Next nn

            ' A node shared with a removed element survives if any kept element uses it.
            If NBexist = 0 Then
                Kelem = Kelem + 1
                KOem(IElem) = Kelem
                For nn = 1 To 8
                    KOpo(SolDCom.NNelem(IElem, nn)) = 1
                Next nn
            End If
        Next IElem

        ' Surviving nodes are numbered 1..Newp in their old order; for example, kept nodes 1, 3, 4
        ' become 1, 2, 3.
        Newp = 0
        For i = 1 To SolDCom.Npoint
            If KOpo(i) > 0 Then
                Newp = Newp + 1
                KOpo(i) = Newp
            End If
        Next i

        ' Compaction works in place because a new number never exceeds the old one, so each write
        ' lands on a row that has already been read.
        For IElem = 1 To SolDCom.Nelem
            If KOem(IElem) > 0 Then
                node = KOem(IElem)
                SolDCom.NumMat(node) = SolDCom.NumMat(IElem)
                For nn = 1 To 8
                    SolDCom.NNelem(node, nn) = KOpo(SolDCom.NNelem(IElem, nn))
                Next nn
            End If
        Next IElem

        ' The same holds here, because kk is never greater than i.
        For i = 1 To SolDCom.Npoint
            If KOpo(i) > 0 Then
                kk = KOpo(i)
                SolDCom.X(kk) = SolDCom.X(i)
                SolDCom.Y(kk) = SolDCom.Y(i)
            End If
        Next i

        ' The counts are updated last, because the loops above iterate over the old counts.
        SolDCom.Npoint = Newp
        SolDCom.Nelem = Kelem

    End Sub

    Private Sub TwoDivide3()
        Dim IElem As Integer
        Dim i As Integer
        Dim kk As Integer
        Dim node As Integer
        Dim Newp As Integer
        Dim NBexist As Integer
        Dim Kelem As Integer
        Dim nn As Integer
        Dim AA As Single
        Dim Vmax As Single
        Dim Vmin As Single
        Dim KOpo(SolDCom.Npoint) As Integer
        Dim KOem(SolDCom.Nelem) As Integer
        Vmax = Vstd + DeltaV
        Vmin = Vstd - DeltaV
        Kelem = 0
        For IElem = 1 To SolDCom.Nelem
            NBexist = 0
            ' Same filter as TwoDivide, but over 20 nodes per element, with Z available as axis 3.
            For nn = 1 To 20
                node = SolDCom.NNelem(IElem, nn)
                Select Case KindAxis
                    Case 1
                        AA = SolDCom.Xdata(node)
                    Case 2
                        AA = SolDCom.Ydata(node)
                    Case 3
                        AA = SolDCom.Zdata(node)
                End Select

                Select Case KindSide
                    Case 1
                        If AA < Vmin Then
                            NBexist = -1
                            Exit For
                        End If
                    Case 2
                        If AA > Vmax Then
                            NBexist = -1
                            Exit For
                        End If
                End Select
            Next nn

            If NBexist = 0 Then
                Kelem = Kelem + 1
                KOem(IElem) = Kelem
                For nn = 1 To 20
                    KOpo(SolDCom.NNelem(IElem, nn)) = 1
                Next nn
            End If
        Next IElem

        Newp = 0
        For i = 1 To SolDCom.Npoint
            If KOpo(i) > 0 Then
                Newp = Newp + 1
                KOpo(i) = Newp
            End If
        Next i

        For IElem = 1 To SolDCom.Nelem
            If KOem(IElem) > 0 Then
                node = KOem(IElem)
                SolDCom.NumMat(node) = SolDCom.NumMat(IElem)
                For nn = 1 To 20
                    SolDCom.NNelem(node, nn) = KOpo(SolDCom.NNelem(IElem, nn))
                Next nn
            End If
        Next IElem

        For i = 1 To SolDCom.Npoint
            If KOpo(i) > 0 Then
                kk = KOpo(i)
                SolDCom.Xdata(kk) = SolDCom.Xdata(i)
                SolDCom.Ydata(kk) = SolDCom.Ydata(i)
                SolDCom.Zdata(kk) = SolDCom.Zdata(i)
            End If
        Next i
        SolDCom.Npoint = Newp
        SolDCom.Nelem = Kelem
    End Sub
    ''' <summary>
    ''' If no radio button in a group is checked, the field keeps its earlier value.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If RadioButton1.Checked = True Then
            KindAxis = 1
        ElseIf RadioButton2.Checked = True Then
            KindAxis = 2
        ElseIf RadioButton5.Checked = True Then
            KindAxis = 3
        End If
        ' Val returns 0 for non-numeric text, so a blank box means a threshold or tolerance of 0.
        Vstd = Val(TextBox1.Text)
        DeltaV = Val(TextBox2.Text)
        If RadioButton3.Checked = True Then
            KindSide = 1
        ElseIf RadioButton4.Checked = True Then
            KindSide = 2
        End If

        TwoDivide3()
        ' Marks the shared data as changed after the mesh has been trimmed.
        SolDCom.KdataChange5 = 1
        If MsgBox("新しい構造データをファイルへ出力しますか？", MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
            SolDCom.InOut = 1
            Dim newFrm6 = New SolDDat6
            newFrm6.Show()
        End If
        Me.Close()
    End Sub

    Private Sub SolDDat7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Defaults are the X axis, side 1 and a zero threshold and tolerance; KindSide itself is
        ' set only when Button1 is clicked.
        KindAxis = 1
        RadioButton1.Checked = True
        RadioButton3.Checked = True
        Vstd = 0
        DeltaV = 0
        TextBox1.Text = Str(Vstd)
        TextBox2.Text = Str(DeltaV)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
