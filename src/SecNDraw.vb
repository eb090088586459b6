''' <summary>
''' Shows a mesh of 8-node elements as a perspective line drawing in a form, lets the user zoom,
''' pan, rotate, pick, recolour and delete elements with the mouse, and prints the picture. Node
''' coordinates are copied from the shared X, Y, Z arrays into Xdata, turned into Xmodel by the view
''' matrix, projected into Xscreen/Yscreen and mapped to pixels in the bitmap PicImage, which is
''' then shown scaled by DrawRatio and shifted by Xmove/Ymove. Every full redraw goes through
''' DrawExecute, whose path is steered by form-level flags that callers set first: InitFlag 0
''' recomputes the bounding box (and with KmouseDrag 0 also recentres and turns the model),
''' KparamChange 1 or 2 redoes projection and scale, and a non-zero KindRot or Kbackward keeps the
''' draw out of the nine-slot history that Button6 steps back through. Mouse handlers turn a
''' rubber-band box into a zoom, a material assignment or a deletion depending on the Ctrl and Alt
''' flags set by the key handlers, and a Shift drag into a rotation.
''' </summary>
Public Class SecNDraw
    ''' <summary>
    ''' Bitmap at picture-box size that every full draw renders into; the visible view is this
    ''' bitmap scaled by DrawRatio and offset by Xmove, Ymove.
    ''' </summary>
    Dim PicImage As Bitmap
    ''' <summary>
    ''' InitFlag 0 makes the next draw recompute the model bounding box, other values keep it;
    ''' InitDrawExe sets it to 2 after each draw. Kbackward is -1 only while Button6 redraws a
    ''' stored state. KdispENum, KdispPNum and KdispMNum are the element, node and material label
    ''' flags read from the check boxes.
    ''' </summary>
    Dim InitFlag, Kbackward, KdispENum, KdispMNum, KdispPNum As Integer
    ''' <summary>
    ''' KeyShift, KeyCtrl and KeyAlt are 1 while that modifier action is pending. KindRot non-zero
    ''' keeps the next draw out of the history. KmouseDrag is 0 idle, 1 after a left press or
    ''' rubber-band action, 2 while a reversible frame is on screen; when a draw starts from
    ''' InitFlag 0, a non-zero value stops recentring.
    ''' </summary>
    Dim KeyAlt, KeyCtrl, KeyShift, KindRot, KmouseDrag As Integer
    ''' <summary>
    ''' KparamChange 1 redoes projection and eye height, 2 redoes projection but keeps Eyeh, 0 skips
    ''' projection and redraws with the last one. Nstore is the current history slot, 0 to 8.
    ''' </summary>
    Dim KparamChange, Nstore As Integer
    ''' <summary>
    ''' Xm0, Ym0 are the middle-button press point and Xm1, Ym1 the last previewed pan point; Xmb,
    ''' Ymb are the last left-button position.
    ''' </summary>
    Dim DrawRatio, Xm0, Ym0, Xm1, Ym1, Xmb, Ymb, Xmove, Ymove As Single
    ''' <summary>
    ''' Rubber-band rectangle in picture-box pixels, kept in step with Xmouse/Ymouse during a left
    ''' drag.
    ''' </summary>
    Dim XYfocus As Rectangle
    ''' <summary>
    ''' History arrays indexed 0 to 8: slot n holds the state drawn while Nstore was n, so Button6
    ''' can restore it. KdrawStore is sized (8, Nelem) at load.
    ''' </summary>
    Dim KdispEStore(8), KdispLStore(8), KdispMStore(8) As Integer
    Dim KdispPStore(8), KdrawStore(,) As Integer
    Dim KE1Store(8), KE2Store(8), KelemLoad() As Integer
    Dim KMDragStore(8), KmouseEStore(8), KsizeStore(8) As Integer
    Dim DistFStore(8), HFactStore(8) As Single
    '
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Printing goes through PrintDocument1, whose PrintPage handler lays out the title, the
        ' two factors and the current picture image; DoEvents then lets the form repaint.
        PrintDocument1.Print()
        Application.DoEvents()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows the whole mesh again: every element is marked drawn and the range becomes 1..Nelem, a
    ''' new history slot is taken, and the draw starts from InitFlag 0 with KmouseDrag 0, so the
    ''' model is rebuilt from Xdata, recentred and turned by ZRotate 30, dropping earlier rotations.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        KE1 = 1
        KE2 = Nelem
        For k = 1 To Nelem
            KdrawElem(k) = 1
        Next k
        Nstore = Nstore + 1
        InitFlag = 0
        KmouseDrag = 0
        KindRot = 0
        KparamChange = 1
        ZRotate = 30
        InitDrawExe()
    End Sub
    ''' <summary>
    ''' Redraws with the current orientation and range: InitFlag 2 skips the bounding-box and
    ''' recentring step. KparamChange is not set here, so the projection is redone only if it is
    ''' already non-zero or TextInputAll sees a changed factor. A new history slot is taken.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        InitFlag = 2
        ZRotate = 0
        Nstore = Nstore + 1
        KmouseDrag = 0
        InitDrawExe()
    End Sub
    ''' <summary>
    ''' Restores distance factor 3, eye-height factor 2 and number size 8 and clears the three label
    ''' boxes without drawing; KparamChange is raised only when a factor really changes, e.g.
    ''' DistFactor 5 becoming 3, so the next draw redoes the projection.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim Dist0, Heyeh0 As Single
        Dist0 = DistFactor
        DistFactor = 3
        If Dist0 <> DistFactor Then KparamChange = 1
        Heyeh0 = HFactor
        HFactor = 2
        If Heyeh0 <> HFactor Then KparamChange = 1
        KnumSize = 8
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        TextDispAll()
    End Sub
    ''' <summary>
    ''' Steps back one history slot and redraws it. A state reached by a rubber-band action (stored
    ''' drag flag &gt; 0) is redrawn from InitFlag 0 with ZRotate 30, any other from InitFlag 2
    ''' keeping the orientation. Nothing happens when Nstore is already 0.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim kmstore As Integer
        If Nstore <= 0 Then GoTo 20
        ' Kbackward -1 stops DrawExecute from writing this draw back into the history; it is
        ' cleared again after the draw.
        Kbackward = -1
        ' Read before Nstore is decremented, so this is the flag of the state being left, not of
        ' the one restored.
        kmstore = KMDragStore(Nstore)
        Nstore = Nstore - 1
        KE1 = KE1Store(Nstore)
        KE2 = KE2Store(Nstore)
        KdispENum = KdispEStore(Nstore)
        KdispPNum = KdispPStore(Nstore)
        KdispMNum = KdispMStore(Nstore)
        KmouseElem = KmouseEStore(Nstore)
        KnumSize = KsizeStore(Nstore)
        DistFactor = DistFStore(Nstore)
        HFactor = HFactStore(Nstore)
        ParamDisp()
        ' Only elements KE1..KE2 of the restored range get their stored drawn flags; flags outside
        ' that range keep their current values.
        For k1 = KE1 To KE2
            KdrawElem(k1) = KdrawStore(Nstore, k1)
        Next k1
        ' KmouseDrag 0 makes an InitFlag 0 draw rebuild the model from Xdata around its centre.
        KmouseDrag = 0
        KindRot = 0
        If kmstore > 0 Then
            InitFlag = 0
            ZRotate = 30
        Else
            InitFlag = 2
            ZRotate = 0
        End If
        KparamChange = 1
        InitDrawExe()
        Kbackward = 0
20:     Return
    End Sub
    ''' <summary>
    ''' Toggles between the full working area and a fixed 824 x 643 window with a 600 x 450 picture,
    ''' then rebuilds the bitmap at the new size. The draw keeps the orientation (InitFlag 2) and,
    ''' with KindRot 1, is not stored in the history.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Kscreen = 0 Then
            Kscreen = 1
        Else
            Kscreen = 0
        End If
        ' Called after Kscreen is toggled, so it sees the new setting.
        OptFileOut()
        If Kscreen = 0 Then
            Me.DesktopBounds = Screen.PrimaryScreen.WorkingArea
            ' The picture box takes the client area less 208 pixels across and 152 down, the same
            ' margins ResizeEnd uses.
            PictureBox1.Size = New Size(Me.ClientSize.Width - 208, Me.ClientSize.Height - 152)
        Else
            Me.SetDesktopBounds(0, 0, 824, 643)
            PictureBox1.Size = New Size(600, 450)
        End If
        InitFlag = 2
        KmouseDrag = 0
        KindRot = 1
        KparamChange = 1
        ZRotate = 0
        ' Margins must be reset before drawing, since DrawExecute takes the usable width and
        ' height from them.
        DrawAreaSet()
        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        InitDrawExe()
    End Sub
    ''' <summary>
    ''' Resets the view: rebuilds the model from Xdata, recentres it and turns it by 30 about Z;
    ''' KindRot 1 keeps the reset out of the history.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ZRotate = 30
        InitFlag = 0
        KmouseDrag = 0
        KindRot = 1
        KparamChange = 1
        InitDrawExe()
    End Sub
    ''' <summary>
    ''' Finds the model-space bounding box of the drawn elements k1..k2 into the shared
    ''' AxisMin/AxisMax (1 to 3 for X, Y, Z) and returns its largest edge in rlenmax. Elements with
    ''' KdrawElem &lt;= 0 are skipped. Example: X 0..10, Y 0..4, Z 0..6 gives rlenmax 10. If no
    ''' element in the range is drawn, AxisMin/AxisMax keep their previous values and rlenmax comes
    ''' from them.
    ''' </summary>
    Private Sub AxisCheckN(ByVal k1 As Integer, ByVal k2 As Integer, ByRef rlenmax As Single)
        '     2次8節点６面体モデルの最大寸法を調べる。　2016.10.07
        Dim iflag, iax, k, kn As Integer
        Dim r As Single, Nnode As Integer
        Dim rl As Single, Lelem As Integer
        Lelem = 8
        iflag = 0
        For k = k1 To k2
            If KdrawElem(k) <= 0 Then GoTo 10
            For kn = 1 To Lelem
                Nnode = NNelem(k, kn)
                ' The first node seen seeds both min and max, so the ElseIf below never meets an
                ' unset max.
                If iflag = 0 Then
                    iflag = 1
                    AxisMin(1) = Xdata(Nnode)
                    AxisMin(2) = Ydata(Nnode)
                    AxisMin(3) = Zdata(Nnode)
                    For iax = 1 To 3
                        AxisMax(iax) = AxisMin(iax)
                    Next iax
                    GoTo 20
                End If
                For iax = 1 To 3
                    Select Case iax
                        Case 1
                            r = Xdata(Nnode)
                        Case 2
                            r = Ydata(Nnode)
                        Case 3
                            r = Zdata(Nnode)
                    End Select
                    If r < AxisMin(iax) Then
                        AxisMin(iax) = r
                    ElseIf r > AxisMax(iax) Then
                        AxisMax(iax) = r
                    End If
                Next iax
20:         Next kn
10:     Next k
        '
        rlenmax = AxisMax(1) - AxisMin(1)
        For iax = 2 To 3
            rl = AxisMax(iax) - AxisMin(iax)
            If rl > rlenmax Then rlenmax = rl
        Next iax

    End Sub
    ''' <summary>
    ''' Same scan as AxisCheckN but over projected Xscreen/Yscreen, giving the 2D box of the drawn
    ''' elements that DrawExecute passes to DrawScale. The ByRef outputs are left untouched if no
    ''' element in k1..k2 is drawn.
    ''' </summary>
    Private Sub AxisCheck2N(ByVal k1 As Integer, ByVal k2 As Integer, ByRef xmin As Single, ByRef xmax As Single, ByRef ymin As Single, ByRef ymax As Single)
        Dim iflag, k, kn, Nnode, Lelem As Integer
        Lelem = 8
        iflag = 0
        For k = k1 To k2
            If KdrawElem(k) <= 0 Then GoTo 10
            For kn = 1 To Lelem
                Nnode = NNelem(k, kn)
                If iflag = 0 Then
                    iflag = 1
                    xmin = Xscreen(Nnode)
                    xmax = xmin
                    ymin = Yscreen(Nnode)
                    ymax = ymin
                Else
                    If Xscreen(Nnode) < xmin Then
                        xmin = Xscreen(Nnode)
                    ElseIf Xscreen(Nnode) > xmax Then
                        xmax = Xscreen(Nnode)
                    End If
                    If Yscreen(Nnode) < ymin Then
                        ymin = Yscreen(Nnode)
                    ElseIf Yscreen(Nnode) > ymax Then
                        ymax = Yscreen(Nnode)
                    End If
                End If
            Next kn
