''' <summary>３次元平面の利用: MeshAun6, SecNDraw (with its Alt-drag delete) and MeshAuzN.</summary>
Public Class PlaneMeshTests
    ''' <summary>
    ''' These flags let reflection reach the protected OnXxx methods of Control and the private
    ''' members of SecNDraw.
    ''' </summary>
    Private Const Instance = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Sub ReadPlane(menu As SolDMenu, file As String)
        ' The queued file name answers the open dialog raised by MenuPL3D3.
        Using ui As New UiDriver(file)
            menu.MenuPL3D3.PerformClick()
            UiDriver.Pump()
        End Using
    End Sub

    <Fact>
    Public Sub PlaneMeshReadAndSave()
        Dim file = CopyOf("plate2.aun")
        Dim saved = Path.Combine(Path.GetDirectoryName(file), "plate3.aun")
        Using menu = StartMenu()
            Npoint = 0
            ReadPlane(menu, file)
            Assert.Equal({13, 2}, {Npoint, Nelem})
            Assert.Equal(20.0!, X(5))
            Using ui As New UiDriver(saved)
                menu.MenuPL4Da.PerformClick()
                UiDriver.Pump()
                Assert.Equal("ファイル保存完了|データをファイルへ保存しました。", ui.LastMessage)
            End Using
            ' The second line of SolidData.tmp records the plane mesh file last saved.
            Assert.Equal(saved, IO.File.ReadAllLines(Path.Combine(DirOpen, "SolidData.tmp"))(1))
            Npoint = 0
            ReadPlane(menu, saved)
            Assert.Equal({13, 2}, {Npoint, Nelem})
        End Using
    End Sub

    ''' <summary>The box round elements e1..e2 in the picture's pixels, 3 pixels wider each way: left, top, right, bottom.</summary>
    Private Shared Function ScreenBox(e1 As Integer, e2 As Integer) As Single()
        Dim xs As New List(Of Single), ys As New List(Of Single)
        For e = e1 To e2
            For i = 1 To 8
                Dim sx = Xscreen(NNelem(e, i)), sy = Yscreen(NNelem(e, i))
                ' XYCalc turns screen coordinates into pixels of the picture.
                XYCalc(sx, sy)
                xs.Add(sx) : ys.Add(sy)
            Next
        Next
        Return {xs.Min() - 3, ys.Min() - 3, xs.Max() + 3, ys.Max() + 3}
    End Function

    Private Shared Sub Mouse(view As SecNDraw, name As String, button As MouseButtons, px As Single, py As Single)
        ' Invoking Control's protected OnMouseXxx on PictureBox1 raises its mouse events with one
        ' click and no wheel delta, without real input.
        GetType(Control).GetMethod(name, Instance).Invoke(view.PictureBox1, {New MouseEventArgs(button, 1, CInt(px), CInt(py), 0)})
    End Sub

    <Fact>
    Public Sub PlaneViewDrawsAndAltDragDeletesThenSaves()
        Dim file = CopyOf("plate2.aun")
        Dim saved = Path.Combine(Path.GetDirectoryName(file), "one.aun")
        Using menu = StartMenu()
            ReadPlane(menu, file)
            menu.MenuPL3D4.PerformClick()
            UiDriver.Pump(100)
            Using view = Application.OpenForms.OfType(Of SecNDraw)().Single()
                Dim bmp = CType(view.PictureBox1.Image, Bitmap)
                Dim blue = 0
                ' Every fourth pixel in each direction is sampled, and more than 100 light-blue
                ' samples show the faces were painted.
                For px As Integer = 0 To bmp.Width - 1 Step 4
                    For py As Integer = 0 To bmp.Height - 1 Step 4
                        If bmp.GetPixel(px, py).ToArgb() = Color.LightBlue.ToArgb() Then blue += 1
                    Next
                Next
                Assert.True(blue > 100)
                ' A rectangle round element 2 on screen, dragged with Alt held.
                Dim b = ScreenBox(2, 2)
                ' Element 1 is kept and must be drawn where it was, under its new node numbers.
                Dim kept = Function() Enumerable.Range(1, 8).Select(Function(i) Xscreen(NNelem(1, i)) & "," & Yscreen(NNelem(1, i))).ToList()
                Dim before = kept()
                ' OnKeyDown with Alt is sent to the form before the drag, so the drag deletes
                ' rather than zooms.
                GetType(Control).GetMethod("OnKeyDown", Instance).Invoke(view, {New KeyEventArgs(Keys.Menu Or Keys.Alt)})
                ' The queued answers are two Yes replies, then the name for the save dialog.
                Using ui As New UiDriver(DialogResult.Yes, DialogResult.Yes, saved)
                    ' The drag runs from the box's top left to its bottom right.
                    Mouse(view, "OnMouseDown", MouseButtons.Left, b(0), b(1))
                    Mouse(view, "OnMouseMove", MouseButtons.Left, b(2), b(3))
                    Mouse(view, "OnMouseUp", MouseButtons.Left, b(2), b(3))
                    UiDriver.Pump()
                    Assert.Equal("ファイル保存完了|データをファイルへ保存しました。", ui.LastMessage)
                End Using
                Assert.Equal(before, kept())
            End Using
            ' Element 1 alone is left, with its 8 nodes.
            Assert.Equal({8, 1, 1}, {Npoint, Nelem, NumMat(1)})
            ReadPlane(menu, saved)
            Assert.Equal({8, 1}, {Npoint, Nelem})
            Assert.Equal(10.0!, X.Skip(1).Max())
        End Using
    End Sub

    <Fact>
    Public Sub PlaneViewZoomsByALeftwardDragDeletesInTheZoomAndPans()
        Using menu = StartMenu()
            ReadPlane(menu, CopyOf("plate3.aun"))
            menu.MenuPL3D4.PerformClick()
            UiDriver.Pump(100)
            Using view = Application.OpenForms.OfType(Of SecNDraw)().Single(), ui As New UiDriver(DialogResult.Yes, DialogResult.Yes, DialogResult.No)
                ' Zoom to elements 1 and 2, dragged from lower right to upper left by way of element 2.
                Dim b = ScreenBox(1, 2)
                ' The drag starts at the box's lower right, and its middle point lies three
                ' quarters of the way right, over element 2.
                Mouse(view, "OnMouseDown", MouseButtons.Left, b(2), b(3))
                Mouse(view, "OnMouseMove", MouseButtons.Left, (b(0) + 3 * b(2)) / 4, (b(1) + b(3)) / 2)
                Mouse(view, "OnMouseMove", MouseButtons.Left, b(0), b(1))
                Mouse(view, "OnMouseUp", MouseButtons.Left, b(0), b(1))
                UiDriver.Pump()
                ' The zoom range KE1..KE2 now covers elements 1 and 2.
                Assert.Equal({1, 2}, {KE1, KE2})
                ' Deleting element 1 in the zoom leaves the old element 2 alone drawn.
                b = ScreenBox(1, 1)
                GetType(Control).GetMethod("OnKeyDown", Instance).Invoke(view, {New KeyEventArgs(Keys.Menu Or Keys.Alt)})
                Mouse(view, "OnMouseDown", MouseButtons.Left, b(0), b(1))
                Mouse(view, "OnMouseMove", MouseButtons.Left, b(2), b(3))
                Mouse(view, "OnMouseUp", MouseButtons.Left, b(2), b(3))
                UiDriver.Pump()
                ' Element 1 is gone, so the old element 2 becomes number 1. It is the only element
                ' flagged for drawing, and the zoom range shrinks to 1.
                Assert.Equal({2, 1, 1, 0}, {Nelem, KE2, KdrawElem(1), KdrawElem(2)})
                ' A middle drag pans by its length; a middle click after it does not pan.
                Mouse(view, "OnMouseDown", MouseButtons.Middle, 100, 100)
                Mouse(view, "OnMouseMove", MouseButtons.Middle, 160, 100)
                Mouse(view, "OnMouseUp", MouseButtons.Middle, 160, 100)
                Mouse(view, "OnMouseDown", MouseButtons.Middle, 200, 200)
                ' A press and release at the same point adds nothing, so Xmove stays at 60.
                Mouse(view, "OnMouseUp", MouseButtons.Middle, 200, 200)
                Assert.Equal(60.0!, CSng(GetType(SecNDraw).GetField("Xmove", Instance).GetValue(view)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeletingElementsCompactsNodesAndElements()
        ' The plane mesh is read directly, without a form.
        SnFileInputU(Path.Combine(DataDir, "plate2.aun"))
        Using view As New SecNDraw
            ' The arrays are sized to the read mesh and the read coordinates are copied into
            ' Xdata, Ydata and Zdata, so the deletion below has a model to compact.
            ReDim Xdata(Npoint), Ydata(Npoint), Zdata(Npoint), Xmodel(Npoint), Ymodel(Npoint), Zmodel(Npoint)
            For i = 1 To Npoint
                Xdata(i) = X(i) : Ydata(i) = Y(i) : Zdata(i) = Z(i)
            Next
            KE1 = 1 : KE2 = 2
            ' ReDim fills the draw flags with 0.
            ReDim KdrawElem(2)
            ' The 1 at index 1 selects element 1, as the result shows: only element 2 remains.
            GetType(SecNDraw).GetMethod("ElemDelete3DPL", Instance).Invoke(view, {New Integer() {0, 1, 0}})
        End Using
        ' Element 2 (nodes 3, 4, 5, 8, 13, 12, 11, 7) is kept and renumbered 1..8 in node order.
        Assert.Equal({1, 8, 2}, {Nelem, Npoint, NumMat(1)})
        ' Kept nodes are renumbered in old-number order: 3→1, 4→2, 5→3, 7→4, 8→5, 11→6, 12→7,
        ' 13→8. So the element's nodes 3, 4, 5, 8, 13, 12, 11, 7 become 1, 2, 3, 5, 8, 7, 6, 4.
        Assert.Equal({1, 2, 3, 5, 8, 7, 6, 4}, Enumerable.Range(1, 8).Select(Function(i) NNelem(1, i)))
        Assert.Equal({10.0!, 15.0!, 20.0!, 10.0!, 20.0!, 10.0!, 15.0!, 20.0!}, Xdata.Skip(1).Take(8))
        Assert.Equal(1, KE2)
    End Sub

    ''' <summary>
    ''' With oneFile, RadioButton2 extrudes plate2.aun by the distance hdist. Otherwise RadioButton1
    ''' builds the column between plate2.aun and plate2far.aun. The queued No declines the output.
    ''' </summary>
    Private Shared Function Extrude(menu As SolDMenu, oneFile As Boolean, divisions As Integer, Optional hdist As Single = 5) As String
        menu.MenuPL3D5.PerformClick()
        UiDriver.Pump(100)
        Using form = Application.OpenForms.OfType(Of MeshAuzN)().Single(), ui As New UiDriver(DialogResult.No)
            If oneFile Then form.RadioButton2.PerformClick() Else form.RadioButton1.PerformClick()
            form.TextBox2.Text = divisions.ToString()
            form.TextBox3.Text = Path.Combine(DataDir, "plate2.aun")
            form.TextBox4.Text = Path.Combine(DataDir, "plate2far.aun")
            form.TextBox5.Text = hdist.ToString()
            form.Button3.PerformClick()
            UiDriver.Pump()
            Return ui.LastMessage
        End Using
    End Function

    <Fact>
    Public Sub ColumnFromOnePlaneMesh()
        Using menu = StartMenu()
            Assert.Equal("計算終了確認|構造データファイルへ出力しますか？", Extrude(menu, True, 1))
            ' plate2 has 13 nodes and 6 corner nodes, and each layer adds a far face of 13 nodes
            ' plus a middle layer of corners only. One division gives 13 + 6 + 13 = 32 nodes.
            Assert.Equal({2, 32}, {Nelem, Npoint})
            Assert.Equal(2, KdataChange5)
            Extrude(menu, True, 2)
            ' Two divisions give 13·3 + 6·2 = 51 nodes and 2·2 = 4 elements.
            Assert.Equal({4, 51}, {Nelem, Npoint})
        End Using
    End Sub

    <Fact>
    Public Sub OtherEndLiesBehindForPositiveDistanceAndInFrontForNegative()
        Using menu = StartMenu()
            Extrude(menu, True, 1, 5)
            ' A distance of 5 puts the far end at Z = −5; a distance of −5 puts it at Z = 5.
            Assert.Equal({-5.0!, 0!}, {Zdata.Skip(1).Min(), Zdata.Skip(1).Max()})
            Extrude(menu, True, 1, -5)
            Assert.Equal({0!, 5.0!}, {Zdata.Skip(1).Min(), Zdata.Skip(1).Max()})
        End Using
    End Sub

    <Fact>
    Public Sub ColumnBetweenTwoPlaneMeshes()
        Using menu = StartMenu()
            Assert.StartsWith("計算終了確認|", Extrude(menu, False, 2))
            Assert.Equal({4, 51}, {Nelem, Npoint})
            ' Between the two files the column reaches down to Z = −8.
            Assert.Equal(-8.0!, Zdata.Skip(1).Min())
        End Using
    End Sub
End Class
