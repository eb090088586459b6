''' <summary>構造の作画: E3DDrawC and the SolDCom routines it runs on.</summary>
Public Class SolidViewTests

    Private Shared Function OpenView(menu As SolDMenu) As E3DDrawC
        ' MainData5 opens the E3DDrawC view, and Pump lets it paint before the form is looked up.
        menu.MainData5.PerformClick()
        UiDriver.Pump(100)
        Return Application.OpenForms.OfType(Of E3DDrawC)().Single()
    End Function

    <Fact>
    Public Sub ViewPaintsFacesByMaterial()
        LoadModel("hex2.au3")
        Using menu = StartMenu(), view = OpenView(menu)
            Dim bmp = CType(view.PictureBox1.Image, Bitmap)
            Dim colours As New HashSet(Of Integer)
            For px As Integer = 0 To bmp.Width - 1 Step 4
                For py As Integer = 0 To bmp.Height - 1 Step 4
                    colours.Add(bmp.GetPixel(px, py).ToArgb())
                Next
            Next
            ' Material 2 is painted light blue; the outlines are black.
            Assert.Contains(Color.LightBlue.ToArgb(), colours)
            Assert.Contains(Color.Black.ToArgb(), colours)
            ' NSdraw counts the faces put in paint order.
            Assert.True(NSdraw > 0)
        End Using
    End Sub

    <Fact>
    Public Sub RightClickPicksTheNearestFaceUnderTheMouse()
        LoadModel("hex2.au3")
        Using menu = StartMenu(), view = OpenView(menu)
            ' The last face painted is the nearest; click the middle of its outline.
            Dim elem = KEorder(NSdraw), surf = KSorder(NSdraw)
            Dim face(8) As Integer
            ' SurfaceSet fills face(1..8) with the node numbers of that face of the element.
            SurfaceSet(elem, surf, face)
            Dim xs As Single = 0, ys As Single = 0
            For i = 1 To 8
                Dim x = Xscreen(face(i)), y = Yscreen(face(i))
                XYCalc(x, y)
                ' The mean of the eight pixel positions gives a point inside the face outline.
                xs += x / 8 : ys += y / 8
            Next
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).
                Invoke(view.PictureBox1, {New MouseEventArgs(MouseButtons.Right, 1, CInt(xs), CInt(ys), 0)})
            ' The right click records the element and face under the mouse.
            Assert.Equal({elem, surf}, {KmouseElem, KmouseSurf})
        End Using
    End Sub

    <Fact>
    Public Sub PlaneCutHidesElementsOnTheOtherSide()
        LoadModel("hex2.au3")
        Elem3DPrep()
        ' KE3DCut(1) = 1 with VE3DCut = 2 and 0.001 cuts at X = 2 with that tolerance. KE3DCut(2)
        ' = 1 keeps element 2, which lies at X ≥ 2.
        KE3DCut(1) = 1 : VE3DCut(1) = 2 : VE3DCut(2) = 0.001
        KE3DCut(2) = 1
        PlaneCutElem()
        Assert.Equal({0, 1}, {KdrawElem(1), KdrawElem(2)})
        Elem3DPrep()
        ' With KE3DCut(2) = 0 the other side is kept, which is element 1.
        KE3DCut(1) = 1 : KE3DCut(2) = 0
        PlaneCutElem()
        Assert.Equal({1, 0}, {KdrawElem(1), KdrawElem(2)})
    End Sub

    <Fact>
    Public Sub RectangleKeepsOnlyElementsWhollyInside()
        LoadModel("hex2.au3")
        Elem3DPrep()
        For i = 1 To Npoint
            ' Screen coordinates are set to model X and Y, so the mouse rectangle below is in
            ' model units.
            Xscreen(i) = Xdata(i) : Yscreen(i) = Ydata(i)
        Next
        ' The rectangle spans X 1.9..4.1 and Y −0.1..2.1, with Ymouse given top first. Only
        ' element 2 lies wholly inside it.
        Xmouse(1) = 1.9 : Xmouse(2) = 4.1 : Ymouse(1) = 2.1 : Ymouse(2) = -0.1
        Dim k1, k2 As Integer
        ElemSearch(k1, k2)
        Assert.Equal({2, 2}, {k1, k2})
        Assert.Equal({0, 1}, {KdrawElem(1), KdrawElem(2)})
        ' A rectangle that holds no whole element finds nothing and keeps the flags.
        KdrawElem(1) = 1
        ' X 1..3 holds neither whole element.
        Xmouse(1) = 1 : Xmouse(2) = 3
        ElemSearch(k1, k2)
        Assert.Equal(0, k1)
        Assert.Equal({1, 1}, {KdrawElem(1), KdrawElem(2)})
    End Sub
End Class