10:     Next k
    End Sub
    ''' <summary>
    ''' Copies the shared input coordinates into Xdata, Ydata, Zdata, which this form edits; index 0
    ''' is unused because points count from 1.
    ''' </summary>
    Private Sub DataTrans()
        Dim k As Integer
        'X座標、Y座標の変換  2013.03.21
        ReDim Xdata(Npoint), Ydata(Npoint), Zdata(Npoint)
        For k = 1 To Npoint
            Xdata(k) = X(k)
            Ydata(k) = Y(k)
            Zdata(k) = Z(k)
        Next k
    End Sub
    ''' <summary>
    ''' Writes the edited coordinates back into X, Y, Z after a deletion, resized to the new Npoint.
    ''' </summary>
    Private Sub DataTrans2()
        Dim k As Integer
        'Xdata,Ydata,Zdataの変換  2016.10.07
        ReDim X(Npoint), Y(Npoint), Z(Npoint)
        For k = 1 To Npoint
            X(k) = Xdata(k)
            Y(k) = Ydata(k)
            Z(k) = Zdata(k)
        Next k
    End Sub
    ''' <summary>
    ''' Tests whether point (xb, yb) lies near the segment (x1, y1)-(x2, y2): kh becomes 1 when the
    ''' perpendicular distance h is under 10% of the segment length g, otherwise 0. h stays 0 when
    ''' the range test fails.
    ''' </summary>
    Private Sub DistCalc(ByRef kh As Integer, ByRef h As Single, _
                 ByVal x1 As Single, ByVal y1 As Single, _
                 ByVal x2 As Single, ByVal y2 As Single, _
                 ByVal xb As Single, ByVal yb As Single)
        Dim coef As Single = 0.1
        Dim a, b, c, d As Single
        Dim e, f, g As Single
        kh = 0
        h = 0
        ' c and d are zero or negative when xb, yb lie between the endpoints' x and y values;
        ' positive means both endpoints are on the same side.
        c = (x1 - xb) * (x2 - xb)
        d = (y1 - yb) * (y2 - yb)
        a = y2 - y1
        b = -(x2 - x1)
        g = Math.Sqrt(a * a + b * b)
        f = coef * g
        ' For a nearly horizontal segment (|dy| under 10% of g) only the x range is checked, for a
        ' nearly vertical one only the y range, otherwise both; a point outside leaves kh = 0 and
        ' h = 0.
        If Math.Abs(a) < f Then
            If c > 0.0 Then GoTo 10
        ElseIf Math.Abs(b) < f Then
            If d > 0.0 Then GoTo 10
        ElseIf c > 0.0 Or d > 0.0 Then
            GoTo 10
        End If
        ' The line a*x + b*y + e = 0 passes through both endpoints. Example: segment (0,0)-(10,0),
        ' point (5,0.5): a = 0, b = -10, e = 0, h = 0.5, h/g = 0.05 < 0.1, so kh = 1.
        e = -b * y1 - a * x1
        h = Math.Abs(a * xb + b * yb + e) / Math.Sqrt(a * a + b * b)
        If h / g < coef Then kh = 1 '計算誤差に配慮しcoeaを採用
