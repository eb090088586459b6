''' <summary>
''' Rounds the edge of a circular hole in a 3D element mesh by moving nodes in the shared coordinate
''' arrays Xdata, Ydata and Zdata. The form collects the hole axis, the start-plane coordinate, the
''' hole radius and centre, the corner R, the tolerance and the number of planes, and Button1_Click
''' passes them to CornerRTreat. CornerRTreat labels corner nodes one level at a time outward from
''' the start plane and moves each newly labeled node onto the rounded profile with VertexCalc. It
''' then places mid-edge nodes through MidPointIn, MidPointC and MidPointR, with RadiusCalc
''' supplying in-plane distances from the hole centre. Any helper can set kh to -1, which stops the
''' pass and closes the form.
''' </summary>
Public Class SolDDat4
    ''' <summary>
    ''' KindR also picks the reference radius Rn used by VertexCalc and MidPointR: Rcircle - Rcorner
    ''' for 1, Rcircle + Rcorner for 2. In CornerRTreat it decides whether nodes inside (1) or
    ''' outside (2) the current radius are accepted.
    ''' </summary>
    Dim KindR As Integer                 ' 入り口・底Ｒの区分    1:底Ｒ、2:入り口面取りＲ
    Dim KindSAxis As Integer             ' 円穴軸に対する面の区分　1:Ｘ軸直角、2:Ｙ軸直角、3:Ｚ軸直角
    ''' <summary>
    ''' CornerRTreat labels nodes with levels 1 to Nplane; nodes that reach level Nplane are labeled
    ''' but not moved.
    ''' </summary>
    Dim Nplane As Integer                ' 円穴部の面の数 。開始面、最終面を含む
    ''' <summary>
    ''' EpsSA is the tolerance for the start-plane and radius matches and the radius margins in
    ''' CornerRTreat, and the minimum distance checked in MidPointC and VertexCalc.
    ''' </summary>
    Dim EpsSA As Single                  ' 座標値の許容誤差
    Dim Rcircle As Single                ' 円穴の半径
    Dim Rcorner As Single                ' コーナーＲ（円穴部）
    Dim Slope2 As Single                 ' 中心線（２）への勾配（tanθ）
    ''' <summary>
    ''' VC1 and VC2 are the first and second in-plane coordinates of the centre: Y,Z for KindSAxis
    ''' 1, Z,X for 2 and X,Y for 3, matching the labels set in CondDisp.
    ''' </summary>
    Dim VC1 As Single, VC2 As Single     ' 円穴の中心座標１、２
    ''' <summary>
    ''' VertexCalc and MidPointR measure axial offsets from Vstart.
    ''' </summary>
    Dim Vstart As Single                 ' 円穴軸に対する開始面の座標値

    ''' <summary>
    ''' Copies the fields into the controls. The labels show which two coordinates VC1 and VC2 mean
    ''' under the chosen axis, and Button1_Click reads the text boxes back with Val.
    ''' </summary>
    Private Sub CondDisp()
        If KindR = 1 Then
            RadioButton4.Checked = True
        Else
            RadioButton5.Checked = True
        End If

        ' A KindSAxis outside 1 to 3 leaves the axis radio buttons and labels as they were.
        Select Case KindSAxis
            Case 1
                RadioButton6.Checked = True
                Label11.Text = "開始面のＸ座標値"
                Label3.Text = "中心のＹ座標"
                Label7.Text = "中心のＺ座標"
            Case 2
                RadioButton7.Checked = True
                Label11.Text = "開始面のＹ座標値"
                Label3.Text = "中心のＺ座標"
                Label7.Text = "中心のＸ座標"
            Case 3
                RadioButton8.Checked = True
                Label11.Text = "開始面のＺ座標値"
                Label3.Text = "中心のＸ座標"
                Label7.Text = "中心のＹ座標"
        End Select

        TextBox5.Text = Str(Vstart)
        TextBox6.Text = Str(EpsSA)
        TextBox1.Text = Str(Rcircle)
        TextBox2.Text = Str(VC1)
        TextBox3.Text = Str(VC2)
        TextBox4.Text = Str(Rcorner)
        TextBox7.Text = Str(Nplane)
    End Sub
    ''' <summary>
    ''' kh changes only when a helper sets it; a negative value jumps to LExit and leaves the mesh
    ''' partly updated. kb holds one label per node: 0 for unvisited, -1 for excluded, and 1 to
    ''' Nplane for the level reached.
    ''' </summary>
    Private Sub CornerRTreat(ByRef kh As Integer)
        Dim j As Integer, kk As Integer
        Dim l As Integer, m As Integer, ms As Integer
        Dim m1 As Integer, m3 As Integer, l1 As Integer, kj As Integer, mj As Integer, kr As Integer
        Dim amin2 As Single, rn As Single
        Dim dz As Single, CDR As Single, dhh As Single
        Dim kb(), kc As Integer
        ReDim kb(Npoint)
        ' ReDim clears KSelem before Elem3DPrep and InnerCheck2 run. Only faces whose entry is
        ' still 0 are processed, and faces set to -1 further down drop out of later levels.
        ReDim KSelem(Nelem, 6)
        Call Elem3DPrep()
        Call InnerCheck2(KE1, KE2)

        ' Level 1: each corner of a face (the odd slots of KsurfPoint) is classified once. A node
        ' within EpsSA of the start plane gets 1 if its radius matches Rcircle within EpsSA, and
        ' -1 otherwise. For example, with Rcircle 10 and EpsSA 0.01, a radius of 10.005 gives 1
        ' and a radius of 12 gives -1. Nodes off the plane stay 0.
        For kc = 1 To Nelem
            For m1 = 1 To 6
                If KSelem(kc, m1) = 0 Then
                    Call SurfaceSet(kc, m1, KsurfPoint)
                    For m = 1 To 7 Step 2
                        j = KsurfPoint(m)
                        If kb(j) = 0 Then
                            Select Case KindSAxis
                                Case 1
                                    dz = Xdata(j) - Vstart
                                Case 2
                                    dz = Ydata(j) - Vstart
                                Case 3
                                    dz = Zdata(j) - Vstart
                            End Select
                            If Math.Abs(dz) < EpsSA Then
                                Call RadiusCalc(j, rn)
                                If Math.Abs(rn - Rcircle) < EpsSA Then
                                    kb(j) = 1
                                Else
                                    kb(j) = -1
                                End If
                            End If
                        End If
                    Next m
                End If
            Next m1
        Next kc

        ' dhh is the radius threshold for the next level. It starts at Rcircle and after each
        ' level becomes CDR, the radius before moving of the last node accepted in that level.
        dhh = Rcircle
        ' Each pass m1 extends the labels by one level. It first labels and moves the next ring of
        ' corners, then places the mid-edge nodes of faces that span levels m1-1 and m1.
        For m1 = 2 To Nplane
            For kc = 1 To Nelem
                For m = 1 To 6
                    If KSelem(kc, m) = 0 Then
                        Call SurfaceSet(kc, m, KsurfPoint)      ' 表面点データを配列 KsurfPoint(8) に設定する
                        ms = 0
                        For l = 1 To 7 Step 2
                            j = KsurfPoint(l)
                            If kb(j) = m1 - 1 Then
                                ms = ms + 1
                            End If
                        Next l
                        ' Only faces with exactly two corners at the previous level are walked.
                        ' Each edge runs from slot l to slot l+2, wrapping to slot 1, and is
                        ' tested from its end at level m1-1 toward the other end.
                        If ms = 2 Then
                            m3 = 0
                            For l = 1 To 7 Step 2
                                j = KsurfPoint(l)
                                l1 = l + 2
                                If l1 > 7 Then l1 = 1
                                kk = KsurfPoint(l1)

                                If kb(j) = m1 - 1 Then
                                    If kb(kk) = 0 Then
                                        Call RadiusCalc(kk, amin2)

                                        kj = 0
                                        Select Case KindR
                                            Case 1                      ' 底のＲで座標位置の検査
                                                ' For KindR 1 with dhh 10 and EpsSA 0.01, a node at
                                                ' radius 9.5 passes (9.5 < 9.99) and becomes level
                                                ' m1. Nodes at radius 10 or 10.5 stay 0.
                                                If amin2 < dhh - EpsSA Then
                                                    kj = 1
                                                End If
                                            Case 2                      ' 入り口の面取りＲで座標位置の検査
                                                If amin2 > dhh + EpsSA Then
                                                    kj = 1
                                                End If
                                        End Select

                                        ' An accepted candidate is labeled m1 and, except on the
                                        ' last level, moved by VertexCalc with the already labeled
                                        ' neighbour as the reference.
                                        If kj > 0 Then
                                            m3 = 1
                                            CDR = amin2
                                            kb(kk) = m1
                                            If m1 < Nplane Then
                                                Call VertexCalc(kh, j, kk)      ' Ｒ座標の決定（Ｒ面取り）
                                                If kh < 0 Then GoTo LExit
                                            End If
                                        End If
                                    ElseIf kb(kk) = m1 Then
                                        m3 = 1
                                    End If

                                ElseIf kb(kk) = m1 - 1 Then
                                    If kb(j) = 0 Then
                                        Call RadiusCalc(j, amin2)

                                        kj = 0
                                        Select Case KindR
                                            Case 1                      ' 底のＲで座標位置の検査
                                                If amin2 < dhh - EpsSA Then
                                                    kj = 1
                                                End If
                                            Case 2                      ' 入り口の面取りＲで座標位置の検査
                                                If amin2 > dhh + EpsSA Then
                                                    kj = 1
                                                End If
                                        End Select

                                        If kj > 0 Then
                                            m3 = 1
                                            CDR = amin2
                                            kb(j) = m1
                                            If m1 < Nplane Then
                                                Call VertexCalc(kh, kk, j)      ' Ｒ座標の決定（Ｒ面取り）
                                                If kh < 0 Then GoTo LExit
                                            End If
                                        End If
                                    ElseIf kb(j) = m1 Then
                                        m3 = 1
                                    End If
                                End If
                            Next l
                            ' A face with two previous-level corners but no edge reaching level m1
                            ' is marked -1. It is skipped in every later pass, including the
                            ' mid-node pass below.
                            If m3 = 0 Then KSelem(kc, m) = -1
                        End If
                    End If
                Next m
            Next kc
            ' CDR is not reset between levels, so if no node was accepted in this pass, dhh keeps
            ' the earlier value.
            dhh = CDR
            For kc = 1 To Nelem
                For m = 1 To 6
                    If KSelem(kc, m) = 0 Then
                        Call SurfaceSet(kc, m, KsurfPoint)
                        mj = 0
                        ms = 0
                        For l = 1 To 7 Step 2
                            j = KsurfPoint(l)
                            If kb(j) = m1 - 1 Then
                                ms = ms + 1
                            ElseIf kb(j) = m1 Then
                                mj = mj + 1
                            End If
                        Next l
                        ' A face with two corners at level m1-1 and two at level m1 lies in the
                        ' strip between the two levels, and its mid-edge nodes are placed here.
                        If ms = 2 And mj = 2 Then
                            ' Before the last level, MidPointIn first places a straight-line mid
                            ' node on an adjacent face of the element for each new corner.
                            ' MidPointC then puts the mid node of the first edge joining two new
                            ' corners on the arc around the hole centre.
                            If m1 < Nplane Then
                                For l = 1 To 7 Step 2
                                    j = KsurfPoint(l)
                                    If kb(j) = m1 Then
                                        Call MidPointIn(kc, m, j)
                                    End If
                                Next l
                                For l = 1 To 7 Step 2
                                    j = KsurfPoint(l)
                                    l1 = l + 2
                                    If l1 > 7 Then l1 = 1
                                    kk = KsurfPoint(l1)
                                    If kb(j) = m1 And kb(kk) = m1 Then

                                        kr = KsurfPoint(l + 1)      ' 節点番号をKrにセット
                                        Call MidPointC(kh, j, kk, kr)       ' 節点j,kkの円弧の中点の座標を求め、点krに設定する
                                        If kh < 0 Then GoTo LExit
                                        Exit For
                                    End If
                                Next l
                            End If

                            ' Any unlabeled mid node on an edge from a level m1-1 corner to a
                            ' level m1 corner is placed on the rounded profile by MidPointR, with
                            ' the lower-level corner passed first. Marking it -1 stops another
                            ' face that shares the edge from placing it again. This step also runs
                            ' on the last level.
                            For l = 1 To 7 Step 2
                                j = KsurfPoint(l)
                                kr = KsurfPoint(l + 1)      ' 節点番号をKrにセット
                                If kb(kr) = 0 Then
                                    l1 = l + 2
                                    If l1 > 7 Then l1 = 1
                                    kk = KsurfPoint(l1)
                                    If kb(j) = m1 - 1 Then
                                        If kb(kk) = m1 Then
                                            Call MidPointR(kh, j, kk, kr)
                                            kb(kr) = -1
                                            If kh < 0 Then GoTo LExit
                                        End If
                                    ElseIf kb(kk) = m1 - 1 Then
                                        If kb(j) = m1 Then
                                            Call MidPointR(kh, kk, j, kr)
                                            kb(kr) = -1
                                            If kh < 0 Then GoTo LExit
                                        End If
                                    End If
                                End If
                            Next l
                        End If
                    End If
                Next m
            Next kc
        Next m1
LExit:
    End Sub
    ''' <summary>
    ''' The new radius is al1, the distance of k from the centre, and the angle is the mean of the
    ''' two corner angles from AngleCalc. When the two angles differ by more than Pai, 6.283186 is
    ''' added to the smaller one before averaging. The call ends with kh -1 when either corner is
    ''' within EpsSA of the centre.
    ''' </summary>
    Private Sub MidPointC(ByRef kh As Integer, ByVal k As Integer, ByVal kk As Integer, ByVal km As Integer)
        ' 節点k,kkの円弧の中点位置kmの座標を計算 kh=-1:エラー
        ' 円弧の円軸方向の座標は節点kと同じ
        Dim kerr As String = "円穴の中心位置が間違っています！"
        Dim b1 As Single, c1 As Single, b2 As Single, c2 As Single, al1 As Single, al2 As Single, al As Single
        Dim th1 As Single, th2 As Single
        Dim dx As Single, dx1 As Single, dy As Single, dy1 As Single, dz As Single, dz1 As Single
        kh = 0
        dx = Xdata(k)
        dx1 = Xdata(kk)
        dy = Ydata(k)
        dy1 = Ydata(kk)
        dz = Zdata(k)
        dz1 = Zdata(kk)
        Select Case KindSAxis
            Case 1
                b1 = dy - VC1
                c1 = dz - VC2
                b2 = dy1 - VC1
                c2 = dz1 - VC2
            Case 2
                b1 = dz - VC1
                c1 = dx - VC2
                b2 = dz1 - VC1
                c2 = dx1 - VC2
            Case 3
                b1 = dx - VC1
                c1 = dy - VC2
                b2 = dx1 - VC1
                c2 = dy1 - VC2
        End Select
        al1 = Math.Sqrt(b1 * b1 + c1 * c1)
        al2 = Math.Sqrt(b2 * b2 + c2 * c2)
        If al1 < EpsSA Or al2 < EpsSA Then
            kh = -1
            MsgBox(kerr, 0, "データエラー")
        Else
            Call AngleCalc(b1, c1, th1)
            Call AngleCalc(b2, c2, th2)
            If Math.Abs(th2 - th1) > Pai Then                     ' 角度の補正
                If th1 < th2 Then
                    th1 = th1 + 6.283186F
                Else
                    th2 = th2 + 6.283186F
                End If
            End If
            al = 0.5 * (th1 + th2)
            ' c2 and b2 are reused here as the new first and second in-plane coordinates, which
            ' are written to the axes chosen by KindSAxis below.
            c2 = VC1 + al1 * Math.Cos(al)
            b2 = VC2 + al1 * Math.Sin(al)
            Select Case KindSAxis
                Case 1
                    Xdata(km) = dx
                    Ydata(km) = c2
                    Zdata(km) = b2
                Case 2
                    Ydata(km) = dy
                    Zdata(km) = c2
                    Xdata(km) = b2
                Case 3
                    Zdata(km) = dz
                    Xdata(km) = c2
                    Ydata(km) = b2
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Places one mid-edge node at the straight average of its edge's two corners. It searches the
    ''' other five faces of element ie for an edge touching corner kx whose mid node is not on face
    ''' ii, and exits after the first such node. The local kb marks only face ii's eight nodes, so
    ''' nodes on that face are never changed here. If no such edge exists, nothing is written.
    ''' </summary>
    Private Sub MidPointIn(ByVal ie As Integer, ByVal ii As Integer, ByVal kx As Integer)
        ' 節点kxの円弧の中点位置の座標を計算
        Dim ia, l, l1, n, ij, k As Integer
        Dim kb(), ksurf(), ki As Integer
        ReDim kb(Npoint)
        ReDim ksurf(8)
        Call SurfaceSet(ie, ii, ksurf)
        For l = 1 To 8
            kb(ksurf(l)) = -1
        Next l
        For ia = 1 To 6
            If ia <> ii Then
                Call SurfaceSet(ie, ia, ksurf)
                ij = 0
                For l = 1 To 7 Step 2
                    If ksurf(l) = kx Then
                        ij = 1
                        Exit For
                    End If
                Next l
                If ij > 0 Then
                    For l = 1 To 7 Step 2
                        k = ksurf(l)
                        l1 = l + 2
                        If l1 > 7 Then l1 = 1
                        ki = ksurf(l1)
                        If k = kx Or ki = kx Then
                            n = ksurf(l + 1)
                            If kb(n) = 0 Then
                                Xdata(n) = 0.5 * (Xdata(k) + Xdata(ki))
                                Ydata(n) = 0.5 * (Ydata(k) + Ydata(ki))
                                Zdata(n) = 0.5 * (Zdata(k) + Zdata(ki))
                                Exit Sub
                            End If
                        End If
                    Next l
                End If
            End If
        Next ia
    End Sub
    ''' <summary>
    ''' Each node is described in the section plane by its radial offset from Rn (b) and its axial
    ''' offset from Vstart (al). AngleCalc turns each pair into an angle c, and km is placed at the
    ''' mean of the two angles. The equality test below is exact and does not use EpsSA.
    ''' </summary>
    Private Sub MidPointR(ByRef kh As Integer, ByVal k As Integer, ByVal kk As Integer, ByVal km As Integer)
        ' 節点k,kkに挟まれた曲面上の中点位置kmの座標を計算 kh=-1:エラー
        Dim kerr As String = "円弧上の２点の高さ座標が同じです！"
        Dim ka As Integer
        Dim b1 As Single, c1 As Single, b2 As Single, c2 As Single, al1 As Single, al2 As Single, d As Single, Rn As Single, dd As Single
        Dim dx As Single, dx1 As Single, dy As Single, dy1 As Single, dz As Single, dz1 As Single
        kh = 0
        dx = Xdata(k)
        dx1 = Xdata(kk)
        dy = Ydata(k)
        dy1 = Ydata(kk)
        dz = Zdata(k)
        dz1 = Zdata(kk)

        Select Case KindR
            Case 1
                Rn = Rcircle - Rcorner
            Case 2
                Rn = Rcircle + Rcorner
        End Select
        ka = 0
        Select Case KindSAxis
            Case 1
                If dx = dx1 Then ka = 1
            Case 2
                If dy = dy1 Then ka = 1
            Case 3
                If dz = dz1 Then ka = 1
        End Select
        If ka > 0 Then                      ' エラーの処理
            kh = -1
            MsgBox(kerr, 0, "データエラー")
            Exit Sub
        End If
        Select Case KindSAxis
            Case 1 ' 円筒軸に直角なＸ軸断面
                b1 = Math.Sqrt((dy - VC1) ^ 2 + (dz - VC2) ^ 2)
                al1 = dx - Vstart
                b2 = Math.Sqrt((dy1 - VC1) ^ 2 + (dz1 - VC2) ^ 2)
                al2 = dx1 - Vstart
            Case 2 ' 円筒軸に直角なＹ軸断面
                b1 = Math.Sqrt((dz - VC1) ^ 2 + (dx - VC2) ^ 2)
                al1 = dy - Vstart
                b2 = Math.Sqrt((dz1 - VC1) ^ 2 + (dx1 - VC2) ^ 2)
                al2 = dy1 - Vstart
            Case 3 ' 円筒軸に直角なＺ軸断面
                b1 = Math.Sqrt((dx - VC1) ^ 2 + (dy - VC2) ^ 2)
                al1 = dz - Vstart
                b2 = Math.Sqrt((dx1 - VC1) ^ 2 + (dy1 - VC2) ^ 2)
                al2 = dz1 - Vstart
        End Select
        ' d records which side of the start plane kk lies on. Both axial offsets are flipped
        ' together so kk's offset is positive, and d restores the sign when km's axial coordinate
        ' is written.
        If al2 > 0 Then
            d = 1
        Else
            d = -1
            al1 = -al1
            al2 = -al2
        End If
        Select Case KindR
            Case 1
                b1 = b1 - Rn
                b2 = b2 - Rn
            Case 2
                b1 = Rn - b1
                b2 = Rn - b2
        End Select
        Call AngleCalc(b1, al1, c1)
        Call AngleCalc(b2, al2, c2)
        ' As in MidPointC, 6.283186 is added to the smaller angle when the two differ by more than
        ' Pai.
        If Math.Abs(c2 - c1) > Pai Then                     ' 角度の補正
            If c1 < c2 Then
                c1 = c1 + 6.283186F
            Else
                c2 = c2 + 6.283186F
            End If
        End If

        ' km's axial coordinate is k's coordinate plus the change in Rcorner*sin between k's angle
        ' c1 and the mean angle dd.
        dd = 0.5 * (c1 + c2)
        Select Case KindSAxis
            Case 1
                Xdata(km) = dx + d * Rcorner * (Math.Sin(dd) - Math.Sin(c1))
            Case 2
                Ydata(km) = dy + d * Rcorner * (Math.Sin(dd) - Math.Sin(c1))
            Case 3
                Zdata(km) = dz + d * Rcorner * (Math.Sin(dd) - Math.Sin(c1))
        End Select
        ' The target radial offset Rcorner*cos(dd) becomes a linear weight between the offsets b1
        ' of k and b2 of kk, and km's in-plane coordinates are interpolated with it. For example,
        ' with b1 2, b2 0 and a target of 1.414, k gets weight 0.707 and kk gets 0.293.
        al2 = Rcorner * Math.Cos(dd)
        b1 = (al2 - b2) / (b1 - b2)
        c1 = 1.0 - b1
        Select Case KindSAxis
            Case 1
                Ydata(km) = b1 * dy + c1 * dy1
                Zdata(km) = b1 * dz + c1 * dz1
            Case 2
                Zdata(km) = b1 * dz + c1 * dz1
                Xdata(km) = b1 * dx + c1 * dx1
            Case 3
                Xdata(km) = b1 * dx + c1 * dx1
                Ydata(km) = b1 * dy + c1 * dy1
        End Select
    End Sub
    ''' <summary>
    ''' Gives the in-plane distance of node kk from the centre VC1, VC2 and ignores the axial
    ''' coordinate. For example, with KindSAxis 3, VC1 1 and VC2 2, a node at X 4, Y 6 gives dx 3,
    ''' dy 4 and rb 5.
    ''' </summary>
    Private Sub RadiusCalc(ByVal kk As Integer, ByRef rb As Single)
        Dim dx As Single, dy As Single
        Select Case KindSAxis
            Case 1
                dx = Ydata(kk) - VC1
                dy = Zdata(kk) - VC2
            Case 2
                dx = Zdata(kk) - VC1
                dy = Xdata(kk) - VC2
            Case 3
                dx = Xdata(kk) - VC1
                dy = Ydata(kk) - VC2
        End Select
        rb = Math.Sqrt(dx * dx + dy * dy)
    End Sub
    ''' <summary>
    ''' kk's axial offset from Vstart sets its height on the corner arc. Asin(offset/Rcorner) gives
    ''' the arc angle, and Rn plus or minus Rcorner*cos(angle) gives the target radius b2. kk is
    ''' then placed along k's direction from the centre, scaled by b2/b1, so only kk's axial
    ''' coordinate is kept. For example, KindR 1, Rcircle 10 and Rcorner 2 give Rn 8. With k at
    ''' radius 10 and kk at axial offset 1: asin(0.5) is 0.5236, 2*cos of that is 1.732, b2 is 9.732
    ''' and the factor is 0.9732.
    ''' </summary>
    Private Sub VertexCalc(ByRef kh As Integer, ByVal k As Integer, ByVal kk As Integer)
        ' 節点k,kkに挟まれた節点kkのＲ座標を計算 kh=-1:エラー
        Dim kerr As String = "円穴の中心位置が間違っています！"
        Dim b1 As Single, b2 As Single, alf1 As Single, c1 As Single, Rn As Single, dd As Single, al As Single
        Dim dx As Single, dx1 As Single, dy As Single, dy1 As Single, dz As Single, dz1 As Single
        kh = 0
        dx = Xdata(k)
        dx1 = Xdata(kk)
        dy = Ydata(k)
        dy1 = Ydata(kk)
        dz = Zdata(k)
        dz1 = Zdata(kk)
        Select Case KindR
            Case 1
                Rn = Rcircle - Rcorner
            Case 2
                Rn = Rcircle + Rcorner
        End Select
        Select Case KindSAxis
            Case 1 ' 円筒軸に直角なＸ軸断面
                b1 = Math.Sqrt((dy - VC1) ^ 2 + (dz - VC2) ^ 2)
                alf1 = dx - Vstart
                c1 = dx1 - Vstart
            Case 2 ' 円筒軸に直角なＹ軸断面
                b1 = Math.Sqrt((dz - VC1) ^ 2 + (dx - VC2) ^ 2)
                alf1 = dy - Vstart
                c1 = dy1 - Vstart
            Case 3 ' 円筒軸に直角なＺ軸断面
                b1 = Math.Sqrt((dx - VC1) ^ 2 + (dy - VC2) ^ 2)
                alf1 = dz - Vstart
                c1 = dz1 - Vstart
        End Select
        ' Both offsets are flipped together so kk's offset c1 is non-negative before it is used in
        ' Asin.
        If c1 < 0 Then
            alf1 = -alf1
            c1 = -c1
        End If
        Select Case KindR
            Case 1
                dd = b1 - Rn
            Case 2
                dd = Rn - b1
        End Select
        ' dd is how far k lies outside (KindR 1) or inside (KindR 2) the Rn circle. For example,
        ' Rn 8 with k at radius 10 gives dd 2, which passes. A reference node within EpsSA of Rn,
        ' or on the wrong side of it, ends with kh -1.
        If dd < EpsSA Then                    ' エラー処理
            kh = -1
            MsgBox(kerr, 0, "データエラー")
            Exit Sub
        End If
        Call AngleCalc(dd, alf1, al)
        c1 = Math.Asin(c1 / Rcorner)
        alf1 = Rcorner * Math.Cos(c1)
        Select Case KindR
            Case 1
                b2 = Rn + alf1
            Case 2
                b2 = Rn - alf1
        End Select

        dd = b2 / b1

        Select Case KindSAxis
            Case 1
                Ydata(kk) = VC1 + dd * (Ydata(k) - VC1)
                Zdata(kk) = VC2 + dd * (Zdata(k) - VC2)
            Case 2
                Zdata(kk) = VC1 + dd * (Zdata(k) - VC1)
                Xdata(kk) = VC2 + dd * (Xdata(k) - VC2)
            Case 3
                Xdata(kk) = VC1 + dd * (Xdata(k) - VC1)
                Ydata(kk) = VC2 + dd * (Ydata(k) - VC2)
        End Select
    End Sub
    ''' <summary>
    ''' Reads the radio buttons and text boxes into the fields, redraws the labels and runs
    ''' CornerRTreat. Val gives 0 for text that does not start with a number. On an error the form
    ''' closes without the output prompt. On success KdataChange5 is set and, if the user answers
    ''' Yes, InOut is set to 1 and SolDDat6 is opened before this form closes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If RadioButton4.Checked = True Then
            KindR = 1
        Else
            KindR = 2
        End If
        If RadioButton6.Checked = True Then
            KindSAxis = 1
            Label11.Text = "開始面のＸ座標値"
            Label3.Text = "中心のＹ座標"
            Label7.Text = "中心のＺ座標"
        ElseIf RadioButton7.Checked = True Then
            KindSAxis = 2
            Label11.Text = "開始面のＹ座標値"
            Label3.Text = "中心のＺ座標"
            Label7.Text = "中心のＸ座標"
        Else
            KindSAxis = 3
            Label11.Text = "開始面のＺ座標値"
            Label3.Text = "中心のＸ座標"
            Label7.Text = "中心のＹ座標"
        End If

        Vstart = Val(TextBox5.Text)
        EpsSA = Val(TextBox6.Text)
        Rcircle = Val(TextBox1.Text)
        VC1 = Val(TextBox2.Text)
        VC2 = Val(TextBox3.Text)
        Rcorner = Val(TextBox4.Text)
        ' Val returns a Double, which is rounded when stored in the Integer Nplane. With Nplane
        ' below 2, the level loop in CornerRTreat does not run and only the start-plane
        ' classification takes place.
        Nplane = Val(TextBox7.Text)

        Dim kh As Integer

        Call CornerRTreat(kh)               ' 円穴部のコーナーＲの取り扱い

        If kh < 0 Then                      ' エラーのため終了
            Me.Close()
            Exit Sub
        End If

        KdataChange5 = 1                    ' 要素に新しいデータなし
        If MsgBox("新しい構造データをファイルへ出力しますか？", MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
            InOut = 1
            Dim frm6 As New SolDDat6()
            frm6.Show()
        End If
        Me.Close()                          '  フォームを閉じる
    End Sub

    ''' <summary>
    ''' Only the two kinds get defaults here; the other fields still hold 0, so CondDisp shows zeros
    ''' in every text box.
    ''' </summary>
    Private Sub SolDDat4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        KindR = 1                           '  入り口・底Ｒの区分  初期値 底のＲ
        KindSAxis = 3
        Call CondDisp()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Labels are redrawn only when the axis actually changes. With KindSAxis limited to 1 to 3,
    ''' the tests &gt; 1 and &lt; 3 in these handlers act the same as &lt;&gt;.
    ''' </summary>
    Private Sub RadioButton6_Click(sender As Object, e As EventArgs) Handles RadioButton6.Click
        If KindSAxis > 1 Then
            KindSAxis = 1
            Call CondDisp()
        End If
    End Sub

    Private Sub RadioButton7_Click(sender As Object, e As EventArgs) Handles RadioButton7.Click
        If KindSAxis <> 2 Then
            KindSAxis = 2
            Call CondDisp()
        End If
    End Sub

    Private Sub RadioButton8_Click(sender As Object, e As EventArgs) Handles RadioButton8.Click
        If KindSAxis < 3 Then
            KindSAxis = 3
            Call CondDisp()
        End If
    End Sub

    ''' <summary>
    ''' These handlers set only KindR, and Button1_Click reads the radio state again before
    ''' calculating.
    ''' </summary>
    Private Sub RadioButton4_Click(sender As Object, e As EventArgs) Handles RadioButton4.Click
        KindR = 1
    End Sub

    Private Sub RadioButton5_Click(sender As Object, e As EventArgs) Handles RadioButton5.Click
        KindR = 2
    End Sub
End Class
