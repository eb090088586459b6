''' <summary>
''' Shears the shared node coordinate arrays Xdata, Ydata and Zdata by moving one chosen coordinate
''' in proportion to each node's offset along a second, reference coordinate, either with one slope
''' for every node or with a slope that grows level by level from a start plane. Button1_Click reads
''' the radio buttons, calls ValStore to parse the text boxes into the fields, and then runs
''' SlopeTreat (uniform) or SlopeTreat2 (graded) over the Npoint nodes. SlopeTreat2 also walks the
''' element table NNelem to spread the levels outward. The radio-button handlers and the Load
''' handler keep the fields and the display in step through ValStore and CondDisp, which always run
''' in that order.
''' </summary>
Public Class SolDDat3
    ''' <summary>
    ''' 1 selects the first of the two remaining axes in the cyclic order X→Y→Z→X, and 2 selects the
    ''' second. For example, with KindSAxis = 3 the values 1 and 2 mean X and Y.
    ''' </summary>
    Dim KindAxis As Integer '基準座標の種類
    ''' <summary>
    ''' 1, 2 and 3 select X, Y and Z as the coordinate that gets shifted.
    ''' </summary>
    Dim KindSAxis As Integer '傾斜座標の種類
    ''' <summary>
    ''' 1 means one uniform slope (SlopeTreat), and 2 means graded slopes from Slope1 to Slope2
    ''' (SlopeTreat2).
    ''' </summary>
    Dim KindSlope As Integer '傾斜の種類
    ''' <summary>
    ''' Button1_Click requires at least 2 in graded mode, because SlopeTreat2 divides by Nslope - 1.
    ''' </summary>
    Dim Nslope As Integer '傾斜面数
    ''' <summary>
    ''' A node is on the start plane when its sloped coordinate lies strictly within this distance
    ''' of VslopeAxis.
    ''' </summary>
    Dim EpsSA As Single ' 傾斜座標値の許容値
    Dim Slope1 As Single '傾斜の値
    Dim Slope2 As Single '傾斜の終了値
    Dim Vstd As Single '基準座標値
    Dim VslopeAxis As Single '開始面の座標値
    ''' <summary>
    ''' Rewrites every label, radio button and text box from the fields. A caller that must keep the
    ''' user's typed values has to call ValStore first.
    ''' </summary>
    Private Sub CondDisp() '初期条件と選択条件の表示
        If KindSlope = 1 Then
            RadioButton4.Checked = True
            Label5.Text = "傾斜の値"
            Label8.Text = ""
            TextBox3.Visible = False
            Label9.Visible = False
            Label10.Visible = False
            Label11.Visible = False
            Label12.Visible = False
            Label15.Visible = False
            TextBox4.Visible = False
            TextBox5.Visible = False
            TextBox6.Visible = False
        Else
            RadioButton5.Checked = True
            Label5.Text = "傾斜の開始値"
            Label8.Text = "傾斜の終了値"
            TextBox3.Visible = True
            Label9.Visible = True
            Label10.Visible = True
            Label11.Visible = True
            Label12.Visible = True
            Label15.Visible = True
            TextBox4.Visible = True
            TextBox5.Visible = True
            TextBox6.Visible = True
            ' Str puts a leading space before non-negative numbers, and Val in ValStore ignores
            ' that space when it reads the value back.
            TextBox3.Text = Str(Slope2)
            TextBox4.Text = Str(Nslope)
            TextBox5.Text = Str(VslopeAxis)
            TextBox6.Text = Str(EpsSA)
        End If
        TextBox2.Text = Str(Slope1)
        ' The reference-axis buttons are relabelled to the two axes that are not sloped, in cyclic
        ' order, so that KindAxis keeps the meaning that SlopeTreat and SlopeTreat2 give it.
        Select Case KindSAxis

            Case 1
                RadioButton6.Checked = True
                RadioButton1.Text = "Ｙ座標"
                RadioButton2.Text = "Ｚ座標"
                Label11.Text = "開始面のＸ座標値"
            Case 2
                RadioButton7.Checked = True
                RadioButton1.Text = "Ｚ座標"
                RadioButton2.Text = "Ｘ座標"
                Label11.Text = "開始面のＹ座標値"
            Case 3
                RadioButton8.Checked = True
                RadioButton1.Text = "Ｘ座標"
                RadioButton2.Text = "Ｙ座標"
                Label11.Text = "開始面のＺ座標値"
        End Select
        If KindAxis = 1 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        TextBox1.Text = Str(Vstd)
    End Sub
    ''' <summary>
    ''' Adds (reference coordinate - Vstd) * Slope1 to the sloped coordinate of every node from 1 to
    ''' Npoint. For example, with KindSAxis = 3, KindAxis = 1, Vstd = 0 and Slope1 = 0.5, a node at
    ''' X = 4, Z = 1 moves to Z = 3.
    ''' </summary>
    Private Sub SlopeTreat()
        Dim i As Integer
        Dim DifV As Single
        For i = 1 To Npoint
            Select Case KindSAxis
                Case 1
                    If KindAxis = 1 Then
                        DifV = Ydata(i) - Vstd
                    Else
                        DifV = Zdata(i) - Vstd
                    End If
                    Xdata(i) = Xdata(i) + DifV * Slope1
                Case 2
                    If KindAxis = 1 Then
                        DifV = Zdata(i) - Vstd
                    Else
                        DifV = Xdata(i) - Vstd
                    End If
                    Ydata(i) = Ydata(i) + DifV * Slope1
                Case 3
                    If KindAxis = 1 Then
                        DifV = Xdata(i) - Vstd
                    Else
                        DifV = Ydata(i) - Vstd
                    End If
                    Zdata(i) = Zdata(i) + DifV * Slope1
            End Select
        Next i
    End Sub
    ''' <summary>
    ''' Gives each node a level. Start-plane nodes get level 1, and each later level is one element
    ''' edge further away. The nodes at level k are sheared like in SlopeTreat but with the slope
    ''' for that level, and mid-edge nodes that sit between levels k-1 and k are placed halfway
    ''' between the edge's end nodes. Nodes that never get a level keep their coordinates.
    ''' </summary>
    Private Sub SlopeTreat2()
        ' The array starts at all zeros, meaning no level yet. A value of k means the node is
        ' sheared at level k, and -1 means a mid-edge node that was already placed by averaging.
        Dim IP1(Npoint) As Integer
        Dim i As Integer
        Dim k As Integer, it As Integer, ifw As Integer, iop1 As Integer, iop2 As Integer
        Dim imid As Integer, iend As Integer
        Dim sa As Single ' 傾斜座標値
        Dim DifV As Single
        Dim SlopeStep As Single, Slope As Single
        ' Example: Slope1 = 0.1, Slope2 = 0.5 and Nslope = 5 give a step of 0.1.
        SlopeStep = (Slope2 - Slope1) / (Nslope - 1)
        For i = 1 To Npoint
            Select Case KindSAxis
                Case 1
                    sa = Xdata(i) - VslopeAxis
                Case 2
                    sa = Ydata(i) - VslopeAxis
                Case 3
                    sa = Zdata(i) - VslopeAxis
            End Select
            ' Only start-plane nodes are treated in this pass, and they use Slope1. All other
            ' nodes stay at level 0 until the propagation below reaches them.
            If Math.Abs(sa) < EpsSA Then '基準座標値の条件を満足
                IP1(i) = 1
                Select Case KindSAxis
                    Case 1
                        If KindAxis = 1 Then
                            DifV = Ydata(i) - Vstd
                        Else
                            DifV = Zdata(i) - Vstd
                        End If
                        Xdata(i) = Xdata(i) + DifV * Slope1
                    Case 2
                        If KindAxis = 1 Then
                            DifV = Zdata(i) - Vstd
                        Else
                            DifV = Xdata(i) - Vstd
                        End If
                        Ydata(i) = Ydata(i) + DifV * Slope1
                    Case 3
                        If KindAxis = 1 Then
                            DifV = Xdata(i) - Vstd
                        Else
                            DifV = Ydata(i) - Vstd
                        End If
                        Zdata(i) = Zdata(i) + DifV * Slope1
                End Select
            End If
        Next i
        ' Each pass of k only promotes unassigned nodes next to a level k-1 node. So nodes set to
        ' k during the same sweep cannot spread further until the next k, and the levels advance
        ' by one edge per step.
        For k = 2 To Nslope
            ' This equals Slope1 + (k-1)*SlopeStep and reaches Slope2 at k = Nslope. With the
            ' example above, k = 2 gives 0.2 and k = 5 gives 0.5.
            Slope = (Slope2) - (Nslope - k) * SlopeStep
            For it = 1 To Nelem
                ' Positions 1, 3, 5 and 7 are treated as a ring whose neighbours are two positions
                ' apart, with 7 wrapping back to 1. Position ifw + 12 is the paired node in the
                ' second ring, 13 to 19.
                For ifw = 1 To 7 Step 2 '基準座標の一方が条件を満足
                    iop1 = NNelem(it, ifw)
                    iop2 = ifw + 2
                    If iop2 > 7 Then iop2 = 1
                    If IP1(iop1) = k - 1 Then
                        If IP1(NNelem(it, iop2)) = 0 Then
                            IP1(NNelem(it, iop2)) = k
                        End If
                    ElseIf IP1(NNelem(it, iop2)) = k - 1 Then
                        If IP1(iop1) = 0 Then
                            IP1(iop1) = k
                        End If
                    End If
                    iop2 = ifw + 12
                    If IP1(iop1) = k - 1 Then
                        If IP1(NNelem(it, iop2)) = 0 Then
                            IP1(NNelem(it, iop2)) = k
                        End If
                    ElseIf IP1(NNelem(it, iop2)) = k - 1 Then
                        If IP1(iop1) = 0 Then
                            IP1(iop1) = k
                        End If
                    End If
                Next ifw
                ' This is the same ring propagation for positions 13 to 19, with 19 wrapping back
                ' to 13.
                For ifw = 13 To 19 Step 2 '基準座標の一方が条件を満足
                    iop1 = NNelem(it, ifw)
                    iop2 = ifw + 2
                    If iop2 > 19 Then iop2 = 13
                    If IP1(iop1) = k - 1 Then
                        If IP1(NNelem(it, iop2)) = 0 Then
                            IP1(NNelem(it, iop2)) = k
                        End If
                    ElseIf IP1(NNelem(it, iop2)) = k - 1 Then
                        If IP1(iop1) = 0 Then
                            IP1(iop1) = k
                        End If
                    End If
                Next ifw
            Next it
            ' When both ends of an edge are at level k, the node between them is set to k too, so
            ' it gets the full level-k shear instead of being averaged later.
            For it = 1 To Nelem
                For ifw = 1 To 7 Step 2 '基準座標の一方が条件を満足
                    iop1 = NNelem(it, ifw)
                    iop2 = ifw + 2
                    If iop2 > 7 Then iop2 = 1
                    If IP1(iop1) = k And IP1(NNelem(it, iop2)) = k Then
                        iop2 = ifw + 1
                        IP1(NNelem(it, iop2)) = k
                    End If
                    iop2 = ifw + 12
                    If IP1(iop1) = k And IP1(NNelem(it, iop2)) = k Then
                        ' The node between a first-ring position and its partner in the second
                        ' ring is stored at 9 to 12. The pairs are 1 with 9, 3 with 10, 5 with 11
                        ' and 7 with 12.
                        Select Case ifw
                            Case 1
                                iop2 = 9
                            Case 3
                                iop2 = 10
                            Case 5
                                iop2 = 11
                            Case 7
                                iop2 = 12
                        End Select
                        IP1(NNelem(it, iop2)) = k
                    End If
                Next ifw
                For ifw = 13 To 19 Step 2 '基準座標の一方が条件を満足
                    iop1 = NNelem(it, ifw)
                    iop2 = ifw + 2
                    If iop2 > 19 Then iop2 = 13
                    If IP1(iop1) = k And IP1(NNelem(it, iop2)) = k Then
                        iop2 = ifw + 1
                        IP1(NNelem(it, iop2)) = k
                    End If
                Next ifw
            Next it
            ' This uses the same axis selection as SlopeTreat, but with the slope for level k.
            For i = 1 To Npoint
                If IP1(i) = k Then
                    Select Case KindSAxis
                        Case 1
                            If KindAxis = 1 Then
                                DifV = Ydata(i) - Vstd
                            Else
                                DifV = Zdata(i) - Vstd
                            End If
                            Xdata(i) = Xdata(i) + DifV * Slope
                        Case 2
                            If KindAxis = 1 Then
                                DifV = Zdata(i) - Vstd
                            Else
                                DifV = Xdata(i) - Vstd
                            End If
                            Ydata(i) = Ydata(i) + DifV * Slope
                        Case 3
                            If KindAxis = 1 Then
                                DifV = Xdata(i) - Vstd
                            Else
                                DifV = Ydata(i) - Vstd
                            End If
                            Zdata(i) = Zdata(i) + DifV * Slope
                    End Select
                End If
            Next i
            ' Runs after the shear, so the averages use the end nodes' already-moved coordinates.
            ' Only mid-edge nodes that are still unassigned and lie between a level k-1 end and a
            ' level k end are averaged.
            For it = 1 To Nelem
                For ifw = 1 To 7 Step 2
                    iop1 = NNelem(it, ifw)
                    imid = NNelem(it, ifw + 1)
                    If IP1(imid) = 0 Then
                        iop2 = ifw + 2
                        If iop2 > 7 Then iop2 = 1
                        iend = NNelem(it, iop2)
                        If (IP1(iop1) = k - 1 And IP1(iend) = k) Or (IP1(iop1) = k And IP1(iend) = k - 1) Then
                            Select Case KindSAxis
                                Case 1
                                    Xdata(imid) = (Xdata(iop1) + Xdata(iend)) * 0.5
                                Case 2
                                    Ydata(imid) = (Ydata(iop1) + Ydata(iend)) * 0.5
                                Case 3
                                    Zdata(imid) = (Zdata(iop1) + Zdata(iend)) * 0.5
                            End Select
                            ' Marking -1 stops the node from being averaged again through a
                            ' neighbouring element. It also keeps the node out of every later
                            ' level-k shear pass, because k is never -1.
                            IP1(imid) = -1
                        End If
                    End If
                    ' This picks the node between ifw and ifw + 12, using the same position
                    ' mapping as the both-ends-at-level-k step above.
                    Select Case ifw
                        Case 1
                            imid = NNelem(it, 9)
                        Case 3
                            imid = NNelem(it, 10)
                        Case 5
                            imid = NNelem(it, 11)
                        Case 7
                            imid = NNelem(it, 12)
                    End Select
                    If IP1(imid) = 0 Then
                        iend = NNelem(it, ifw + 12)
                        If (IP1(iop1) = k - 1 And IP1(iend) = k) Or (IP1(iop1) = k And IP1(iend) = k - 1) Then
                            Select Case KindSAxis
                                Case 1
                                    Xdata(imid) = (Xdata(iop1) + Xdata(iend)) * 0.5
                                Case 2
                                    Ydata(imid) = (Ydata(iop1) + Ydata(iend)) * 0.5
                                Case 3
                                    Zdata(imid) = (Zdata(iop1) + Zdata(iend)) * 0.5
                            End Select
                            IP1(imid) = -1
                        End If
                    End If
                Next ifw
                For ifw = 13 To 19 Step 2
                    iop1 = NNelem(it, ifw)
                    imid = NNelem(it, ifw + 1)
                    If IP1(imid) = 0 Then
                        iop2 = ifw + 2
                        If iop2 > 19 Then iop2 = 13
                        iend = NNelem(it, iop2)
                        If (IP1(iop1) = k - 1 And IP1(iend) = k) Or (IP1(iop1) = k And IP1(iend) = k - 1) Then
                            Select Case KindSAxis
                                Case 1
                                    Xdata(imid) = (Xdata(iop1) + Xdata(iend)) * 0.5
                                Case 2
                                    Ydata(imid) = (Ydata(iop1) + Ydata(iend)) * 0.5
                                Case 3
                                    Zdata(imid) = (Zdata(iop1) + Zdata(iend)) * 0.5
                            End Select
                            IP1(imid) = -1
                        End If
                    End If
                Next ifw
            Next it
        Next k
    End Sub
    ''' <summary>
    ''' Val returns 0 for text that does not start with a number. CInt rounds the level count to the
    ''' nearest integer. The graded-mode boxes are read even while they are hidden, so their last
    ''' text is kept.
    ''' </summary>
    Private Sub ValStore() '変数の格納
        Vstd = Val(TextBox1.Text)
        Slope1 = Val(TextBox2.Text)
        Slope2 = Val(TextBox3.Text)
        Nslope = CInt(Val(TextBox4.Text))
        VslopeAxis = Val(TextBox5.Text)
        EpsSA = Val(TextBox6.Text)
    End Sub

    ''' <summary>
    ''' The axis choices are taken from the radio buttons here and not from the fields. Then the
    ''' values are parsed, checked, and one of the two shear routines runs.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If RadioButton6.Checked = True Then
            KindSAxis = 1
        ElseIf RadioButton7.Checked = True Then
            KindSAxis = 2
        Else
            KindSAxis = 3
        End If
        If RadioButton1.Checked = True Then
            KindAxis = 1
        Else
            KindAxis = 2
        End If
        Call ValStore()
        ' On this error the form stays open and no coordinates have been changed.
        If KindSlope = 2 AndAlso Nslope < 2 Then
            MsgBox("傾斜面の数が不足です！", MsgBoxStyle.OkOnly, "設定エラー")
            Return
        End If
        If KindSlope = 1 Then
            Call SlopeTreat()
        Else
            Call SlopeTreat2()
        End If
        ' This flag and InOut = 1 are set before the output form SolDDat6 is shown, and this form
        ' closes whether or not the user asks for output.
        KdataChange5 = 1
        If MsgBox("新しい構造データをファイルへ出力しますか？", MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
            InOut = 1
            Dim SDD6 As New SolDDat6
            SDD6.Show()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts in uniform mode, with Z sloped, the first reference axis, and Vstd = 0. The other
    ''' fields keep their default of 0.
    ''' </summary>
    Private Sub SolDDat3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        KindSlope = 1
        KindSAxis = 3
        KindAxis = 1
        Vstd = 0.0
        Call CondDisp()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each mode and axis handler acts only when the selection really changes. It saves the typed
    ''' values with ValStore before CondDisp redraws from the fields, so the user's entries are not
    ''' lost.
    ''' </summary>
    Private Sub RadioButton4_Click(sender As Object, e As EventArgs) Handles RadioButton4.Click
        If KindSlope = 2 Then
            KindSlope = 1
            Call ValStore()
            Call CondDisp()
        End If
    End Sub

    Private Sub RadioButton5_Click(sender As Object, e As EventArgs) Handles RadioButton5.Click
        If KindSlope = 1 Then
            KindSlope = 2
            Call ValStore()
            Call CondDisp()
        End If
    End Sub

    Private Sub RadioButton6_Click(sender As Object, e As EventArgs) Handles RadioButton6.Click
        If KindSAxis > 1 Then
            KindSAxis = 1
            Call ValStore()
            Call CondDisp()
        End If
    End Sub

    Private Sub RadioButton7_Click(sender As Object, e As EventArgs) Handles RadioButton7.Click
        If KindSAxis <> 2 Then
            KindSAxis = 2
            Call ValStore()
            Call CondDisp()
        End If
    End Sub

    Private Sub RadioButton8_Click(sender As Object, e As EventArgs) Handles RadioButton8.Click
        If KindSAxis < 3 Then
            KindSAxis = 3
            Call ValStore()
            Call CondDisp()
        End If
    End Sub
End Class
