''' <summary>
''' Solid view of the 20-node model in memory: the counterpart of SecNDraw for solids. Faces are
''' painted by material after hidden-face sorting (KrearTreat 1) or drawn as a wire frame. It
''' changes no model data.
''' </summary>
Public Class E3DDrawC
    ''' <summary>
    ''' Off-screen picture that each redraw clears and paints into. Load creates it at the picture
    ''' box's size, and InitDrawExe hands it to the box as its Image before every draw.
    ''' </summary>
    Dim PicImage As Bitmap
    ''' <summary>
    ''' InitFlag 0 asks DrawExecute for the full setup (ranges, centring, inner faces), and
    ''' InitDrawExe sets it to 2 afterwards. KeyShift is 1 while Shift is held and turns a left drag
    ''' into a rotation. KmouseDrag is 0 when idle, 1 after a plain press and 2 once a zoom frame is
    ''' on screen. KparamChange 1 redoes the projection with the eye height reset, 2 redoes it
    ''' keeping Eyeh, and 0 skips it.
    ''' </summary>
    Dim InitFlag, KeyShift, KmouseDrag, KparamChange As Integer
    ''' <summary>
    ''' Last mouse position seen, used to drop moves that did not change the point.
    ''' </summary>
    Dim Xmb, Ymb As Single

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' 断面カット: KE3DCut(1) 軸、VE3DCut(1) 位置、KE3DCut(2) 残す側、VE3DCut(2) 許容誤差
        KE3DCut(1) = ComboBox1.SelectedIndex + 1
        VE3DCut(1) = Val(TextBox3.Text)
        KE3DCut(2) = ComboBox2.SelectedIndex
        VE3DCut(2) = Val(TextBox4.Text)
        PlaneCutElem()
        ' InitFlag 0 makes DrawExecute recheck ranges and inner faces for the elements left after
        ' the cut. KmouseDrag 1 stops it from recentring and resetting the rotation, so the cut
        ' shows in the current view; KmouseDrag is cleared again after the draw.
        InitFlag = 0
        KmouseDrag = 1
        KparamChange = 1
        InitDrawExe()
        KmouseDrag = 0
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        KE1 = 1
        KE2 = Nelem
        ' Every element is marked for drawing over the full range 1 to Nelem before the Home
        ' redraw.
        For k = 1 To Nelem
            KdrawElem(k) = 1
        Next k
        Button8_Click(sender, e)
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Redraws with the setup skipped (InitFlag 2) and whatever KparamChange is pending, so the
        ' view stays as it is; the pick and Esc handlers reuse it.
        InitFlag = 2
        KmouseDrag = 0
        InitDrawExe()
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Only the values and boxes are reset and nothing is redrawn here; KparamChange 1 makes
        ' the next redraw recompute eye height and projection from them.
        DistFactor = 3
        HFactor = 2
        KnumSize = 8
        KparamChange = 1
        CheckBox1.Checked = True
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        TextDispAll()
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' ホームはＺ軸回り30°回転
        ZRotate = 30
        ' InitFlag 0 with KmouseDrag 0 recentres the model and rebuilds TransMat from ZRotate
        ' alone, which drops earlier Shift rotations.
        InitFlag = 0
        KmouseDrag = 0
        KparamChange = 1
        InitDrawExe()
    End Sub
    Private Sub DrawAreaSet()
        ' Leaves a 40-pixel margin on each side; a 600 × 400 box gives X 40 to 560 and Y 40 to
        ' 360.
        Xlower = 40
        Xupper = PictureBox1.Width - 40
        Ylower = 40
        Yupper = PictureBox1.Height - 40
    End Sub
    Private Sub DrawExecute(ByRef gr As Graphics)
        Dim r As Single
        ' The boxes and check boxes are read first, so a changed distance or height factor raises
        ' KparamChange before the tests below.
        ParamInp()
        If InitFlag = 0 Then
            AxisCheck(KE1, KE2, r)
            ' Rlenmax is taken from r only while it is still zero, so later redraws, zoomed
            ' subsets included, keep the first length and with it the eye distance and height.
            If Rlenmax = 0 Then Rlenmax = r
            If KmouseDrag = 0 Then
                ' The centre is the midpoint of each axis range: X from 0 to 10 gives 5 and model
                ' X from -5 to 5. The data arrays stay untouched, and only the model copies are
                ' shifted.
                For iax = 1 To 3
                    CenterPos(iax) = (AxisMin(iax) + AxisMax(iax)) * 0.5
                Next iax
                For k = 1 To Npoint
                    Xmodel(k) = Xdata(k) - CenterPos(1)
                    Ymodel(k) = Ydata(k) - CenterPos(2)
                    Zmodel(k) = Zdata(k) - CenterPos(3)
                Next k
                Eyeh = Rlenmax * HFactor
                ' TransMat is rebuilt from the Z turn alone, so this branch discards any rotation
                ' made with a Shift-drag.
                TmatrixCalD(0.0, 0.0, ZRotate, TransMat)
                ModelTrans(Npoint, Xmodel, Ymodel, Zmodel)
            End If
            ' 表示要素が変わったときに内部面を調べ直す
            ReDim KSelem(Nelem, 6)
            InnerCheck2(KE1, KE2)
        End If
        If KparamChange > 0 Then
            ' KparamChange 2, set after a Shift rotation, keeps the current Eyeh, while 1 resets
            ' it to Rlenmax × HFactor. The model distance is Rlenmax × DistFactor, e.g. 10 × 3 =
            ' 30, and the ranges from AxisCheck2 are scaled into the area inside the margins.
            If KparamChange = 1 Then Eyeh = Rlenmax * HFactor
            Rlenmodel = Rlenmax * DistFactor
            CoordiChange(Rlenmodel)
            PerspecCalc(KE1, KE2, 0.8 * Rlenmax)
            AxisCheck2(KE1, KE2, XaxisMin, XaxisMax, YaxisMin, YaxisMax)
            DrawScale(0, gr.DpiX, gr.DpiY, Xupper - Xlower, Yupper - Ylower, XaxisMin, XaxisMax, YaxisMin, YaxisMax)
        End If
        ' Hidden-face mode runs OuterReset, EyeCheck and SurfSort in this order on each draw. The
        ' face order they leave in KEorder and KSorder is what MouseSurfSearch walks, so picking
        ' needs this mode.
        If KrearTreat > 0 Then
            OuterReset(KE1, KE2)
            EyeCheck(KE1, KE2)
            SurfSort(KE1, KE2)
        End If
        ' A size below 1 falls back to 8; an empty or non-numeric box reads as 0 and so gets this
        ' default. KnumSb is 1.2 times the size plus 0.5, which is 10.1 for 8.
        If KnumSize < 1 Then KnumSize = 8
        KnumSb = KnumSize * 1.2 + 0.5
        SurfaceDrawC(gr, KE1, KE2, 1)
        ' Cleared so the next draw does not redo the projection unless something sets it again.
        KparamChange = 0
        Application.DoEvents()
    End Sub
    Private Sub DrawFocusRect2()
        ' The frame is drawn in screen coordinates, and drawing the same frame again removes it.
        ' Width and height go negative when the drag runs left or up.
        Dim Pos1 As Point = PictureBox1.PointToScreen(New Point(Xmouse(1), Ymouse(1)))
        Dim Pos2 As Point = PictureBox1.PointToScreen(New Point(Xmouse(2), Ymouse(2)))
        ControlPaint.DrawReversibleFrame(New Rectangle(Pos1.X, Pos1.Y, Pos2.X - Pos1.X, Pos2.Y - Pos1.Y),
                     Color.DarkGray, FrameStyle.Dashed)
    End Sub
    Private Sub InitDrawExe()
        PictureBox1.Image = PicImage
        Dim gr As Graphics = Graphics.FromImage(PictureBox1.Image)
        ' The whole bitmap is cleared to white before each draw. Afterwards InitFlag 2 keeps later
        ' redraws from repeating the setup until a caller resets it, and Refresh shows the new
        ' picture.
        gr.Clear(Color.White)
        DrawExecute(gr)
        InitFlag = 2
        gr.Dispose()
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Finds the painted face under the pixel (xb, yb), nearest first (SurfSort paints the farthest
    ''' first): the point is inside when no edge of the face outline gives a negative AreaCalc.
    ''' </summary>
    Private Sub MouseSurfSearch(ByRef kx As Integer, ByRef ks As Integer, ByVal xb As Single, ByVal yb As Single)
        ' kbuf receives the eight outline nodes of one face of a 20-node element, in outline
        ' order.
        Dim kbuf(8), nf As Integer
        Dim xf1, yf1, xf2, yf2, Sarea As Single
        ' kx 0 is the not-found answer, and ks is then left as it was.
        kx = 0
        ' Walks the painted order from last to first, so where faces overlap the one painted last,
        ' which is the nearest, wins.
        For j = NSdraw To 1 Step -1
            SurfaceSet(KEorder(j), KSorder(j), kbuf)
            ' Starting from node 8 makes the first edge run from node 8 to node 1, which closes
            ' the outline.
            xf1 = Xscreen(kbuf(8))
            yf1 = Yscreen(kbuf(8))
            XYCalc(xf1, yf1)
            nf = 0
            For kn = 1 To 8
                xf2 = xf1
                yf2 = yf1
                xf1 = Xscreen(kbuf(kn))
                yf1 = Yscreen(kbuf(kn))
                XYCalc(xf1, yf1)
                AreaCalc(Sarea, xf2, yf2, xf1, yf1, xb, yb)
                ' One negative area puts the point outside this face, so its remaining edges are
                ' skipped.
                If Sarea < 0.0 Then
                    nf = -1
                    Exit For
                End If
            Next kn
            If nf = 0 Then
                kx = KEorder(j)
                ks = KSorder(j)
                Exit For
            End If
        Next j
    End Sub
    Private Sub ParamDisp()
        TextDispAll()
        ' Each check box mirrors its flag being above zero.
        CheckBox1.Checked = KrearTreat > 0
        CheckBox3.Checked = KdispENum > 0
        CheckBox4.Checked = KdispPNum > 0
        CheckBox5.Checked = KdispSNum > 0
    End Sub
    Private Sub ParamInp()
        ' The old factors are kept to see whether the boxes changed them.
        Dim dist0 As Single = DistFactor, heyeh0 As Single = HFactor
        DistFactor = Val(TextBox1.Text)
        HFactor = Val(TextBox2.Text)
        KnumSize = Val(TextBox5.Text)
        ' A changed factor forces KparamChange to 1 only after the first draw (InitFlag above 0);
        ' the caller already sets 1 for the first draw.
        If InitFlag > 0 And (dist0 <> DistFactor Or heyeh0 <> HFactor) Then KparamChange = 1
        KrearTreat = If(CheckBox1.Checked, 1, 0)
        KdispENum = If(CheckBox3.Checked, 1, 0)
        KdispPNum = If(CheckBox4.Checked, 1, 0)
        KdispSNum = If(CheckBox5.Checked, 1, 0)
        ' KnumDisp counts the kinds of number ticked, from 0 to 3.
        KnumDisp = KdispENum + KdispPNum + KdispSNum
    End Sub
    Private Sub TextDispAll()
        ' Str puts a space before non-negative numbers, which LTrim removes.
        TextBox1.Text = LTrim(Str(DistFactor))
        TextBox2.Text = LTrim(Str(HFactor))
        TextBox5.Text = LTrim(Str(KnumSize))
    End Sub
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim kx, ks As Integer
        ' Presses on or beyond the border of the box are ignored.
        If e.X <= 0 Or e.Y <= 0 Or e.X >= PictureBox1.Width Or e.Y >= PictureBox1.Height Then Return
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Xmb = e.X
                Ymb = e.Y
                ' Both corners start at the press point, so the frame begins empty and MouseMove
                ' moves only corner 2.
                Xmouse(1) = Xmb
                Ymouse(1) = Ymb
                Xmouse(2) = Xmb
                Ymouse(2) = Ymb
                ' With Shift held, KmouseDrag is not raised, and MouseUp treats the drag as a
                ' rotation instead of a zoom frame.
                If KeyShift = 0 Then KmouseDrag = 1
            Case Windows.Forms.MouseButtons.Right
                ' 右クリックした面の要素番号、面番号、節点番号を表示する
                If KrearTreat <= 0 Then Return
                MouseSurfSearch(kx, ks, e.X, e.Y)
                If kx = 0 Then Return
                KmouseElem = kx
                KmouseSurf = ks
                ' The picked element and face are stored, and the picture is redrawn in the same
                ' view.
                Button4_Click(sender, e)
        End Select
    End Sub
    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' Gives the picture box focus when the pointer enters it.
        PictureBox1.[Select]()
    End Sub
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        ' Moves that stay on the last point or reach the border are dropped.
        If (e.X = Xmb And e.Y = Ymb) Or e.X <= 0 Or e.Y <= 0 Or e.X >= PictureBox1.Width Or e.Y >= PictureBox1.Height Then Return
        ' With a frame already shown, drawing it again at the old corners erases it before corner
        ' 2 moves.
        If KmouseDrag > 1 Then DrawFocusRect2()
        Xmb = e.X
        Ymb = e.Y
        Xmouse(2) = Xmb
        Ymouse(2) = Ymb
        ' With Shift held no frame is drawn, but corner 2 is still tracked for the rotation.
        If KeyShift = 0 Then
            DrawFocusRect2()
            KmouseDrag = 2
        End If
    End Sub
    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim kf1, kf2, itm, nb As Integer
        Dim a, b, xp1, yp1, rth As Single
        Dim qys(4, 4) As Single
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        If KeyShift > 0 Then
            ' Shift＋マウスによる回転
            a = Xmouse(2) - Xmouse(1)
            b = Ymouse(2) - Ymouse(1)
            ' Drags of 50 pixels or less in both directions are ignored.
            If Math.Abs(a) <= 50 And Math.Abs(b) <= 50 Then Return
            ' When both ends lie in the top or bottom fifth of the box, the model turns about Z by
            ' 3 × a / 50, so 100 pixels to the right gives 6. When both ends lie in the left or
            ' right fifth, the vertical distance gives the first of the three angles instead.
            If (Ymouse(1) < 0.2 * PictureBox1.Height And Ymouse(2) < 0.2 * PictureBox1.Height) Or
                (Ymouse(1) > 0.8 * PictureBox1.Height And Ymouse(2) > 0.8 * PictureBox1.Height) Then
                TmatrixCalD(0.0, 0.0, 3 * a / 50, TransMat)
            ElseIf (Xmouse(1) < 0.2 * PictureBox1.Width And Xmouse(2) < 0.2 * PictureBox1.Width) Or
                   (Xmouse(1) > 0.8 * PictureBox1.Width And Xmouse(2) > 0.8 * PictureBox1.Width) Then
                TmatrixCalD(3 * b / 50, 0.0, 0.0, TransMat)
            Else
                ' xp1 and yp1 are twice the drag midpoint, so comparing them with the full width
                ' and height gives the quarter: upper left 2, upper right 1, lower left 3, lower
                ' right 4. For example, (100,100) to (300,150) in an 800 × 600 box gives 400 and
                ' 250, which is quarter 2.
                xp1 = Xmouse(1) + Xmouse(2)
                yp1 = Ymouse(1) + Ymouse(2)
                If yp1 < PictureBox1.Height Then
                    itm = If(xp1 < PictureBox1.Width, 2, 1)
                Else
                    itm = If(xp1 < PictureBox1.Width, 3, 4)
                End If
                RotateCalc(itm, rth)
                ' EyeAngle is the elevation of the eye in degrees; Eyeh 20 and Rlenmodel 30 give
                ' about 33.7. The Z turn by rth is wrapped between tilts of 90 - EyeAngle and
                ' EyeAngle - 90, so it acts about Z as tilted by that angle.
                EyeAngle = Math.Atan(Eyeh / Rlenmodel) * 180 / Pai
                TmatrixCalE(90 - EyeAngle, 0.0, 0.0, TransMat)
                TmatrixCalD(0.0, 0.0, rth, qys)
                TmatMulti(TransMat, qys)
                TmatrixCalE(EyeAngle - 90, 0.0, 0.0, TransMat)
                TmatMulti(qys, TransMat)
            End If
            ' ModelTrans applies the new matrix to the model coordinates. InitFlag 2 with
            ' KparamChange 2 then redoes only the projection and keeps Eyeh.
            ModelTrans(Npoint, Xmodel, Ymodel, Zmodel)
            InitFlag = 2
            KparamChange = 2
            InitDrawExe()
            ' The end point becomes the start point for a following drag.
            Xmouse(1) = Xmouse(2)
            Ymouse(1) = Ymouse(2)
            Return
        End If
        ' Only a drag that put a frame on screen (KmouseDrag 2) leads on to the zoom.
        If KmouseDrag < 2 Then Return
        ' マウスドラッグ矩形による部分拡大
        DrawFocusRect2()
        nb = MsgBox("選択領域を拡大しますか？", MsgBoxStyle.YesNo, "画像の拡大")
        If nb = MsgBoxResult.Yes Then
            ' ElemSearch expects Xmouse(1) <= Xmouse(2) and, after MouseCalc, Ymouse(2) <= Ymouse(1).
            If Xmouse(1) > Xmouse(2) Then a = Xmouse(1) : Xmouse(1) = Xmouse(2) : Xmouse(2) = a
            If Ymouse(1) > Ymouse(2) Then a = Ymouse(1) : Ymouse(1) = Ymouse(2) : Ymouse(2) = a
            MouseCalc()
            ' The old range is kept so it can be restored when the rectangle holds no element.
            kf1 = KE1
            kf2 = KE2
            ElemSearch(KE1, KE2)
            If KE1 < 1 Then
                MsgBox("拡大する要素がありません！", MsgBoxStyle.OkOnly, "操作エラー")
                KE1 = kf1
                KE2 = kf2
            Else
                ' KmouseDrag is still 2 here, so this InitFlag 0 redraw rechecks ranges and inner
                ' faces for the new range without recentring or resetting the rotation.
                InitFlag = 0
                KparamChange = 1
                InitDrawExe()
            End If
        End If
        KmouseDrag = 0
    End Sub
    Private Sub E3DDrawC_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Shift sets the flag on key down, and any key coming up clears it.
        If (e.Modifiers And Keys.Shift) = Keys.Shift Then KeyShift = 1
    End Sub
    Private Sub E3DDrawC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Esc clears a picked element and redraws; with nothing picked it does nothing.
        If e.KeyChar = Chr(27) And KmouseElem > 0 Then
            KmouseElem = 0
            Button4_Click(sender, e)
        End If
    End Sub
    Private Sub E3DDrawC_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        KeyShift = 0
    End Sub
    Private Sub E3DDrawC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = Title
        ' A zero distance factor means no values have been set yet, so the defaults 3 and 2 are
        ' used.
        If DistFactor = 0.0 Then
            DistFactor = 3.0
            HFactor = 2.0
        End If
        ParamDisp()
        ' These default choices become KE3DCut(1) = 1 and KE3DCut(2) = 1 when Button1 is pressed.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 1
        KmouseElem = 0
        KmouseDrag = 0
        InitFlag = 0
        KparamChange = 1
        ZRotate = 30
        ' The margins and the bitmap are set up from the box size before the first draw, which
        ' runs with the full setup.
        DrawAreaSet()
        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        InitDrawExe()
    End Sub
End Class
