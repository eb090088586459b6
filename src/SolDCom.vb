''' <summary>
''' Shared state and routines for a solid-mesh program built on 20-node hexahedra and 8-node
''' quadrilaterals. Public arrays hold node coordinates, element connectivity and view data, and
''' almost every routine reads or writes those globals directly rather than taking them as
''' parameters. The input routines fill Npoint, Nelem, NNelem and either Xdata/Ydata/Zdata or
''' X/Y(/Z), and the check, renumbering and sort routines then work on those arrays. For 3-D
''' display, Xmodel goes through CoordiChange to Xview, through PerspecCalc to Xscreen, and through
''' XYCalc to pixels. Before SurfaceDrawC paints, EyeCheck, InnerCheck2 and SurfSort choose the
''' faces and put them in order.
''' </summary>
Module SolDCom
    ''' <summary>
    ''' Dpai, Hpai and Pai are 2π, π/2 and π in single precision. AngleCalc normalises with them,
    ''' and the matrix routines turn degrees into radians with Pai / 180.
    ''' </summary>
    Public Const Dpai As Single = 6.283185
    Public Const Hpai As Single = 1.570796
    Public Const Pai As Single = 3.141593
    '-------------------------------------------------------------------------------
    Public Cr, DirOpen, Fadd, Fadd3, Fauc, Faum, Faun, Fauz, Fm, Fmesh, Fy, Title As String
    ''' <summary>
    ''' KdataBackup and Kscreen are the two values persisted by OptFileOut. Kaxis picks the
    ''' swapped-axis conversion in MouseCalc2.
    ''' </summary>
    Public InOut, Kaxis, KdataBackup, KdataChange3, KdataChange4, KdataChange5 As Integer
    ''' <summary>
    ''' KdispENum, KdispPNum and KdispSNum switch element, node and face labels in SurfaceDrawC,
    ''' which reads them mostly when KnumDisp is above 0. KE1 and KE2 are the element range that
    ''' Elem2DPrep and Elem3DPrep set to 1..Nelem.
    ''' </summary>
    Public KdispENum, KdispMat, KdispPNum, KdispSNum, KE1, KE2 As Integer
    ''' <summary>
    ''' KindElem 0 is the only element kind the 3-D routines act on. KindBase, KindBody, KindSect
    ''' and KindConnect decide which lines the section files contain. KeLeft, KpLeft, KeRight and
    ''' KpRight fall back to 1 unless KindSect is 2.
    ''' </summary>
    Public KeLeft, KeRight, KfileOK, KindBase, KindBody, KindConnect, KindElem, Kindex, KindSect As Integer
    ''' <summary>
    ''' KmouseElem and KmouseSurf name the face that SurfaceDrawC highlights. KnumSize and KnumSb
    ''' are the label font sizes. KrearTreat above 0 makes SurfaceDrawC paint the sorted face list
    ''' instead of drawing a wireframe.
    ''' </summary>
    Public KmouseElem, KmouseSurf, KnumDisp, KnumSb, KnumSize, KpLeft, KpRight, KrearTreat, Kscreen As Integer
    ''' <summary>
    ''' Npoint and Nelem bound every 1-based node and element loop. NSdraw is the length of KEorder
    ''' and KSorder as built by SurfSort. Ngaus is the number of Gauss points per direction that
    ''' DataCheckS uses.
    ''' </summary>
    Public Ndel, NEcross, Nelem, Ngaus, Nmat, Npoint, NSdraw, Nsect As Integer
    ''' <summary>
    ''' Cfix is the vertical-over-horizontal resolution ratio and XYscale the drawing-unit-to-pixel
    ''' factor, both set by DrawScale. RatioSim, AngleMesh and AngleMesh2 come from the section
    ''' files.
    ''' </summary>
    Public AngleMesh, AngleMesh2, Cfix, DistFactor, EyeAngle, Eyeh, HFactor, RatioSim As Single
    ''' <summary>
    ''' Rlenmodel and Eyeh place the eye at model point (0, −Rlenmodel, Eyeh) for DistComp, Dist2Set
    ''' and EyeCheck. XaxisMin and YaxisMin are the drawing values that map to the pixel edges
    ''' Xlower and Yupper in XYCalc.
    ''' </summary>
    Public Rlenmax, Rlenmodel, Vbase, XaxisMax, XaxisMin, XBL, YBL, XBR, YBR As Single
    ''' <summary>
    ''' Xlower, Ylower and Yupper are the pixel edges of the drawing area used by XYCalc, XYCalc2
    ''' and the MouseCalc routines. In the unswapped layout, a larger drawing Y gives a smaller
    ''' pixel y, measured from Yupper.
    ''' </summary>
    Public Xlower, XRotate, Xupper, XYscale, YaxisMax, YaxisMin, Ylower, YRotate, Yupper, ZRotate As Single
    '-------------------------------------------------------------------------------
    Public Kcomp() As Integer, Kdel() As Integer, KdrawElem() As Integer, KEorder() As Integer
    ''' <summary>
    ''' KSelem(e, f) has three states: 0 for a face still to be drawn, 1 for a face shared with
    ''' another element (set by InnerCheck2), and −1 for a face turned away from the eye (set by
    ''' EyeCheck). KinnerLine holds one slot per element edge, 12 per element.
    ''' </summary>
    Public KinnerLine() As Integer, Kprof(,) As Integer, Krotp() As Integer, KSelem(,) As Integer
    ''' <summary>
    ''' NNelem(e, j) holds the node numbers of element e, in positions 1..20 for hexahedra and 1..8
    ''' for quadrilaterals. NumMat(e) is its material number, which DataCheckS requires to be at
    ''' least 1.
    ''' </summary>
    Public KSorder() As Integer, NNelem(,) As Integer, NumMat() As Integer
    Public Theta1() As Single, Theta2() As Single
    ''' <summary>
    ''' X, Y and Z hold the 8-node mesh read by SfileInputU and SnFileInputU. Xdata, Ydata and Zdata
    ''' hold the 20-node solid read by DfileInputU.
    ''' </summary>
    Public X() As Single, Y() As Single, Z() As Single
    Public Xdata() As Single, Ydata() As Single, Zdata() As Single
    ''' <summary>
    ''' Model coordinates become view coordinates in CoordiChange and screen coordinates in
    ''' PerspecCalc. Screen coordinates become pixels only at draw time, through XYCalc.
    ''' </summary>
    Public Xmodel() As Single, Ymodel() As Single, Zmodel() As Single
    Public Xscreen() As Single, Yscreen() As Single
    ''' <summary>
    ''' The Auc and Auz readers size Xsect, Ysect and Zsect as 0..2*Nsect, but fill only the rows
    ''' that the file lists.
    ''' </summary>
    Public Xsect() As Single, Ysect() As Single, Zsect() As Single
    Public Xview() As Single, Yview() As Single, Zview() As Single
    '-------------------------------------------------------------------------------
    Public ArrText As New ArrayList
    ''' <summary>
    ''' UFile(k, 1..6) is recent-file list k, newest first. Slot 0 holds the entry UFileAdd is about
    ''' to insert. Lists 1..5 are saved by UseFileOut.
    ''' </summary>
    Public UFile(5, 6) As String, KnewUFile(5) As Integer
    ''' <summary>
    ''' KE3DCut(1) picks the cut axis (1 X, 2 Y, 3 Z) and KE3DCut(2) the side kept by PlaneCutElem.
    ''' KsurfPoint(1..8) holds the node ring that SurfaceSet last wrote into it.
    ''' </summary>
    Public KE3DCut(2) As Integer, KsurfPoint(8) As Integer
    ''' <summary>
    ''' AxisMin and AxisMax (indices 1..3 for X, Y, Z) keep the bounding box found by the last
    ''' AxisCheck call.
    ''' </summary>
    Public AxisMax(3) As Single, AxisMin(3) As Single, CenterPos(3) As Single
    Public CosLX(3), CosLY(3), CosRX(3), CosRY(3) As Single
    ''' <summary>
    ''' ShapeFunc or ShapeFunc2 write the shape values into Shape and their derivatives into Ds, Dt
    ''' and Du. JacobElem writes the Jacobian into RJmat and its adjugate into RinvJ.
    ''' </summary>
    Public Ds(20) As Single, Dt(20) As Single, Du(20) As Single
    Public RinvJ(3, 3), RJmat(3, 3) As Single
    ''' <summary>
    ''' DataCheckS sets PosGaus and WeightG to the three-point rule: positions ±0.7745967 and 0,
    ''' weights 0.5555556 and 0.8888889.
    ''' </summary>
    Public PosGaus(3) As Single, Shape(20) As Single
    ''' <summary>
    ''' TransMat is a 4×4 matrix in indices 1..4. ModelTrans applies its upper 3×4 block as a
    ''' rotation plus a translation column.
    ''' </summary>
    Public TransMat(4, 4) As Single, VE3DCut(2) As Single, WeightG(3) As Single
    ''' <summary>
    ''' Xdraw and Ydraw hold the pixel corners of one polygon for PaintExe.
    ''' </summary>
    Public Xdraw(8) As Single, Ydraw(8) As Single
    Public XE(20) As Single, YE(20) As Single, ZE(20) As Single
    ''' <summary>
    ''' Xmouse and Ymouse hold the two drag corners. They are in pixels when DrawFocusRect reads
    ''' them, and in drawing units once MouseCalc or MouseCalc2 has converted them in place.
    ''' </summary>
    Public Xmouse(2), Ymouse(2) As Single

    '-------------------------------------------------------------------------------
    Public Sub AngleCalc(ByVal xdist As Single, ByVal ydist As Single, ByRef rad As Single)
        Dim i As Integer

        ' A zero vector also takes this branch with ydist not above 0, so it gets −π/2 and leaves
        ' as 3π/2.
        If xdist = 0.0 Then
            If ydist > 0.0 Then
                rad = Hpai
            Else
                rad = -Hpai
            End If
        ElseIf ydist = 0.0 Then
            If xdist > 0.0 Then
                rad = 0.0
            Else
                rad = Pai
            End If
        Else
            ' Atan only covers −π/2..π/2, so a vector pointing to negative x is turned by π into
            ' the left half-plane.
            rad = Math.Atan(ydist / xdist)
            If xdist < 0.0 Then
                rad = rad + Pai
            End If
        End If
        ' Only a negative angle sets i, so only the addition can repeat. An angle above 2π is
        ' reduced once and the loop ends.
        Do
            i = 0
            If rad < 0.0 Then
                i = 1
                rad = rad + Dpai
            ElseIf rad > Dpai Then
                rad = rad - Dpai
            End If
        Loop Until i <= 0
    End Sub
    ''' <summary>
    ''' Reads the crossing-section file that AucFileOutU writes. Line order: a title, then one
    ''' "label,value" line each for KindBase, Vbase, AngleMesh, Nsect and the section file name,
    ''' then the base point and two direction-cosine lines. Only fields 1 onward are used, so labels
    ''' are never checked and the lines must come in exactly this order.
    ''' </summary>
    Public Sub AucFileInputU(ByVal fxx As String)
        Dim Afile As System.IO.StreamReader
        Dim linebuf() As String
        Dim nz As Integer

        Afile = New System.IO.StreamReader(fxx)
        Title = Afile.ReadLine()
        linebuf = Afile.ReadLine().Split(","c)
        KindBase = CInt(linebuf(1))
        linebuf = Afile.ReadLine().Split(","c)
        Vbase = CSng(linebuf(1))
        linebuf = Afile.ReadLine().Split(","c)
        AngleMesh = CSng(linebuf(1))
        linebuf = Afile.ReadLine().Split(","c)
        Nsect = CInt(linebuf(1))
        linebuf = Afile.ReadLine().Split(","c)
        Faum = linebuf(1)
        ' Xsect, Ysect and Zsect get 2*Nsect + 1 entries, but this file supplies only entry 0.
        nz = 2 * Nsect
        ReDim Xsect(nz), Ysect(nz), Zsect(nz)
        linebuf = Afile.ReadLine().Split(","c)
        XBL = CSng(linebuf(1))
        YBL = CSng(linebuf(2))
        linebuf = Afile.ReadLine().Split(","c)
        CosLX(1) = CSng(linebuf(1))
        CosLX(2) = CSng(linebuf(2))
        CosLX(3) = CSng(linebuf(3))
        linebuf = Afile.ReadLine().Split(","c)
        CosLY(1) = CSng(linebuf(1))
        CosLY(2) = CSng(linebuf(2))
        CosLY(3) = CSng(linebuf(3))
        ' Skips the header line that sits before the single position row.
        Afile.ReadLine()
        linebuf = Afile.ReadLine().Split(","c)
        Xsect(0) = CSng(linebuf(1))
        Ysect(0) = CSng(linebuf(2))
        Zsect(0) = CSng(linebuf(3))
        Afile.Close()
    End Sub
    ''' <summary>
    ''' Writes the values AucFileInputU reads, in the same order, each after a comma behind a
    ''' descriptive label. Str puts a leading space before non-negative numbers, which CInt and CSng
    ''' accept when reading back.
    ''' </summary>
    Public Sub AucFileOutU(ByVal fxx As String)
        Dim Afile As System.IO.StreamWriter
        Dim fbuf, crbuf As String

        Afile = New System.IO.StreamWriter(fxx)
        Afile.WriteLine(Title)
        fbuf = "ベース構造種類（0:円柱、1:角柱）," & Str(KindBase)
        Afile.WriteLine(fbuf)
        ' The label on the Vbase line depends on KindBase; the reader ignores the label and takes
        ' only the value.
        If KindBase = 0 Then
            crbuf = "円柱の半径"
        Else
            crbuf = "角柱側面のＹ座標"
        End If
        fbuf = crbuf & "," & Str(Vbase)
        Afile.WriteLine(fbuf)
        fbuf = "交差側のＸ軸に対する交差角（°）," & Str(AngleMesh)
        Afile.WriteLine(fbuf)
        fbuf = "交差側の両端面間のメッシュ数," & Str(Nsect)
        Afile.WriteLine(fbuf)
        fbuf = "[交差側の断面ファイル名]," & Faum
        Afile.WriteLine(fbuf)
        fbuf = "左端面内の基準位置ＸB、ＹB," & Str(XBL) & "," & Str(YBL)
        Afile.WriteLine(fbuf)
        fbuf = "左端断面Ｘ軸の方向余弦," & Str(CosLX(1)) & ","
        fbuf = fbuf & Str(CosLX(2)) & "," & Str(CosLX(3))
        Afile.WriteLine(fbuf)
        fbuf = "左端断面Ｙ軸の方向余弦," & Str(CosLY(1)) & ","
        fbuf = fbuf & Str(CosLY(2)) & "," & Str(CosLY(3))
        Afile.WriteLine(fbuf)
        ' This header line is the one AucFileInputU skips before the position row of section 0.
        Afile.WriteLine("左端断面の位置データ（面番号、Ｘ、Ｙ、Ｚ）")
        fbuf = Str(0) & ",  " & Str(Xsect(0))
        fbuf = fbuf & ",  " & Str(Ysect(0))
        fbuf = fbuf & ",  " & Str(Zsect(0))
        Afile.WriteLine(fbuf)

        ' The stream is closed, flushing the file, before the confirmation dialog appears.
        Afile.Close()
        fbuf = "データをファイルへ保存しました。"
        MsgBox(fbuf, , "ファイル保存完了")
    End Sub
    ''' <summary>
    ''' Returns (p1 − pb) × (p2 − pb) with its sign turned, which is minus twice the signed triangle
    ''' area. Example: (0,0), (1,0), (0,1) in counter-clockwise order give −1, clockwise order gives
    ''' +1, and collinear points give 0.
    ''' </summary>
    Public Sub AreaCalc(ByRef area As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal xb As Single, ByVal yb As Single)

        area = -x1 * y2 + y1 * x2 - x2 * yb + y2 * xb - xb * y1 + yb * x1
    End Sub
    ''' <summary>
    ''' Reads the section file that AuzFileOutU writes, deciding which lines to expect from KindBody
    ''' and KindSect as they are read, so the order of the Ifs mirrors the writer. For KindBody 0
    ''' the kind, connection and count lines follow directly. Otherwise KindSect is forced to 0 and
    ''' lines are dropped until the one labelled with the radial mesh count.
    ''' </summary>
    Public Sub AuzFileInputU(ByVal fxx As String)
        Dim Afile As System.IO.StreamReader
        Dim linebuf() As String, fbuf As String
        Dim j, ns1, nz As Integer

        Afile = New System.IO.StreamReader(fxx)
        Title = Afile.ReadLine()
        linebuf = Afile.ReadLine().Split(","c)
        KindBody = CInt(linebuf(1))
        If KindBody = 0 Then
            linebuf = Afile.ReadLine().Split(","c)
            KindSect = CInt(linebuf(1))
            linebuf = Afile.ReadLine().Split(","c)
            KindConnect = CInt(linebuf(1))
            linebuf = Afile.ReadLine().Split(","c)
            Nsect = CInt(linebuf(1))
            ' fbuf keeps the label that the angle line must carry. The check after the count uses
            ' it to tell whether that line is present.
            fbuf = "右捩れ角（°）"
        Else
            KindSect = 0
            ' If no line carries that label, ReadLine returns Nothing at end of file and Split on
            ' it throws.
            Do
                linebuf = Afile.ReadLine().Split(","c)
            Loop Until linebuf(0) = "放射メッシュ数"
            Nsect = CInt(linebuf(1))
            fbuf = "放射メッシュ開始角（°）"
        End If
        ' Sized for positions 0..2*Nsect; with Nsect 3 that is indices 0..6.
        nz = 2 * Nsect
        ReDim Xsect(nz), Ysect(nz), Zsect(nz)
        linebuf = Afile.ReadLine().Split(","c)
        ' A matching label means this line holds AngleMesh. The next line holds RatioSim for
        ' similar sections or AngleMesh2 for a rotational body.
        If linebuf(0) = fbuf Then
            AngleMesh = CSng(linebuf(1))
            If KindBody = 0 Then
                If KindSect = 1 Then
                    linebuf = Afile.ReadLine().Split(","c)
                    RatioSim = CSng(linebuf(1))
                End If
            Else
                linebuf = Afile.ReadLine().Split(","c)
                AngleMesh2 = CSng(linebuf(1))
            End If
        Else
            ' Without the angle line, the defaults 0 and 360 apply. The line already read is then
            ' taken as the next expected one, which for KindSect 1 is the RatioSim line.
            AngleMesh = 0.0
            AngleMesh2 = 360.0
            If KindBody = 0 And KindSect = 1 Then
                RatioSim = CSng(linebuf(1))
            End If
        End If
        linebuf = Afile.ReadLine().Split(","c)
        Faum = linebuf(1)
        ' Only distinct end sections (KindSect 2) name a second section file and the matching
        ' element and node numbers at each end.
        If KindSect = 2 Then
            linebuf = Afile.ReadLine().Split(","c)
            Fadd = linebuf(1)
            linebuf = Afile.ReadLine().Split(","c)
            KeLeft = CInt(linebuf(1))
            KpLeft = CInt(linebuf(2))
            linebuf = Afile.ReadLine().Split(","c)
            KeRight = CInt(linebuf(1))
            KpRight = CInt(linebuf(2))
        Else
            KeLeft = 1 : KpLeft = 1
            KeRight = 1 : KpRight = 1
        End If
        linebuf = Afile.ReadLine().Split(","c)
        XBL = CSng(linebuf(1))
        YBL = CSng(linebuf(2))
        ' A right-end base point is present only when KindSect is above 1.
        If KindSect > 1 Then
            linebuf = Afile.ReadLine().Split(","c)
            XBR = CSng(linebuf(1))
            YBR = CSng(linebuf(2))
        End If
        ' Columnar bodies carry four direction-cosine lines (X and Y axes of the left and right
        ' ends), a header, then the section positions.
        If KindBody = 0 Then
            linebuf = Afile.ReadLine().Split(","c)
            CosLX(1) = CSng(linebuf(1))
            CosLX(2) = CSng(linebuf(2))
            CosLX(3) = CSng(linebuf(3))
            linebuf = Afile.ReadLine().Split(","c)
            CosLY(1) = CSng(linebuf(1))
            CosLY(2) = CSng(linebuf(2))
            CosLY(3) = CSng(linebuf(3))
            linebuf = Afile.ReadLine().Split(","c)
            CosRX(1) = CSng(linebuf(1))
            CosRX(2) = CSng(linebuf(2))
            CosRX(3) = CSng(linebuf(3))
            linebuf = Afile.ReadLine().Split(","c)
            CosRY(1) = CSng(linebuf(1))
            CosRY(2) = CSng(linebuf(2))
            CosRY(3) = CSng(linebuf(3))

            ' With KindConnect above 0, every position 0..2*Nsect is listed. With KindConnect 0
            ' the step is 2*Nsect, so only positions 0 and 2*Nsect are read (0 and 6 when Nsect is
            ' 3).
            If KindConnect > 0 Then
                ns1 = 1
            Else
                ns1 = nz
            End If

            Afile.ReadLine()
            For j = 0 To nz Step ns1
                linebuf = Afile.ReadLine().Split(","c)
                Xsect(j) = CSng(linebuf(1))
                Ysect(j) = CSng(linebuf(2))
                Zsect(j) = CSng(linebuf(3))
            Next
        End If
        Afile.Close()
    End Sub
    ''' <summary>
    ''' Writes the section data in the layout AuzFileInputU expects, using KindBody and KindSect to
    ''' decide which labelled lines to emit. For KindBody other than 0 it also sets the global
    ''' KindSect to 0, and every later reader of KindSect sees that value.
    ''' </summary>
    Public Sub AuzFileOutU(ByVal fxx As String)

        Dim Afile As System.IO.StreamWriter
        Dim buf1, buf2, buf3, buf4, buf5, crbuf As String
        Dim j, ns1, nz As Integer

        buf1 = ""
        buf2 = ""
        Afile = New System.IO.StreamWriter(fxx)
        Afile.WriteLine(Title)
        crbuf = "構造体種別（0:柱状体、1:軸回転体）," & Str(KindBody)
        Afile.WriteLine(crbuf)
        ' buf1 to buf5 collect the labels for the chosen body kind; for rotational bodies buf1 and
        ' buf2 stay empty here.
        If KindBody = 0 Then
            buf1 = "両端断面種類（0:同一、1:相似、2:異形）"
            buf2 = "両端面の接続方法（0:直線、1:曲線）"
            buf3 = "両端面間のメッシュ数"
            buf4 = "右捩れ角（°）"
            buf5 = "相似倍率"
        Else
            KindSect = 0
            buf3 = "放射メッシュ数"
            buf4 = "放射メッシュ開始角（°）"
            buf5 = "放射メッシュ終了角（°）"
        End If

        If KindBody = 0 Then
            crbuf = buf1 & "," & Str(KindSect)
            Afile.WriteLine(crbuf)
            crbuf = buf2 & "," & Str(KindConnect)
            Afile.WriteLine(crbuf)
        End If
        crbuf = buf3 & "," & Str(Nsect)
        Afile.WriteLine(crbuf)
        ' The angle line is always written, so a file from this writer always takes the
        ' label-match branch in AuzFileInputU.
        crbuf = buf4 & "," & Str(AngleMesh)
        Afile.WriteLine(crbuf)
        If KindBody = 0 Then
            If KindSect = 1 Then
                crbuf = buf5 & "," & Str(RatioSim)
                Afile.WriteLine(crbuf)
            End If
        Else
            crbuf = buf5 & "," & Str(AngleMesh2)
            Afile.WriteLine(crbuf)
        End If
        ' The labels are reassigned for the file-name and base-point lines. buf2 and buf4 only get
        ' labels when KindSect is above 1, because only then are those lines written.
        If KindBody = 0 Then
            buf1 = "[左端面のデータファイル名]"
            If KindSect > 1 Then
                buf2 = "[右端面のデータファイル名]"
            End If
            buf3 = "左端面内の基準位置ＸB、ＹB"
            If KindSect > 1 Then
                buf4 = "右端面内の基準位置ＸB、ＹB"
            End If
        Else
            buf1 = "[半断面のデータファイル名]"
            buf3 = "半断面内の基準位置ＸB、ＹB"
        End If
        crbuf = buf1 & "," & Faum
        Afile.WriteLine(crbuf)
        If KindSect > 1 Then
            crbuf = buf2 & "," & Fadd
            Afile.WriteLine(crbuf)
            crbuf = "左端の基準要素番号、指定節点番号,"
            crbuf = crbuf & Str(KeLeft) & "," & Str(KpLeft)
            Afile.WriteLine(crbuf)
            crbuf = "右端の相当要素番号、相当指定節点番号,"
            crbuf = crbuf & Str(KeRight) & "," & Str(KpRight)
            Afile.WriteLine(crbuf)
        End If
        crbuf = buf3 & "," & Str(XBL) & "," & Str(YBL)
        Afile.WriteLine(crbuf)
        If KindSect > 1 Then
            crbuf = buf4 & "," & Str(XBR) & "," & Str(YBR)
            Afile.WriteLine(crbuf)
        End If
        If KindBody = 0 Then
            crbuf = "左端断面Ｘ軸の方向余弦," & Str(CosLX(1))
            crbuf = crbuf & "," & Str(CosLX(2)) & "," & Str(CosLX(3))
            Afile.WriteLine(crbuf)
            crbuf = "左端断面Ｙ軸の方向余弦," & Str(CosLY(1))
            crbuf = crbuf & "," & Str(CosLY(2)) & "," & Str(CosLY(3))
            Afile.WriteLine(crbuf)
            crbuf = "右端断面Ｘ軸の方向余弦," & Str(CosRX(1))
            crbuf = crbuf & "," & Str(CosRX(2)) & "," & Str(CosRX(3))
            Afile.WriteLine(crbuf)
            crbuf = "右端断面Ｙ軸の方向余弦," & Str(CosRY(1))
            crbuf = crbuf & "," & Str(CosRY(2)) & "," & Str(CosRY(3))
            Afile.WriteLine(crbuf)
            ' Uses the same step rule as the reader: every row when KindConnect is above 0,
            ' otherwise only rows 0 and 2*Nsect. Each row is prefixed with its position number.
            nz = 2 * Nsect
            If KindConnect > 0 Then
                ns1 = 1
            Else
                ns1 = nz
            End If
            Afile.WriteLine("各断面の位置データ（面番号、Ｘ、Ｙ、Ｚ）")
            For j = 0 To nz Step ns1
                crbuf = Str(j) & ",  " & Str(Xsect(j))
                crbuf = crbuf & ",  " & Str(Ysect(j))
                crbuf = crbuf & ",  " & Str(Zsect(j))
                Afile.WriteLine(crbuf)
            Next
        End If
        Afile.Close()
        crbuf = "データをファイルへ保存しました。"
        MsgBox(crbuf, , "ファイル保存完了")
    End Sub
    ''' <summary>
    ''' Finds the bounding box of Xdata, Ydata and Zdata over all nodes of the shown elements
    ''' k1..k2, storing it in AxisMin and AxisMax. Returns the largest of the three extents in
    ''' rlenmax. Nodes shared by several elements are visited repeatedly, which does not change the
    ''' box.
    ''' </summary>
    Public Sub AxisCheck(ByVal k1 As Integer, ByVal k2 As Integer, ByRef rlenmax As Single)
        Dim i, j, k1stp, n1, nbuf2, ig As Integer, dbuf As Single

        ' For any other element kind nbuf2 stays 0, no node is visited, and the previous AxisMin
        ' and AxisMax remain.
        If KindElem = 0 Then
            nbuf2 = 20
        End If
        k1stp = 0
        For i = k1 To k2
            If KdrawElem(i) > 0 Then
                For n1 = 1 To nbuf2
                    ig = NNelem(i, n1)
                    ' The first visited node seeds both bounds, so once any element is shown the
                    ' result never depends on an earlier call.
                    If k1stp = 0 Then
                        k1stp = 1
                        AxisMin(1) = Xdata(ig)
                        AxisMin(2) = Ydata(ig)
                        AxisMin(3) = Zdata(ig)
                        For j = 1 To 3
                            AxisMax(j) = AxisMin(j)
                        Next
                    Else
                        For j = 1 To 3
                            Select Case j
                                Case 1
                                    dbuf = Xdata(ig)
                                Case 2
                                    dbuf = Ydata(ig)
                                Case 3
                                    dbuf = Zdata(ig)
                            End Select
                            ' ElseIf suffices because the minimum never exceeds the maximum, so a
                            ' value below the minimum cannot also raise the maximum.
                            If dbuf < AxisMin(j) Then
                                AxisMin(j) = dbuf
                            ElseIf dbuf > AxisMax(j) Then
                                AxisMax(j) = dbuf
                            End If
                        Next
                    End If
                Next
            End If
        Next

        ' Example: extents of 4, 10 and 2 along X, Y and Z give rlenmax 10.
        rlenmax = AxisMax(1) - AxisMin(1)
        For j = 2 To 3
            dbuf = AxisMax(j) - AxisMin(j)
            If dbuf > rlenmax Then
                rlenmax = dbuf
            End If
        Next
    End Sub
    ''' <summary>
    ''' Does the same bounding-box scan as AxisCheck, but over the projected Xscreen and Yscreen of
    ''' the shown elements' nodes, returning the result through the four ByRef arguments. If no
    ''' element in k1..k2 is shown, the arguments keep the caller's values.
    ''' </summary>
    Public Sub AxisCheck2(ByVal k1 As Integer, ByVal k2 As Integer, ByRef xmin As Single, ByRef xmax As Single, _
           ByRef ymin As Single, ByRef ymax As Single)
        Dim i, n1, nbuf2, np1, k1stp As Integer

        If KindElem = 0 Then
            nbuf2 = 20
        End If
        k1stp = 0
        For i = k1 To k2
            If KdrawElem(i) > 0 Then
                For n1 = 1 To nbuf2
                    np1 = NNelem(i, n1)
                    If k1stp = 0 Then
                        k1stp = 1
                        xmin = Xscreen(np1)
                        xmax = xmin
                        ymin = Yscreen(np1)
                        ymax = ymin
                    Else
                        If Xscreen(np1) < xmin Then
                            xmin = Xscreen(np1)
                        ElseIf Xscreen(np1) > xmax Then
                            xmax = Xscreen(np1)
                        End If
                        If Yscreen(np1) < ymin Then
                            ymin = Yscreen(np1)
                        ElseIf Yscreen(np1) > ymax Then
                            ymax = Yscreen(np1)
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Takes the bounding box of the 8-node elements shown in k1..k2, using X and Y. Sets icheck to
    ''' 1 when the box is taller than ratio times its width. DrawScale and XYCalc2 treat icheck 1 as
    ''' the layout that lays model Y along the horizontal.
    ''' </summary>
    Public Sub AxisCheck2D(ByRef icheck As Integer, ByVal k1 As Integer, ByVal k2 As Integer, ByVal ratio As Single, ByRef xmin As Single, ByRef xmax As Single, ByRef ymin As Single, ByRef ymax As Single)
        Dim i, k1stp, ix As Integer, n1 As Integer, dbuf1, dbuf2 As Single

        k1stp = 0
        For i = k1 To k2
            If KdrawElem(i) > 0 Then
                For n1 = 1 To 8
                    ix = NNelem(i, n1)
                    If k1stp = 0 Then
                        k1stp = 1
                        xmin = X(ix)
                        xmax = xmin
                        ymin = Y(ix)
                        ymax = ymin
                    Else
                        If X(ix) < xmin Then
                            xmin = X(ix)
                        ElseIf X(ix) > xmax Then
                            xmax = X(ix)
                        End If
                        If Y(ix) < ymin Then
                            ymin = Y(ix)
                        ElseIf Y(ix) > ymax Then
                            ymax = Y(ix)
                        End If
                    End If
                Next
            End If
        Next

        dbuf1 = xmax - xmin
        dbuf2 = ymax - ymin
        ' A zero width gives icheck 0 instead of dividing. Example: width 2, height 5 and ratio 1
        ' give 2.5 > 1, so icheck is 1.
        If dbuf1 = 0.0 Then
            icheck = 0
        Else
            If (dbuf2 / dbuf1) > ratio Then
                icheck = 1
            Else
                icheck = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs AxisCheck over Xmodel, Ymodel and Zmodel, writing into the caller's axmax and axmin
    ''' (indices 1..3) instead of the globals. Both arrays need at least four entries.
    ''' </summary>
    Public Sub AxisCheckM(ByVal k1 As Integer, ByVal k2 As Integer, ByRef rlenmax As Single, ByRef axmax() As Single, ByRef axmin() As Single)
        Dim i, j, k1stp, n1, nbuf2, ig As Integer, dbuf As Single

        If KindElem = 0 Then
            nbuf2 = 20
        End If
        k1stp = 0
        For i = k1 To k2
            If KdrawElem(i) > 0 Then
                For n1 = 1 To nbuf2
                    ig = NNelem(i, n1)
                    If k1stp = 0 Then
                        k1stp = 1
                        axmin(1) = Xmodel(ig)
                        axmin(2) = Ymodel(ig)
                        axmin(3) = Zmodel(ig)
                        For j = 1 To 3
                            axmax(j) = axmin(j)
                        Next
                    Else
                        For j = 1 To 3
                            Select Case j
                                Case 1
                                    dbuf = Xmodel(ig)
                                Case 2
                                    dbuf = Ymodel(ig)
                                Case 3
                                    dbuf = Zmodel(ig)
                            End Select
                            If dbuf < axmin(j) Then
                                axmin(j) = dbuf
                            ElseIf dbuf > axmax(j) Then
                                axmax(j) = dbuf
                            End If
                        Next
                    End If
                Next
            End If
        Next

        rlenmax = axmax(1) - axmin(1)
        For j = 2 To 3
            dbuf = axmax(j) - axmin(j)
            If dbuf > rlenmax Then
                rlenmax = dbuf
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies the node coordinates into xbuf, ybuf and zbuf, rounded to a step tied to the model
    ''' size, and leaves Xdata, Ydata and Zdata unchanged. In the copies, coordinates that differ by
    ''' less than the step become equal. It first marks every element as shown, because AxisCheck
    ''' only scans shown elements.
    ''' </summary>
    Public Sub AxisValueTreat(ByRef xbuf() As Single, ByRef ybuf() As Single, ByRef zbuf() As Single)
        Dim i, ik As Integer, k1, kr As Integer, zb, rlenb As Single

        ReDim KdrawElem(Nelem)
        For i = 1 To Nelem
            KdrawElem(i) = 1
        Next
        AxisCheck(1, Nelem, rlenb)
        ' The step is derived from 0.00002 times the largest extent. ik counts the powers of ten
        ' needed to bring zb to one digit; kr records whether zb was scaled down (0) or up (1).
        zb = rlenb * 0.00002
        ik = 0
        k1 = Int(zb)
        ' Example: extent 1000 gives zb 0.02; two multiplications reach 2, so kr is 1, ik is 2 and
        ' coordinates round to 0.01. Extent 1000000 gives zb 20; one division reaches 2, so kr is
        ' 0, ik is 1 and coordinates round to tens.
        If k1 > 0 Then
            kr = 0
            Do
                If CInt(zb) < 10 Then Exit Do
                ik = ik + 1
                zb = zb * 0.1
            Loop
        Else
            kr = 1
            Do
                If CInt(zb) > 0 Then Exit Do
                ik = ik + 1
                zb = zb * 10.0F
            Loop
        End If
        For i = 1 To Npoint
            xbuf(i) = Xdata(i)
            ybuf(i) = Ydata(i)
            zbuf(i) = Zdata(i)
        Next
        ' An exact zero skips rounding and stays zero; the test looks at the original value, not
        ' the copy.
        For i = 1 To Npoint
            If Xdata(i) <> 0.0 Then
                RoundTreat(kr, ik, xbuf(i))
            End If
            If Ydata(i) <> 0.0 Then
                RoundTreat(kr, ik, ybuf(i))
            End If
            If Zdata(i) <> 0.0 Then
                RoundTreat(kr, ik, zbuf(i))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns in mb the half bandwidth of the numbering kcbuf: the largest difference between the
    ''' new numbers of any two nodes of one element, plus 1. Example: if one element's nodes map to
    ''' 3, 7 and 12 and no other pair differs more, mb is 12 − 3 + 1 = 10.
    ''' </summary>
    Public Sub BandWidth2(ByRef mb As Integer, ByVal kcbuf() As Integer)

        Dim i, j, nk, n1, n2, n3, k1, npe As Integer

        ' For other element kinds npe stays 0 and mb comes back as 1.
        If KindElem = 0 Then
            npe = 20
        End If

        k1 = 0
        For nk = 1 To Nelem
            For i = 1 To (npe - 1)
                n1 = NNelem(nk, i)
                For j = (i + 1) To npe
                    n2 = NNelem(nk, j)
                    n3 = Math.Abs(kcbuf(n1) - kcbuf(n2))
                    If n3 > k1 Then
                        k1 = n3
                    End If
                Next
            Next
        Next
        mb = k1 + 1
    End Sub
    ''' <summary>
    ''' Returns the plain mean of all node coordinates, counting each node once however many
    ''' elements use it. Npoint must be above 0.
    ''' </summary>
    Public Sub CenterCalc(ByRef xcb As Single, ByRef ycb As Single, ByRef zcb As Single)
        Dim i As Integer

        xcb = 0.0 : ycb = 0.0 : zcb = 0.0
        For i = 1 To Npoint
            xcb = xcb + Xdata(i)
            ycb = ycb + Ydata(i)
            zcb = zcb + Zdata(i)
        Next
        xcb = xcb / Npoint
        ycb = ycb / Npoint
        zcb = zcb / Npoint
    End Sub
    ''' <summary>
    ''' Maps model axes to view axes for PerspecCalc: model Z becomes view height Yview, and model Y
    ''' becomes the depth Zview shifted by rlenb. Example: model (1, 2, 3) with rlenb 10 becomes
    ''' view (1, 3, 12).
    ''' </summary>
    Public Sub CoordiChange(ByVal rlenb As Single)
        Dim i As Integer
        For i = 1 To Npoint
            Xview(i) = Xmodel(i)
            Yview(i) = Zmodel(i)
            Zview(i) = Ymodel(i) + rlenb
        Next
    End Sub
    ''' <summary>
    ''' Tests whether screen segment 1 (xbuf, ybuf) crosses segment 2 (xbufc, ybufc). If it does,
    ''' alphab and beta return how far along each segment the crossing lies, as a fraction of its
    ''' length. alphab stays −1 when they do not cross, and beta is written only on a crossing.
    ''' </summary>
    Private Sub CrosPoint(ByRef alphab As Single, ByRef beta As Single, ByVal eps As Single, ByVal xbuf() As Single, ByVal ybuf() As Single, ByVal xbufc() As Single, ByVal ybufc() As Single)
        Dim eps2, a1, a2, b1, b2, c1, c2, c3, c4, c5, cbuf1, cbuf2, xc, yc, d1, d2 As Single

        alphab = -1.0
        eps2 = eps * eps
        a1 = ybuf(2) - ybuf(1)
        b1 = -(xbuf(2) - xbuf(1))
        c3 = Math.Sqrt(a1 * a1 + b1 * b1)
        a2 = ybufc(2) - ybufc(1)
        b2 = -(xbufc(2) - xbufc(1))
        c4 = Math.Sqrt(a2 * a2 + b2 * b2)
        ' A segment shorter than eps has no usable direction and counts as not crossing.
        If c3 < eps Or c4 < eps Then
            Exit Sub
        End If
        ' A horizontal segment 1 and a vertical segment 2 meet at (x of segment 2, y of segment
        ' 1). Example: (0,0)–(2,0) and (1,−1)–(1,1) meet at (1,0), so alphab and beta are both
        ' 1/2.
        If Math.Abs(a1) < eps And Math.Abs(b2) < eps Then
            xc = xbufc(1)
            yc = ybuf(1)
            b1 = xc - xbuf(1)
            b2 = yc - ybufc(1)
            d1 = b1 * (xc - xbuf(2))
            d2 = b2 * (yc - ybufc(2))
            ' Each product of the offsets to the two ends is zero or negative when the point lies
            ' between them; eps2 allows a tiny overshoot past an end.
            If d1 < eps2 And d2 < eps2 Then
                alphab = Math.Abs(b1) / c3
                beta = Math.Abs(b2) / c4
            End If
        ElseIf Math.Abs(b1) < eps And Math.Abs(a2) < eps Then
            ' Mirror case: a vertical segment 1 and a horizontal segment 2 meet at (x of segment
            ' 1, y of segment 2).
            xc = xbuf(1)
            yc = ybufc(1)
            b1 = yc - ybuf(1)
            b2 = xc - xbufc(1)
            d1 = b1 * (yc - ybuf(2))
            d2 = b2 * (xc - xbufc(2))
            If d1 < eps2 And d2 < eps2 Then
                alphab = Math.Abs(b1) / c3
                beta = Math.Abs(b2) / c4
            End If
        Else
            ' General case: each line is a·x + b·y = c with (a, b) normal to the segment, and
            ' Cramer's rule gives the crossing. A determinant c5 near zero means parallel lines,
            ' which leave alphab at −1.
            c1 = a1 * xbuf(1) + b1 * ybuf(1)
            c2 = a2 * xbufc(1) + b2 * ybufc(1)
            c5 = a1 * b2 - b1 * a2
            If Math.Abs(c5) > eps2 Then
                xc = (c1 * b2 - c2 * b1) / c5
                yc = (c2 * a1 - c1 * a2) / c5
                ' b1 and b2 are reused as the x and y offsets of the crossing from the start of
                ' segment 1. Checking x and y separately keeps the test valid for slanted
                ' segments.
                b1 = xc - xbuf(1)
                b2 = yc - ybuf(1)
                d1 = b1 * (xc - xbuf(2))
                d2 = b2 * (yc - ybuf(2))
                If d1 < eps2 And d2 < eps2 Then
                    ' The crossing must also lie within segment 2 before both fractions are set.
                    cbuf1 = xc - xbufc(1)
                    cbuf2 = yc - ybufc(1)
                    d1 = cbuf1 * (xc - xbufc(2))
                    d2 = cbuf2 * (yc - ybufc(2))
                    If d1 < eps2 And d2 < eps2 Then
                        alphab = Math.Sqrt(b1 * b1 + b2 * b2) / c3
                        beta = Math.Sqrt(cbuf1 * cbuf1 + cbuf2 * cbuf2) / c4
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the first nx entries of the paint order (KEorder, KSorder) to SolidDebug1.dat in
    ''' DirOpen, then stops in the debugger. The header goes through WriteLine, which quotes it; the
    ''' rows go through PrintLine, which writes them unchanged.
    ''' </summary>
    Public Sub Debug1(ByVal nx As Integer)
        Dim fileo As Integer, fa As String, i As Integer
        fileo = FreeFile()
        fa = DirOpen & "\SolidDebug1.dat"
        FileOpen(fileo, fa, OpenMode.Output)
        fa = "作画No.、要素No.、面No."
        WriteLine(fileo, fa)
        For i = 1 To nx
            fa = Str(i)
            fa = fa & ",  " & Str(KEorder(i))
            fa = fa & ",  " & Str(KSorder(i))
            PrintLine(fileo, fa)
        Next
        FileClose(fileo)
        System.Diagnostics.Debugger.Break()
    End Sub
    ''' <summary>
    ''' Validates the 20-node solid and sets kh to −1 at the first failure, or 0 if every check
    ''' passes. It rejects fewer than 20 nodes, no elements, a material below 1, a node number
    ''' outside 1..Npoint, a node repeated in one element, and two nodes with identical coordinates.
    ''' It also rejects an element whose Jacobian determinant is not positive at one of its 27 Gauss
    ''' points.
    ''' </summary>
    Public Sub DataCheckS(ByRef kh As Integer)
        Dim i, j, nk, np, n1, m As Integer
        Dim mats As Integer, ie As Integer, iz As Integer, k2 As Integer
        Dim npe As Integer, jacob As Integer, zj As Single, dx As Single, dy As Single, dz As Single
        Dim rs, rt, ru As Single
        Dim nw As Integer

        If KindElem = 0 Then
            npe = 20
        End If
        kh = 0
        '--------------------------------------------------------------
        If Npoint < 20 Then
            kh = -1
            Exit Sub
        End If
        If Nelem < 1 Then
            kh = -1
            Exit Sub
        End If
        For nk = 1 To Nelem
            mats = NumMat(nk)
            If mats < 1 Then
                kh = -1
                Exit Sub
            End If
            For i = 1 To npe
                n1 = NNelem(nk, i)
                If n1 < 1 Or n1 > Npoint Then
                    kh = -1
                    Exit Sub
                End If
                If i < npe Then
                    For j = (i + 1) To npe
                        m = NNelem(nk, j)
                        If n1 = m Then
                            kh = -1
                            Exit Sub
                        End If
                    Next
                End If
            Next
        Next

        '--------------------------------------------------------------
        For np = 1 To (Npoint - 1)
            ' Every pair of nodes is compared, so this step grows with the square of Npoint. Only
            ' exact equality of all three coordinates counts.
            For k2 = (np + 1) To Npoint
                dx = Xdata(np) - Xdata(k2)
                dy = Ydata(np) - Ydata(k2)
                dz = Zdata(np) - Zdata(k2)
                If dx = 0.0 And dy = 0.0 And dz = 0.0 Then
                    kh = -1
                    Exit Sub
                End If
            Next
        Next

        '--------------------------------------------------------------
        For nk = 1 To Nelem
            ' XE, YE and ZE must hold this element's coordinates before JacobElem runs, because it
            ' reads them together with the derivatives ShapeFunc has just set.
            For i = 1 To npe
                n1 = NNelem(nk, i)
                XE(i) = Xdata(n1)
                YE(i) = Ydata(n1)
                ZE(i) = Zdata(n1)
            Next
            If KindElem = 0 Then
                Ngaus = 3
                ' Three-point Gauss–Legendre rule: positions ±√0.6 and 0, weights 5/9 and 8/9.
                ' Only the positions matter here, since just the sign of the determinant is
                ' checked.
                PosGaus(3) = 0.7745967F
                PosGaus(1) = -PosGaus(3)
                PosGaus(2) = 0.0
                WeightG(1) = 0.5555556F
                WeightG(3) = WeightG(1)
                WeightG(2) = 0.8888889F
                nw = 0
                For i = 1 To Ngaus
                    rs = PosGaus(i)
                    For ie = 1 To Ngaus
                        rt = PosGaus(ie)
                        For iz = 1 To Ngaus
                            nw = nw + 1
                            ru = PosGaus(iz)
                            Call ShapeFunc(rs, rt, ru)
                            Call JacobElem(jacob, zj)
                            ' JacobElem also returns −1 for a zero determinant, so degenerate flat
                            ' elements are rejected too.
                            If jacob < 0 Then
                                kh = -1
                                Exit Sub
                            End If
                        Next
                    Next
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Collapses every run of spaces to one by replacing pairs until none remain; four spaces
    ''' become two on the first pass and one on the second. Tabs and other white space are left as
    ''' they are.
    ''' </summary>
    Public Function DeleteMultiSpace(ByVal str As String) As String

        Dim sAns As String = str

        While InStr(sAns, "  ") > 0
            sAns = Replace(sAns, "  ", " ")
        End While

        DeleteMultiSpace = sAns

    End Function
    ''' <summary>
    ''' Reads the solid file written by DfileOutU into KindElem, Title, Npoint, Nelem, NEcross (plus
    ''' KindBase and Vbase when NEcross is above 0), NNelem, NumMat and the coordinates. An element
    ''' kind other than 0 shows a message and returns before Title, the counts or the arrays change.
    ''' </summary>
    Public Sub DfileInputU(ByVal fxx As String)

        Dim Afile As System.IO.StreamReader
        Dim linebuf() As String, k, j, ncx As Integer

        Afile = New System.IO.StreamReader(fxx)
        linebuf = Afile.ReadLine().Split(","c)
        KindElem = CInt(linebuf(1))
        Select Case KindElem
            Case 0
                ncx = 20
            Case Else
                MsgBox("六面体要素以外は使用できません！", , "データエラー")
                Afile.Close()
                Exit Sub
        End Select

        Title = Afile.ReadLine
        linebuf = Afile.ReadLine.Split(","c)
        Npoint = CInt(linebuf(1))
        linebuf = Afile.ReadLine.Split(","c)
        Nelem = CInt(linebuf(1))

        If KindElem = 0 Then
            linebuf = Afile.ReadLine.Split(","c)
            NEcross = CInt(linebuf(1))
            If NEcross > 0 Then
                linebuf = Afile.ReadLine.Split(","c)
                KindBase = CInt(linebuf(1))
                linebuf = Afile.ReadLine.Split(","c)
                Vbase = CSng(linebuf(1))
            End If
        End If

        ' NNelem gets 20 node columns, and every array here loses its previous contents.
        ReDim NNelem(Nelem, 20), NumMat(Nelem)
        ReDim Xdata(Npoint), Ydata(Npoint), Zdata(Npoint)

        Afile.ReadLine()
        ' Each element spans two lines. The first holds the element number, the material and nodes
        ' 1..10 in fields 0..11. The second holds nodes 11..20 in fields 0..9 with no element
        ' number, matching the indented line DfileOutU writes.
        For k = 1 To Nelem
            linebuf = Afile.ReadLine.Split(","c)
            NumMat(k) = CInt(linebuf(1))
            For j = 1 To 10
                NNelem(k, j) = CInt(linebuf(j + 1))
            Next
            If ncx > 10 Then
                linebuf = Afile.ReadLine.Split(","c)
                For j = 11 To ncx
                    NNelem(k, j) = CInt(linebuf(j - 11))
                Next
            End If
        Next

        '----------NODAL POINT DATA READ STARTED
        Afile.ReadLine()
        ' Field 0 of each node line is the node number and is ignored, so nodes must appear in
        ' order 1..Npoint.
        For k = 1 To Npoint
            linebuf = Afile.ReadLine.Split(","c)
            Xdata(k) = CSng(linebuf(1))
            Ydata(k) = CSng(linebuf(2))
            Zdata(k) = CSng(linebuf(3))
        Next
        Afile.Close()

    End Sub
    ''' <summary>
    ''' Writes the solid in the layout DfileInputU reads: labelled header lines, each element's 20
    ''' nodes split 10 and 10 over two lines, then one line per node.
    ''' </summary>
    Public Sub DfileOutU(ByVal fxx As String)
        Dim Afile As System.IO.StreamWriter
        Dim fbuf, crbuf As String
        Dim k, j As Integer
        Afile = New System.IO.StreamWriter(fxx)
        fbuf = "要素種類（0:六面体、1:四面体）," & Str(KindElem)
        Afile.WriteLine(fbuf)
        Afile.WriteLine(Title)
        fbuf = "節点数," & Str(Npoint)
        Afile.WriteLine(fbuf)
        fbuf = "要素数," & Str(Nelem)
        Afile.WriteLine(fbuf)

        If KindElem = 0 Then
            fbuf = "交差面の要素数," & Str(NEcross)
            Afile.WriteLine(fbuf)
            If NEcross > 0 Then
                fbuf = "ベース構造種類（0:円柱、1:角柱）," & Str(KindBase)
                Afile.WriteLine(fbuf)
                If KindBase = 0 Then
                    crbuf = "円柱の半径"
                Else
                    crbuf = "角柱側面のＹ座標"
                End If
                fbuf = crbuf & "," & Str(Vbase)
                Afile.WriteLine(fbuf)
            End If
            Afile.WriteLine("要素データ (要素番号、材料番号、20節点番号)")
        End If
        For k = 1 To Nelem
            fbuf = Str(k) & "," & Str(NumMat(k))
            For j = 1 To 10
                fbuf = fbuf & "," & Str(NNelem(k, j))
            Next
            Afile.WriteLine(fbuf)
            ' The second line starts with spaces and carries no element number, which is why the
            ' reader takes nodes 11..20 from field 0 onward.
            If KindElem = 0 Then
                fbuf = "    " & Str(NNelem(k, 11))
                For j = 12 To 20
                    fbuf = fbuf & "," & Str(NNelem(k, j))
                Next
                Afile.WriteLine(fbuf)
            End If
        Next
        fbuf = "節点データ（節点番号、Ｘ座標、Ｙ座標、Ｚ座標）"
        Afile.WriteLine(fbuf)
        For k = 1 To Npoint
            fbuf = Str(k)
            fbuf = fbuf & ",  " & Str(Xdata(k))
            fbuf = fbuf & ",  " & Str(Ydata(k))
            fbuf = fbuf & ",  " & Str(Zdata(k))
            Afile.WriteLine(fbuf)
        Next

        Afile.Close()
        fbuf = "データをファイルへ保存しました。"
        MsgBox(fbuf, , "ファイル保存完了")
    End Sub
    ''' <summary>
    ''' Resets NEcross so that no crossing-face lines are expected, and sets Ngaus to the
    ''' three-point rule.
    ''' </summary>
    Public Sub DfilePrepA()

        NEcross = 0
        Ngaus = 3
    End Sub
    ''' <summary>
    ''' Returns the squared distance from the eye point (0, −Rlenmodel, Eyeh) to the mean of the
    ''' corner nodes at ring positions 1, 3, 5 and 7 of kbuf. Example: corner mean (1, 2, 3) with
    ''' Rlenmodel 10 and Eyeh 3 gives (1, 12, 0), so dist2b is 145.
    ''' </summary>
    Public Sub Dist2Set(ByVal kbuf() As Integer, ByRef dist2b As Single)
        Dim i, kp, nbuf As Integer, dbuf As Single, x1, y1, z1 As Single

        If KindElem = 0 Then
            nbuf = 8
            dbuf = 0.25
        End If

        x1 = 0.0 : y1 = 0.0 : z1 = 0.0
        For i = 1 To (nbuf - 1) Step 2
            kp = kbuf(i)
            x1 = x1 + Xmodel(kp)
            y1 = y1 + Ymodel(kp)
            z1 = z1 + Zmodel(kp)
        Next
        x1 = dbuf * x1
        y1 = dbuf * y1 + Rlenmodel
        z1 = dbuf * z1 - Eyeh
        dist2b = x1 * x1 + y1 * y1 + z1 * z1
    End Sub
    ''' <summary>
    ''' Decides whether the face in KsurfPoint is nearer the eye than the face in kbuf: ic 0 means
    ''' KsurfPoint's face is nearer, 1 means it is not. It first looks for an edge of each face that
    ''' cross on screen, and compares the 3-D points of both edges at that crossing. Only if no
    ''' edges cross does it compare the two corner centroids.
    ''' </summary>
    Private Sub DistComp(ByRef ic As Integer, ByVal kbuf() As Integer)
        Dim i, j, ksp, np, np2, k3, k4, kp, kp2, co As Integer
        Dim alpha, beta, dbuf, ax, by, cz, eps, dis1, dis2, x1, y1, z1 As Single
        Dim aa1(2), bb1(2), aa2(2), bb2(2) As Single

        If KindElem = 0 Then
            ksp = 8 : dbuf = 0.25
        End If

        ic = -1
        ' Edges run corner to corner (1→3, 3→5, 5→7, 7→1), skipping the mid nodes, so each edge is
        ' treated as straight.
        For i = 1 To ksp - 1 Step 2
            np = KsurfPoint(i)
            k3 = i + 2
            If k3 > ksp Then k3 = 1
            np2 = KsurfPoint(k3)
            aa1(1) = Xscreen(np)
            bb1(1) = Yscreen(np)
            aa1(2) = Xscreen(np2)
            bb1(2) = Yscreen(np2)
            ax = Xmodel(np) - Xmodel(np2)
            by = Ymodel(np) - Ymodel(np2)
            cz = Zmodel(np) - Zmodel(np2)
            ' The tolerance passed to CrosPoint is 0.0001 times the edge's 3-D length, even though
            ' CrosPoint works in screen units.
            eps = 0.0001 * Math.Sqrt(ax * ax + by * by + cz * cz)
            For j = 1 To ksp - 1 Step 2
                kp = kbuf(j)
                k4 = j + 2
                If k4 > ksp Then k4 = 1
                kp2 = kbuf(k4)
                co = 0
                ' Edges sharing a corner node always meet at that node on screen, which says
                ' nothing about depth, so they are skipped.
                If np = kp Or np = kp2 Then
                    co = 1
                ElseIf np2 = kp Or np2 = kp2 Then
                    co = 1
                End If
                If co = 0 Then
                    aa2(1) = Xscreen(kp)
                    bb2(1) = Yscreen(kp)
                    aa2(2) = Xscreen(kp2)
                    bb2(2) = Yscreen(kp2)
                    Call CrosPoint(alpha, beta, eps, aa1, bb1, aa2, bb2)
                    ' alpha and beta are fractions along each edge, so the same fractions
                    ' interpolate the 3-D points whose eye distances are compared.
                    If alpha >= 0.0 Then
                        ax = 1.0F - alpha
                        x1 = ax * Xmodel(np) + alpha * Xmodel(np2)
                        y1 = ax * Ymodel(np) + alpha * Ymodel(np2) + Rlenmodel
                        z1 = ax * Zmodel(np) + alpha * Zmodel(np2) - Eyeh
                        dis1 = x1 * x1 + y1 * y1 + z1 * z1
                        ax = 1.0F - beta
                        x1 = ax * Xmodel(kp) + beta * Xmodel(kp2)
                        y1 = ax * Ymodel(kp) + beta * Ymodel(kp2) + Rlenmodel
                        z1 = ax * Zmodel(kp) + beta * Zmodel(kp2) - Eyeh
                        dis2 = x1 * x1 + y1 * y1 + z1 * z1
                        If dis1 < dis2 Then
                            ic = 0
                        Else
                            ic = 1
                        End If
                        ' Setting co to −1 ends both loops at the first crossing found.
                        co = -1
                        Exit For
                    End If
                End If
            Next
            If co < 0 Then Exit For
        Next
        ' When no edges cross, the face whose corner centroid is nearer the eye wins, using the
        ' measure Dist2Set computes.
        If ic < 0 Then
            x1 = 0.0 : y1 = 0.0 : z1 = 0.0
            For i = 1 To ksp - 1 Step 2
                k3 = KsurfPoint(i)
                x1 = x1 + Xmodel(k3)
                y1 = y1 + Ymodel(k3)
                z1 = z1 + Zmodel(k3)
            Next
            x1 = dbuf * x1
            y1 = dbuf * y1 + Rlenmodel
            z1 = dbuf * z1 - Eyeh
            dis1 = x1 * x1 + y1 * y1 + z1 * z1
            x1 = 0.0 : y1 = 0.0 : z1 = 0.0
            For i = 1 To ksp - 1 Step 2
                k3 = kbuf(i)
                x1 = x1 + Xmodel(k3)
                y1 = y1 + Ymodel(k3)
                z1 = z1 + Zmodel(k3)
            Next
            x1 = dbuf * x1
            y1 = dbuf * y1 + Rlenmodel
            z1 = dbuf * z1 - Eyeh
            dis2 = x1 * x1 + y1 * y1 + z1 * z1
            If dis1 < dis2 Then
                ic = 0
            Else
                ic = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws the drag rectangle from the two corners in pixels. Each coordinate pair is ordered
    ''' first, so width and height are never negative whichever way the mouse moved.
    ''' </summary>
    Public Sub DrawFocusRect(ByRef gr As System.Drawing.Graphics)
        Dim ixy1, ixy2 As Point, ire As Rectangle

        If Xmouse(1) <= Xmouse(2) Then
            ixy1.X = CInt(Xmouse(1))
            ixy2.X = CInt(Xmouse(2))
        Else
            ixy1.X = CInt(Xmouse(2))
            ixy2.X = CInt(Xmouse(1))
        End If
        If Ymouse(1) <= Ymouse(2) Then
            ixy1.Y = CInt(Ymouse(1))
            ixy2.Y = CInt(Ymouse(2))
        Else
            ixy1.Y = CInt(Ymouse(2))
            ixy2.Y = CInt(Ymouse(1))
        End If
        ire.X = ixy1.X : ire.Y = ixy1.Y
        ire.Width = ixy2.X - ixy1.X
        ire.Height = ixy2.Y - ixy1.Y
        gr.DrawRectangle(Pens.DarkGray, ire)
    End Sub
    ''' <summary>
    ''' Sets Cfix to the vertical-over-horizontal resolution, and XYscale to the smaller of the two
    ''' fits that bring the range into xlen by ylen pixels. One axis is scaled by Cfix so that
    ''' XYCalc gives equal physical lengths for equal drawing lengths. With icheck 1 the Y range is
    ''' fitted to xlen and the X range to ylen.
    ''' </summary>
    Public Sub DrawScale(ByRef icheck As Integer, ByVal dpixb As Single,
          ByVal dpiyb As Single, ByVal xlen As Single, ByVal ylen As Single,
          ByVal xmin As Single, ByVal xmax As Single, ByVal ymin As Single, ByVal ymax As Single)
        Dim dvalx, dvaly, dbuf1, dbuf2 As Single

        Cfix = dpiyb / dpixb
        dbuf1 = xmax - xmin
        dbuf2 = ymax - ymin
        Select Case icheck
            Case 0
                ' Example with Cfix 1, xlen 400, ylen 300 and a 10 by 5 range: dvalx is 40 and
                ' dvaly is 60, so XYscale is 40 and the width fills the area.
                If Cfix < 1.0 Then
                    If dbuf1 <> 0.0 Then
                        dvalx = xlen / dbuf1
                    End If
                    If dbuf2 <> 0.0 Then
                        dvaly = ylen / dbuf2 / Cfix
                    End If
                Else
                    If dbuf1 <> 0.0 Then
                        dvalx = Cfix * xlen / dbuf1
                    End If
                    If dbuf2 <> 0.0 Then
                        dvaly = ylen / dbuf2
                    End If
                End If
                ' A zero extent leaves its own fit unset, so the other fit is used. With both
                ' extents zero, XYscale becomes 0.
                If dbuf1 = 0.0 Then
                    XYscale = dvaly
                ElseIf dbuf2 = 0.0 Then
                    XYscale = dvalx
                ElseIf dvaly < dvalx Then
                    XYscale = dvaly
                Else
                    XYscale = dvalx
                End If
            ' Swapped layout: the Y range is fitted across the horizontal and the X range down the
            ' vertical, matching XYCalc2 and MouseCalc2.
            Case 1
                If Cfix < 1.0 Then
                    If dbuf2 <> 0.0 Then
                        dvalx = xlen / dbuf2
                    End If
                    If dbuf1 <> 0.0 Then
                        dvaly = ylen / dbuf1 / Cfix
                    End If
                Else
                    If dbuf2 <> 0.0 Then
                        dvalx = Cfix * xlen / dbuf2
                    End If
                    If dbuf1 <> 0.0 Then
                        dvaly = ylen / dbuf1
                    End If
                End If
                If dbuf2 = 0.0 Then
                    XYscale = dvaly
                ElseIf dbuf1 = 0.0 Then
                    XYscale = dvalx
                ElseIf dvaly < dvalx Then
                    XYscale = dvaly
                Else
                    XYscale = dvalx
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Shows every 2-D element and sets the label font size. KdrawElem is reallocated, so any
    ''' earlier selection is lost.
    ''' </summary>
    Public Sub Elem2DPrep()
        Dim i As Integer

        ReDim KdrawElem(Nelem)
        KE1 = 1 : KE2 = Nelem : KnumSize = 8
        For i = KE1 To KE2
            KdrawElem(i) = 1
        Next
    End Sub
    ''' <summary>
    ''' Allocates the model, view and screen arrays for Npoint nodes and shows every element. Sets
    ''' Nmat to the largest material number (at least 1) and resets the cut, label and scale
    ''' settings. A mesh must already be loaded.
    ''' </summary>
    Public Sub Elem3DPrep()
        Dim i As Integer

        ReDim KdrawElem(Nelem)
        ReDim Xmodel(Npoint), Ymodel(Npoint), Zmodel(Npoint)
        ReDim Xscreen(Npoint), Yscreen(Npoint)
        ReDim Xview(Npoint), Yview(Npoint), Zview(Npoint)
        KE1 = 1 : KE2 = Nelem : KnumDisp = 0
        KnumSize = 8
        Nmat = 1
        For i = KE1 To KE2
            KdrawElem(i) = 1
            If NumMat(i) > Nmat Then
                Nmat = NumMat(i)
            End If
        Next
        KE3DCut(1) = 0
        KrearTreat = 1 : KdispENum = 0 : KdispPNum = 0 : KdispSNum = 0 : KdispMat = 0
        Rlenmax = 0.0 : DistFactor = 0.0
    End Sub
    ''' <summary>
    ''' Sets icc to 1 if elements ie and ib share a corner node, meaning any of positions 1, 3, 5,
    ''' 7, 13, 15, 17 or 19, the corners in ShapeFunc. It never writes 0, so the caller must clear
    ''' icc first.
    ''' </summary>
    Public Sub ElemRelation(ByRef icc As Integer, ByVal ie As Integer, ByVal ib As Integer)

        Dim j, k, n1 As Integer
        If KindElem = 0 Then
            For j = 1 To 7 Step 2
                n1 = NNelem(ie, j)
                For k = 1 To 7 Step 2
                    If n1 = NNelem(ib, k) Then
                        icc = 1 : Exit Sub
                    End If
                Next
                For k = 13 To 19 Step 2
                    If n1 = NNelem(ib, k) Then
                        icc = 1 : Exit Sub
                    End If
                Next
            Next
            For j = 13 To 19 Step 2
                n1 = NNelem(ie, j)
                For k = 1 To 7 Step 2
                    If n1 = NNelem(ib, k) Then
                        icc = 1 : Exit Sub
                    End If
                Next
                For k = 13 To 19 Step 2
                    If n1 = NNelem(ib, k) Then
                        icc = 1 : Exit Sub
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Keeps shown only the elements whose every node lies inside the mouse rectangle, in the
    ''' projected units XYCalc takes, and returns the lowest and highest such element numbers in k1
    ''' and k2. The test assumes Xmouse(1) ≤ Xmouse(2) and Ymouse(2) ≤ Ymouse(1). MouseCalc gives
    ''' that order for a drag from upper left to lower right.
    ''' </summary>
    Public Sub ElemSearch(ByRef k1 As Integer, ByRef k2 As Integer)

        Dim i, kp, id1, id2, j, k1stp, n2 As Integer
        ' kbuf keeps the previous visibility so that an empty selection can be undone.
        Dim dbuf1, dbuf2 As Single, kbuf(Nelem) As Integer

        If KindElem = 0 Then
            n2 = 20
        End If

        k1stp = 0
        For i = 1 To Nelem
            kbuf(i) = KdrawElem(i)
            If KdrawElem(i) > 0 Then
                For j = 1 To n2
                    kp = NNelem(i, j)
                    dbuf1 = Xscreen(kp) - Xmouse(1)
                    dbuf2 = Xscreen(kp) - Xmouse(2)
                    If dbuf1 >= 0.0 And dbuf2 <= 0.0 Then
                        dbuf1 = Yscreen(kp) - Ymouse(2)
                        dbuf2 = Yscreen(kp) - Ymouse(1)
                        If dbuf1 >= 0.0 And dbuf2 <= 0.0 Then
                            ' Reaching the last node without leaving the rectangle means the whole
                            ' element is inside.
                            If j = n2 Then
                                KdrawElem(i) = 1
                                If k1stp = 0 Then
                                    k1stp = 1 : id1 = i : id2 = i
                                ElseIf i < id1 Then
                                    id1 = i
                                ElseIf i > id2 Then
                                    id2 = i
                                End If
                            End If
                        Else
                            KdrawElem(i) = 0
                            Exit For
                        End If
                    Else
                        KdrawElem(i) = 0
                        Exit For
                    End If
                Next
            End If
        Next
        k1 = id1 : k2 = id2
        ' id1 is still 0 only if no element was inside. In that case the earlier visibility is
        ' restored, and k1 and k2 come back as 0.
        If k1 = 0 Then
            For i = 1 To Nelem
                KdrawElem(i) = kbuf(i)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Marks with −1 each face of the shown elements k1..k2 that faces away from the eye, testing
    ''' only faces still at 0. For each face it takes the centre of the four mid-side nodes, a
    ''' normal from (ring 2 − centre) × (ring 4 − centre), and the vector from the centre to the eye
    ''' at (0, −Rlenmodel, Eyeh). A dot product of 0 or less means the face is turned away or seen
    ''' edge-on.
    ''' </summary>
    Public Sub EyeCheck(ByVal k1 As Integer, ByVal k2 As Integer)
        Dim i, j, np As Integer
        Dim n1, nsurf, m2, m3, ix As Integer
        Dim x1, y1, z1, eta2, a, b, c, d As Single

        Dim Xbuf(3), Ybuf(3) As Single
        Dim Xbufx(3), Ybufx(3), Zbufx(3) As Single
        If KindElem = 0 Then
            nsurf = 6 : m2 = 8 : m3 = 4
        End If

        For j = k1 To k2
            If KdrawElem(j) > 0 Then
                For i = 1 To nsurf
                    If KSelem(j, i) = 0 Then
                        If KindElem = 0 Then
                            SurfaceSet(j, i, KsurfPoint)
                        End If
                        ' Z is shifted by Eyeh as it is summed, so the centre's Z is already
                        ' relative to the eye height.
                        x1 = 0.0 : y1 = 0.0 : z1 = 0.0
                        For n1 = 2 To m2 Step 2
                            np = KsurfPoint(n1)
                            x1 = x1 + Xmodel(np) : y1 = y1 + Ymodel(np)
                            z1 = z1 + Zmodel(np) - Eyeh
                            Select Case n1
                                Case 2
                                    Xbufx(2) = Xmodel(np)
                                    Ybufx(2) = Ymodel(np)
                                    Zbufx(2) = Zmodel(np) - Eyeh
                                Case 4
                                    Xbufx(3) = Xmodel(np)
                                    Ybufx(3) = Ymodel(np)
                                    Zbufx(3) = Zmodel(np) - Eyeh
                            End Select
                        Next
                        ' m3 is 4 because only the even ring positions 2, 4, 6 and 8 (the mid-side
                        ' nodes) are averaged.
                        Xbufx(1) = x1 / m3
                        Ybufx(1) = y1 / m3
                        Zbufx(1) = z1 / m3

                        a = -Xbufx(1)
                        b = -(Rlenmodel + Ybufx(1))
                        c = -Zbufx(1)
                        eta2 = Math.Sqrt(a * a + b * b + c * c)
                        Xbuf(1) = a / eta2
                        Xbuf(2) = b / eta2
                        Xbuf(3) = c / eta2
                        ' These are the components of the cross product of the two in-face
                        ' vectors. SurfaceSet orders every face so that this normal points out of
                        ' the element in natural coordinates.
                        a = (Ybufx(2) - Ybufx(1)) * (Zbufx(3) - Zbufx(1))
                        a = a - (Zbufx(2) - Zbufx(1)) * (Ybufx(3) - Ybufx(1))
                        b = (Zbufx(2) - Zbufx(1)) * (Xbufx(3) - Xbufx(1))
                        b = b - (Xbufx(2) - Xbufx(1)) * (Zbufx(3) - Zbufx(1))
                        c = (Xbufx(2) - Xbufx(1)) * (Ybufx(3) - Ybufx(1))
                        c = c - (Ybufx(2) - Ybufx(1)) * (Xbufx(3) - Xbufx(1))
                        d = Math.Sqrt(a * a + b * b + c * c)
                        Ybuf(1) = a / d : Ybuf(2) = b / d : Ybuf(3) = c / d
                        d = 0.0
                        For ix = 1 To 3
                            d = d + Xbuf(ix) * Ybuf(ix)
                        Next
                        If d <= 0.0 Then
                            KSelem(j, i) = -1
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Cuts at the last dot of the file name itself, so "a.b\mesh.v2.dat" gives "a.b\mesh.v2"; a
    ''' name without an extension is returned whole.
    ''' </summary>
    Public Sub FileName(ByRef fxx As String, ByRef fxb As String)
        Dim k As Integer
        k = InStrRev(fxx, ".")
        If k > InStrRev(fxx, "\") And k > InStrRev(fxx, "/") Then
            fxb = Left(fxx, k - 1)
        Else
            fxb = fxx
        End If
    End Sub
    ''' <summary>
    ''' Finds faces shared by two shown elements in k1..k2 and marks both copies with KSelem 1, plus
    ''' their four edges in KinnerLine. Faces marked this way drop out of EyeCheck and SurfSort.
    ''' Each face of element i is compared with the faces of later elements, and kcbuf marks faces
    ''' already paired so they are not compared again.
    ''' </summary>
    Public Sub InnerCheck2(ByVal k1 As Integer, ByVal k2 As Integer)

        Dim kbuf(8) As Integer, i, j, k, m2, kside, n1, n3, kc, kw As Integer
        Dim nsurb, lx, lxst, ic, j2, i1, j1 As Integer

        If KindElem = 0 Then
            ' KinnerLine is reallocated on each call, with 12 slots per element, so earlier marks
            ' are cleared.
            nsurb = 6 : m2 = 4 : n3 = 7 : ReDim KinnerLine(12 * Nelem)
        End If
        Dim kcbuf(Nelem, nsurb) As Integer
        For i = k1 To (k2 - 1)
            If KdrawElem(i) > 0 Then
                For j = 1 To nsurb
                    ' kc holds the shared-corner result from ElemRelation. It is cleared at each
                    ' element's first face and whenever a hidden element is met. While it stays
                    ' set, later elements are compared face by face without calling ElemRelation
                    ' again.
                    If j = 1 Then
                        kc = 0
                    End If
                    If kcbuf(i, j) = 0 Then
                        If KindElem = 0 Then
                            Call SurfaceSet(i, j, KsurfPoint)
                        End If
                        kside = 0
                        For ic = (i + 1) To k2
                            If KdrawElem(ic) > 0 Then
                                If kc = 0 Then
                                    ElemRelation(kc, i, ic)
                                End If
                                If kc > 0 Then
                                    For j2 = 1 To nsurb
                                        If kcbuf(ic, j2) = 0 Then
                                            If KindElem = 0 Then
                                                SurfaceSet(ic, j2, kbuf)
                                            End If
                                            ' Neighbours list their common face's corners in
                                            ' opposite rotation, so after KsurfPoint's first
                                            ' corner is found in kbuf the walk goes forward in
                                            ' KsurfPoint and backward in kbuf. Example: corners a,
                                            ' b, c, d at KsurfPoint 1, 3, 5, 7 match kbuf c, b, a,
                                            ' d. a is at kbuf 5, then b at 3, c at 1, and d at 7
                                            ' after wrapping.
                                            n1 = KsurfPoint(1)
                                            lxst = 0
                                            For i1 = 1 To n3 Step 2
                                                If n1 = kbuf(i1) Then
                                                    lx = i1
                                                    For j1 = 3 To n3 Step 2
                                                        lx = lx - 2
                                                        If lx < 1 Then lx = n3
                                                        If KsurfPoint(j1) <> kbuf(lx) Then
                                                            lxst = 1
                                                            Exit For
                                                        End If
                                                    Next
                                                    If lxst = 0 Then
                                                        kside = 1
                                                        KSelem(i, j) = 1
                                                        KSelem(ic, j2) = 1
                                                        kcbuf(i, j) = 1
                                                        kcbuf(ic, j2) = 1
                                                        For k = 1 To m2
                                                            kw = KSideLine(i, j, k)
                                                            KinnerLine(kw) = 1
                                                            kw = KSideLine(ic, j2, k)
                                                            KinnerLine(kw) = 1
                                                        Next
                                                    End If
                                                    ' Only the first occurrence of the starting corner
                                                    ' is tried, since a node appears once in a face
                                                    ' ring.
                                                    Exit For
                                                End If
                                            Next
                                            If kside = 1 Then Exit For
                                        End If
                                    Next
                                End If
                                If kside = 1 Then Exit For
                            Else
                                kc = 0
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds the Jacobian RJmat from XE, YE, ZE and the Ds, Dt, Du that ShapeFunc left for one
    ''' point. Rows 1..3 are d/ds, d/dt and d/du; columns 1..3 are x, y and z. RinvJ receives the
    ''' adjugate (the inverse times dj), and dj is expanded along row 1. ih is 0 when dj is positive
    ''' and −1 otherwise.
    ''' </summary>
    Public Sub JacobElem(ByRef ih As Integer, ByRef dj As Single)
        Dim i, j, nkb, npe As Integer
        Dim zd, dbufxa As Single

        If KindElem = 0 Then
            npe = 20
        End If

        For i = 1 To 3
            For j = 1 To 3
                RinvJ(i, j) = 0.0
                RJmat(i, j) = 0.0
            Next
        Next
        For nkb = 1 To npe
            For j = 1 To 3
                Select Case j
                    Case 1 : zd = XE(nkb)
                    Case 2 : zd = YE(nkb)
                    Case 3 : zd = ZE(nkb)
                End Select
                RJmat(1, j) = RJmat(1, j) + Ds(nkb) * zd
                RJmat(2, j) = RJmat(2, j) + Dt(nkb) * zd
                RJmat(3, j) = RJmat(3, j) + Du(nkb) * zd
            Next
        Next
        RinvJ(1, 1) = RJmat(2, 2) * RJmat(3, 3) - RJmat(2, 3) * RJmat(3, 2)
        RinvJ(1, 2) = RJmat(1, 3) * RJmat(3, 2) - RJmat(1, 2) * RJmat(3, 3)
        RinvJ(1, 3) = RJmat(1, 2) * RJmat(2, 3) - RJmat(1, 3) * RJmat(2, 2)
        RinvJ(2, 1) = RJmat(2, 3) * RJmat(3, 1) - RJmat(2, 1) * RJmat(3, 3)
        RinvJ(2, 2) = RJmat(1, 1) * RJmat(3, 3) - RJmat(1, 3) * RJmat(3, 1)
        RinvJ(2, 3) = RJmat(1, 3) * RJmat(2, 1) - RJmat(1, 1) * RJmat(2, 3)
        RinvJ(3, 1) = RJmat(2, 1) * RJmat(3, 2) - RJmat(2, 2) * RJmat(3, 1)
        RinvJ(3, 2) = RJmat(1, 2) * RJmat(3, 1) - RJmat(1, 1) * RJmat(3, 2)
        RinvJ(3, 3) = RJmat(1, 1) * RJmat(2, 2) - RJmat(1, 2) * RJmat(2, 1)
        dbufxa = RJmat(1, 1) * RinvJ(1, 1) + RJmat(1, 2) * RinvJ(2, 1)
        dj = dbufxa + RJmat(1, 3) * RinvJ(3, 1)

        If dj > 0.0 Then
            ih = 0
        Else
            ih = -1
        End If
    End Sub
    Public Function KSideLine(ByVal ib As Integer, ByVal kb As Integer, ByVal kk As Integer) As Integer
        Dim iline, iside As Integer

        ' For other element kinds iline stays 0.
        If KindElem = 0 Then
            Select Case kb
                Case 1
                    iside = kk
                Case 2
                    iside = 13 - kk
                Case 3
                    Select Case kk
                        Case 1 : iside = 5
                        Case 2 : iside = 9
                        Case 3 : iside = 6
                        Case 4 : iside = 1
                    End Select
                Case 4
                    Select Case kk
                        Case 1 : iside = 7
                        Case 2 : iside = 11
                        Case 3 : iside = 8
                        Case 4 : iside = 3
                    End Select
                Case 5
                    Select Case kk
                        Case 1 : iside = 6
                        Case 2 : iside = 10
                        Case 3 : iside = 7
                        Case 4 : iside = 2
                    End Select
                Case 6
                    Select Case kk
                        Case 1 : iside = 8
                        Case 2 : iside = 12
                        Case 3 : iside = 5
                        Case 4 : iside = 4
                    End Select
            End Select
            iline = 12 * (ib - 1) + iside
        End If
        Return iline
    End Function

    ''' <summary>
    ''' Drops nodes that no element uses and renumbers the rest consecutively in their old order. It
    ''' then reorders each element's 20 node positions by a fixed table and sets every material to
    ''' 1. Example: with 4 nodes of which only 1, 2 and 4 are used, node 4 becomes 3 and Npoint
    ''' becomes 3.
    ''' </summary>
    Public Sub MeshCorrect3()
        Dim npe As Integer = 20
        Dim i, j, n1, nb, nk As Integer, msort(npe), nwork(Npoint) As Integer

        For i = 1 To Nelem
            For j = 1 To npe
                n1 = NNelem(i, j)
                nwork(n1) = 1
            Next
        Next
        nb = 0
        For i = 1 To Npoint
            If nwork(i) > 0 Then
                nb = nb + 1
                nwork(i) = nb
                ' Moving coordinates down in place works because the new number nb is never larger
                ' than the old number i.
                Xdata(nb) = Xdata(i)
                Ydata(nb) = Ydata(i)
                Zdata(nb) = Zdata(i)
            End If
        Next
        Npoint = nb
        For i = 1 To Nelem
            For j = 1 To npe
                n1 = NNelem(i, j)
                NNelem(i, j) = nwork(n1)
            Next
        Next

        ' New position j takes the node from old position n1 of the same element; for example, new
        ' position 2 takes old position 10. msort holds the old row so that reads and writes never
        ' overlap.
        For i = 1 To Nelem
            For j = 1 To 20
                msort(j) = NNelem(i, j)
            Next
            For j = 1 To 20
                Select Case j
                    Case 1
                        n1 = 1
                    Case 2
                        n1 = 10
                    Case 3
                        n1 = 4
                    Case 4
                        n1 = 14
                    Case 5
                        n1 = 3
                    Case 6
                        n1 = 12
                    Case 7
                        n1 = 2
                    Case 8
                        n1 = 9
                    Case 9
                        n1 = 11
                    Case 10
                        n1 = 16
                    Case 11
                        n1 = 15
                    Case 12
                        n1 = 13
                    Case 13
                        n1 = 5
                    Case 14
                        n1 = 18
                    Case 15
                        n1 = 8
                    Case 16
                        n1 = 20
                    Case 17
                        n1 = 7
                    Case 18
                        n1 = 19
                    Case 19
                        n1 = 6
                    Case 20
                        n1 = 17
                End Select
                NNelem(i, j) = msort(n1)
            Next
        Next

        ReDim NumMat(Nelem)

        For nk = 1 To Nelem
            NumMat(nk) = 1
        Next
    End Sub
    ''' <summary>
    ''' Breaks ties left by the primary sort. nsort holds node numbers ordered by work. Each run of
    ''' equal work values is reordered by axis kbuf(2) from xbuf, ybuf or zbuf, and runs still equal
    ''' there are reordered by axis kbuf(3). Needs Npoint of at least 2.
    ''' </summary>
    Public Sub MiniSort2(ByVal kbuf() As Integer, ByRef nsort() As Integer, ByVal work() As Single, _
          ByVal xbuf() As Single, ByVal ybuf() As Single, ByVal zbuf() As Single)
        Dim i, j, k, m, n1, n2, nc1, nq, nq2, lz, ic As Integer
        Dim dnow As Single
        Dim sort2(10), myuse(10), nidx(10) As Integer, work2(10) As Single, work3(10) As Single

        i = 1
        Do
            If work(i) = work(i + 1) Then
                dnow = work(i)
                n1 = i
                For j = i + 1 To Npoint
                    If dnow <> work(j) Then
                        Exit For
                    Else
                        nq = j
                    End If
                Next

                ' myuse holds offsets 1..lz within the run, so the secondary sort permutes offsets
                ' rather than node numbers. Example: a run at positions 7..9 has lz 3, and offset
                ' 2 stands for the node at nsort(8).
                lz = nq - n1 + 1
                ReDim myuse(lz), work2(lz)
                m = 0
                For j = n1 To nq
                    m = m + 1
                    myuse(m) = m
                    nc1 = nsort(j)
                    Select Case kbuf(2)
                        Case 1
                            work2(m) = xbuf(nc1)
                        Case 2
                            work2(m) = ybuf(nc1)
                        Case 3
                            work2(m) = zbuf(nc1)
                    End Select
                Next
                Call ShellSortStd(lz, myuse, work2)
                j = 1
                Do
                    If work2(j) = work2(j + 1) Then
                        dnow = work2(j)
                        n2 = j
                        For k = j + 1 To lz
                            If dnow <> work2(k) Then Exit For
                            nq2 = k
                        Next
                        ic = nq2 - n2 + 1
                        ReDim nidx(ic), work3(ic), sort2(ic)
                        m = 0
                        ' Within a run that is also equal on the secondary key, sort2 remembers
                        ' the offsets involved. nidx is sorted by the tertiary key, and the
                        ' offsets are written back in that order.
                        For k = n2 To nq2
                            m = m + 1
                            sort2(m) = myuse(k) : nidx(m) = m
                            nc1 = nsort(n1 + myuse(k) - 1)
                            Select Case kbuf(3)
                                Case 1
                                    work3(m) = xbuf(nc1)
                                Case 2
                                    work3(m) = ybuf(nc1)
                                Case 3
                                    work3(m) = zbuf(nc1)
                            End Select
                        Next
                        Call ShellSortStd(ic, nidx, work3)
                        For k = 1 To ic
                            m = n2 + k - 1
                            myuse(m) = sort2(nidx(k))
                        Next

                        j = nq2 + 1
                    Else
                        j = j + 1
                    End If
                Loop Until j >= lz
                ' Offsets become node numbers again and replace the run in nsort.
                For k = 1 To lz
                    m = n1 + myuse(k) - 1
                    myuse(k) = nsort(m)
                Next
                For k = 1 To lz
                    nc1 = n1 + k - 1
                    nsort(nc1) = myuse(k)
                Next

                ' Jumps past the whole run so that its members are not handled twice.
                i = nq + 1
            Else
                i = i + 1
            End If
        Loop Until i >= Npoint
    End Sub
    ''' <summary>
    ''' Replaces the first nb points with TransMat applied to each point: the upper-left 3×3 block
    ''' times the point, plus column 4. Row 4 of TransMat is not used.
    ''' </summary>
    Public Sub ModelTrans(ByVal nb As Integer, ByRef xbuf() As Single, ByRef ybuf() As Single, ByRef zbuf() As Single)
        Dim xx(3), dbuf As Single
        Dim n1, i, j As Integer

        For n1 = 1 To nb
            ' xx keeps the original point, because the arrays are overwritten while the three rows
            ' are still being evaluated.
            xx(1) = xbuf(n1) : xx(2) = ybuf(n1) : xx(3) = zbuf(n1)
            For i = 1 To 3
                dbuf = 0.0
                For j = 1 To 3
                    dbuf = dbuf + TransMat(i, j) * xx(j)
                Next
                dbuf = dbuf + TransMat(i, 4)
                Select Case i
                    Case 1
                        xbuf(n1) = dbuf
                    Case 2
                        ybuf(n1) = dbuf
                    Case 3
                        zbuf(n1) = dbuf
                End Select
            Next
        Next
    End Sub
    ''' <summary>
    ''' Converts both mouse corners from pixels to drawing units in place, undoing XYCalc2. Kaxis 0
    ''' undoes the normal layout. Any other value undoes the swapped one, where horizontal pixels
    ''' give Y and vertical pixels give X measured from Ylower.
    ''' </summary>
    Public Sub MouseCalc2()
        Dim i As Integer, dx, dy, dx1, dy1 As Single
        For i = 1 To 2
            dx = Xmouse(i)
            dy = Ymouse(i)
            If Cfix < 1.0 Then
                If Kaxis = 0 Then
                    dx1 = (dx - Xlower) / XYscale + XaxisMin
                    dy1 = (Yupper - dy) / XYscale / Cfix + YaxisMin
                Else
                    dx1 = (dy - Ylower) / XYscale / Cfix + XaxisMin
                    dy1 = (dx - Xlower) / XYscale + YaxisMin
                End If
            Else
                If Kaxis = 0 Then
                    dx1 = Cfix * (dx - Xlower) / XYscale + XaxisMin
                    dy1 = (Yupper - dy) / XYscale + YaxisMin
                Else
                    dx1 = (dy - Ylower) / XYscale + XaxisMin
                    dy1 = Cfix * (dx - Xlower) / XYscale + YaxisMin
                End If
            End If
            Xmouse(i) = dx1
            Ymouse(i) = dy1
        Next
    End Sub
    ''' <summary>
    ''' Converts both mouse corners from pixels to drawing units in place, undoing XYCalc. Example:
    ''' with Cfix 1, XYscale 40, Xlower 20 and XaxisMin 0, pixel x 100 becomes 2. A second call
    ''' would convert again, so pixel values must be read before this runs.
    ''' </summary>
    Public Sub MouseCalc()
        Dim i As Integer, dx, dy, dx1, dy1 As Single
        For i = 1 To 2
            dx = Xmouse(i)
            dy = Ymouse(i)
            If Cfix < 1.0 Then
                dx1 = (dx - Xlower) / XYscale + XaxisMin
                dy1 = (Yupper - dy) / XYscale / Cfix + YaxisMin
            Else
                dx1 = Cfix * (dx - Xlower) / XYscale + XaxisMin
                dy1 = (Yupper - dy) / XYscale + YaxisMin
            End If
            Xmouse(i) = dx1
            Ymouse(i) = dy1
        Next
    End Sub
    ''' <summary>
    ''' Sets ic to 1 when (i1, i2) and (j1, j2) are the same two numbers in either order, else 0.
    ''' The j pair is reversed first when the two differences have opposite signs. Example: (3, 5)
    ''' against (5, 3) gives differences −2 and 2, so j is read as (3, 5) and ic is 1.
    ''' </summary>
    Public Sub NumCheck(ByRef ic As Integer, ByRef i1 As Integer, ByRef i2 As Integer, ByRef j1 As Integer, ByRef j2 As Integer)
        Dim k1, k2 As Integer, xd1, xd2 As Single
        ic = 0
        xd1 = i1 - i2 : xd2 = j1 - j2
        If xd1 * xd2 < 0.0 Then
            k1 = j2 : k2 = j1
        Else
            k1 = j1 : k2 = j2
        End If
        If i1 = k1 And i2 = k2 Then ic = 1
    End Sub
    ''' <summary>
    ''' Loads KdataBackup and Kscreen from SolDMenu.tmp in DirOpen, in the order OptFileOut writes
    ''' them. A missing or unreadable file raises an exception that is swallowed, so the current
    ''' values stay.
    ''' </summary>
    Public Sub OptFileIn()
        Dim Afile As System.IO.StreamReader
        Dim fma As String

        fma = DirOpen & "\SolDMenu.tmp"
        Try
            Afile = New System.IO.StreamReader(fma)
            KdataBackup = Val(Afile.ReadLine())
            Kscreen = Val(Afile.ReadLine())
            Afile.Close()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Saves the two option values one per line, in the order OptFileIn reads them. Unlike the
    ''' reader, it lets a failure to open the file propagate.
    ''' </summary>
    Public Sub OptFileOut()
        Dim Afile As System.IO.StreamWriter
        Dim fma As String

        fma = DirOpen & "\SolDMenu.tmp"
        Afile = New System.IO.StreamWriter(fma)
        Afile.WriteLine(KdataBackup)
        Afile.WriteLine(Kscreen)
        Afile.Close()
    End Sub
    ''' <summary>
    ''' Clears the −1 marks that EyeCheck set on elements k1..k2, so faces can be tested again for a
    ''' new view. Faces marked 1 as interior keep their mark.
    ''' </summary>
    Public Sub OuterReset(ByVal k1 As Integer, ByVal k2 As Integer)
        Dim i, j, n2 As Integer
        If KindElem = 0 Then
            n2 = 6
        End If
        For i = k1 To k2
            For j = 1 To n2
                If KSelem(i, j) < 0 Then
                    KSelem(i, j) = 0
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Hides every shown element with a node on the cut-off side of a plane across axis KE3DCut(1).
    ''' With KE3DCut(2) above 0, the threshold is VE3DCut(1) − VE3DCut(2) and any node below it
    ''' hides the element. Otherwise the threshold is VE3DCut(1) + VE3DCut(2) and any node above it
    ''' does. Hidden elements are never shown again here.
    ''' </summary>
    Public Sub PlaneCutElem()

        Dim i, j, k, n3, n4 As Integer, dbuf1, dbuf2 As Single

        If KindElem = 0 Then
            n4 = 20
        End If

        ' Example: axis X, KE3DCut(2) 1 and VE3DCut 10 and 0.5 give a threshold of 9.5. An element
        ' with a node at x = 9 is hidden; one with every x at 9.5 or more stays.
        If KE3DCut(2) > 0 Then
            dbuf2 = VE3DCut(1) - VE3DCut(2)
        Else
            dbuf2 = VE3DCut(1) + VE3DCut(2)
        End If
        For i = 1 To Nelem
            If KdrawElem(i) > 0 Then
                k = 0
                For j = 1 To n4
                    n3 = NNelem(i, j)
                    Select Case KE3DCut(1)
                        Case 1
                            dbuf1 = Xdata(n3)
                        Case 2
                            dbuf1 = Ydata(n3)
                        Case 3
                            dbuf1 = Zdata(n3)
                    End Select
                    If KE3DCut(2) > 0 Then
                        If dbuf1 < dbuf2 Then
                            k = 1
                        End If
                    ElseIf dbuf1 > dbuf2 Then
                        k = 1
                    End If
                    If k > 0 Then
                        KdrawElem(i) = 0
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills the polygon in Xdraw and Ydraw (entries 1..ncount, rounded to whole pixels) with
    ''' colorx. Outlines it in black when kind is above 0, and disposes the brush it created.
    ''' </summary>
    Public Sub PaintExe(ByRef gr As System.Drawing.Graphics, ByVal ncount As Integer, ByVal colorx As System.Drawing.Color, ByVal kind As Integer)

        Dim i As Integer, Grs As System.Drawing.SolidBrush
        Dim g(ncount - 1) As System.Drawing.Point
        Grs = New System.Drawing.SolidBrush(colorx)
        For i = 1 To ncount
            g(i - 1).X = CInt(Xdraw(i)) : g(i - 1).Y = CInt(Ydraw(i))
        Next

        gr.FillPolygon(Grs, g)
        If kind > 0 Then gr.DrawPolygon(Pens.Black, g)
        Grs.Dispose()
    End Sub
    ''' <summary>
    ''' Projects the view coordinates of the shown elements' nodes onto a screen plane at distance
    ''' rlenscreen: Xscreen = rlenscreen·Xview/Zview and Yscreen = rlenscreen·(Yview − Eyeh)/Zview.
    ''' Example: rlenscreen 100, Xview 2 and Zview 50 give Xscreen 4. Zview must be non-zero for
    ''' every such node.
    ''' </summary>
    Public Sub PerspecCalc(ByVal k1 As Integer, ByVal k2 As Integer, ByVal rlenscreen As Single)
        Dim i, j, np, n2 As Integer
        Dim dbuf As Single
        Dim kdone(Npoint) As Integer

        If KindElem = 0 Then
            n2 = 20
        End If

        For i = k1 To k2
            If KdrawElem(i) > 0 Then
                For j = 1 To n2
                    np = NNelem(i, j)
                    ' kdone stops a node shared by several elements from being projected again.
                    If kdone(np) = 0 Then
                        dbuf = rlenscreen / Zview(np)
                        Xscreen(np) = dbuf * Xview(np)
                        Yscreen(np) = dbuf * (Yview(np) - Eyeh)
                        kdone(np) = 1
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Renumbers nodes to reduce the half bandwidth. Each axis is tried as the primary sort key,
    ''' with the longer of the other two as secondary, and the order with the smallest bandwidth is
    ''' kept. If that beats mbx, Xdata, Ydata, Zdata and NNelem are renumbered; otherwise mb is set
    ''' to mbx. xbuf, ybuf and zbuf give the tie-break keys and are overwritten when the new order
    ''' is applied.
    ''' </summary>
    Public Sub PnumImproveNew(ByRef mb As Integer, ByRef mbx As Integer, ByVal xbuf() As Single, ByVal ybuf() As Single, ByVal zbuf() As Single)
        Dim jx(3), jxm(3), itable(Npoint), npe, nk, nc1, ic, mbtest As Integer
        Dim j, n, i1, j1, ncount As Integer
        Dim dirlen(3), dmax As Single

        If KindElem = 0 Then
            npe = 20
        End If

        For nk = 1 To Nelem
            KdrawElem(nk) = 1
        Next
        AxisCheck(1, Nelem, dmax)
        mbtest = 0
        For n = 1 To 3
            jx(1) = n
            Select Case n
                Case 1 : i1 = 2 : j1 = 3
                Case 2 : i1 = 3 : j1 = 1
                Case 3 : i1 = 1 : j1 = 2
            End Select
            ' Example: with X as primary and extents Y 8 and Z 3, jx becomes (1, 2, 3); if Z were
            ' longer it would be (1, 3, 2).
            dirlen(i1) = AxisMax(i1) - AxisMin(i1)
            dirlen(j1) = AxisMax(j1) - AxisMin(j1)
            If dirlen(i1) > dirlen(j1) Then
                jx(2) = i1 : jx(3) = j1
            Else
                jx(2) = j1 : jx(3) = i1
            End If
            Call ShellSort2(jx, itable, xbuf, ybuf, zbuf)
            Call BandWidth2(mb, itable)
            ncount = 0
            ' The first axis always sets the reference. Later axes replace it only with a strictly
            ' smaller bandwidth, so ties keep the earlier axis.
            If n = 1 Or mb < mbtest Then
                ncount = 1
            End If
            If ncount > 0 Then
                For j = 1 To 3
                    jxm(j) = jx(j)
                Next
                mbtest = mb
            End If
        Next
        If mbtest < mbx Then
            For j = 1 To 3
                jx(j) = jxm(j)
            Next
            ' The best order is sorted again because itable still holds the last axis tried, not
            ' the best one.
            Call ShellSort2(jx, itable, xbuf, ybuf, zbuf)
            Call BandWidth2(mb, itable)
            For j = 1 To Npoint
                Kcomp(j) = itable(j)
            Next
            For j = 1 To Npoint
                xbuf(j) = Xdata(j)
                ybuf(j) = Ydata(j)
                zbuf(j) = Zdata(j)
            Next
            ' Kcomp(old) = new, so node j's coordinates move to slot Kcomp(j); for example,
            ' Kcomp(5) = 2 makes old node 5 node 2. Kcomp must already hold Npoint entries.
            For j = 1 To Npoint
                i1 = Kcomp(j)
                Xdata(i1) = xbuf(j)
                Ydata(i1) = ybuf(j)
                Zdata(i1) = zbuf(j)
            Next
            For nk = 1 To Nelem
                For ic = 1 To npe
                    nc1 = NNelem(nk, ic)
                    NNelem(nk, ic) = Kcomp(nc1)
                Next
            Next
        Else
            mb = mbx
        End If
    End Sub
    ''' <summary>
    ''' Renumbers the nodes of a structured 2-D mesh of m1 rows by m2 elements and reorders its
    ''' elements; the element in row k, column n is (k − 1)·m2 + n. table maps old node numbers to
    ''' new ones, with 0 meaning not yet numbered, and nodes are numbered in the order first met.
    ''' Every node must belong to an element, because coordinates are rebuilt for all Npoint nodes.
    ''' </summary>
    Public Sub ReNumberEP(ByVal kind As Integer, ByVal kround As Integer, ByVal m1 As Integer, ByVal m2 As Integer)
        Dim table(Npoint), ksort(Nelem, 8) As Integer, m, n, k, j, i, ib, j1, j2, ix As Integer
        Dim workX(Npoint), workY(Npoint) As Single

        ' kind 0 fixes old node 1 as new node 1 before any element is visited.
        If kind = 0 Then
            table(1) = 1
            workX(1) = X(1) : workY(1) = Y(1) : i = 1
        Else
            i = 0
        End If

        ' kround 1 walks columns from n = m2 down to 1, and rows 1..m1 within each column, storing
        ' elements in that same order. Example: with m1 2 and m2 3, the new element order is 3, 6,
        ' 2, 5, 1, 4.
        If kround = 1 Then
            j = 0
            For n = m2 To 1 Step -1
                For k = 1 To m1
                    m = (k - 1) * m2 + n
                    For ib = 1 To 8
                        j1 = NNelem(m, ib)
                        If table(j1) = 0 Then
                            i = i + 1
                            table(j1) = i : workX(i) = X(j1) : workY(i) = Y(j1)
                        End If
                    Next
                Next
                For k = 1 To m1
                    m = (k - 1) * m2 + n
                    j = j + 1
                    For ib = 1 To 8
                        ksort(j, ib) = NNelem(m, ib)
                    Next
                Next
            Next
            ' ksort still holds old node numbers here, so they pass through table as they are
            ' written back.
            For ix = 1 To Nelem
                For ib = 1 To 8
                    j1 = ksort(ix, ib)
                    NNelem(ix, ib) = table(j1)
                Next
            Next
            For i = 1 To Npoint
                X(i) = workX(i) : Y(i) = workY(i)
            Next
        Else
            ' For kind 0, the last element of every row is numbered first, before the row-by-row
            ' pass.
            If kind = 0 Then
                For n = 1 To m1
                    j = (n - 1) * m2
                    j1 = j
                    k = m2
                    m = j + k
                    For ib = 1 To 8
                        j2 = NNelem(m, ib)
                        If table(j2) = 0 Then
                            i = i + 1
                            table(j2) = i : workX(i) = X(j2) : workY(i) = Y(j2)
                        End If
                    Next
                Next
            End If

            ' Each row is walked from its last element to its first, and the elements are stored
            ' reversed within the row. Example: with m2 3, row 1's elements 3, 2, 1 become
            ' elements 1, 2, 3.
            For n = 1 To m1
                j = (n - 1) * m2
                j1 = j
                For k = m2 To 1 Step -1
                    m = j + k
                    j1 = j1 + 1
                    For ib = 1 To 8
                        j2 = NNelem(m, ib)
                        If table(j2) = 0 Then
                            i = i + 1
                            table(j2) = i : workX(i) = X(j2) : workY(i) = Y(j2)
                        End If
                        ' In this branch ksort receives new node numbers directly, so the copy
                        ' back needs no lookup.
                        ksort(j1, ib) = table(j2)
                    Next
                Next
                j1 = j
                For k = m2 To 1 Step -1
                    m = j + k
                    j1 = j1 + 1
                    For ib = 1 To 8
                        NNelem(j1, ib) = ksort(j1, ib)
                    Next
                Next
            Next
            For i = 1 To Npoint
                X(i) = workX(i) : Y(i) = workY(i)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Turns a mouse drag into a rotation amount theta of 3 per 50 pixels of drag length, with its
    ''' sign from nzz. kind 1..4 decide which diagonal drag directions give +1 or −1; a drag along
    ''' the other diagonal leaves nzz at 0 and theta at 0. Example: kind 1 with a drag of (30, 40)
    ''' gives nzz −1, length 50 and theta −3.
    ''' </summary>
    Public Sub RotateCalc(ByVal kind As Integer, ByRef theta As Single)

        Dim kxy1, kxy2 As Integer
        Dim nzz As Integer, dtotal As Single
        ' The pixel differences are rounded to whole numbers when assigned to Integer.
        kxy1 = Xmouse(2) - Xmouse(1)
        kxy2 = Ymouse(2) - Ymouse(1)

        Select Case kind
            Case 1
                If kxy1 > 0 Then
                    If kxy2 >= 0 Then
                        nzz = -1
                    Else
                        ' kind is passed ByVal, so setting it to 0 has no effect outside. theta is
                        ' 0 because nzz keeps its initial 0.
                        kind = 0
                    End If
                Else
                    ' A drag with no horizontal movement falls into this branch, together with
                    ' leftward drags.
                    If kxy2 >= 0 Then
                        kind = 0
                    Else
                        nzz = 1
                    End If
                End If
            Case 2
                If kxy1 > 0 Then
                    If kxy2 >= 0 Then
                        kind = 0
                    Else
                        nzz = -1
                    End If
                Else
                    If kxy2 >= 0 Then
                        nzz = 1
                    Else
                        kind = 0
                    End If
                End If
            Case 3
                If kxy1 > 0 Then
                    If kxy2 >= 0 Then
                        nzz = 1
                    Else
                        kind = 0
                    End If
                Else
                    If kxy2 >= 0 Then
                        kind = 0
                    Else
                        nzz = -1
                    End If
                End If
            Case 4
                If kxy1 > 0 Then
                    If kxy2 >= 0 Then
                        kind = 0
                    Else
                        nzz = 1
                    End If
                Else
                    If kxy2 >= 0 Then
                        nzz = -1
                    Else
                        kind = 0
                    End If
                End If
        End Select
        dtotal = Math.Sqrt(kxy1 * kxy1 + kxy2 * kxy2)
        theta = nzz * 3.0 * dtotal / 50.0
    End Sub

    ''' <summary>
    ''' Rounds zb in place, through an Integer, so the scaled value must fit in Integer range. kind
    ''' 0 rounds to a multiple of 10^nb; kind 1 rounds to nb decimal places. Examples: 123.456 with
    ''' kind 1, nb 2 gives 12345.6 → 12346 → 123.46; 1234 with kind 0, nb 1 gives 123.4 → 123 →
    ''' 1230.
    ''' </summary>
    Public Sub RoundTreat(ByVal kind As Integer, ByVal nb As Integer, ByRef zb As Single)
        Dim i As Integer
        If kind = 0 Then
            i = CSng(zb * (10 ^ (-nb)))
            zb = i * (10 ^ nb)
        Else
            i = CSng(zb * (10 ^ nb))
            zb = i * (10 ^ (-nb))
        End If
    End Sub
    ''' <summary>
    ''' Reads an 8-node 2-D mesh. Line order: a title, node and element counts in field 1, a skipped
    ''' header, then one line per element with the material and eight nodes in fields 1..9. Another
    ''' header follows, then X and Y per node. Numbers in field 0 are ignored, so rows must be in
    ''' order.
    ''' </summary>
    Public Sub SfileInputU(ByRef fxx As String)
        Dim Afile As System.IO.StreamReader
        Dim linebuf() As String
        Dim k, i As Integer

        Afile = New System.IO.StreamReader(fxx)

        Title = Afile.ReadLine
        linebuf = Afile.ReadLine.Split(","c)
        Npoint = CInt(linebuf(1))
        linebuf = Afile.ReadLine.Split(","c)
        Nelem = CInt(linebuf(1))

        ReDim NNelem(Nelem, 8), NumMat(Nelem), X(Npoint), Y(Npoint)

        Afile.ReadLine()
        For k = 1 To Nelem
            linebuf = Afile.ReadLine.Split(","c)
            NumMat(k) = CInt(linebuf(1))
            For i = 1 To 8
                NNelem(k, i) = CInt(linebuf(i + 1))
            Next
        Next

        '----------NODAL POINT DATA READ STARTED
        Afile.ReadLine()
        For i = 1 To Npoint
            linebuf = Afile.ReadLine.Split(","c)
            X(i) = CSng(linebuf(1))
            Y(i) = CSng(linebuf(2))
        Next
        Afile.Close()
    End Sub

    ''' <summary>
    ''' Writes the 2-D mesh through the VB file functions. WriteLine quotes strings and separates
    ''' its items with commas; PrintLine writes the prepared rows unchanged.
    ''' </summary>
    Public Sub SfileOut(ByRef fxx As String)
        Dim i As Integer, j As Integer, fbuf As String, fileo As Integer
        fileo = FreeFile()
        FileOpen(fileo, fxx, OpenMode.Output)
        WriteLine(fileo, Title)
        WriteLine(fileo, "節点数", Npoint)
        WriteLine(fileo, "要素数", Nelem)
        WriteLine(fileo, "要素データ (要素番号、材料番号、8節点番号)")
        For i = 1 To Nelem
            fbuf = Str(i) + ",   " + Str(NumMat(i))
            For j = 1 To 8
                fbuf = fbuf + ",   " + Str(NNelem(i, j))
            Next
            PrintLine(fileo, fbuf)
        Next
        WriteLine(fileo, "節点データ（節点番号、Ｘ座標、Ｙ座標）")
        For i = 1 To Npoint
            fbuf = Str(i) + ",   " + Str(X(i)) + ",   " + Str(Y(i))
            PrintLine(fileo, fbuf)
        Next

        FileClose(fileo)
        fbuf = "データをファイルへ保存しました。"
        MsgBox(fbuf, , "ファイル保存完了")

    End Sub
    ''' <summary>
    ''' StreamWriter version of SfileOut, writing the layout SfileInputU reads, with no quotes
    ''' around the title or labels.
    ''' </summary>
    Public Sub SfileOutU(ByRef fxx As String)
        Dim Afile As System.IO.StreamWriter
        Dim fbuf As String
        Dim i, j As Integer

        Afile = New System.IO.StreamWriter(fxx)

        Afile.WriteLine(Title)
        fbuf = "節点数," & Str(Npoint)
        Afile.WriteLine(fbuf)
        fbuf = "要素数," & Str(Nelem)
        Afile.WriteLine(fbuf)

        Afile.WriteLine("要素データ (要素番号、材料番号、8節点番号)")
        For i = 1 To Nelem
            fbuf = Str(i) + ",   " + Str(NumMat(i))
            For j = 1 To 8
                fbuf = fbuf + ",   " + Str(NNelem(i, j))
            Next
            Afile.WriteLine(fbuf)
        Next

        Afile.WriteLine("節点データ（節点番号、Ｘ座標、Ｙ座標）")
        For i = 1 To Npoint
            fbuf = Str(i) + ",   " + Str(X(i)) + ",   " + Str(Y(i))
            Afile.WriteLine(fbuf)
        Next
        Afile.Close()
        fbuf = "データをファイルへ保存しました。"
        MsgBox(fbuf, , "ファイル保存完了")
    End Sub
    ''' <summary>
    ''' Evaluates the 20 quadratic serendipity shape functions of the hexahedron at natural point
    ''' (s, t, u) into Shape, and their derivatives into Ds, Dt and Du. Corners sit at positions 1,
    ''' 3, 5, 7 on u = +1 and 13, 15, 17, 19 on u = −1. Mid-edge nodes take the even positions of
    ''' those faces, and 9..12 sit at u = 0.
    ''' </summary>
    Public Sub ShapeFunc(ByVal s As Single, ByVal t As Single, ByVal u As Single)
        Dim sp1, sm1, s2, tp1, tm1, t2, up1, um1, u2 As Single

        sp1 = 1.0F + s : sm1 = 1.0F - s : s2 = 1.0F - s * s
        tp1 = 1.0F + t : tm1 = 1.0F - t : t2 = 1.0F - t * t
        up1 = 1.0F + u : um1 = 1.0F - u : u2 = 1.0F - u * u
        ' Corner functions are (1 ± s)(1 ± t)(1 ± u)(±s ± t ± u − 2)/8. At node 1, (−1, −1, 1),
        ' Shape(1) is 2·2·2·(1 + 1 + 1 − 2)/8 = 1.
        Shape(1) = sm1 * tm1 * up1 * (-s - t + u - 2.0F) / 8.0F
        ' Mid-edge functions are (1 − ξ²) times two linear factors over 4, where ξ is the
        ' coordinate along the edge; node 2 sits at (0, −1, 1).
        Shape(2) = s2 * tm1 * up1 / 4.0F
        Shape(3) = sp1 * tm1 * up1 * (s - t + u - 2.0F) / 8.0F
        Shape(4) = sp1 * t2 * up1 / 4.0F
        Shape(5) = sp1 * tp1 * up1 * (s + t + u - 2.0F) / 8.0F
        Shape(6) = s2 * tp1 * up1 / 4.0F
        Shape(7) = sm1 * tp1 * up1 * (-s + t + u - 2.0F) / 8.0F
        Shape(8) = sm1 * t2 * up1 / 4.0F
        Shape(9) = sm1 * tm1 * u2 / 4.0F
        Shape(10) = sp1 * tm1 * u2 / 4.0F
        Shape(11) = sp1 * tp1 * u2 / 4.0F
        Shape(12) = sm1 * tp1 * u2 / 4.0F
        Shape(13) = sm1 * tm1 * um1 * (-s - t - u - 2.0F) / 8.0F
        Shape(14) = s2 * tm1 * um1 / 4.0F
        Shape(15) = sp1 * tm1 * um1 * (s - t - u - 2.0F) / 8.0F
        Shape(16) = sp1 * t2 * um1 / 4.0F
        Shape(17) = sp1 * tp1 * um1 * (s + t - u - 2.0F) / 8.0F
        Shape(18) = s2 * tp1 * um1 / 4.0F
        Shape(19) = sm1 * tp1 * um1 * (-s + t - u - 2.0F) / 8.0F
        Shape(20) = sm1 * t2 * um1 / 4.0F
        ' Derivatives follow the product rule. For Ds(1), differentiating (1 − s) and the bracket
        ' (−s − t + u − 2) together gives the bracket (s + t − u + 1 + s).
        Ds(1) = tm1 * up1 * (s + t - u + 1.0F + s) / 8.0F
        Ds(2) = -tm1 * up1 * s / 2.0F
        Ds(3) = tm1 * up1 * (s - t + u - 1.0F + s) / 8.0F
        Ds(4) = t2 * up1 / 4.0F
        Ds(5) = tp1 * up1 * (s + t + u - 1.0F + s) / 8.0F
        Ds(6) = -tp1 * up1 * s / 2.0F
        Ds(7) = tp1 * up1 * (s - t - u + 1.0F + s) / 8.0F
        Ds(8) = -t2 * up1 / 4.0F
        Ds(9) = -tm1 * u2 / 4.0F
        Ds(10) = tm1 * u2 / 4.0F
        Ds(11) = tp1 * u2 / 4.0F
        Ds(12) = -tp1 * u2 / 4.0F
        Ds(13) = tm1 * um1 * (s + t + u + 1.0F + s) / 8.0F
        Ds(14) = -tm1 * um1 * s / 2.0F
        Ds(15) = tm1 * um1 * (s - t - u - 1.0F + s) / 8.0F
        Ds(16) = t2 * um1 / 4.0F
        Ds(17) = tp1 * um1 * (s + t - u - 1.0F + s) / 8.0F
        Ds(18) = -tp1 * um1 * s / 2.0F
        Ds(19) = tp1 * um1 * (s - t + u + 1.0F + s) / 8.0F
        Ds(20) = -t2 * um1 / 4.0F
        Dt(1) = sm1 * up1 * (s + t - u + 1.0F + t) / 8.0F
        Dt(2) = -s2 * up1 / 4.0F
        Dt(3) = sp1 * up1 * (-s + t - u + 1.0F + t) / 8.0F
        Dt(4) = -sp1 * up1 * t / 2.0F
        Dt(5) = sp1 * up1 * (s + t + u - 1.0F + t) / 8.0F
        Dt(6) = s2 * up1 / 4.0F
        Dt(7) = sm1 * up1 * (-s + t + u - 1.0F + t) / 8.0F
        Dt(8) = -sm1 * up1 * t / 2.0F
        Dt(9) = -sm1 * u2 / 4.0F
        Dt(10) = -sp1 * u2 / 4.0F
        Dt(11) = sp1 * u2 / 4.0F
        Dt(12) = sm1 * u2 / 4.0F
        Dt(13) = sm1 * um1 * (s + t + u + 1.0F + t) / 8.0F
        Dt(14) = -s2 * um1 / 4.0F
        Dt(15) = sp1 * um1 * (-s + t + u + 1.0F + t) / 8.0F
        Dt(16) = -sp1 * um1 * t / 2.0F
        Dt(17) = sp1 * um1 * (s + t - u - 1.0F + t) / 8.0F
        Dt(18) = s2 * um1 / 4.0F
        Dt(19) = sm1 * um1 * (-s + t - u - 1.0F + t) / 8.0F
        Dt(20) = -sm1 * um1 * t / 2.0F
        Du(1) = sm1 * tm1 * (-s - t + u - 1.0F + u) / 8.0F
        Du(2) = s2 * tm1 / 4.0F
        Du(3) = sp1 * tm1 * (s - t + u - 1.0F + u) / 8.0F
        Du(4) = sp1 * t2 / 4.0F
        Du(5) = sp1 * tp1 * (s + t + u - 1.0F + u) / 8.0F
        Du(6) = s2 * tp1 / 4.0F
        Du(7) = sm1 * tp1 * (-s + t + u - 1.0F + u) / 8.0F
        Du(8) = sm1 * t2 / 4.0F
        Du(9) = -sm1 * tm1 * u / 2.0F
        Du(10) = -sp1 * tm1 * u / 2.0F
        Du(11) = -sp1 * tp1 * u / 2.0F
        Du(12) = -sm1 * tp1 * u / 2.0F
        Du(13) = sm1 * tm1 * (s + t + u + 1.0F + u) / 8.0F
        Du(14) = -s2 * tm1 / 4.0F
        Du(15) = sp1 * tm1 * (-s + t + u + 1.0F + u) / 8.0F
        Du(16) = -sp1 * t2 / 4.0F
        Du(17) = sp1 * tp1 * (-s - t + u + 1.0F + u) / 8.0F
        Du(18) = -s2 * tp1 / 4.0F
        Du(19) = sm1 * tp1 * (s - t + u + 1.0F + u) / 8.0F
        Du(20) = -sm1 * t2 / 4.0F
    End Sub

    ''' <summary>
    ''' Evaluates the 8-node quadrilateral serendipity functions at (s, t) into Shape(1..8), and
    ''' their derivatives into Ds and Dt. Corners sit at odd positions: (−1, −1), (1, −1), (1, 1),
    ''' (−1, 1), with mid-side nodes between. Check: at s = t = −1, Shape(1) is (−1 + 1 + 1 + 1 + 1
    ''' + 1)/4 = 1.
    ''' </summary>
    Public Sub ShapeFunc2(ByVal s As Single, ByVal t As Single)

        Dim dbuf1, dbuf2, dbuf3, dbuf4, dbuf5, dbuf6 As Single
        dbuf1 = s * 2.0F : dbuf3 = t * 2.0F
        dbuf2 = s * s : dbuf4 = t * t
        dbuf5 = s * t : dbuf6 = dbuf5 * 2.0F
        Shape(1) = (-1.0F + dbuf5 + dbuf2 + dbuf4 - dbuf2 * t - s * dbuf4) / 4.0F
        Shape(2) = (1.0F - t - dbuf2 + dbuf2 * t) / 2.0F
        Shape(3) = (-1.0F - dbuf5 + dbuf2 + dbuf4 - dbuf2 * t + s * dbuf4) / 4.0F
        Shape(4) = (1.0F + s - dbuf4 - s * dbuf4) / 2.0F
        Shape(5) = (-1.0F + dbuf5 + dbuf2 + dbuf4 + dbuf2 * t + s * dbuf4) / 4.0F
        Shape(6) = (1.0F + t - dbuf2 - dbuf2 * t) / 2.0F
        Shape(7) = (-1.0F - dbuf5 + dbuf2 + dbuf4 + dbuf2 * t - s * dbuf4) / 4.0F
        Shape(8) = (1.0F - s - dbuf4 + s * dbuf4) / 2.0F
        Ds(1) = (t + dbuf1 - dbuf6 - dbuf4) / 4.0F
        Ds(2) = -s + dbuf5
        Ds(3) = (-t + dbuf1 - dbuf6 + dbuf4) / 4.0F
        Ds(4) = (1.0F - dbuf4) / 2.0F
        Ds(5) = (t + dbuf1 + dbuf6 + dbuf4) / 4.0F
        Ds(6) = -s - dbuf5
        Ds(7) = (-t + dbuf1 + dbuf6 - dbuf4) / 4.0F
        Ds(8) = (-1.0F + dbuf4) / 2.0F
        Dt(1) = (s + dbuf3 - dbuf2 - dbuf6) / 4.0F
        Dt(2) = (-1.0F + dbuf2) / 2.0F
        Dt(3) = (-s + dbuf3 - dbuf2 + dbuf6) / 4.0F
        Dt(4) = -t - dbuf5
        Dt(5) = (s + dbuf3 + dbuf2 + dbuf6) / 4.0F
        Dt(6) = (1.0F - dbuf2) / 2.0F
        Dt(7) = (-s + dbuf3 + dbuf2 - dbuf6) / 4.0F
        Dt(8) = -t + dbuf5

    End Sub
    ''' <summary>
    ''' Writes into kcbuf the rank of each node after sorting by axis kbuf(1) of Xdata, Ydata or
    ''' Zdata, with ties broken by MiniSort2 on kbuf(2) and kbuf(3). Example: sorted order ncc = (4,
    ''' 1, 3, 2) gives kcbuf(4) = 1, kcbuf(1) = 2, kcbuf(3) = 3 and kcbuf(2) = 4.
    ''' </summary>
    Private Sub ShellSort2(ByVal kbuf() As Integer, _
                                  ByRef kcbuf() As Integer, _
                               ByVal xbuf() As Single, ByVal ybuf() As Single, ByVal zbuf() As Single)

        Dim i As Integer, ncc(Npoint) As Integer, work(Npoint) As Single

        ' The primary key comes from the global coordinates; the tie-break keys come from the
        ' arrays passed in.
        Select Case kbuf(1)
            Case 1
                For i = 1 To Npoint
                    ncc(i) = i : work(i) = Xdata(i)
                Next
            Case 2
                For i = 1 To Npoint
                    ncc(i) = i : work(i) = Ydata(i)
                Next
            Case 3
                For i = 1 To Npoint
                    ncc(i) = i : work(i) = Zdata(i)
                Next
        End Select

        Call ShellSortStd(Npoint, ncc, work)
        Call MiniSort2(kbuf, ncc, work, xbuf, ybuf, zbuf)

        For i = 1 To Npoint
            kcbuf(ncc(i)) = i
        Next
    End Sub
    ''' <summary>
    ''' Sorts work(1..nx) ascending, halving the gap each pass (10 gives 5, 2, 1), and moves nsort
    ''' along so it records where each value came from. Equal values may change order, and nx below
    ''' 2 leaves both arrays unchanged.
    ''' </summary>
    Public Sub ShellSortStd(ByVal nx As Integer, ByRef nsort() As Integer, ByRef work() As Single)
        Dim i, j, gap, n2 As Integer
        Dim sp As Single

        gap = nx
        Do While gap > 1
            gap = gap \ 2
            For i = gap + 1 To nx
                sp = work(i) : n2 = nsort(i)
                j = i - gap
                ' The insertion step stops once j reaches 0 or below, so index 0 is never
                ' compared.
                Do While work(j) >= sp
                    work(j + gap) = work(j) : nsort(j + gap) = nsort(j)
                    j = j - gap
                    If j <= 0 Then Exit Do
                Loop
                work(j + gap) = sp : nsort(j + gap) = n2
            Next
        Loop
    End Sub
    ''' <summary>
    ''' Reads an 8-node mesh in the SfileInputU layout, with a Z coordinate as field 3 of each node
    ''' line.
    ''' </summary>
    Public Sub SnFileInputU(ByRef fxx As String)
        Dim Afile As System.IO.StreamReader
        Dim linebuf() As String
        Dim k, i As Integer

        Afile = New System.IO.StreamReader(fxx)

        Title = Afile.ReadLine
        linebuf = Afile.ReadLine.Split(","c)
        Npoint = CInt(linebuf(1))
        linebuf = Afile.ReadLine.Split(","c)
        Nelem = CInt(linebuf(1))

        ReDim NNelem(Nelem, 8), NumMat(Nelem), X(Npoint), Y(Npoint), Z(Npoint)

        Afile.ReadLine()
        For k = 1 To Nelem
            linebuf = Afile.ReadLine.Split(","c)
            NumMat(k) = CInt(linebuf(1))
            For i = 1 To 8
                NNelem(k, i) = CInt(linebuf(i + 1))
            Next
        Next

        '----------NODAL POINT DATA READ STARTED
        Afile.ReadLine()
        For i = 1 To Npoint
            linebuf = Afile.ReadLine.Split(","c)
            X(i) = CSng(linebuf(1))
            Y(i) = CSng(linebuf(2))
            Z(i) = CSng(linebuf(3))
        Next
        Afile.Close()
    End Sub

    ''' <summary>
    ''' Writes the layout SnFileInputU reads, with X, Y and Z per node.
    ''' </summary>
    Public Sub SnFileOutU(ByRef fxx As String)
        Dim Afile As System.IO.StreamWriter
        Dim fbuf As String
        Dim i, j As Integer

        Afile = New System.IO.StreamWriter(fxx)

        Afile.WriteLine(Title)
        fbuf = "節点数," & Str(Npoint)
        Afile.WriteLine(fbuf)
        fbuf = "要素数," & Str(Nelem)
        Afile.WriteLine(fbuf)

        Afile.WriteLine("要素データ (要素番号、材料番号、8節点番号)")
        For i = 1 To Nelem
            fbuf = Str(i) + ",   " + Str(NumMat(i))
            For j = 1 To 8
                fbuf = fbuf + ",   " + Str(NNelem(i, j))
            Next
            Afile.WriteLine(fbuf)
        Next

        Afile.WriteLine("節点データ（節点番号、Ｘ座標、Ｙ座標、Z座標）")
        For i = 1 To Npoint
            fbuf = Str(i) + ",   " + Str(X(i)) + ",   " + Str(Y(i))
            fbuf = fbuf + ",   " + Str(Z(i))
            Afile.WriteLine(fbuf)
        Next
        Afile.Close()
        fbuf = "データをファイルへ保存しました。"
        MsgBox(fbuf, , "ファイル保存完了")
    End Sub
    ''' <summary>
    ''' Draws the elements either as painted faces or as a wireframe. With KrearTreat above 0, it
    ''' fills the NSdraw faces in the order SurfSort left in KEorder and KSorder, so later faces
    ''' cover earlier ones. Otherwise it outlines every face of the shown elements k1..k2. In
    ''' painted mode, the face named by KmouseElem and KmouseSurf is labelled whatever the label
    ''' flags say.
    ''' </summary>
    Public Sub SurfaceDrawC(ByRef gr As System.Drawing.Graphics, ByVal k1 As Integer, ByVal k2 As Integer, ByVal kind As Integer)
        Dim m1, m2, i, j, ib, nw, nn, npe, nsurf, nm, ie, e3 As Integer
        Dim Y1, Y2, Z1, Z2 As Single
        Dim fbuf As String
        Dim fontnum As New System.Drawing.Font("ＭＳ ゴシック", KnumSize)
        Dim fontsurf As New System.Drawing.Font("ＭＳ ゴシック", KnumSb, System.Drawing.FontStyle.Bold)
        Dim Xave, Yave As Single

        If KindElem = 0 Then
            nsurf = 6 : npe = 8 : nn = 20
        End If

        If KrearTreat > 0 Then
            For j = 1 To NSdraw
                m1 = KEorder(j) : m2 = KSorder(j)
                If KindElem = 0 Then
                    Call SurfaceSet(m1, m2, KsurfPoint)
                End If
                For i = 1 To npe
                    nw = KsurfPoint(i)
                    Y1 = Xscreen(nw) : Z1 = Yscreen(nw)
                    Call XYCalc(Y1, Z1)
                    Xdraw(i) = Y1 : Ydraw(i) = Z1
                Next
                ' Materials cycle through seven colours: material 1 is white and 2 light blue, and
                ' material 9 gives (9 − 1) Mod 7 = 1, light blue again.
                nm = (NumMat(m1) - 1) Mod 7
                Select Case nm
                    Case 0
                        Call PaintExe(gr, npe, Color.White, kind)
                    Case 1
                        Call PaintExe(gr, npe, Color.LightBlue, kind)
                    Case 2
                        Call PaintExe(gr, npe, Color.LightGreen, kind)
                    Case 3
                        Call PaintExe(gr, npe, Color.LightCyan, kind)
                    Case 4
                        Call PaintExe(gr, npe, Color.LightPink, kind)
                    Case 5
                        Call PaintExe(gr, npe, Color.LightYellow, kind)
                    Case 6
                        Call PaintExe(gr, npe, Color.LightGray, kind)
                End Select
                If KnumDisp > 0 Then
                    Xave = 0.0 : Yave = 0.0
                    For i = 1 To npe
                        Xave = Xave + Xdraw(i)
                        Yave = Yave + Ydraw(i)
                        If KdispPNum > 0 Then
                            nw = KsurfPoint(i)
                            Y1 = Xdraw(i) : Z1 = Ydraw(i)
                            fbuf = LTrim(Str(nw))
                            gr.DrawString(fbuf, fontnum, Brushes.Black, Y1, Z1)
                        End If
                    Next
                    If KdispSNum > 0 Then
                        Y1 = Xave / npe : Z1 = Yave / npe
                        fbuf = "(" + LTrim(Str(m2)) + ")"
                        gr.DrawString(fbuf, fontnum, Brushes.Black, Y1, Z1)
                    End If
                    If KdispENum > 0 Then
                        Xave = 0.0 : Yave = 0.0
                        ' The element number is placed at the mean screen position of all 20
                        ' nodes, not of the face.
                        For ib = 1 To nn
                            m2 = NNelem(m1, ib)
                            Y1 = Xscreen(m2) : Z1 = Yscreen(m2)
                            Call XYCalc(Y1, Z1)
                            Xave = Xave + Y1 : Yave = Yave + Z1
                        Next
                        Y1 = Xave / nn : Z1 = Yave / nn
                        fbuf = LTrim(Str(m1))
                        gr.DrawString(fbuf, fontsurf, Brushes.Black, Y1, Z1)
                    End If
                End If
            Next

        Else
            For i = k1 To k2
                If KdrawElem(i) > 0 Then
                    For j = 1 To nsurf
                        If KindElem = 0 Then
                            SurfaceSet(i, j, KsurfPoint)
                        End If
                        ' Starting from the last ring node closes the outline, because the first
                        ' line runs from node 8 to node 1.
                        nw = KsurfPoint(npe)
                        Y1 = Xscreen(nw) : Z1 = Yscreen(nw)
                        Call XYCalc(Y1, Z1)
                        Xave = 0.0 : Yave = 0.0
                        For ib = 1 To npe
                            nw = KsurfPoint(ib)
                            Y2 = Xscreen(nw) : Z2 = Yscreen(nw)
                            Call XYCalc(Y2, Z2)
                            Xave = Xave + Y2 : Yave = Yave + Z2
                            gr.DrawLine(Pens.Black, Y1, Z1, Y2, Z2)
                            Y1 = Y2 : Z1 = Z2
                        Next
                        If KnumDisp > 0 And KdispSNum > 0 Then
                            Y2 = Xave / npe : Z2 = Yave / npe
                            fbuf = "(" + LTrim(Str(j)) + ")"
                            gr.DrawString(fbuf, fontnum, Brushes.Black, Y2, Z2)
                        End If
                    Next
                End If
            Next
            If KnumDisp > 0 Then
                For i = k1 To k2
                    If KdrawElem(i) > 0 Then
                        Xave = 0.0 : Yave = 0.0
                        For ib = 1 To nn
                            ie = NNelem(i, ib)
                            Y1 = Xscreen(ie) : Z1 = Yscreen(ie)
                            Call XYCalc(Y1, Z1)
                            If KdispPNum > 0 Then
                                fbuf = LTrim(Str(ie))
                                gr.DrawString(fbuf, fontnum, Brushes.Black, Y1, Z1)
                            End If
                            Xave = Xave + Y1 : Yave = Yave + Z1
                        Next
                        If KdispENum > 0 Then
                            Y2 = Xave / nn : Z2 = Yave / nn
                            fbuf = LTrim(Str(i))
                            gr.DrawString(fbuf, fontsurf, Brushes.Black, Y2, Z2)
                        End If
                    End If
                Next
            End If
        End If

        ' The highlighted face is labelled only if it is among the faces SurfSort listed.
        If KrearTreat > 0 And k1 <= KmouseElem And KmouseElem <= k2 Then
            e3 = 0
            For j = 1 To NSdraw
                m1 = KEorder(j) : m2 = KSorder(j)
                If m1 = KmouseElem And m2 = KmouseSurf Then
                    e3 = 1 : Exit For
                End If
            Next
            If e3 > 0 Then
                If KindElem = 0 Then
                    SurfaceSet(m1, m2, KsurfPoint)
                End If
                For i = 1 To npe
                    nw = KsurfPoint(i)
                    Y1 = Xscreen(nw) : Z1 = Yscreen(nw)
                    Call XYCalc(Y1, Z1)
                    Xdraw(i) = Y1 : Ydraw(i) = Z1
                Next
                Xave = 0.0 : Yave = 0.0
                For i = 1 To npe
                    Xave = Xave + Xdraw(i) : Yave = Yave + Ydraw(i)
                    nw = KsurfPoint(i)
                    Y1 = Xdraw(i) : Z1 = Ydraw(i)
                    fbuf = LTrim(Str(nw))
                    gr.DrawString(fbuf, fontnum, Brushes.Black, Y1, Z1)
                Next
                Y1 = Xave / npe : Z1 = Yave / npe
                fbuf = "(" + LTrim(Str(m2)) + ")"
                gr.DrawString(fbuf, fontnum, Brushes.Black, Y1, Z1)
                Xave = 0.0 : Yave = 0.0
                For ib = 1 To nn
                    m2 = NNelem(m1, ib)
                    Y1 = Xscreen(m2) : Z1 = Yscreen(m2)
                    Call XYCalc(Y1, Z1)
                    Xave = Xave + Y1 : Yave = Yave + Z1
                Next
                Y1 = Xave / nn : Z1 = Yave / nn
                fbuf = LTrim(Str(m1))
                gr.DrawString(fbuf, fontsurf, Brushes.Black, Y1, Z1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills kbuf(1..8) with the node ring of face kb of element ib, alternating corner and
    ''' mid-edge nodes and starting at a corner. Faces 1 and 2 are u = +1 and u = −1, 3 and 4 are t
    ''' = −1 and t = +1, and 5 and 6 are s = +1 and s = −1. In each, (ring 2 − centre) × (ring 4 −
    ''' centre) points out of the element in natural coordinates, which EyeCheck relies on.
    ''' </summary>
    Public Sub SurfaceSet(ByVal ib As Integer, ByVal kb As Integer, ByRef kbuf() As Integer)
        Select Case kb
            Case 1
                kbuf(1) = NNelem(ib, 1) : kbuf(2) = NNelem(ib, 2)
                kbuf(3) = NNelem(ib, 3) : kbuf(4) = NNelem(ib, 4)
                kbuf(5) = NNelem(ib, 5) : kbuf(6) = NNelem(ib, 6)
                kbuf(7) = NNelem(ib, 7) : kbuf(8) = NNelem(ib, 8)
            Case 2
                kbuf(1) = NNelem(ib, 13) : kbuf(2) = NNelem(ib, 20)
                kbuf(3) = NNelem(ib, 19) : kbuf(4) = NNelem(ib, 18)
                kbuf(5) = NNelem(ib, 17) : kbuf(6) = NNelem(ib, 16)
                kbuf(7) = NNelem(ib, 15) : kbuf(8) = NNelem(ib, 14)
            Case 3
                kbuf(1) = NNelem(ib, 1) : kbuf(2) = NNelem(ib, 9)
                kbuf(3) = NNelem(ib, 13) : kbuf(4) = NNelem(ib, 14)
                kbuf(5) = NNelem(ib, 15) : kbuf(6) = NNelem(ib, 10)
                kbuf(7) = NNelem(ib, 3) : kbuf(8) = NNelem(ib, 2)
            Case 4
                kbuf(1) = NNelem(ib, 5) : kbuf(2) = NNelem(ib, 11)
                kbuf(3) = NNelem(ib, 17) : kbuf(4) = NNelem(ib, 18)
                kbuf(5) = NNelem(ib, 19) : kbuf(6) = NNelem(ib, 12)
                kbuf(7) = NNelem(ib, 7) : kbuf(8) = NNelem(ib, 6)
            Case 5
                kbuf(1) = NNelem(ib, 3) : kbuf(2) = NNelem(ib, 10)
                kbuf(3) = NNelem(ib, 15) : kbuf(4) = NNelem(ib, 16)
                kbuf(5) = NNelem(ib, 17) : kbuf(6) = NNelem(ib, 11)
                kbuf(7) = NNelem(ib, 5) : kbuf(8) = NNelem(ib, 4)
            Case 6
                kbuf(1) = NNelem(ib, 7) : kbuf(2) = NNelem(ib, 12)
                kbuf(3) = NNelem(ib, 19) : kbuf(4) = NNelem(ib, 20)
                kbuf(5) = NNelem(ib, 13) : kbuf(6) = NNelem(ib, 9)
                kbuf(7) = NNelem(ib, 1) : kbuf(8) = NNelem(ib, 8)
        End Select
    End Sub
    ''' <summary>
    ''' Lists each face with KSelem 0 of the shown elements k1..k2 in KEorder and KSorder, then
    ''' reorders the list pairwise with DistComp. Whenever the face at position i is nearer than the
    ''' one at j, they swap, so farther faces move forward and are painted first. Each position is
    ''' compared with every later one, so the work grows with the square of NSdraw.
    ''' </summary>
    Public Sub SurfSort(ByVal k1 As Integer, ByVal k2 As Integer)
        Dim itable(8), nsurf, npe As Integer, i, j, i1, ncount, nk1, nk2, isf1, isf2, kbuf As Integer

        If KindElem = 0 Then
            nsurf = 6 : npe = 8
        End If

        NSdraw = 0
        For i = k1 To k2
            If KdrawElem(i) > 0 Then
                For j = 1 To nsurf
                    If KSelem(i, j) = 0 Then
                        NSdraw = NSdraw + 1
                    End If
                Next
            End If
        Next
        ReDim KEorder(NSdraw), KSorder(NSdraw)
        ncount = 0
        For i = k1 To k2
            If KdrawElem(i) > 0 Then
                For j = 1 To nsurf
                    If KSelem(i, j) = 0 Then
                        ncount = ncount + 1 : KEorder(ncount) = i : KSorder(ncount) = j
                    End If
                Next
            End If
        Next
        For i = 1 To NSdraw - 1
            nk1 = KEorder(i) : isf1 = KSorder(i)
            If KindElem = 0 Then
                SurfaceSet(nk1, isf1, KsurfPoint)
            End If
            For j = (i + 1) To NSdraw
                nk2 = KEorder(j) : isf2 = KSorder(j)
                If KindElem = 0 Then
                    SurfaceSet(nk2, isf2, itable)
                End If
                ' DistComp compares KsurfPoint (the face at i) with itable (the face at j); ic 0
                ' means the face at i is nearer.
                DistComp(kbuf, itable)
                If kbuf = 0 Then
                    KEorder(i) = nk2 : KSorder(i) = isf2
                    KEorder(j) = nk1 : KSorder(j) = isf1
                    ' After a swap, KsurfPoint takes the ring now at position i, so later
                    ' comparisons in this pass use the new face.
                    nk1 = nk2 : isf1 = isf2
                    For i1 = 1 To npe
                        KsurfPoint(i1) = itable(i1)
                    Next
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Restores the seven file names from SolidData.tmp in DirOpen, one per line in the order
    ''' TmpFileOut writes them. A missing file is ignored, and lines past the end give Nothing.
    ''' </summary>
    Public Sub TmpFileIn()
        Dim Afile As System.IO.StreamReader
        Dim fma As String

        fma = DirOpen & "\SolidData.tmp"
        Try
            Afile = New System.IO.StreamReader(fma)
            Faum = Afile.ReadLine()
            Faun = Afile.ReadLine()
            Fauz = Afile.ReadLine()
            Fauc = Afile.ReadLine()
            Fm = Afile.ReadLine()
            Fmesh = Afile.ReadLine()
            Fy = Afile.ReadLine()
            Afile.Close()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Saves the seven file names one per line, in the order TmpFileIn reads them.
    ''' </summary>
    Public Sub TmpFileOut()
        Dim Afile As System.IO.StreamWriter
        Dim fma As String

        fma = DirOpen & "\SolidData.tmp"
        Afile = New System.IO.StreamWriter(fma)
        Afile.WriteLine(Faum)
        Afile.WriteLine(Faun)
        Afile.WriteLine(Fauz)
        Afile.WriteLine(Fauc)
        Afile.WriteLine(Fm)
        Afile.WriteLine(Fmesh)
        Afile.WriteLine(Fy)

        Afile.Close()
    End Sub
    ''' <summary>
    ''' Replaces tr2buf with tr2buf × tr1buf, with tr2buf on the left. tr2buf is copied to temp
    ''' first because it is overwritten while its old values are still needed.
    ''' </summary>
    Public Sub TmatMulti(ByRef tr1buf(,) As Single, ByRef tr2buf(,) As Single)

        Dim temp(4, 4) As Single, i, j, n As Integer, dbuf As Single

        For i = 1 To 4
            For j = 1 To 4
                temp(i, j) = tr2buf(i, j)
            Next
        Next
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + temp(i, n) * tr1buf(n, j)
                Next
                tr2buf(i, j) = dbuf
            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds TransMat = T · Rx · Ry · Rz from a translation (xs, ys, zs) and rotations in degrees
    ''' about X, Y and Z. On a column vector, as in ModelTrans, the Z rotation acts first, then Y,
    ''' then X, then the translation. With all angles 0, TransMat is the pure translation.
    ''' </summary>
    Public Sub TmatrixCalA(ByVal xs As Single, ByVal ys As Single, ByVal zs As Single, ByVal xr As Single, ByVal yr As Single, ByVal zr As Single)

        Dim i, j, n As Integer, dbuf, dcos, dsin, radx, rady, radz As Single
        Dim tr1(4, 4) As Single, tr2(4, 4) As Single, tr3(4, 4) As Single, tr4(4, 4) As Single

        ' dcos holds the degree-to-radian factor π/180 for a moment before it is reused for
        ' cosines.
        dcos = Pai / 180.0 : radx = xr * dcos
        rady = yr * dcos : radz = zr * dcos

        For i = 1 To 4
            tr1(i, i) = 1.0
        Next
        tr1(1, 4) = xs : tr1(2, 4) = ys
        tr1(3, 4) = zs

        dcos = Math.Cos(radx)
        dsin = Math.Sin(radx)
        tr2(1, 1) = 1.0
        tr2(2, 2) = dcos
        tr2(2, 3) = -dsin
        tr2(3, 2) = dsin
        tr2(3, 3) = dcos
        tr2(4, 4) = 1.0
        dcos = Math.Cos(rady)
        dsin = Math.Sin(rady)
        tr3(1, 1) = dcos
        tr3(1, 3) = dsin
        tr3(2, 2) = 1.0
        tr3(3, 1) = -dsin
        tr3(3, 3) = dcos
        tr3(4, 4) = 1.0
        dcos = Math.Cos(radz)
        dsin = Math.Sin(radz)

        tr4(1, 1) = dcos
        tr4(1, 2) = -dsin
        tr4(2, 1) = dsin
        tr4(2, 2) = dcos
        tr4(3, 3) = 1.0
        tr4(4, 4) = 1.0

        ' The product is built in three steps, each with a fresh sum: TransMat = tr1·tr2, then tr1
        ' = TransMat·tr3, then TransMat = tr1·tr4.
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + tr1(i, n) * tr2(n, j)
                Next
                TransMat(i, j) = dbuf
            Next
        Next
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + TransMat(i, n) * tr3(n, j)
                Next
                tr1(i, j) = dbuf
            Next
        Next
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + tr1(i, n) * tr4(n, j)
                Next
                TransMat(i, j) = dbuf
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds the same rotation product as TmatrixCalA, Rx · Ry · Rz from degrees, but without
    ''' translation, into trbuf. tr1 is the identity, so the first multiplication only copies tr2.
    ''' </summary>
    Public Sub TmatrixCalD(ByVal xr As Single, ByVal yr As Single, ByVal zr As Single, ByRef trbuf(,) As Single)
        Dim i, j, n As Integer, dbuf, dcos, dsin, radx, rady, radz As Single
        Dim tr1(4, 4) As Single, tr2(4, 4) As Single, tr3(4, 4) As Single, tr4(4, 4) As Single

        dcos = Pai / 180.0
        radx = xr * dcos : rady = yr * dcos : radz = zr * dcos

        For i = 1 To 4
            tr1(i, i) = 1.0
        Next

        dcos = Math.Cos(radx) : dsin = Math.Sin(radx)
        tr2(1, 1) = 1.0
        tr2(2, 2) = dcos : tr2(2, 3) = -dsin
        tr2(3, 2) = dsin : tr2(3, 3) = dcos
        tr2(4, 4) = 1.0

        dcos = Math.Cos(rady) : dsin = Math.Sin(rady)
        tr3(1, 1) = dcos : tr3(1, 3) = dsin
        tr3(2, 2) = 1.0
        tr3(3, 1) = -dsin : tr3(3, 3) = dcos
        tr3(4, 4) = 1.0

        dcos = Math.Cos(radz) : dsin = Math.Sin(radz)
        tr4(1, 1) = dcos : tr4(1, 2) = -dsin
        tr4(2, 1) = dsin : tr4(2, 2) = dcos
        tr4(3, 3) = 1.0
        tr4(4, 4) = 1.0

        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + tr1(i, n) * tr2(n, j)
                Next
                trbuf(i, j) = dbuf
            Next
        Next
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + trbuf(i, n) * tr3(n, j)
                Next
                tr1(i, j) = dbuf
            Next
        Next
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + tr1(i, n) * tr4(n, j)
                Next
                trbuf(i, j) = dbuf
            Next
        Next

    End Sub
    ''' <summary>
    ''' Like TmatrixCalD, except that each of the three matrices is the transpose of its counterpart
    ''' there, a rotation by the negated angle. They are multiplied in the same X, Y, Z order into
    ''' trbuf.
    ''' </summary>
    Public Sub TmatrixCalE(ByVal xr As Single, ByVal yr As Single, ByVal zr As Single, ByRef trbuf(,) As Single)

        Dim i, j, n As Integer, dbuf, dcos, dsin, radx, rady, radz As Single
        Dim tr1(4, 4) As Single, tr2(4, 4) As Single, tr3(4, 4) As Single, tr4(4, 4) As Single

        dcos = Pai / 180.0
        radx = xr * dcos : rady = yr * dcos : radz = zr * dcos

        For i = 1 To 4
            tr1(i, i) = 1.0
        Next

        dcos = Math.Cos(radx) : dsin = Math.Sin(radx)
        tr2(1, 1) = 1.0
        tr2(2, 2) = dcos : tr2(2, 3) = dsin
        tr2(3, 2) = -dsin : tr2(3, 3) = dcos
        tr2(4, 4) = 1.0

        dcos = Math.Cos(rady) : dsin = Math.Sin(rady)
        tr3(1, 1) = dcos : tr3(1, 3) = -dsin
        tr3(2, 2) = 1.0
        tr3(3, 1) = dsin : tr3(3, 3) = dcos
        tr3(4, 4) = 1.0

        dcos = Math.Cos(radz) : dsin = Math.Sin(radz)
        tr4(1, 1) = dcos : tr4(1, 2) = dsin
        tr4(2, 1) = -dsin : tr4(2, 2) = dcos
        tr4(3, 3) = 1.0
        tr4(4, 4) = 1.0

        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + tr1(i, n) * tr2(n, j)
                Next
                trbuf(i, j) = dbuf
            Next
        Next
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + trbuf(i, n) * tr3(n, j)
                Next
                tr1(i, j) = dbuf
            Next
        Next
        For i = 1 To 4
            For j = 1 To 4
                dbuf = 0.0
                For n = 1 To 4
                    dbuf = dbuf + tr1(i, n) * tr4(n, j)
                Next
                trbuf(i, j) = dbuf
            Next
        Next
    End Sub
    ''' <summary>
    ''' Puts the entry waiting in UFile(k, 0) at the top of recent list k, then saves all lists. If
    ''' slots 2..6 hold the same name, the entries above it shift down over it; otherwise all shift
    ''' down and slot 6 is lost. Only slots 2..6 are searched. Example: list A, B, C, D, E, F with C
    ''' waiting gives C, A, B, D, E, F.
    ''' </summary>
    Public Sub UFileAdd(ByVal k As Integer)
        Dim i, j As Integer, ncc As Integer

        ncc = 0
        For i = 2 To 6
            If UFile(k, i) = UFile(k, 0) Then
                For j = i - 1 To 0 Step -1
                    UFile(k, j + 1) = UFile(k, j)
                Next
                ncc = 1
                Exit For
            End If
        Next
        If ncc = 0 Then
            For i = 5 To 0 Step -1
                UFile(k, i + 1) = UFile(k, i)
            Next
        End If
        Call UseFileOut()
    End Sub
    ''' <summary>
    ''' Loads five recent-file lists of six names each from UseFile.tmp in DirOpen, leaving slot 0
    ''' alone. A missing file is ignored, and lines past the end give Nothing.
    ''' </summary>
    Public Sub UseFileIn()
        Dim Afile As System.IO.StreamReader
        Dim fma As String

        fma = DirOpen & "\UseFile.tmp"
        Try
            Dim i, j As Integer
            Afile = New System.IO.StreamReader(fma)
            For i = 1 To 5
                For j = 1 To 6
                    UFile(i, j) = Afile.ReadLine()
                Next
            Next
            Afile.Close()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Writes the 30 names in the order UseFileIn reads them.
    ''' </summary>
    Public Sub UseFileOut()
        Dim Afile As System.IO.StreamWriter
        Dim fma As String
        Dim i, j As Integer

        fma = DirOpen & "\UseFile.tmp"
        Afile = New System.IO.StreamWriter(fma)
        For i = 1 To 5
            For j = 1 To 6
                Afile.WriteLine(UFile(i, j))
            Next
        Next
        Afile.Close()
    End Sub
    ''' <summary>
    ''' Maps a drawing point to pixels in place: x runs right from Xlower and y up from Yupper, with
    ''' Cfix applied on the axis DrawScale chose. Example: with Cfix 1, XYscale 40, XaxisMin 0 and
    ''' Xlower 20, x = 2 becomes 100, the inverse of MouseCalc's example.
    ''' </summary>
    Public Sub XYCalc(ByRef xb As Single, ByRef yb As Single)
        Dim dxa, dya As Single
        dxa = xb - XaxisMin : dya = yb - YaxisMin
        If Cfix < 1.0 Then
            xb = dxa * XYscale + Xlower
            yb = Yupper - dya * XYscale * Cfix
        Else
            xb = dxa * XYscale / Cfix + Xlower
            yb = Yupper - dya * XYscale
        End If
    End Sub
    ''' <summary>
    ''' XYCalc with a swapped layout when icheck is not 0: Y runs along the horizontal from Xlower,
    ''' and X runs along the vertical from Ylower. This matches DrawScale's icheck 1 and the Kaxis
    ''' branch of MouseCalc2.
    ''' </summary>
    Public Sub XYCalc2(ByRef icheck As Integer, ByRef xb As Single, ByRef yb As Single)
        Dim dxa, dya As Single
        dxa = xb - XaxisMin : dya = yb - YaxisMin
        If Cfix < 1.0 Then
            If icheck = 0 Then
                xb = dxa * XYscale + Xlower
                yb = Yupper - dya * XYscale * Cfix
            Else
                xb = dya * XYscale + Xlower
                yb = dxa * XYscale * Cfix + Ylower
            End If
        Else
            If icheck = 0 Then
                xb = dxa * XYscale / Cfix + Xlower
                yb = Yupper - dya * XYscale
            Else
                xb = dya * XYscale / Cfix + Xlower
                yb = dxa * XYscale + Ylower
            End If
        End If
    End Sub
End Module