10:
    End Sub
    ''' <summary>
    ''' Leaves a 40-pixel margin on every side; DrawExecute's usable area and the pixel-to-screen
    ''' conversion in MouseCalc2 use these bounds.
    ''' </summary>
    Private Sub DrawAreaSet()
        Xlower = 40
        Xupper = PictureBox1.Width - 40
        Ylower = 40
        Yupper = PictureBox1.Height - 40
    End Sub
    ''' <summary>
    ''' Central redraw: reads the form inputs, optionally rebuilds the model view, reprojects,
    ''' draws, then records the state in the history. KparamChange and KindRot are cleared on exit,
    ''' so each caller must set them again.
    ''' </summary>
    Private Sub DrawExecute(ByRef gr As Graphics)
        Dim kstorse(3) As Integer, Xdraw(2), Ydraw(2) As Single
        Dim k, k1, k2 As Integer
        Dim xsdpi, ysdpi As Single
        Dim r, Rho0, xlenmax, ylenmax As Single
        xsdpi = gr.DpiX
        ysdpi = gr.DpiY
        xlenmax = Xupper - Xlower
        ylenmax = Yupper - Ylower
        ' Must come first: TextInputAll compares the edited factors with the old ones when
        ' InitFlag > 0 and may raise KparamChange before it is tested below.
        ParamInp()
        If InitFlag = 0 Then
            AxisCheckN(KE1, KE2, r)
            ' Rlenmax is set only while it is 0, so once set, zooming to a subset of elements does
            ' not change it here and eye height and distance keep the first model's size.
            If Rlenmax = 0 Then Rlenmax = r
            ' With KmouseDrag 0 the model is rebuilt from Xdata centred on the box midpoint,
            ' discarding earlier rotations, and turned by ZRotate; after a rubber-band action
            ' (KmouseDrag 1) the current Xmodel orientation is kept.
            If KmouseDrag = 0 Then
                For iax = 1 To 3
                    CenterPos(iax) = (AxisMin(iax) + AxisMax(iax)) * 0.5
                Next iax
                For k = 1 To Npoint
                    Xmodel(k) = Xdata(k) - CenterPos(1)
                    Ymodel(k) = Ydata(k) - CenterPos(2)
                    Zmodel(k) = Zdata(k) - CenterPos(3)
                Next k
                ' Eye height is HFactor times the model size, e.g. Rlenmax 10 and HFactor 2 give
                ' Eyeh 20.
                Eyeh = Rlenmax * HFactor
                TmatrixCalD(0.0, 0.0, ZRotate, TransMat)
                ModelTrans(Npoint, Xmodel, Ymodel, Zmodel)
            End If
        End If
        If KparamChange > 0 Then
            ' KparamChange 2, set after a Shift-drag rotation, keeps Eyeh; 1 recomputes it.
            If KparamChange = 1 Then Eyeh = Rlenmax * HFactor
            ' Viewing distance is DistFactor times the model size, e.g. 10 * 3 = 30.
            Rlenmodel = Rlenmax * DistFactor
            CoordiChange(Rlenmodel)
            '         視点と中心の距離を(0.8-0.9)*Rlenにする。
            Rho0 = 0.8 * Rlenmax
            ' Projects only nodes of drawn elements in KE1..KE2 with 0.8 * Rlenmax as scale; the
            ' screen box of those nodes then sets the drawing scale, which is how a rubber-band
            ' zoom enlarges the selected elements.
            PerspecCalcN(KE1, KE2, Rho0)
            AxisCheck2N(KE1, KE2, XaxisMin, XaxisMax, YaxisMin, YaxisMax)
            kstorse(1) = 0
            DrawScale(kstorse(1), xsdpi, ysdpi, xlenmax, ylenmax, _
                      XaxisMin, XaxisMax, YaxisMin, YaxisMax)
        End If
        PictDraw(gr)
        ' History is recorded only for ordinary draws. When Nstore has passed 8 (e.g. 9), slots
        ' 1..8 move down to 0..7, dropping the oldest, and the state goes into slot 8. A redraw
        ' without a prior Nstore increment overwrites the current slot.
        If KindRot = 0 And Kbackward = 0 Then
            If Nstore > 8 Then
                Nstore = 8
                For k1 = 1 To Nstore
                    k2 = k1 - 1
                    For k = 1 To Nelem
                        KdrawStore(k2, k) = KdrawStore(k1, k)
                    Next k
                    KE1Store(k2) = KE1Store(k1)
                    KE2Store(k2) = KE2Store(k1)
                    KdispEStore(k2) = KdispEStore(k1)
                    KdispPStore(k2) = KdispPStore(k1)
                    KdispMStore(k2) = KdispMStore(k1)
                    KMDragStore(k2) = KMDragStore(k1)
                    KmouseEStore(k2) = KmouseEStore(k1)
                    KsizeStore(k2) = KsizeStore(k1)
                    DistFStore(k2) = DistFStore(k1)
                    HFactStore(k2) = HFactStore(k1)
                    KdispLStore(k2) = KdispLStore(k1)
                Next k1
            End If
            ' Only KE1..KE2 drawn flags are stored, matching what Button6 restores.
            For k = KE1 To KE2
                KdrawStore(Nstore, k) = KdrawElem(k)
            Next k
            KE1Store(Nstore) = KE1
            KE2Store(Nstore) = KE2
            KdispEStore(Nstore) = KdispENum
            KdispPStore(Nstore) = KdispPNum
            KdispMStore(Nstore) = KdispMNum
            KMDragStore(Nstore) = KmouseDrag
            KmouseEStore(Nstore) = KmouseElem
            KsizeStore(Nstore) = KnumSize
            DistFStore(Nstore) = DistFactor
            HFactStore(Nstore) = HFactor
        End If
        ' Cleared so the next draw reuses this projection unless a caller or TextInputAll raises
        ' it again.
        KparamChange = 0
        KindRot = 0
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Draws the rubber band as a dashed reversible frame in screen coordinates, ordering the two
    ''' corners first. The frame is XOR-drawn, so a second call with the same corners erases it;
    ''' MouseMove relies on that to move the frame.
    ''' </summary>
    Private Sub DrawFocusRect2()
        Dim Pos1, Pos2 As Point
        Dim Rect1 As Rectangle
        If Xmouse(1) <= Xmouse(2) Then
            Pos1.X = Xmouse(1)
            Pos2.X = Xmouse(2)
        Else
            Pos1.X = Xmouse(2)
            Pos2.X = Xmouse(1)
        End If
        If Ymouse(1) <= Ymouse(2) Then
            Pos1.Y = Ymouse(1)
            Pos2.Y = Ymouse(2)
        Else
            Pos1.Y = Ymouse(2)
            Pos2.Y = Ymouse(1)
        End If
        Pos1 = PictureBox1.PointToScreen(Pos1)
        Pos2 = PictureBox1.PointToScreen(Pos2)
        '
        Rect1.X = Pos1.X
        Rect1.Y = Pos1.Y
        Rect1.Width = Pos2.X - Pos1.X
        Rect1.Height = Pos2.Y - Pos1.Y
        '
        ControlPaint.DrawReversibleFrame(Rect1, _
                     Color.DarkGray, FrameStyle.Dashed)
    End Sub
    ''' <summary>
    ''' Removes the elements flagged 1 in kelemdel and every node no surviving element uses,
    ''' renumbering nodes and elements densely from 1. Coordinates are read from the copies xs, ys,
    ''' zs because Xdata is overwritten in place. Array sizes are not reduced, so entries past the
    ''' new Npoint and Nelem keep old values.
    ''' </summary>
    Private Sub ElemDelete3DPL(ByVal kelemdel() As Integer)
        ' KelemDel = 1;  削除要素、0;残存要素
        ' 最高位要素モデルの要素を削除する。  2013.04.05
        Dim kf1, kf2, ixp, kn, nn, nel, nra As Integer
        Dim xd() As Integer, nno() As Integer
        Dim xs(), ys(), zs() As Single

        ReDim xd(Npoint), nno(Npoint)
        ReDim xs(Npoint), ys(Npoint), zs(Npoint)
        For ixp = 1 To Npoint
            xs(ixp) = Xdata(ixp)
            ys(ixp) = Ydata(ixp)
            zs(ixp) = Zdata(ixp)
        Next ixp
        '
        For nel = 1 To Nelem
            ' xd first marks each node used by any kept element.
            If kelemdel(nel) = 0 Then
                For kn = 1 To 8
                    nn = NNelem(nel, kn)
                    xd(nn) = 1
                Next kn
            End If
        Next nel
        '
        nra = 0
        ' nno maps old node numbers to new, and xd is reused as the new-to-old map; writing
        ' xd(nra) is fine since nra <= ixp. Example: kept nodes 2, 4, 5 give nno(2)=1, nno(4)=2,
        ' nno(5)=3 and xd(1..3) = 2, 4, 5, so Npoint becomes 3.
        For ixp = 1 To Npoint
            If (xd(ixp) > 0) Then
                nra = nra + 1
                nno(ixp) = nra
                xd(nra) = ixp
            End If
        Next ixp
        Npoint = nra
        For ixp = 1 To Npoint
            Xdata(ixp) = xs(xd(ixp))
            Ydata(ixp) = ys(xd(ixp))
            Zdata(ixp) = zs(xd(ixp))
            ' The view's turned coordinates take the new numbering too, so the next draw keeps
            ' the view. xd(ixp) >= ixp, so each is read before it is overwritten.
            Xmodel(ixp) = Xmodel(xd(ixp))
            Ymodel(ixp) = Ymodel(xd(ixp))
            Zmodel(ixp) = Zmodel(xd(ixp))
        Next ixp
        '
        kf1 = KE1
        kf2 = KE2
        nra = 0
        ' Surviving elements move down to rows 1..nra in their original order with node numbers
        ' translated through nno; overwriting row nra is fine because nra <= nel.
        For nel = 1 To Nelem
            If kelemdel(nel) = 0 Then
                nra = nra + 1
                For kn = 1 To 8
                    nn = NNelem(nel, kn)
                    NNelem(nra, kn) = nno(nn)
                Next kn
                NumMat(nra) = NumMat(nel)
                ' Each survivor keeps its own drawn flag, and KE2 follows the last survivor of the
                ' old KE1..KE2 range. KE1 itself is left unchanged.
                KdrawElem(nra) = KdrawElem(nel)
                If nel <= KE2 Then kf2 = nra
            End If
        Next nel
        Nelem = nra
        KE2 = kf2
        If KE2 > Nelem Then KE2 = Nelem
    End Sub
    ''' <summary>
    ''' After the deletion, writes the changed coordinates back to X, Y, Z and asks whether to
    ''' output the new structure data to a file; on Yes it sets InOut to 1 and opens a MeshAun6
    ''' form.
    ''' </summary>
    Private Sub ElemDeleteExe(ByVal nb As Integer, ByVal kelemdel() As Integer)
        ElemDelete3DPL(kelemdel)
        DataTrans2()
        If MsgBox("要素を削除しました。" & vbNewLine & _
          "新しい構造データをファイルへ出力しますか？", _
          MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
            InOut = 1
            Dim MeshAunwin As New MeshAun6()
            MeshAunwin.Show()
        End If
    End Sub
    ''' <summary>
    ''' Rubber-band selection for material assignment: an element stays drawn only if all 8
    ''' projected nodes lie in the box Xmouse(1) &lt;= x &lt;= Xmouse(2), Ymouse(2) &lt;= y &lt;=
    ''' Ymouse(1); any node outside clears its KdrawElem. k1 and k2 return the first and last kept
    ''' element; if none is kept, k1 is 0 and every drawn flag is restored from kstore.
    ''' </summary>
    Private Sub ElemSearch2(ByRef k1 As Integer, ByRef k2 As Integer)
        'マウスドラッグによる要素抽出  2013.03.25
        Dim kstore() As Integer
        Dim iflag, kx1, kx2, k, kn, Nnode, Lelem As Integer
        Dim rx1, rx2, ry1, ry2 As Single
        ReDim kstore(Nelem)
        Lelem = 8
        iflag = 0
        For k = 1 To Nelem
            ' Saved before the skip, so undrawn elements are restored too when nothing is found.
            kstore(k) = KdrawElem(k)
            If KdrawElem(k) <= 0 Then GoTo 10
            For kn = 1 To Lelem
                Nnode = NNelem(k, kn)
                rx1 = Xscreen(Nnode) - Xmouse(1)
                rx2 = Xscreen(Nnode) - Xmouse(2)
                If rx1 >= 0.0 And rx2 <= 0.0 Then
                    '      画面左側
                    ry1 = Yscreen(Nnode) - Ymouse(2)
                    ry2 = Yscreen(Nnode) - Ymouse(1)
                    If ry1 >= 0.0 And ry2 <= 0.0 Then
                        '      画面下部　2013.03.01
                        If kn <> Lelem Then GoTo 20
                        KdrawElem(k) = 1
                        If iflag = 0 Then
                            iflag = 1
                            kx1 = k
                            kx2 = k
                        ElseIf k < kx1 Then
                            kx1 = k
                        ElseIf k <= kx2 Then
                        Else
                            kx2 = k
                        End If
                    Else
                        KdrawElem(k) = 0
                    End If
                Else
                    KdrawElem(k) = 0
                End If
                ' Reached after the 8th node passed or a node failed, so each element is decided
                ' once.
                Exit For
20:         Next kn
10:     Next k
        '
        k1 = kx1
        k2 = kx2
        If k1 = 0 Then
            For k = 1 To Nelem
                KdrawElem(k) = kstore(k)
            Next k
        End If
    End Sub
    ''' <summary>
    ''' Deletion search: over every drawn element 1..Nelem, counts in nb and flags in kelemdel those
    ''' whose 8 projected nodes all lie in the same box as ElemSearch2; KdrawElem is not changed.
    ''' Only 1s are written, so kelemdel must arrive zeroed and sized to Nelem.
    ''' </summary>
    Private Sub ElemSearch3(ByVal k1 As Integer, ByVal k2 As Integer, ByRef nb As Integer, ByRef kelemdel() As Integer)
        ' 要素サーチ  2013.04.05 2016.11.03
        Dim nel, kn, Nnode, Lelem As Integer
        Dim rx1, rx2, ry1, ry2 As Single
        Lelem = 8
        nb = 0
        For nel = 1 To Nelem
            If KdrawElem(nel) <= 0 Then Continue For
            For kn = 1 To Lelem
                Nnode = NNelem(nel, kn)
                rx1 = Xscreen(Nnode) - Xmouse(1)
                rx2 = Xscreen(Nnode) - Xmouse(2)
                ' Any node outside the box ends the check for this element without flagging it.
                If rx1 < 0.0 Or rx2 > 0.0 Then Exit For
                ry1 = Yscreen(Nnode) - Ymouse(2)
                ry2 = Yscreen(Nnode) - Ymouse(1)
                If ry1 < 0.0 Or ry2 > 0.0 Then Exit For
                If kn = Lelem Then
                    nb = nb + 1
                    kelemdel(nel) = 1
                End If
            Next kn
        Next nel
    End Sub
    ''' <summary>
    ''' Zoom selection with the same all-nodes-inside rule as ElemSearch2: survivors keep KdrawElem
    ''' 1, others get 0, and k1..k2 become the first and last survivor; with no survivor k1 is 0 and
    ''' the drawn flags are put back.
    ''' </summary>
    Private Sub ElemSearchN(ByRef k1 As Integer, ByRef k2 As Integer)
        ' 要素抽出  2013.03.25 2016.10.10
        Dim iflag, kstore(), Lelem As Integer
        Dim k3, k4, k, kn, Nnode As Integer
        Dim rx1, rx2, ry1, ry2 As Single
        ReDim kstore(Nelem)
        Lelem = 8
        iflag = 0
        For k = 1 To Nelem
            kstore(k) = KdrawElem(k)
            If KdrawElem(k) <= 0 Then GoTo 20
            For kn = 1 To Lelem
                Nnode = NNelem(k, kn)
                rx1 = Xscreen(Nnode) - Xmouse(1)
                rx2 = Xscreen(Nnode) - Xmouse(2)
                If rx1 >= 0.0 And rx2 <= 0.0 Then
                    '      画面左側
                    ry1 = Yscreen(Nnode) - Ymouse(2)
                    ry2 = Yscreen(Nnode) - Ymouse(1)
                    If ry1 >= 0.0 And ry2 <= 0.0 Then
                        '      画面下部　2013.03.01
                        If kn <> Lelem Then GoTo 10
                        KdrawElem(k) = 1
                        If iflag = 0 Then
                            iflag = 1
                            k3 = k
                            k4 = k
                        ElseIf k < k3 Then
                            k3 = k
                        ElseIf k <= k4 Then
                        Else
                            k4 = k
                        End If
                    Else
                        KdrawElem(k) = 0
                    End If
                Else
                    KdrawElem(k) = 0
                End If
                Exit For
10:         Next kn
20:     Next k
        '
        k1 = k3
        k2 = k4
        If k1 = 0 Then
            For k = 1 To Nelem
                KdrawElem(k) = kstore(k)
            Next k
        End If
    End Sub
    Private Sub InitDrawExe()
        ' This draws into PicImage at full size and resets zoom and pan. InitFlag becomes 2 only
        ' after drawing, because DrawExecute still reads the caller's value. The bitmap that
        ' PicImage replaced is released here.
        If PictureBox1.Image IsNot Nothing AndAlso PictureBox1.Image IsNot PicImage Then PictureBox1.Image.Dispose()
        PictureBox1.Image = PicImage
        Dim gr As Graphics = Graphics.FromImage(PictureBox1.Image)
        gr.Clear(Color.White)
        DrawExecute(gr)
        DrawRatio = 1.0
        InitFlag = 2
        Xmove = 0.0
        Ymove = 0.0
        gr.Dispose()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Converts a picture-box pixel (xa, ya) to projected screen coordinates by inverting the
    ''' mapping set by Xlower, Yupper, XYscale and the axis minima; y is flipped because pixel rows
    ''' grow downward, and Cfix scales x when &gt;= 1, y otherwise. Example: Cfix 1, Xlower 40,
    ''' XYscale 2, XaxisMin -10, xa 140 gives xb = 100 / 2 - 10 = 40.
    ''' </summary>
    Private Sub MouseCalc2(ByVal xa As Single, ByRef xb As Single, _
                            ByVal ya As Single, ByRef yb As Single)
        If Cfix >= 1 Then
            xb = Cfix * (xa - Xlower) / XYscale + XaxisMin
            yb = (Yupper - ya) / XYscale + YaxisMin
        Else
            xb = (xa - Xlower) / XYscale + XaxisMin
            yb = (Yupper - ya) / XYscale / Cfix + YaxisMin
        End If
    End Sub
    ''' <summary>
    ''' Returns in kx the first drawn element in k1..k2 whose outline contains pixel point (xb, yb),
    ''' or 0. The outline is walked as the closed polygon 8, 1, 2, ..., 8 in pixels, AreaCalc gives
    ''' a signed area for each edge with the point, and the point counts as inside when no edge
    ''' gives a negative area, so the result depends on node order and AreaCalc's sign.
    ''' </summary>
    Private Sub MouseElemSearch(ByVal k1 As Integer, ByVal k2 As Integer, ByRef kx As Integer, ByVal xb As Single, ByVal yb As Single)
        Dim Nnode, Nnode0, Lelem, nf, k, kn As Integer
        Dim xf1, yf1, xf2, yf2, Sarea As Single
        Lelem = 8
        kx = 0
        For k = k1 To k2
            If KdrawElem(k) <= 0 Then Continue For
            nf = 0
            ' Starting from node 8 makes the first edge 8 to 1, closing the polygon.
            Nnode0 = NNelem(k, 8)
            xf1 = Xscreen(Nnode0)
            yf1 = Yscreen(Nnode0)
            XYCalc(xf1, yf1)
            For kn = 1 To Lelem
                xf2 = xf1
                yf2 = yf1
                Nnode = NNelem(k, kn)
                xf1 = Xscreen(Nnode)
                yf1 = Yscreen(Nnode)
                XYCalc(xf1, yf1)
                AreaCalc(Sarea, xf2, yf2, xf1, yf1, xb, yb)
                If Sarea < 0.0 Then
                    nf = -1
                    Exit For
                End If
            Next kn
            If nf = 0 Then
                kx = k
                Exit For
            End If
        Next k
    End Sub
    ''' <summary>
    ''' Pushes stored parameters back into the text boxes and check boxes, e.g. after Button6
    ''' restores a state. KdispENum is cleared after CheckBox3 has already been set, and ParamInp at
    ''' the next draw reads it back from the box.
    ''' </summary>
    Private Sub ParamDisp()
        'マウスクリック後のパラメータ画面表示　2013.03.25
        TextDispAll()
        If KdispENum = 0 Then
            CheckBox3.Checked = False
        Else
            CheckBox3.Checked = True
        End If
        If KdispPNum = 0 Then
            CheckBox4.Checked = False
        Else
            CheckBox4.Checked = True
        End If
        If KdispMNum = 0 Then
            CheckBox5.Checked = False
        Else
            CheckBox5.Checked = True
            KdispENum = 0
        End If
    End Sub
    ''' <summary>
    ''' Reads the number size and factors (via TextInputAll) and the three label boxes into the
    ''' flags PictDraw uses; DrawExecute calls it before anything else.
    ''' </summary>
    Private Sub ParamInp()
        'パラメータの画面入力  2013.03.04
        TextInputAll()
        If CheckBox3.Checked = True Then
            KdispENum = 1
        Else
            KdispENum = 0
        End If
        If CheckBox4.Checked = True Then
            KdispPNum = 1
        Else
            KdispPNum = 0
        End If
        If CheckBox5.Checked = True Then
            KdispMNum = 1
        Else
            KdispMNum = 0
        End If
    End Sub
    ''' <summary>
    ''' Perspective projection of nodes of drawn elements k1..k2. kst marks nodes already done,
    ''' since elements share nodes; each node's view coordinates are scaled by rlenscreen / Zview
    ''' with the eye height taken off y. Example: rlenscreen 8, Xview 2, Zview 16 give Xscreen 1.
    ''' Nodes used only by undrawn elements keep old screen values.
    ''' </summary>
    Private Sub PerspecCalcN(ByVal k1 As Integer, ByVal k2 As Integer, _
                                ByVal rlenscreen As Single)
        Dim k, kn, Nnode, Lelem, kst() As Integer
        Dim rm As Single
        ReDim kst(Npoint)
        Lelem = 8
        For k = k1 To k2
            If KdrawElem(k) <= 0 Then GoTo 10
            For kn = 1 To Lelem
                Nnode = NNelem(k, kn)
                If kst(Nnode) = 0 Then
                    rm = rlenscreen / Zview(Nnode)
                    Xscreen(Nnode) = rm * Xview(Nnode)
                    Yscreen(Nnode) = rm * (Yview(Nnode) - Eyeh)
                    kst(Nnode) = 1
                End If
            Next kn
10:     Next k
    End Sub
    ''' <summary>
    ''' Draws a header with the coordinate ranges, then each drawn element in KE1..KE2: a material
    ''' fill, its outline and optional node, element and material numbers, then the right-click
    ''' element KmouseElem with all labels. Label points are interpolated from the 8 node positions
    ''' with ShapeFuncS, element numbers at (s, t) = (-0.3, 0.3) and materials at (0.3, -0.3), so
    ''' they sit at different points inside the element.
    ''' </summary>
    Private Sub PictDraw(ByRef gr As Graphics)
        Dim nc, nn, nnb As Integer
        Dim k As Integer
        Dim xa, xc, ya, yc As Single
        Dim s, t, xco, yco, xrb, yrb As Single
        Dim Kdisp(3) As Integer, shapeb(8), shapem(8) As Single
        Dim Xcen(2), Ycen(2) As Single
        Dim sout As String
        ' Guards against a blank or zero size from the text box; the bold size is derived from it,
        ' e.g. 8 gives 8 * 1.2 + 0.5 = 10.1 before assignment to KnumSb.
        If KnumSize < 1 Then KnumSize = 8
        KnumSb = KnumSize * 1.2 + 0.5
        Dim strfont As New Font("ＭＳ ゴシック", KnumSize)
        Dim stfontb As New Font("ＭＳ ゴシック", KnumSb, FontStyle.Bold)
        Dim stfontm As New Font("ＭＳ ゴシック", 10)
        Dim strBrush As Brush = New SolidBrush(System.Drawing.Color.Black)
        Dim strBrush2 As Brush = New SolidBrush(System.Drawing.Color.Violet)
        Dim drawpen As New Pen(System.Drawing.Color.Black, 4)
        ' 前処理
        sout = "X座標 " & Str(AxisMin(1)) & "～" & Str(AxisMax(1))
        sout = sout & "    Y座標 " & Str(AxisMin(2)) & "～" & Str(AxisMax(2))
        sout = sout & "    Z座標 " & Str(AxisMin(3)) & "～" & Str(AxisMax(3))
        gr.DrawString(sout, stfontm, strBrush, _
                      10, Ylower - 30)
        For k = KE1 To KE2
            If KdrawElem(k) <= 0 Then GoTo 10
            '  要素番号の表示(節点表示も同じ) 2013.03.04
            If KdispPNum > 0 Then
                Kdisp(1) = 1
            Else
                Kdisp(1) = 0
            End If
            If KdispENum > 0 Then
                Kdisp(2) = 1
            Else
                Kdisp(2) = 0
            End If
            If KdispMNum > 0 Then
                Kdisp(3) = 1
            Else
                Kdisp(3) = 0
            End If

            '  材料番号の表示  2013.03.04
            If KdispENum > 0 Then
                s = -0.3
                t = 0.3
                ShapeFuncS(s, t, shapeb)
            End If
            If KdispMNum > 0 Then
                s = 0.3
                t = -0.3
                ShapeFuncS(s, t, shapem)
            End If
            ' Materials 1, 8, 15, ... stay unfilled: (NumMat - 1) Mod 7 picks one of six light
            ' colours and 0 has no case. Example: material 9 gives 8 Mod 7 = 1, light blue. The 8
            ' pixel corners are stored in Xdraw/Ydraw before PaintExe is called with a count of 8.
            If NumMat(k) > 1 Then
                For nc = 1 To 8
                    nnb = NNelem(k, nc)
                    xrb = Xscreen(nnb)
                    yrb = Yscreen(nnb)
                    XYCalc(xrb, yrb)
                    Xdraw(nc) = xrb
                    Ydraw(nc) = yrb
                Next nc
                nn = NumMat(k) - 1
                nn = nn Mod 7
                Select Case nn
                    Case 1
                        PaintExe(gr, 8, Color.LightBlue, 0)
                    Case 2
                        PaintExe(gr, 8, Color.LightGreen, 0)
                    Case 3
                        PaintExe(gr, 8, Color.LightCyan, 0)
                    Case 4
                        PaintExe(gr, 8, Color.LightPink, 0)
                    Case 5
                        PaintExe(gr, 8, Color.LightYellow, 0)
                    Case 6
                        PaintExe(gr, 8, Color.LightGray, 0)
                End Select
            End If
            '
            xco = 0.0
            yco = 0.0
            xrb = 0.0
            yrb = 0.0
            ' The pen starts at node 8, so the loop draws edges 8-1, 1-2, ..., 7-8 and closes the
            ' outline.
            nnb = NNelem(k, 8)
            xa = Xscreen(nnb)
            ya = Yscreen(nnb)
            XYCalc(xa, ya)
            For nc = 1 To 8
                nnb = NNelem(k, nc)
                xc = Xscreen(nnb)
                yc = Yscreen(nnb)
                If KdispENum > 0 Then
                    xco = xco + shapeb(nc) * xc
                    yco = yco + shapeb(nc) * yc
                End If
                If KdispMNum > 0 Then
                    xrb = xrb + shapem(nc) * xc
                    yrb = yrb + shapem(nc) * yc
                End If
                '
                XYCalc(xc, yc)
                If KdispPNum > 0 Then gr.DrawString(LTrim(Str(nnb)), _
                                           strfont, strBrush, xc, yc)
                gr.DrawLine(Pens.Black, xa, ya, xc, yc)
                xa = xc
                ya = yc
            Next nc
            If KdispENum > 0 Then
                XYCalc(xco, yco)
                gr.DrawString(LTrim(k), stfontb, _
                              strBrush, xco, yco)
            End If
            If KdispMNum > 0 Then
                XYCalc(xrb, yrb)
                gr.DrawString(LTrim(NumMat(k)), stfontb, _
                              strBrush2, xrb, yrb)
            End If

10:     Next k
        '
        If (KE1 <= KmouseElem And KmouseElem <= KE2) Then
            k = KmouseElem
            s = -0.3
            t = 0.3
            ShapeFuncS(s, t, shapeb)
            s = 0.3
            t = -0.3
            ShapeFuncS(s, t, shapem)
            xco = 0
            yco = 0
            xrb = 0
            yrb = 0
            nnb = NNelem(k, 8)
            xa = Xscreen(nnb)
            ya = Yscreen(nnb)
            XYCalc(xa, ya)
            For nc = 1 To 8
                nnb = NNelem(k, nc)
                xc = Xscreen(nnb)
                yc = Yscreen(nnb)
                xco = xco + shapeb(nc) * xc
                yco = yco + shapeb(nc) * yc
                xrb = xrb + shapem(nc) * xc
                yrb = yrb + shapem(nc) * yc
                '
                XYCalc(xc, yc)
                gr.DrawString(LTrim(Str(nnb)), strfont, strBrush, xc, yc)
                xa = xc
                ya = yc
            Next nc
            XYCalc(xco, yco)
            gr.DrawString(LTrim(k), stfontb, strBrush, xco, yco)
            XYCalc(xrb, yrb)
            gr.DrawString(LTrim(NumMat(k)), stfontb, strBrush2, xrb, yrb)
        End If
        strfont.Dispose() : stfontb.Dispose() : stfontm.Dispose()
        strBrush.Dispose() : strBrush2.Dispose() : drawpen.Dispose()
    End Sub
    ''' <summary>
    ''' Full redraw that keeps the current zoom and pan: the mesh is drawn into the picture box's
    ''' bitmap, which is then painted straight onto the control scaled by DrawRatio and offset by
    ''' Xmove, Ymove. Unlike InitDrawExe it resets neither DrawRatio nor InitFlag.
    ''' </summary>
    Private Sub ReDrawExe()
        Dim gr As Graphics
        Dim ly, lx As Integer
        gr = Graphics.FromImage(PictureBox1.Image)
        gr.Clear(Color.White)
        DrawExecute(gr)
        gr.Dispose()
        gr = PictureBox1.CreateGraphics
        lx = DrawRatio * PicImage.Width
        ly = DrawRatio * PicImage.Height
        gr.Clear(Color.White)
        gr.DrawImage(PicImage, Xmove, Ymove, lx, ly)
        gr.Dispose()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Quadratic 8-node shape functions of a quadrilateral at local point (s, t) in -1..1. Nodes
    ''' run round the boundary alternating corner and mid-side: 1 (-1,-1), 2 (0,-1), 3 (1,-1), 4
    ''' (1,0), 5 (1,1), 6 (0,1), 7 (-1,1), 8 (-1,0); each function is 1 at its own node and 0 at the
    ''' others, and the eight sum to 1. Example: at (-1,-1), shapeb(1) = (-1+1+1+1+1+1)/4 = 1.
    ''' </summary>
    Private Sub ShapeFuncS(ByVal s As Single, ByVal t As Single, ByRef shapeb() As Single)
        ' 2次8節点の形状関数  2013.03.06 2016.10.06
        Dim s2, t2 As Single
        Dim st, s2t, st2 As Single
        s2 = s * s
        t2 = t * t
        st = s * t
        s2t = s2 * t
        st2 = s * t2
        shapeb(1) = (-1.0 + st + s2 + t2 - s2t - st2) / 4.0
        shapeb(2) = (1.0 - t - s2 + s2t) / 2.0
        shapeb(3) = (-1.0 - st + s2 + t2 - s2t + st2) / 4.0
        shapeb(4) = (1.0 + s - t2 - st2) / 2.0
        shapeb(5) = (-1.0 + st + s2 + t2 + s2t + st2) / 4.0
        shapeb(6) = (1.0 + t - s2 - s2t) / 2.0
        shapeb(7) = (-1.0 - st + s2 + t2 + s2t - st2) / 4.0
        shapeb(8) = (1.0 - s - t2 + st2) / 2.0
    End Sub
    ''' <summary>
    ''' Writes the factors and number size into the text boxes, without the leading space Str adds
    ''' to positive numbers.
    ''' </summary>
    Private Sub TextDispAll()
        TextBox1.Text = LTrim(Str(DistFactor))
        TextBox2.Text = LTrim(Str(HFactor))
        TextBox5.Text = LTrim(Str(KnumSize))
    End Sub
    ''' <summary>
    ''' Reads the factors and number size with Val, so non-numeric text gives 0. When InitFlag &gt;
    ''' 0, KparamChange is raised if either factor differs from its previous value; with InitFlag 0
    ''' that is left to the caller.
    ''' </summary>
    Private Sub TextInputAll()
        Dim i As Integer
        Dim r As Single
        Dim rv(2) As Single
        If InitFlag > 0 Then
            rv(1) = DistFactor
            rv(2) = HFactor
        End If
        DistFactor = Val(TextBox1.Text)
        HFactor = Val(TextBox2.Text)
        KnumSize = Val(TextBox5.Text)
        If (InitFlag > 0) Then
            For i = 1 To 2
                Select Case (i)
                    Case 1
                        r = DistFactor
                    Case 2
                        r = HFactor
                End Select
                If r <> rv(i) Then
                    KparamChange = 1
                    Exit For
                End If
            Next i
        End If
    End Sub
    ''' <summary>
    ''' 4x4 product with 1-based indices: buf2 is replaced by buf1 * buf2. The result goes into cl1
    ''' first because buf2 is still being read while each entry is formed.
    ''' </summary>
    Private Sub TMatCalcA(ByRef buf1(,) As Single, ByRef buf2(,) As Single)
        Dim k1, k2, k3, cl, ce As Integer
        Dim cl1(,) As Single
        ReDim cl1(4, 4)
        For cl = 1 To 4
            For ce = 1 To 4
                cl1(cl, ce) = 0.0
                For k3 = 1 To 4
                    cl1(cl, ce) = cl1(cl, ce) + buf1(cl, k3) * buf2(k3, ce)
                Next
            Next
        Next
        '     相対マトリックス
        For k1 = 1 To 4
            For k2 = 1 To 4
                buf2(k1, k2) = cl1(k1, k2)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Records where a drag starts. Left with Shift sets both corners for a rotation drag; left
    ''' alone sets both corners and KmouseDrag 1 for a rubber band; middle sets the pan start; right
    ''' picks the element under the cursor when KrearTreat &gt; 0. Presses at x or y 0 are ignored.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim kx As Integer
        Dim xb, yb As Single
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                If KeyShift > 0 Then
                    If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                        Xmb = e.X
                        Ymb = e.Y
                        Xmouse(1) = Xmb
                        Ymouse(1) = Ymb
                        Xmouse(2) = Xmb
                        Ymouse(2) = Ymb
                    End If
                Else
                    If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                        Xmb = e.X
                        Ymb = e.Y
                        Xmouse(1) = Xmb
                        Ymouse(1) = Ymb
                        Xmouse(2) = Xmb
                        Ymouse(2) = Ymb
                        KmouseDrag = 1
                    End If
                End If
            Case Windows.Forms.MouseButtons.Middle
                If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                    Xm0 = e.X
                    Ym0 = e.Y
                    ' A click with no preview then commits no pan on release.
                    Xm1 = e.X
                    Ym1 = e.Y
                End If
            Case Windows.Forms.MouseButtons.Right
                If KrearTreat <= 0 Then Return
                ' Undoes pan and zoom to get bitmap pixels, e.g. e.X 120, Xmove 20, DrawRatio 2
                ' gives 50.
                xb = (e.X - Xmove) / DrawRatio
                yb = (e.Y - Ymove) / DrawRatio
                MouseElemSearch(KE1, KE2, kx, xb, yb)
                If kx = 0 Then Return
                KmouseElem = kx
                ' A pick takes a new history slot, and ReDrawExe records it with KmouseElem, so
                ' Button6 can undo the highlight.
                Nstore = Nstore + 1
                ReDrawExe()
        End Select
        ' Second pass sets the same press state again; for the left button without Shift it leaves
        ' Xmouse(2) as set above.
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                If KeyShift > 0 Then
                    If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                        Xmb = e.X
                        Ymb = e.Y
                        Xmouse(1) = Xmb
                        Ymouse(1) = Ymb
                        Xmouse(2) = Xmb
                        Ymouse(2) = Ymb
                    End If
                Else
                    If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                        Xmb = e.X
                        Ymb = e.Y
                        Xmouse(1) = Xmb
                        Ymouse(1) = Ymb
                        KmouseDrag = 1
                    End If
                End If
            Case Windows.Forms.MouseButtons.Middle
                If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                    Xm0 = e.X
                    Ym0 = e.Y
                End If
            Case Windows.Forms.MouseButtons.Right
        End Select
    End Sub
    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' Gives the picture box focus when the cursor enters it, so wheel input goes to it.
        PictureBox1.[Select]()
    End Sub
    ''' <summary>
    ''' Tracks drags. Left with Shift only moves the end corner of the rotation vector. Left alone
    ''' moves the rubber band: an old frame shown (KmouseDrag 2) is XOR-erased, the corners are
    ''' rebuilt from the press point and new position and sorted so Xmouse(1) &lt;= Xmouse(2), and
    ''' the new frame is drawn. Middle previews the pan by painting the bitmap at the shifted
    ''' position.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim kw As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If KeyShift > 0 Then
                If e.X <> Xmb Or e.Y <> Ymb Then
                    If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                        Xmb = e.X
                        Ymb = e.Y
                        Xmouse(2) = Xmb
                        Ymouse(2) = Ymb
                    End If
                End If
            Else
                If e.X <> Xmb Or e.Y <> Ymb Then
                    If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                        If KmouseDrag > 1 Then
                            DrawFocusRect2()
                            KmouseDrag = 1
                        End If
                        ' The corner that is not the last position is the press point; it goes
                        ' back to Xmouse(1) before the new position is sorted in.
                        If Xmouse(1) = Xmb Then Xmouse(1) = Xmouse(2)
                        If Ymouse(1) = Ymb Then Ymouse(1) = Ymouse(2)
                        Xmb = e.X
                        Ymb = e.Y
                        Xmouse(2) = Xmb
                        Ymouse(2) = Ymb
                        If Xmouse(1) > Xmouse(2) Then
                            kw = Xmouse(1)
                            Xmouse(1) = Xmouse(2)
                            Xmouse(2) = kw
                        End If
                        If Ymouse(1) > Ymouse(2) Then
                            kw = Ymouse(1)
                            Ymouse(1) = Ymouse(2)
                            Ymouse(2) = kw
                        End If
                        XYfocus.X = Xmouse(1)
                        XYfocus.Y = Ymouse(1)
                        XYfocus.Width = Xmouse(2) - Xmouse(1)
                        XYfocus.Height = Ymouse(2) - Ymouse(1)
                        DrawFocusRect2()
                        KmouseDrag = 2
                    End If
                End If
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then
            ' A preview needs more than 5 pixels from the press and from the last preview.
            ' Example: press at 100, cursor at 104 gives none; at 108 it does, and Xm1 becomes
            ' 108.
            If Math.Abs(e.X - Xm0) > 5 Or Math.Abs(e.Y - Ym0) > 5 Then
                If Math.Abs(e.X - Xm1) > 5 Or Math.Abs(e.Y - Ym1) > 5 Then
                    If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                        Xm1 = e.X
                        Ym1 = e.Y
                        Dim ly, lx As Integer
                        Dim xo As Single
                        Dim yo As Single
                        '
                        xo = Xmove + Xm1 - Xm0
                        yo = Ymove + Ym1 - Ym0
                        Dim gr As Graphics
                        gr = PictureBox1.CreateGraphics
                        lx = DrawRatio * PicImage.Width
                        ly = DrawRatio * PicImage.Height
                        gr.Clear(Color.White)
                        gr.DrawImage(PicImage, xo, yo, lx, ly)
                        gr.Dispose()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finishes a drag. Shift rotates the model by a drag longer than 50 pixels; Ctrl assigns one
    ''' material to the elements wholly inside the box; Alt deletes such elements after
    ''' confirmation; no modifier zooms to them after confirmation; middle commits the pan. In the
    ''' three box actions Xmouse is first converted from displayed to bitmap pixels, then MouseCalc
    ''' is called before the search.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim kf1, kf2, k, kmx, kr As Integer
        Dim ksave(), ielemdel(), nb, itm As Integer
        Dim a, b As Integer
        Dim qys(4, 4) As Single
        Dim ylow, yupp, xlow, xupp As Single
        Dim xp1, yp1, xp2, yp2 As Single
        Dim rth As Single
        ReDim ksave(Nelem)
        Dim gr As Graphics = PictureBox1.CreateGraphics
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                If (KeyShift > 0) Then
                    KindRot = 1
                    InitFlag = 2
                    '    円の中に一定のベクトルの変化 , Math.Sgn(a/b)
                    a = Xmouse(2) - Xmouse(1)
                    b = Ymouse(2) - Ymouse(1)
                    ' Drags of 50 pixels or less both ways do nothing. Both ends in the top or
                    ' bottom fifth of the height turn about Z by 3 per 50 pixels across (a = 100
                    ' gives 6); both ends in the left or right fifth of the width turn by 3 per 50
                    ' pixels down about the axis of TmatrixCalD's first argument; otherwise
                    ' RotateCalc sets the angle from the quadrant of the drag midpoint.
                    If Math.Abs(a) > 50 Or Math.Abs(b) > 50 Then
                        ylow = 0.2 * PictureBox1.Width
                        yupp = 0.8 * PictureBox1.Width
                        xlow = 0.2 * PictureBox1.Height
                        xupp = 0.8 * PictureBox1.Height
                        If (Ymouse(1) < xlow And Ymouse(2) < xlow) Or
                            (Ymouse(1) > xupp And Ymouse(2) > xupp) Then
                            xp1 = 3 * a / 50
                            TmatrixCalD(0.0, 0.0, xp1, TransMat)
                            ModelTrans(Npoint, Xmodel, Ymodel, Zmodel)
                        ElseIf (Xmouse(1) < ylow And Xmouse(2) < ylow) Or
                               (Xmouse(1) > yupp And Xmouse(2) > yupp) Then
                            yp1 = 3 * b / 50
                            TmatrixCalD(yp1, 0.0, 0.0, TransMat)
                            ModelTrans(Npoint, Xmodel, Ymodel, Zmodel)
                        Else
                            ' xp1 and yp1 are twice the midpoint, so comparing them with the full
                            ' width and height tests its half: itm 2 upper left, 1 upper right, 3
                            ' lower left, 4 lower right.
                            xp1 = Xmouse(1) + Xmouse(2)
                            yp1 = Ymouse(1) + Ymouse(2)
                            If yp1 < PictureBox1.Height Then
                                If xp1 < PictureBox1.Width Then
                                    itm = 2
                                Else
                                    itm = 1
                                End If
                            Else
                                If xp1 < PictureBox1.Width Then
                                    itm = 3
                                Else
                                    itm = 4
                                End If
                            End If
                            RotateCalc(itm, rth)
                            If itm > 0 Then
                                ' EyeAngle is the eye elevation in degrees, e.g. Eyeh equal to
                                ' Rlenmodel gives 45. The turn is composed as a tilt by 90 -
                                ' EyeAngle, the turn rth, and the tilt back, so rth is applied in
                                ' a frame tilted by the eye elevation.
                                EyeAngle = Math.Atan(Eyeh / Rlenmodel) * 180 / Pai
                                'Z軸回りの視点の回転
                                TmatrixCalE(90 - EyeAngle, 0.0, 0.0, TransMat)
                                'Z軸回りの回転
                                TmatrixCalD(0.0, 0.0, rth, qys)
                                TmatMulti(TransMat, qys)
                                'y軸回りの視点の回転
                                TmatrixCalE(EyeAngle - 90, 0.0, 0.0, TransMat)
                                'y軸回りの回転
                                TmatMulti(qys, TransMat)
                                ModelTrans(Npoint, Xmodel, Ymodel, Zmodel)
                            End If
                        End If
                        ' KparamChange 2 reprojects without recomputing Eyeh, and with InitFlag 2
                        ' and KindRot 1 the model is not recentred and the rotation is not put in
                        ' the history.
                        KparamChange = 2
                        InitDrawExe()
                        Xmouse(1) = Xmouse(2)
                        Ymouse(1) = Ymouse(2)
                    End If
                ElseIf KeyCtrl > 0 Then
                    kr = 0
                    KindRot = 0
                    DrawFocusRect(gr)
                    xp1 = Xmouse(1)
                    yp1 = Ymouse(1)
                    xp2 = Xmouse(2)
                    yp2 = Ymouse(2)
                    ' Undoes pan and zoom so the box is in bitmap pixels, e.g. 120 with Xmove 20
                    ' and DrawRatio 2 becomes 50.
                    Xmouse(1) = (xp1 - Xmove) / DrawRatio
                    Ymouse(1) = (yp1 - Ymove) / DrawRatio
                    Xmouse(2) = (xp2 - Xmove) / DrawRatio
                    Ymouse(2) = (yp2 - Ymove) / DrawRatio
                    MouseCalc()
                    kf1 = KE1
                    kf2 = KE2
                    '  要素選択
                    For k = kf1 To kf2
                        ' Drawn flags of the range are saved because ElemSearch2 narrows them for
                        ' the search.
                        ksave(k) = KdrawElem(k)
                    Next k
                    ElemSearch2(KE1, KE2)
                    If KE1 < 1 Then
                        MsgBox("要素が入っていません！", MsgBoxStyle.OkOnly, "操作エラー")
                        kr = 0
                    Else
                        ' Val turns empty or non-numeric input, including a cancelled box, into 0,
                        ' which is rejected below.
                        kmx = Val(InputBox("一括設定の材料番号を入力してください。", "材料番号の一括設定"))
                        If (kmx < 1) Then
                            MsgBox("材料番号に" & Str(kmx) & "が入力されました！", MsgBoxStyle.OkOnly, "データエラー")
                            kr = 0
                        Else
                            ' After ElemSearch2 only elements wholly inside the box have KdrawElem
                            ' > 0, so only they receive the material.
                            For k = 1 To Nelem
                                If (KdrawElem(k) > 0) Then NumMat(k) = kmx
                            Next k
                            kr = 1
                        End If
                    End If
                    ' Range and drawn flags are put back whatever the outcome, so the view stays
                    ' as before and only colours change.
                    KE1 = kf1
                    KE2 = kf2
                    For k = kf1 To kf2
                        KdrawElem(k) = ksave(k)
                    Next k

                    If kr = 0 Then
                        ReDrawExe()
                    Else
                        ' A successful assignment takes a new history slot and redraws with
                        ' InitFlag 1 and KparamChange 0, reusing the current projection unless
                        ' TextInputAll sees changed factors.
                        Nstore = Nstore + 1
                        KmouseDrag = 1
                        InitFlag = 1
                        KparamChange = 0
                        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
                        InitDrawExe()
                    End If
                    KeyCtrl = 0
                ElseIf KeyAlt > 0 Then
                    kr = 0
                    KindRot = 0
                    DrawFocusRect(gr)
                    xp1 = Xmouse(1)
                    yp1 = Ymouse(1)
                    xp2 = Xmouse(2)
                    yp2 = Ymouse(2)
                    ' MsgBox returns 6 for Yes.
                    nb = MsgBox("選択領域を削除しますか？", MsgBoxStyle.YesNo, "要素の削除")
                    If nb = 6 Then
                        ' Freshly sized and zeroed, so only the elements ElemSearch3 flags are
                        ' deleted.
                        ReDim ielemdel(Nelem)
                        Xmouse(1) = (xp1 - Xmove) / DrawRatio
                        Ymouse(1) = (yp1 - Ymove) / DrawRatio
                        Xmouse(2) = (xp2 - Xmove) / DrawRatio
                        Ymouse(2) = (yp2 - Ymove) / DrawRatio
                        MouseCalc()
                        '  要素選択
                        kf1 = KE1
                        kf2 = KE2
                        For k = kf1 To kf2
                            ksave(k) = KdrawElem(k)
                        Next k
                        '   要素選択 1  2013.04.05
                        ElemSearch3(KE1, KE2, nb, ielemdel)
                        '
                        If nb > 0 Then
                            ElemDeleteExe(nb, ielemdel)
                            kr = 1
                        Else
                            MsgBox("削除する要素がありません！", MsgBoxStyle.OkOnly, "操作エラー")
                            kr = 0
                        End If
                    End If
                    If kr = 0 Then
                        ReDrawExe()
                    Else
                        ' A deletion takes a new history slot; KparamChange 1 redoes projection
                        ' and eye height for the remaining mesh.
                        Nstore = Nstore + 1
                        KmouseDrag = 1
                        ' InitFlag 0 with KmouseDrag 1 recomputes the box and the view from the
                        ' renumbered Xmodel, without recentring or turning the model back.
                        InitFlag = 0
                        KparamChange = 1
                        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
                        InitDrawExe()
                    End If
                    KeyAlt = 0
                Else
                    kr = 0
                    KindRot = 0
                    DrawFocusRect(gr)
                    xp1 = Xmouse(1)
                    yp1 = Ymouse(1)
                    xp2 = Xmouse(2)
                    yp2 = Ymouse(2)
                    ' No modifier: confirms a zoom to the elements wholly inside the box.
                    nb = MsgBox("選択領域を拡大しますか？", MsgBoxStyle.YesNo, "画像の拡大")
                    If nb = 6 Then
                        Xmouse(1) = (xp1 - Xmove) / DrawRatio
                        Ymouse(1) = (yp1 - Ymove) / DrawRatio
                        Xmouse(2) = (xp2 - Xmove) / DrawRatio
                        Ymouse(2) = (yp2 - Ymove) / DrawRatio
                        MouseCalc()
                        '  要素選択
                        kf1 = KE1
                        kf2 = KE2
                        For k = kf1 To kf2
                            ksave(k) = KdrawElem(k)
                        Next k
                        ' On success KE1..KE2 and KdrawElem keep the narrowed selection, which the
                        ' InitFlag 0 draw below fits to the picture; on failure the previous range
                        ' and flags are put back.
                        ElemSearchN(KE1, KE2)
                        If (KE1 < 1) Then
                            MsgBox("拡大する要素がありません！", MsgBoxStyle.OkOnly, "操作エラー")
                            KE1 = kf1
                            KE2 = kf2
                            For k = kf1 To kf2
                                KdrawElem(k) = ksave(k)
                            Next k
                        Else
                            kr = 1
                        End If
                    End If
                    If kr = 0 Then
                        ReDrawExe()
                    Else
                        Nstore = Nstore + 1
                        KmouseDrag = 1
                        ' KmouseDrag 1 keeps the current orientation while the bounding box and
                        ' screen scale are recomputed for the selection.
                        InitFlag = 0
                        KparamChange = 1
                        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
                        InitDrawExe()
                    End If
                    ' Reset on every unmodified release, including a declined or empty zoom.
                    KmouseDrag = 0
                End If
            Case Windows.Forms.MouseButtons.Middle
                KindRot = 0
                ' Commits the pan previewed in MouseMove; if the cursor never moved far enough,
                ' Xm1 still equals Xm0 and nothing changes.
                Xmove = Xmove + Xm1 - Xm0
                Ymove = Ymove + Ym1 - Ym0
            Case Windows.Forms.MouseButtons.Right
        End Select
        gr.Dispose()
    End Sub
    ''' <summary>
    ''' Zooms the shown bitmap by 1.1 or 0.9 per wheel event about the cursor without redrawing the
    ''' mesh: the offset is chosen so the bitmap point under the cursor stays put. Example: Xmove 0,
    ''' DrawRatio 1, cursor x 100, zoom in gives DrawRatio 1.1 and Xmove 100 - 110 = -10, and bitmap
    ''' x 100 still shows at -10 + 110 = 100.
    ''' </summary>
    Private Sub PictureBox1_MouseWheel(ByVal sender As Object,
                                   ByVal e As MouseEventArgs) Handles PictureBox1.MouseWheel
        Dim x2, y2, x3, y3 As Integer
        If e.Delta = 0 Then Return
        Dim gr As Graphics
        gr = PictureBox1.CreateGraphics
        Dim drbhi As Single
        If e.Delta > 0 Then
            drbhi = 1.1
        Else
            drbhi = 0.9
        End If
        DrawRatio = drbhi * DrawRatio
        ' x2 and y2 are Integers, so the cursor's offset from the image origin is rounded before
        ' scaling.
        x2 = e.X - Xmove
        y2 = e.Y - Ymove
        Xmove = e.X - drbhi * x2
        Ymove = e.Y - drbhi * y2
        x3 = DrawRatio * PicImage.Width
        y3 = DrawRatio * PicImage.Height
        gr.Clear(Color.White)
        gr.DrawImage(PicImage, Xmove, Ymove, x3, y3)
        gr.Dispose()
    End Sub
    ''' <summary>
    ''' Prints the title, the distance and eye-height factors and the current picture image scaled
    ''' into a 600 x 450 area below them, at fixed positions in page units.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim gr As Graphics = e.Graphics
        Dim sout As String
        'プリントページ作成　2013.03.04
        Dim Font1 As New Font("ＭＳ ゴシック", 12)
        Dim Font2 As New Font("ＭＳ ゴシック", 10)
        Dim Brush1 As Brush = New SolidBrush(System.Drawing.Color.Black)
        '
        gr.DrawString(Title, Font1, Brush1, 20, 20)
        sout = "    視点とモデルの距離倍率＝"
        sout = sout & Str(DistFactor)
        gr.DrawString(sout, Font2, Brush1, 20, 40)
        sout = "    視点の高さ倍率＝"
        sout = sout & Str(HFactor)
        gr.DrawString(sout, Font2, Brush1, 20, 60)
        gr.DrawImage(PictureBox1.Image, 20, 80, 600, 450)
    End Sub
    Private Sub SecNDraw_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Only one modifier flag is set per key event, Shift before Ctrl before Alt. KeyUp clears
        ' only KeyShift; KeyCtrl and KeyAlt are cleared by MouseUp once their action is handled.
        If (e.Modifiers And Keys.Shift) = Keys.Shift Then
            KeyShift = 1
        ElseIf (e.Modifiers And Keys.Control) = Keys.Control Then
            KeyCtrl = 1
        ElseIf (e.Modifiers And Keys.Alt) = Keys.Alt Then
            KeyAlt = 1
        End If
    End Sub
    Private Sub SecNDraw_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Escape (character 27) removes the right-click highlight and redraws at the current zoom;
        ' that redraw overwrites the current history slot.
        If e.KeyChar = Chr(27) And KmouseElem > 0 Then
            KmouseElem = 0
            ReDrawExe()
        End If
    End Sub
    Private Sub SecNDraw_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp

        KeyShift = 0
    End Sub
    ''' <summary>
    ''' Sizes the window as Button7 does, copies the input coordinates, falls back to factors 3 and
    ''' 2 when DistFactor is 0, allocates the history, and makes the first draw from InitFlag 0 so
    ''' the model is centred and turned by 30.
    ''' </summary>
    Private Sub SecNDraw_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Index 1 and 2 hold the two corners of a drag.
        ReDim Xmouse(2), Ymouse(2)
        If Kscreen = 0 Then
            Me.DesktopBounds = Screen.PrimaryScreen.WorkingArea
            PictureBox1.Size = New Size(Me.ClientSize.Width - 208, Me.ClientSize.Height - 152)
        Else
            Me.SetDesktopBounds(0, 0, 824, 643)
            PictureBox1.Size = New Size(600, 450)
        End If
        '     計算点、要素の数は　1 から始める

        DataTrans()
        '
        Label1.Text = Title
        If DistFactor = 0.0 Then
            DistFactor = 3.0
            HFactor = 2.0
        End If
        ParamDisp()
        ' History slots 0..8, one row of drawn flags per slot for elements 1..Nelem.
        ReDim KdrawStore(8, Nelem)
        Nstore = 0
        KmouseElem = 0
        KmouseDrag = 0
        InitFlag = 0
        KparamChange = 1
        KindRot = 0
        ZRotate = 30
        DrawAreaSet()
        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        InitDrawExe()
    End Sub
    ''' <summary>
    ''' After a resize the picture box follows the client area, the bitmap is replaced and redrawn
    ''' keeping the orientation (InitFlag 2), and zoom and pan are reset. Ignored while InitFlag
    ''' &lt;= 0; the window is held at least 824 x 643.
    ''' </summary>
    Private Sub SecNDraw_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        Dim gr As Graphics
        If InitFlag <= 0 Then Return
        If Me.Width < 824 Then Me.Width = 824
        If Me.Height < 643 Then Me.Height = 643
        PictureBox1.Size = New Size(Me.ClientSize.Width - 208, Me.ClientSize.Height - 152)
        InitFlag = 2
        KparamChange = 1
        ' The old bitmap is disposed here because PictureBox1.Image is replaced directly instead
        ' of through InitDrawExe.
        PicImage.Dispose()
        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = PicImage
        gr = Graphics.FromImage(PictureBox1.Image)
        DrawAreaSet()
        gr.Clear(Color.White)
        DrawExecute(gr)
        DrawRatio = 1.0
        Xmove = 0.0
        Ymove = 0.0
        gr.Dispose()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Opens a MouseShift form modelessly, so this form stays usable while it is shown.
        Dim MouseShift2 As New MouseShift()
        MouseShift2.Show()
    End Sub
End Class
