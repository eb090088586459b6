''' <summary>
''' Builds a three-dimensional mesh of 20-node elements by sweeping an 8-node planar cross-section,
''' read from a left end-face file, through SolDCom.Nsect sections, and writes the elements,
''' materials and coordinates into the shared SolDCom arrays. The Load handler fixes the order of
''' calls. LeftPlaneData reads the face, and RightPlaneData optionally matches a right face to it.
''' NodeCount then sizes the corner-only mid planes and, for revolved bodies, builds the axis wedge
''' table. After that the plane generators append coordinates plane by plane through SectStore, and
''' the element generators assemble connectivity using the same numbering offsets. The module fields
''' carry counts and planar tables from step to step, so each step depends on the ones before it
''' having run.
''' </summary>
Public Class MeshAuz5M

    '     Auto-Mesh for 5-Material（５材料自動メッシュ生成）
    '     11/12/2011

    '       自動メッシュの生成
    '                           11/12/2011
    '                           12/17/2011


    Dim KindRad, Ncenter, Nelemb, Npadd, Npbase, Npointb, Npv, NRb, Ns2 As Integer
    ''' <summary>
    ''' Per-node and per-element tables of the planar section. Jpoint is 0 for a node first met as
    ''' an element corner and 1 for one first met as a midside node. NumNodeV numbers the corner
    ''' nodes compactly for the corner-only planes. NLelem holds each face element's 8 nodes after
    ''' any axis renumbering. NLadd columns 0 to 7 hold the axis-edge index, the added-point numbers
    ''' and the neighbour links built in NodeCount.
    ''' </summary>
    Dim Jpoint(), NLadd(,), NLelem(,), NRelem(,), NumMatL(), NumNodeV() As Integer
    ''' <summary>
    ''' Direction cosines, indices 1 to 3, of the local x and y axes for the plane MeshPlaneCalc is
    ''' currently placing; either copied from the left face or rebuilt from interpolated angles.
    ''' </summary>
    Dim CosXb(3), CosYb(3) As Single
    ''' <summary>
    ''' XL and YL are left-face planar coordinates measured from SolDCom.XBL and YBL; LeftPlaneCalc
    ''' may extend them with the XLadd and YLadd axis points, which then sit at indices above
    ''' Npointb.
    ''' </summary>
    Dim XLadd(), YLadd(), XL(), YL(), XLdat(), YLdat(), ZLdat() As Single
    ''' <summary>
    ''' XR and YR hold right-face coordinates stored under the matching left-face node number, so
    ''' index i in XL and XR describes the same node at the two ends.
    ''' </summary>
    Dim XM(), YM(), XR(), YR(), XRdat(), YRdat(), ZRdat() As Single



    ''' <summary>
    ''' Appends two points to XLadd and YLadd, one between left-face nodes i1 and i2 and one between
    ''' i2 and i3, and advances Npadd by two, so the caller finds them at Npadd-1 and Npadd. Nearly
    ''' collinear nodes give plain chord midpoints; otherwise the points are the angle midpoints of
    ''' the two arcs of the circle through the nodes. The arrays must already be sized for the final
    ''' Npadd.
    ''' </summary>
    Private Sub AddPoint(ByVal i1 As Integer, ByVal i2 As Integer,
                             ByVal i3 As Integer)

        Dim area, bmin, dx1, dx2, dx3 As Single
        Dim x1, x2, x3, y1, y2, y3 As Single

        Dim xc, yc As Single
        Dim rc, th1, th2, th3 As Single

        x1 = XL(i1)
        y1 = YL(i1)
        x2 = XL(i2)
        y2 = YL(i2)
        x3 = XL(i3)
        y3 = YL(i3)

        dx1 = x3 - x1
        dx2 = y3 - y1
        dx3 = dx1 * dx1 + dx2 * dx2
        ' The threshold scales with the squared span from node 1 to node 3, so the straightness
        ' test does not depend on model units. Example: nodes (0,0), (1,0.0001), (2,0) give dx3 =
        ' 4 and bmin = 0.004, while AreaCalc returns 0.0002, so the straight branch is taken.
        bmin = 0.001 * dx3

        ' The argument order 1, 3, 2 still yields twice the triangle's signed area; only its
        ' magnitude is used here.
        AreaCalc(area, x1, y1, x3, y3, x2, y2)

        ' ７章式(3.79)
        If Math.Abs(area) < bmin Then       ' area < bmin
            ' The straight case also keeps CircleData away from collinear input, where its
            ' determinant would be zero or close to it.
            Npadd = Npadd + 1
            XLadd(Npadd) = 0.5 * (x1 + x2)
            YLadd(Npadd) = 0.5 * (y1 + y2)
            Npadd = Npadd + 1
            XLadd(Npadd) = 0.5 * (x3 + x2)
            YLadd(Npadd) = 0.5 * (y3 + y2)
            Exit Sub
        End If

        ' CircleData returns th1, th2 and th3 ordered along the arc from node 1 through node 2 to
        ' node 3, so averaging neighbouring angles lands on that arc and not on the far side of
        ' the circle.
        CircleData(x1, y1, x2, y2, x3, y3, xc, yc, rc, th1, th2, th3)

        Npadd = Npadd + 1
        ' Example: nodes (1,0), (0,1), (-1,0) give centre (0,0), rc = 1, th1 = 0 and th2 = Hpai,
        ' so this point lies at angle Hpai/2 on the unit circle.
        dx1 = 0.5 * (th1 + th2)
        XLadd(Npadd) = xc + rc * Math.Cos(dx1)
        YLadd(Npadd) = yc + rc * Math.Sin(dx1)

        Npadd = Npadd + 1
        dx1 = 0.5 * (th3 + th2)
        XLadd(Npadd) = xc + rc * Math.Cos(dx1)
        YLadd(Npadd) = yc + rc * Math.Sin(dx1)

        Exit Sub

    End Sub
    ''' <summary>
    ''' Returns the shoelace sum for the triangle (x1,y1), (x2,y2), (xb,yb), which is twice its
    ''' signed area: positive for counterclockwise order, negative for clockwise and zero for
    ''' collinear points. Example: (0,0), (1,0), (0,1) gives 1.
    ''' </summary>
    Private Sub AreaCalc(ByRef area As Single, ByVal x1 As Single,
     ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single,
     ByVal xb As Single, ByVal yb As Single)

        area = x1 * y2 - y1 * x2 + x2 * yb - y2 * xb +
         xb * y1 - yb * x1

    End Sub

    ''' <summary>
    ''' Finds the circle through three points and the polar angle of each point about its centre.
    ''' The centre solves the two perpendicular-bisector equations 2(x1-x2)xc + 2(y1-y2)yc =
    ''' x1²-x2²+y1²-y2², and the same with point 3, by Cramer's rule. cn is the determinant of that
    ''' system and is zero for collinear points, which AddPoint screens out before calling.
    ''' </summary>
    Private Sub CircleData(ByVal x1 As Single, ByVal y1 As Single,
        ByVal x2 As Single, ByVal y2 As Single, ByVal x3 As Single,
        ByRef y3 As Single, ByRef xc As Single, ByRef yc As Single,
        ByRef rc As Single, ByRef th1 As Single, ByRef th2 As Single,
        ByRef th3 As Single)
        '-------------------------------------------------------------
        '     3点座標による円データ計算
        '                             6/28/2011
        '-------------------------------------------------------------
        '(実行条件:y3<>0)

        ' 入力
        ' ３点座標（x1,y1),(x2,y2),(x3,y3) 
        '          --
        '            (x1,y1), (x2,y2),(x3,y3)

        ' 出力
        '       xc:円中心x座標  yc:円中心y座標  rc:円半径
        '       th1:第１点の角度（y方向が0度）
        '       th2:第２点の角度（y方向が0度）
        '       th3:第３点の角度（y方向が0度）

        ' ローカル変数
        ' 計算用　x1b,x2b,x3b,y1b,y2b,y3b  （移動原点）
        ' cc,ch,cm,cn : 計算用　
        ' ii:制御パラメータ              th(i):作業変数
        ' area:３角形面積（始点:1,2>0）

        Dim area, cc, ch, cm, cn As Single
        Dim x1b, x2b, y1b, y2b As Single
        Dim i, ix As Integer
        Dim th(3) As Single

        '原点を移動してからの計算

        '連立式の計算
        '　右辺の計算
        x1b = 2.0 * (x1 - x2)
        y1b = 2.0 * (y1 - y2)
        cc = x1 * x1 - x2 * x2 + (y1 * y1 - y2 * y2)

        x2b = 2.0 * (x1 - x3)
        y2b = 2.0 * (y1 - y3)
        ch = x1 * x1 - x3 * x3 + (y1 * y1 - y3 * y3)

        '連立式計算
        cn = x1b * y2b - x2b * y1b
        cm = cc * y2b - y1b * ch
        xc = cm / cn
        cm = x1b * ch - x2b * cc
        yc = cm / cn

        x1b = x1 - xc
        y1b = y1 - yc
        rc = Math.Sqrt(x1b * x1b + y1b * y1b)

        ' 各点の角度計算
        For i = 1 To 3
            Select Case i
                Case 1
                    x1b = x1
                    y1b = y1
                Case 2
                    x1b = x2
                    y1b = y2
                Case 3
                    x1b = x3
                    y1b = y3
            End Select
            x2b = x1b - xc
            y2b = y1b - yc
            ' Math.Atan covers only half a turn and would divide by zero on a vertical offset. So
            ' the axis-aligned offsets are set directly, and a negative x offset adds the literal
            ' 3.141593 to move the angle into the left half-plane.
            If x2b = 0.0 Then
                If y2b > 0.0 Then
                    th(i) = Hpai
                Else
                    th(i) = -Hpai
                End If
            ElseIf y2b = 0.0 Then
                If x2b > 0.0 Then
                    th(i) = 0.0
                Else
                    th(i) = 3.141593
                End If
            Else
                th(i) = Math.Atan(y2b / x2b)
                If x2b < 0.0 Then
                    th(i) = th(i) + 3.141593
                End If
            End If
        Next i

        '３点角度
        th1 = th(1)
        th2 = th(2)
        th3 = th(3)

        'Th1-th2-th3の方向> 0
        AreaCalc(area, x1, y1, x2, y2, xc, yc)
        If area > 0.0 Then
            Do
                ix = 0
                '前方向にして良い
                If th2 < th1 Then ' th2-th1>= 180
                    ix = 1
                    th2 = th2 + Dpai
                End If
                If th3 < th2 Then ' th3-th2>=180
                    ix = 1
                    th3 = th3 + Dpai
                End If
                If ix = 0 Then Exit Do
            Loop

        Else
            Do
                ix = 0
                '後方向向にして良い
                If th2 < th3 Then ix = 1 : th2 = th2 + Dpai
                If th1 < th2 Then ix = 1 : th1 = th1 + Dpai
                If ix = 0 Then Exit Do
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Writes the current SolDCom element table (node slots 1 to 10 on one line, 11 to 20 on the
    ''' next) and the node coordinates as comma-separated text to MeshAuz5debug2.dat in
    ''' SolDCom.DirOpen. It then closes the file and reaches Stop, which suspends execution as a
    ''' breakpoint would.
    ''' </summary>
    Private Sub Debug2()

        Dim Line, filename As String
        Dim Deb, i, j As Integer

        ' FreeFile supplies a file number not currently in use, which FileOpen, PrintLine and
        ' FileClose all share.
        Deb = FreeFile()
        filename = SolDCom.DirOpen & "\MeshAuz5debug2.dat"
        FileOpen(Deb, filename, OpenMode.Output)

        Line = "要素データ（要素番号、8節点番号）"

        For i = 1 To SolDCom.Nelem
            Line = Str(i)
            For j = 1 To 10
                Line = Line & "," & Str(SolDCom.NNelem(i, j))
            Next j

            PrintLine(Deb, Line)

            Line = "  " & Str(SolDCom.NNelem(i, 11))
            For j = 12 To 20
                Line = Line & "," & Str(SolDCom.NNelem(i, j))
            Next j

            PrintLine(Deb, Line)
        Next i

        Line = "節点データ（節点番号、Ｘ、Ｙ、Ｚ）"

        For i = 1 To SolDCom.Npoint
            Line = Str(i)
            Line = Line & ",  " & Str(SolDCom.Xdata(i))
            Line = Line & ",  " & Str(SolDCom.Ydata(i))
            Line = Line & ",  " & Str(SolDCom.Zdata(i))

            PrintLine(Deb, Line)
        Next i

        FileClose(Deb)
        Stop

    End Sub


    ''' <summary>
    ''' Builds the connectivity for KindBody 0 sweeps. Each section m owns a block of pt = Npointb +
    ''' Npv numbers starting at pb, holding its left face and then its corner-only mid plane; its
    ''' right face is the next block's face at p. Slots 1 to 8 take the face nodes on the left face
    ''' and slots 13 to 20 the same nodes on the right face. Slots 9 to 12 take the mid-plane copies
    ''' of corners 1, 3, 5 and 7 through NumNodeV, matching the order MeshPlaneCalc writes planes.
    ''' </summary>
    Private Sub ElemGene()

        Dim Ib, n, i, m, p, pb, pt As Integer
        Dim ii, j, jj As Integer


        Dim NL(8), NLy(8) As Integer

        '左右面ともに円筒形（Portcon_KindSect=0）

        n = 0
        pt = Npointb + Npv

        For m = 1 To SolDCom.Nsect

            ' Example: Npointb = 21 and Npv = 8 give pt = 29. For m = 2 this gives pb = 29, Ib =
            ' 50 and p = 58, exactly where MeshPlaneCalc stored planes Md = 2, 3 and 4.
            pb = pt * (m - 1)
            Ib = pb + Npointb
            p = Ib + Npv

            For i = 1 To Nelemb

                For ii = 1 To 8
                    NL(ii) = NLelem(i, ii)
                    NLy(ii) = NumNodeV(NL(ii))
                Next ii

                ' n counts across all Nelemb * Nsect elements section by section, so element n of
                ' section m takes the material of face element i.
                n = n + 1
                SolDCom.NumMat(n) = NumMatL(i)

                For j = 1 To 8
                    SolDCom.NNelem(n, j) = NL(j) + pb
                    SolDCom.NNelem(n, j + 12) = NL(j) + p
                Next j

                For j = 1 To 4
                    jj = 2 * j - 1
                    SolDCom.NNelem(n, j + 8) = NLy(jj) + Ib
                Next j


            Next i

        Next m

    End Sub
    ''' <summary>
    ''' Builds connectivity for sweeps that turn the face about an axis (KindBody not 0), following
    ''' the numbering MeshPlaneCalR uses. Faces alternate with corner-only mid planes, and each odd
    ''' face also carries Npadd added axis points after its Npointb face nodes. Elements with no
    ''' node numbered at or below Ncenter are built as in ElemGene. Elements touching the axis keep
    ''' face-0 numbers for their axis nodes and use the NLadd points elsewhere. These are built
    ''' directly in odd sections and derived from the previous section's element in even ones.
    ''' </summary>
    Private Sub ElemGeneR()

        '   要素生成
        '    左右端面が半円筒の場合(Portcon_KindSect=1/Ncenter=0 ） 2/3/2011

        '                7/28/2010

        Dim i, j, m, p, pb, n As Integer
        Dim ii, j2 As Integer


        Dim NL(8), NLy(8) As Integer
        Dim m1, i1b As Integer
        Dim pt, Ib As Integer
        Dim isign As Integer

        ' 左右面とも半円筒


        n = 0
        pt = Npointb + Npv

        For m = 1 To SolDCom.Nsect

            ' m1 is 1 in odd sections and 0 in even ones; it selects both the Ib shift below and
            ' the way axis elements are built.
            m1 = m Mod 2
            '楔要素による接続（偶数が先、奇数は後）

            '  ※左端面の要素を基準にするので、左端面の回転座標出が
            '                                     Z軸に平行な場合
            '           sdata.zcenter=0　----->　ku=1

            '        　　　左端面回転軸 = Z軸に平行でない場合  sdata.zcenter=1
            '          左端面の要素は右端面の半分から生成する 　------> ku=2

            pb = pt * (m - 1)
            ' pb is the start of face m-1. Example with pt = 29, Npadd = 5 and Npointb = 21, Npv =
            ' 8: m = 3 gives 58 + 5 = 63. That equals 21 (face 0) + 8 + 26 (face 1 with its added
            ' points) + 8.
            If m > 2 Then pb = pb + Int((m - 1) / 2) * Npadd

            Ib = pb + Npointb
            ' When m is even, face m-1 is odd, so its Npadd added points lie between the face
            ' nodes and the mid plane.
            If m1 = 0 Then Ib = Ib + Npadd

            ' For a full turn the last section closes onto face 0, which starts at 0, so its right
            ' face gets no offset; MeshPlaneCalR writes no separate closing face in that case.
            If KindRad = 0 And m = SolDCom.Nsect Then
                p = 0
            Else
                p = Ib + Npv
            End If

            For i = 1 To Nelemb

                isign = 0
                For ii = 1 To 8

                    NL(ii) = NLelem(i, ii)
                    NLy(ii) = NumNodeV(NL(ii))

                    ' Axis nodes were renumbered 1 to Ncenter by LeftPlaneData, so any node in
                    ' that range marks an element touching the axis.
                    If NL(ii) <= Ncenter Then isign = 1
                Next ii

                n = n + 1
                SolDCom.NumMat(n) = NumMatL(i)

                If isign = 0 Then

                    For j = 1 To 8
                        SolDCom.NNelem(n, j) = NL(j) + pb
                        SolDCom.NNelem(n, j + 12) = NL(j) + p
                    Next j

                    For j = 1 To 4
                        j2 = 2 * j - 1
                        SolDCom.NNelem(n, j + 8) = NLy(j2) + Ib
                    Next j

                Else

                    '       n方向について楔要素により生成されたメッシュは偶数が先、
                    ' 奇数が後（ CALL MeshPlaneCalc）

                    ii = NLadd(i, 0)

                    ' ii is the element edge (1 to 4) lying on the axis. Its corner, midside and
                    ' corner start at slot 2*ii-1 and are copied with no offset, so every section
                    ' shares the face-0 axis nodes.
                    j2 = 2 * ii - 1

                    For j = 1 To 3
                        SolDCom.NNelem(n, j2) = NL(j2)
                        j2 = j2 + 1
                        If j2 > 8 Then j2 = 1
                    Next j

                    ' In odd sections the other five face nodes take the left-face offset pb.
                    ' Slots 9 to 20 are then filled by edge index from mid-plane corners (NLy +
                    ' Ib), right-face nodes (NL + p) and added axis points. Those added points
                    ' follow the Npointb face nodes of the right face, hence Npointb + NLadd(i,k)
                    ' + p; the right face of an odd section is odd and so carries them.
                    If m1 = 1 Then
                        For j = 1 To 5
                            SolDCom.NNelem(n, j2) = NL(j2) + pb
                            j2 = j2 + 1
                            If j2 > 8 Then j2 = 1
                        Next j

                        Select Case ii
                            Case 1
                                SolDCom.NNelem(n, 9) = Npointb + NLadd(i, 4) + p
                                SolDCom.NNelem(n, 10) = Npointb + NLadd(i, 1) + p
                                SolDCom.NNelem(n, 11) = NLy(5) + Ib
                                SolDCom.NNelem(n, 12) = NLy(7) + Ib
                                SolDCom.NNelem(n, 13) = NL(8) + p
                                SolDCom.NNelem(n, 14) = Npointb + NLadd(i, 5) + p
                                SolDCom.NNelem(n, 15) = NL(4) + p
                                SolDCom.NNelem(n, 16) = Npointb + NLadd(i, 2) + p
                                SolDCom.NNelem(n, 17) = NL(5) + p
                                SolDCom.NNelem(n, 18) = NL(6) + p
                                SolDCom.NNelem(n, 19) = NL(7) + p
                                SolDCom.NNelem(n, 20) = Npointb + NLadd(i, 3) + p
                            Case 2
                                SolDCom.NNelem(n, 9) = NLy(1) + Ib
                                SolDCom.NNelem(n, 10) = Npointb + NLadd(i, 4) + p
                                SolDCom.NNelem(n, 11) = Npointb + NLadd(i, 1) + p
                                SolDCom.NNelem(n, 12) = NLy(7) + Ib
                                SolDCom.NNelem(n, 13) = NL(1) + p
                                SolDCom.NNelem(n, 14) = Npointb + NLadd(i, 3) + p
                                SolDCom.NNelem(n, 15) = NL(2) + p
                                SolDCom.NNelem(n, 16) = Npointb + NLadd(i, 5) + p
                                SolDCom.NNelem(n, 17) = NL(6) + p
                                SolDCom.NNelem(n, 18) = Npointb + NLadd(i, 2) + p
                                SolDCom.NNelem(n, 19) = NL(7) + p
                                SolDCom.NNelem(n, 20) = NL(8) + p

                            Case 3
                                SolDCom.NNelem(n, 9) = NLy(1) + Ib
                                SolDCom.NNelem(n, 10) = NLy(3) + Ib
                                SolDCom.NNelem(n, 11) = Npointb + NLadd(i, 4) + p
                                SolDCom.NNelem(n, 12) = Npointb + NLadd(i, 1) + p
                                SolDCom.NNelem(n, 13) = NL(1) + p
                                SolDCom.NNelem(n, 14) = NL(2) + p
                                SolDCom.NNelem(n, 15) = NL(3) + p
                                SolDCom.NNelem(n, 16) = Npointb + NLadd(i, 3) + p
                                SolDCom.NNelem(n, 17) = NL(4) + p
                                SolDCom.NNelem(n, 18) = Npointb + NLadd(i, 5) + p
                                SolDCom.NNelem(n, 19) = NL(8) + p
                                SolDCom.NNelem(n, 20) = Npointb + NLadd(i, 2) + p
                            Case 4
                                SolDCom.NNelem(n, 9) = Npointb + NLadd(i, 1) + p
                                SolDCom.NNelem(n, 10) = NLy(3) + Ib
                                SolDCom.NNelem(n, 11) = NLy(5) + Ib
                                SolDCom.NNelem(n, 12) = Npointb + NLadd(i, 4) + p
                                SolDCom.NNelem(n, 13) = NL(2) + p
                                SolDCom.NNelem(n, 14) = Npointb + NLadd(i, 2) + p
                                SolDCom.NNelem(n, 15) = NL(3) + p
                                SolDCom.NNelem(n, 16) = NL(4) + p
                                SolDCom.NNelem(n, 17) = NL(5) + p
                                SolDCom.NNelem(n, 18) = Npointb + NLadd(i, 3) + p
                                SolDCom.NNelem(n, 19) = NL(6) + p
                                SolDCom.NNelem(n, 20) = Npointb + NLadd(i, 5) + p
                        End Select

                    Else '   ２区間目以降も楔要素として作成してあるので次に置換する

                        '前区間と現区間の要素間の対応は
                        i1b = n - Nelemb

                        Select Case ii
                            Case 1
                                j2 = 17
                            Case 2
                                j2 = 19
                            Case 3
                                j2 = 13
                            Case 4
                                j2 = 15
                        End Select

                        For j = 1 To 3
                            SolDCom.NNelem(n, j2) = SolDCom.NNelem(i1b, j2)
                            j2 = j2 + 1
                            If j2 > 20 Then j2 = 13
                        Next j

                        Select Case ii
                            Case 1
                                SolDCom.NNelem(n, 4) = SolDCom.NNelem(i1b, 10)
                                SolDCom.NNelem(n, 5) = SolDCom.NNelem(i1b, 15)
                                SolDCom.NNelem(n, 6) = SolDCom.NNelem(i1b, 14)
                                SolDCom.NNelem(n, 7) = SolDCom.NNelem(i1b, 13)
                                SolDCom.NNelem(n, 8) = SolDCom.NNelem(i1b, 9)
                                SolDCom.NNelem(n, 9) = NL(8) + p
                                SolDCom.NNelem(n, 10) = NL(4) + p
                                SolDCom.NNelem(n, 11) = SolDCom.NNelem(i1b, 16)
                                SolDCom.NNelem(n, 12) = SolDCom.NNelem(i1b, 20)
                                SolDCom.NNelem(n, 13) = NL(7) + p
                                SolDCom.NNelem(n, 14) = NL(6) + p
                                SolDCom.NNelem(n, 15) = NL(5) + p
                                SolDCom.NNelem(n, 16) = NLy(5) + Ib
                                SolDCom.NNelem(n, 20) = NLy(7) + Ib
                            Case 2
                                SolDCom.NNelem(n, 6) = SolDCom.NNelem(i1b, 11)
                                SolDCom.NNelem(n, 7) = SolDCom.NNelem(i1b, 17)
                                SolDCom.NNelem(n, 8) = SolDCom.NNelem(i1b, 16)
                                SolDCom.NNelem(n, 1) = SolDCom.NNelem(i1b, 15)
                                SolDCom.NNelem(n, 2) = SolDCom.NNelem(i1b, 10)
                                SolDCom.NNelem(n, 9) = SolDCom.NNelem(i1b, 14)
                                SolDCom.NNelem(n, 10) = NL(2) + p
                                SolDCom.NNelem(n, 11) = NL(6) + p
                                SolDCom.NNelem(n, 12) = SolDCom.NNelem(i1b, 18)
                                SolDCom.NNelem(n, 14) = NLy(1) + Ib
                                SolDCom.NNelem(n, 15) = NL(1) + p
                                SolDCom.NNelem(n, 16) = NL(8) + p
                                SolDCom.NNelem(n, 17) = NL(7) + p
                                SolDCom.NNelem(n, 18) = NLy(7) + Ib
                            Case 3
                                SolDCom.NNelem(n, 8) = SolDCom.NNelem(i1b, 12)
                                SolDCom.NNelem(n, 1) = SolDCom.NNelem(i1b, 19)
                                SolDCom.NNelem(n, 2) = SolDCom.NNelem(i1b, 18)
                                SolDCom.NNelem(n, 3) = SolDCom.NNelem(i1b, 17)
                                SolDCom.NNelem(n, 4) = SolDCom.NNelem(i1b, 11)
                                SolDCom.NNelem(n, 9) = SolDCom.NNelem(i1b, 20)
                                SolDCom.NNelem(n, 10) = SolDCom.NNelem(i1b, 16)
                                SolDCom.NNelem(n, 11) = NL(4) + p
                                SolDCom.NNelem(n, 12) = NL(8) + p
                                SolDCom.NNelem(n, 16) = NLy(3) + Ib
                                SolDCom.NNelem(n, 17) = NL(3) + p
                                SolDCom.NNelem(n, 18) = NL(2) + p
                                SolDCom.NNelem(n, 19) = NL(1) + p
                                SolDCom.NNelem(n, 20) = NLy(1) + Ib
                            Case 4
                                SolDCom.NNelem(n, 2) = SolDCom.NNelem(i1b, 9)
                                SolDCom.NNelem(n, 3) = SolDCom.NNelem(i1b, 13)
                                SolDCom.NNelem(n, 4) = SolDCom.NNelem(i1b, 20)
                                SolDCom.NNelem(n, 5) = SolDCom.NNelem(i1b, 19)
                                SolDCom.NNelem(n, 6) = SolDCom.NNelem(i1b, 12)
                                SolDCom.NNelem(n, 9) = NL(2) + p
                                SolDCom.NNelem(n, 10) = SolDCom.NNelem(i1b, 14)
                                SolDCom.NNelem(n, 11) = SolDCom.NNelem(i1b, 18)
                                SolDCom.NNelem(n, 12) = NL(6) + p
                                SolDCom.NNelem(n, 13) = NL(3) + p
                                SolDCom.NNelem(n, 14) = NLy(3) + Ib
                                SolDCom.NNelem(n, 18) = NLy(5) + Ib
                                SolDCom.NNelem(n, 19) = NL(5) + p
                                SolDCom.NNelem(n, 20) = NL(4) + p
                        End Select

                    End If

                End If
            Next i

        Next m

    End Sub

    ''' <summary>
    ''' Places face 0 in model space and stores it as the first Npointb entries of Xdata, Ydata and
    ''' Zdata. For KindBody 0 the planar XL, YL are mapped through the left direction cosines and
    ''' shifted to Xsect(0), Ysect(0), Zsect(0). Otherwise the profile is turned to the start angle
    ''' AngleMesh about the Z axis: X and Y come from the first coordinate times cosine and sine,
    ''' and Z is the second coordinate.
    ''' </summary>
    Private Sub LeftPlaneCalc()

        ' 自動メッシュ計算（断面座標）
        '  2/5/2011

        Dim x0, y0 As Single
        Dim i, m As Integer

        If SolDCom.KindBody = 0 Then

            For i = 1 To Npointb
                SolDCom.Xmodel(i) = XL(i) * SolDCom.CosLX(1) + YL(i) * SolDCom.CosLY(1) + SolDCom.Xsect(0)
                SolDCom.Ymodel(i) = XL(i) * SolDCom.CosLX(2) + YL(i) * SolDCom.CosLY(2) + SolDCom.Ysect(0)
                SolDCom.Zmodel(i) = XL(i) * SolDCom.CosLX(3) + YL(i) * SolDCom.CosLY(3) + SolDCom.Zsect(0)
            Next i

        Else

            Dim XLb(), YLb() As Single

            ' 移動軸上の中心点用　(Nacenter>0)  2/4/2011
            If Ncenter > 0 Then

                ' When axis points exist, XL and YL are regrown to Npointb + Npadd, with the face
                ' nodes kept and XLadd, YLadd appended, so MeshPlaneCalR can rotate them together.
                ' ReDim without Preserve discards contents, hence the copy through XLb and YLb;
                ' the Xmodel arrays grow because MeshPlaneCalR writes that many entries.
                ReDim XLb(Npointb)
                ReDim YLb(Npointb)

                For i = 1 To Npointb
                    XLb(i) = XL(i)
                    YLb(i) = YL(i)
                Next i

                m = Npointb + Npadd

                ReDim XL(m)
                ReDim YL(m)
                ReDim SolDCom.Xmodel(m)
                ReDim SolDCom.Ymodel(m)
                ReDim SolDCom.Zmodel(m)

                For i = 1 To Npointb
                    XL(i) = XLb(i)
                    YL(i) = YLb(i)
                Next i

                For i = 1 To Npadd
                    XL(Npointb + i) = XLadd(i)
                    YL(Npointb + i) = YLadd(i)
                Next i


            End If

            ' 回転軸上・それ以外（時計周りを正）
            Dim dth, cg, sg As Single


            ' Start angle in radians. Only the Npointb face nodes are stored for face 0; the added
            ' points first appear on odd faces.
            dth = Pai * SolDCom.AngleMesh / 180
            cg = Math.Cos(dth)
            sg = Math.Sin(dth)

            For i = 1 To Npointb

                x0 = XL(i)
                y0 = YL(i)

                SolDCom.Xmodel(i) = x0 * cg
                SolDCom.Ymodel(i) = x0 * sg
                SolDCom.Zmodel(i) = y0

            Next i

        End If

        Call SectStore(0, Npointb)

    End Sub

    ''' <summary>
    ''' Reads the left end-face file and copies its elements and materials into NLelem and NumMatL,
    ''' and its coordinates, relative to XBL and YBL, into XL and YL. It sizes all per-face arrays
    ''' from its counts. On a read failure it closes the form and returns, which Load detects
    ''' through IsDisposed. For KindBody &gt; 0, nodes with XL exactly 0 are counted as Ncenter and
    ''' renumbered 1 to Ncenter ahead of the rest, and later steps recognise axis nodes by number
    ''' alone.
    ''' </summary>
    Private Sub LeftPlaneData()

        '   左端面データの作成
        '               　2/5/11　  Ncenter>0    2/4/2011　修正


        '-------------------------------------------------
        '   XMM用の４Ｍデータから断面作成用

        '               　　　５材料用に修正　12/15/2010

        '                       　    　　　  6/23/2010
        ' 　　Portcon　⇒Mesh Auzへの変更　　   5/24/2010
        '　　　　　　　　　　　　　　　     8/18/2009
        '-------------------------------------------------

        Dim i, j, n, k, kb As Integer
        Dim Jp() As Integer
        Dim Xb(), Yb() As Single

        '--------     MUGICON左端面データファイルの入力      ------
        Try
            Call SolDCom.SfileInputU(SolDCom.Faum)
        Catch ex As Exception
            MsgBox("左端断面データファイルを読み込めません！", ,
                                 "ファイルエラー")
            Me.Close()
            Exit Sub
        End Try

        '   Auz  5M   2/3/2012

        ReDim Jp(SolDCom.Npoint)
        ReDim Xb(SolDCom.Npoint)
        ReDim Yb(SolDCom.Npoint)

        ReDim Jpoint(SolDCom.Npoint)
        ReDim NumNodeV(SolDCom.Npoint)

        ReDim NLelem(SolDCom.Nelem, 8)
        ReDim NumMatL(SolDCom.Nelem)

        ReDim XL(SolDCom.Npoint)
        ReDim YL(SolDCom.Npoint)

        ReDim NRelem(SolDCom.Nelem, 8)
        ReDim XR(SolDCom.Npoint)
        ReDim YR(SolDCom.Npoint)

        ReDim XLdat(SolDCom.Npoint)
        ReDim YLdat(SolDCom.Npoint)
        ReDim ZLdat(SolDCom.Npoint)

        ReDim XRdat(SolDCom.Npoint)
        ReDim YRdat(SolDCom.Npoint)
        ReDim ZRdat(SolDCom.Npoint)


        ReDim SolDCom.Xmodel(SolDCom.Npoint)
        ReDim SolDCom.Ymodel(SolDCom.Npoint)
        ReDim SolDCom.Zmodel(SolDCom.Npoint)

        ' Each section contributes a mid plane and a face, so Ns2 counts the planes after face 0
        ' up to face Nsect.
        Ns2 = 2 * SolDCom.Nsect

        '            MUGICON.主体データファイル、左端面内
        '                       !   要素ナンバーの一致

        For i = 1 To SolDCom.Nelem

            NumMatL(i) = SolDCom.NumMat(i)

            For j = 1 To 8
                NLelem(i, j) = SolDCom.NNelem(i, j)
            Next j

        Next i

        ' >> 左端面内の座標データのコピー：(X-X0),(Y-Y0)
        '                              v7.0


        For i = 1 To SolDCom.Npoint
            XL(i) = SolDCom.X(i) - SolDCom.XBL
            YL(i) = SolDCom.Y(i) - SolDCom.YBL
        Next i

        ' These keep the face counts, because SolDCom.Nelem and Npoint are later overwritten with
        ' mesh totals.
        Nelemb = SolDCom.Nelem
        Npointb = SolDCom.Npoint

        '   回転軸上節点の付け替え  左端面

        If SolDCom.KindBody > 0 Then

            ' 回転軸上の節点数 Ncenter = Count   v7.0

            Ncenter = 0

            For i = 1 To SolDCom.Npoint
                ' The comparison is exact, so only nodes lying exactly on the axis count.
                If XL(i) = 0 Then
                    Ncenter = Ncenter + 1
                    Jp(i) = Ncenter
                End If
            Next i

            If Ncenter > 0 Then

                ' Example: if nodes 2 and 5 of six lie on the axis, Jp becomes 3, 1, 4, 5, 2, 6.
                ' Axis nodes move to 1 and 2, and the rest keep their relative order.
                k = Ncenter

                For i = 1 To SolDCom.Npoint
                    If XL(i) <> 0 Then
                        k = k + 1
                        Jp(i) = k
                    End If
                Next i

                '    回転軸上の節点を優先してナンバーリング
                '     Jp(i)：挿入配列

                For i = 1 To SolDCom.Npoint
                    ' The permutation writes into the same arrays it reads, so the old values are
                    ' copied first.
                    Xb(i) = XL(i)
                    Yb(i) = YL(i)
                Next i

                For i = 1 To SolDCom.Npoint
                    n = Jp(i)
                    XL(n) = Xb(i)
                    YL(n) = Yb(i)
                Next i

                For i = 1 To SolDCom.Nelem
                    For j = 1 To 8
                        kb = NLelem(i, j)
                        k = Jp(kb)
                        NLelem(i, j) = k
                    Next j
                Next i


            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills coordinates for planes 1 to Ns2 of a KindBody 0 sweep and appends each to Xdata
    ''' through SectStore, right after face 0. Odd planes are mid planes holding only the Npv corner
    ''' nodes; even planes are full faces of Npointb nodes. For plane Md the fraction ra = Md / Ns2
    ''' blends section origin, orientation, similarity ratio and in-plane twist from the left end
    ''' toward the right. For KindSect 2 and above it also blends the planar shape from XL, YL to
    ''' XR, YR.
    ''' </summary>
    Private Sub MeshPlaneCalc()
        '------>
        '       メッシュ生成
        '               for Round cross−section(円筒型) 2/26/2011

        '        （自動メッシュ生成：左端面、右端面：相似形）

        '                                7/18/2010

        Dim Ib, Ml, Md, nMl, nMd, ku2 As Integer
        Dim nb, Mb, From As Integer
        Dim modect As Integer = 0

        Dim Xg(3), Yg(3), ThetaXG(3), ThetaYG(3) As Single
        Dim XgAM(3), YgAM(3), ThetaXGAM(3), ThetaYGAM(3) As Single
        Dim ratio, dr, dth, cg, sg, Xnow, Ynow, XL0, YL0, ra, rb, Nsb As Single

        'Mesh cross−section of the body or round cross−section.
        '                                                      1/1/2008
        '-------------------------------------------------------------
        'This subroutine calculate the mesh coordinates of the section.
        'It is applicable to a oblique coordinates.
        'According to ten type of the connections,
        'coordinates of a body are calculated with similarity form.
        ' St. 1 of program. (VBA Code)

        '       It is also applicable to a cylinder.(Kind_Sect<2)
        'This program makes those coordinate values.
        '-------------------------------------------------------------

        '------------------------------------------------------------
        '   KindSect < 2 :  円筒型   5/30/2011
        '------------------------------------------------------------

        '------------------------------------------------------------
        '　　自動メッシュ生成の数値計算

        '                                       7/18/2010
        '-----------------------------------------------------------

        dr = -Pai * SolDCom.AngleMesh / 180

        ' Only interior planes get interpolated origins below; plane 0 and plane Ns2 keep the
        ' Xsect values already set.
        nMd = Ns2 - 1

        Nsb = Ns2
        nMl = 0

        ' Orientation is interpolated only when some left and right direction cosine differs. In
        ' that case StdAngle turns the cosines into angles, so the blend runs over angles.
        For Md = 1 To 3
            If SolDCom.CosLX(Md) <> SolDCom.CosRX(Md) Then
                nMl = 1
                Exit For
            End If
            If SolDCom.CosLY(Md) <> SolDCom.CosRY(Md) Then
                nMl = 1
                Exit For
            End If
        Next Md

        If nMl > 0 Then
            Call StdAngle(1, ThetaXG, ThetaYG)
            Call StdAngle(2, ThetaXGAM, ThetaYGAM)
        End If


        ku2 = 1
        nb = Npointb

        'Part 1 of the section.
        If SolDCom.KindConnect = 0 Then

            ' With KindConnect 0, section origins lie on the straight line from Xsect(0) to
            ' Xsect(Ns2). Example with Ns2 = 4: plane 1 has ra = 0.25 and rb = 0.75.
            For Ml = 1 To nMd
                ra = Ml / Nsb
                rb = 1.0 - ra

                SolDCom.Xsect(Ml) = rb * SolDCom.Xsect(0) + ra * SolDCom.Xsect(Ns2)
                SolDCom.Ysect(Ml) = rb * SolDCom.Ysect(0) + ra * SolDCom.Ysect(Ns2)
                SolDCom.Zsect(Ml) = rb * SolDCom.Zsect(0) + ra * SolDCom.Zsect(Ns2)
            Next Ml

        End If

        ' Defaults meaning no scaling and no twist; they remain only when RatioSim is 1 or
        ' AngleMesh is 0.
        ratio = 1.0
        cg = 1.0
        sg = 0.0

        For Md = 1 To Ns2

            ra = Md / Nsb
            rb = 1.0 - ra

            If nMl = 0 Then
                For Mb = 1 To 3
                    CosXb(Mb) = SolDCom.CosLX(Mb)
                    CosYb(Mb) = SolDCom.CosLY(Mb)
                Next Mb

            Else
                For Mb = 1 To 3
                    Xg(Mb) = rb * ThetaXG(Mb) + ra * ThetaXGAM(Mb)
                    CosXb(Mb) = Math.Cos(Xg(Mb))
                    Yg(Mb) = rb * ThetaYG(Mb) + ra * ThetaYGAM(Mb)
                    CosYb(Mb) = Math.Cos(Yg(Mb))
                Next Mb
            End If

            ' Size scales linearly from 1 at the left to RatioSim at the right. Example: RatioSim
            ' = 2 and ra = 0.5 give ratio 1.5. Load forces RatioSim to 1 unless KindSect is 1.
            If SolDCom.RatioSim <> 1.0 Then ratio = rb + ra * SolDCom.RatioSim

            ' The in-plane twist grows linearly to dr at the right end; local coordinates are
            ' turned by dth before being mapped into 3-D.
            If SolDCom.AngleMesh <> 0.0 Then
                dth = ra * dr
                cg = Math.Cos(dth)
                sg = Math.Sin(dth)
            End If

            ' ku2 starts at 1 and flips after every plane, so ku2 = 0 means even Md (a full face)
            ' and ku2 = 1 means odd Md (a mid plane).
            If ku2 = 0 Then
                Ib = Npointb
                '      先ず円筒型
                If SolDCom.KindSect < 2 Then
                    For From = 1 To Npointb
                        XL0 = (XL(From) * cg - YL(From) * sg)
                        YL0 = (XL(From) * sg + YL(From) * cg)
                        For Mb = 1 To 3
                            Xg(Mb) =
                    (XL0 * CosXb(Mb) + YL0 * CosYb(Mb))
                            Xg(Mb) = ratio * Xg(Mb)
                        Next Mb
                        SolDCom.Xmodel(From) = Xg(1) + SolDCom.Xsect(Md)
                        SolDCom.Ymodel(From) = Xg(2) + SolDCom.Ysect(Md)
                        SolDCom.Zmodel(From) = Xg(3) + SolDCom.Zsect(Md)
                    Next From
                Else
                    For From = 1 To Npointb
                        Xnow = rb * XL(From) + ra * XR(From)
                        Ynow = rb * YL(From) + ra * YR(From)
                        XL0 = (Xnow * cg - Ynow * sg)
                        YL0 = (Xnow * sg + Ynow * cg)
                        For Mb = 1 To 3
                            Xg(Mb) = (XL0 * CosXb(Mb) + YL0 * CosYb(Mb))
                        Next Mb
                        SolDCom.Xmodel(From) = Xg(1) + SolDCom.Xsect(Md)
                        SolDCom.Ymodel(From) = Xg(2) + SolDCom.Ysect(Md)
                        SolDCom.Zmodel(From) = Xg(3) + SolDCom.Zsect(Md)
                    Next From
                End If
            Else
                ' Mid-plane corner nodes are packed 1, 2, ... in left-face order, the same order
                ' NodeCount used for NumNodeV, so ElemGene can address them as NumNodeV + Ib.
                Ib = Npv
                modect = 0
                If SolDCom.KindSect < 2 Then
                    For From = 1 To Npointb
                        If Jpoint(From) = 0 Then
                            modect = modect + 1
                            XL0 = (XL(From) * cg - YL(From) * sg)
                            YL0 = (XL(From) * sg + YL(From) * cg)
                            For Mb = 1 To 3
                                Xg(Mb) = (XL0 * CosXb(Mb) + YL0 * CosYb(Mb))
                                Xg(Mb) = ratio * Xg(Mb)
                            Next Mb
                            SolDCom.Xmodel(modect) = Xg(1) + SolDCom.Xsect(Md)
                            SolDCom.Ymodel(modect) = Xg(2) + SolDCom.Ysect(Md)
                            SolDCom.Zmodel(modect) = Xg(3) + SolDCom.Zsect(Md)
                        End If
                    Next From
                Else
                    For From = 1 To Npointb
                        If Jpoint(From) = 0 Then
                            modect = modect + 1
                            Xnow = rb * XL(From) + ra * XR(From)
                            Ynow = rb * YL(From) + ra * YR(From)
                            XL0 = (Xnow * cg - Ynow * sg)
                            YL0 = (Xnow * sg + Ynow * cg)
                            For Mb = 1 To 3
                                Xg(Mb) = (XL0 * CosXb(Mb) + YL0 * CosYb(Mb))
                            Next Mb
                            SolDCom.Xmodel(modect) = Xg(1) + SolDCom.Xsect(Md)
                            SolDCom.Ymodel(modect) = Xg(2) + SolDCom.Ysect(Md)
                            SolDCom.Zmodel(modect) = Xg(3) + SolDCom.Zsect(Md)
                        End If
                    Next From
                End If
            End If

            ' nb is the running start in Xdata; it begins at Npointb because LeftPlaneCalc already
            ' stored face 0.
            Call SectStore(nb, Ib)

            If ku2 = 0 Then
                ku2 = 1
            Else
                ku2 = 0
            End If

            nb = nb + Ib

        Next Md


    End Sub

    ''' <summary>
    ''' Fills coordinates for a revolved sweep: each plane is the left profile turned about the Z
    ''' axis to angle dth. Angles run linearly from AngleMesh at face 0 toward AngleMesh2 at plane
    ''' Ns2. As in MeshPlaneCalc, odd planes hold only corner nodes and even planes hold full faces.
    ''' Planes with Md Mod 4 = 2, which are faces 1, 3, ..., also carry the Npadd added axis points.
    ''' </summary>
    Private Sub MeshPlaneCalR()
        '------>
        '       メッシュ生成
        '            for Round cross−section(半円筒型)               5/30/2011

        Dim Xg(3) As Single

        Dim Ib, Md, ku2, modect, Npb, nMd As Integer
        Dim nb, ku1, From As Integer
        Dim dr, dth, cg, sg, Xnow, Ynow, drx, Nsb As Single

        dr = Pai * SolDCom.AngleMesh / 180
        drx = Pai * (SolDCom.AngleMesh2 - SolDCom.AngleMesh) / 180

        Npb = Npointb + Npadd

        ' For a full turn (KindRad 0) the last face coincides with face 0, so it is not generated
        ' and ElemGeneR closes onto face 0. Example: Nsect = 4 gives Ns2 = 8 and planes 1 to 7.
        If KindRad = 0 Then
            nMd = Ns2 - 1
        Else
            nMd = Ns2
        End If

        Nsb = Ns2

        ku2 = 1
        nb = Npointb

        ' 左右端とも半円筒　(Kind_Sect=1)  2/1/2011

        For Md = 1 To nMd
            ' Example: Ns2 = 4 gives plane Md = 2 the angle dr + drx/2, halfway from the start
            ' angle to the end angle.
            dth = Md / Nsb * drx + dr
            cg = Math.Cos(dth)
            sg = Math.Sin(dth)

            If ku2 = 0 Then
                ' Full faces occur only at even Md. Md Mod 4 is then nonzero for 2, 6, 10, ...,
                ' which are faces 1, 3, 5, ..., and those include the added points. This matches
                ' the Npadd offsets in ElemGeneR and the count in Load.
                ku1 = Md Mod 4
                If ku1 > 0 Then
                    Ib = Npb
                Else
                    Ib = Npointb

                End If

                For From = 1 To Ib

                    Xnow = XL(From)

                    Ynow = YL(From)
                    SolDCom.Xmodel(From) = Xnow * cg
                    SolDCom.Ymodel(From) = Xnow * sg
                    SolDCom.Zmodel(From) = Ynow

                Next From

            Else
                Ib = Npv
                modect = 0
                For From = 1 To Npointb
                    If Jpoint(From) = 0 Then
                        modect = modect + 1
                        Xnow = XL(From)
                        Ynow = YL(From)
                        SolDCom.Xmodel(modect) = Xnow * cg
                        SolDCom.Ymodel(modect) = Xnow * sg
                        SolDCom.Zmodel(modect) = Ynow

                    End If
                Next From
            End If


            Call SectStore(nb, Ib)

            If ku2 = 0 Then
                ku2 = 1
            Else
                ku2 = 0
            End If

            nb = nb + Ib
        Next Md


    End Sub
    ''' <summary>
    ''' Classifies left-face nodes and, for revolved bodies with axis nodes, prepares the axis wedge
    ''' data. Corner nodes (positions 1, 3, 5, 7) are counted in Npv and numbered in NumNodeV. A
    ''' node keeps the class of its first appearance, with each element's corners visited before its
    ''' midside nodes. For KindBody 1 with Ncenter &gt; 0 it links elements sharing a side edge next
    ''' to the axis, creates the added points and records them in NLadd. kh = -1 follows a
    ''' data-error message so Load can stop.
    ''' </summary>
    Private Sub NodeCount(ByRef kh As Integer)

        '==================================================================
        '   メッシュ分割後の節点数、中心軸上節点数のカウント
        '          for Round cross−section(円筒型)      2/26/2011

        '                  自動メッシュ生成用            2/26/2011

        '                          4/14/2011 #1
        '==================================================================
        Dim ku, ku1, i, ii, j, NlP, NrP, iP As Integer
        Dim kp(), nc, jA, jAL, kA As Integer
        Dim nb, na, iA, kub As Integer



        ReDim kp(Npointb)

        kh = 0

        Npv = 0
        For i = 1 To Nelemb
            '  自由節点（#1)
            For j = 1 To 7 Step 2
                NlP = NLelem(i, j)
                If kp(NlP) = 0 Then
                    Npv = Npv + 1
                    kp(NlP) = 1
                    Jpoint(NlP) = 0

                End If
            Next j
            '  中間節点
            For j = 2 To 8 Step 2
                NlP = NLelem(i, j)
                If kp(NlP) = 0 Then
                    kp(NlP) = 1
                    Jpoint(NlP) = 1
                End If
            Next j
        Next i

        '   新節点番号
        nc = 0
        For i = 1 To Npointb
            If Jpoint(i) = 0 Then
                nc = nc + 1
                NumNodeV(i) = nc
            End If
        Next i


        '    中央軸（mf=1 and Nacenter>0)の場合の処理

        '   中央軸が直線の場合

        If SolDCom.KindBody = 1 And Ncenter > 0 Then

            ' The axis elements pair an odd section with the next even one, so a full ring needs
            ' an even number of sections: face 0 carries no added points for an odd last section.
            If SolDCom.AngleMesh2 = SolDCom.AngleMesh + 360 And SolDCom.Nsect Mod 2 <> 0 Then
                kh = -1
                MsgBox("周の分割数が偶数になっていません！", , "データエラー")
                Exit Sub
            End If

            '       中心軸上に辺がある要素の検出と辺節点数のカウント
            '       （辺は反時計回り云々）
            ReDim NLadd(Nelemb, 7)

            ' Each axis element counts one added point for its centre; an unlinked side edge
            ' counts two more below.
            nc = 0
            For i = 1 To Nelemb
                jA = 0
                For ii = 1 To 4
                    j = 2 * ii - 1
                    ' An element touching the axis must have two consecutive corners on it, at
                    ' slot j and j+2 with wrap from 9 to 1. A single axis corner leaves jA = 1 and
                    ' is rejected.
                    If NLelem(i, j) <= Ncenter Then     'NLadd=1,2--> (中心軸上節点、端点）
                        jA = 1
                        jAL = j + 2
                        If jAL > 8 Then jAL = 1
                        If NLelem(i, jAL) <= Ncenter Then   'NLadd=2
                            jA = 2
                            NLadd(i, 0) = ii
                            nc = nc + 1
                            Exit For
                        End If
                    End If
                Next ii
                If jA = 1 Then
                    'メッシュデータの読み込みエラー。
                    kh = -1
                    MsgBox("断面要素番号" & Str(i) & "は中心軸に辺がありません！", ,
                             "データエラー")

                    Exit Sub
                End If

            Next i

            '    中心軸上の新節点作成の判定並びにNLadd配列の作成
            For i = 1 To Nelemb
                ' Side edges next to the axis edge are found through their midside nodes at 2*ii+2
                ' and 2*ii+6, wrapped past 8; for ii = 1 these are slots 4 and 8. Two axis
                ' elements sharing such a midside store each other's number in column 6 or 7. The
                ' first element to reach an unlinked edge counts its points, so a shared edge is
                ' counted once.
                If NLadd(i, 0) > 0 Then
                    ii = NLadd(i, 0)
                    For ku = 1 To 2
                        If ku = 1 Then
                            j = 2 * ii + 2
                        Else
                            j = 2 * ii + 6
                        End If
                        If NLadd(i, ku + 5) = 0 Then
                            nc = nc + 2
                            If j > 8 Then j = j - 8
                            NlP = NLelem(i, j)
                            For jA = i + 1 To Nelemb
                                If NLadd(jA, 0) > 0 Then
                                    iA = NLadd(jA, 0)
                                    For ku1 = 1 To 2
                                        If ku1 = 1 Then
                                            kA = 2 * iA + 2
                                        Else
                                            kA = 2 * iA + 6
                                        End If
                                        If NLadd(jA, ku1 + 5) = 0 Then
                                            If kA > 8 Then kA = kA - 8
                                            '    jA-要素の対応節点：kA
                                            NrP = NLelem(jA, kA)
                                            If NrP = NlP Then
                                                '   jA-要素の対応辺：ku1
                                                NLadd(i, ku + 5) = jA
                                                NLadd(jA, ku1 + 5) = i
                                                Exit For
                                            End If
                                        End If
                                    Next ku1
                                End If
                            Next jA
                        End If
                    Next ku
                End If
            Next i

            ' At this point Npadd only sizes the arrays; it is reset and rebuilt as the running
            ' index that AddPoint and the centre points advance.
            Npadd = nc

            ReDim XLadd(Npadd)
            ReDim YLadd(Npadd)

            '   中心軸上の新節点の要素配列への書き込み
            '              NLadd(i,0)-->NLadd(i,0-1-2-3-4-5-6）

            Npadd = 0
            '                          中心軸上の新節点ナンバー
            For i = 1 To Nelemb
                If NLadd(i, 0) > 0 Then
                    ii = NLadd(i, 0)

                    '   点A-->ｸﾞﾙｰﾌﾟ△-->点B-->辺ナンバー用
                    '      点A-->NLadd(i,2*ik-1)
                    '　　　点B-->NLadd(i,2*jk)　
                    '　　　辺ナンバー用 NLadd(i,jk+5)
                    For ku = 1 To 2
                        ' Columns 6 and 7 hold the neighbour number (0 for none) until processed,
                        ' and are then negated. Processing a shared edge here also writes -i into
                        ' the neighbour, which makes it skip that edge later.
                        jA = NLadd(i, ku + 5)

                        If jA >= 0 Then       '   NLadd(i,ku+5)<０なら辺ナンバーのみがデータ
                            '          点iA（基本点）　（1,2)-->(3,4)-->(7,8)
                            If ku = 1 Then
                                iP = 2 * ii + 1
                            Else
                                iP = 2 * ii + 5
                            End If
                            If iP > 8 Then iP = iP - 8


                            '   ２つの新しい節点	     （1,2)-->(3,4)-->(7,8)
                            nb = NLelem(i, iP)
                            nc = NLelem(i, iP + 1)
                            iP = iP + 2
                            If iP > 8 Then iP = 1

                            '  もう1つの対応点 	     （1,2)-->(3,4)-->(7,8)
                            na = NLelem(i, iP)

                            ' 新節点作成
                            Call AddPoint(nb, nc, na)

                            ' The pair just appended by AddPoint.
                            NLadd(i, 2 * ku - 1) = Npadd - 1	'   新節点1
                            NLadd(i, 2 * ku) = Npadd 		'   新節点2

                            '  当該要素の対象辺：入れ替え	3/11/2011
                            NLadd(i, ku + 5) = -jA

                            If jA > 0 Then
                                '  隣接要素（NLadd(i,0)<0）  2/4/2011
                                '   当該新節点の要素配列への書き込み
                                '              NLadd(i,1+2)-->iA
                                '              NLadd(i,ku+1+2+1)-->jA
                                iA = NLadd(jA, 0)
                                ' Finds the neighbour's side edge that starts at na and gives it
                                ' the same two points in reverse order, since the shared edge runs
                                ' the opposite way in that element.
                                For kub = 1 To 2
                                    If kub = 1 Then
                                        nb = 2 * iA + 1
                                    Else
                                        nb = 2 * iA + 5
                                    End If
                                    If nb > 8 Then nb = nb - 8
                                    NLP = NLelem(jA, nb)
                                    If NLP = na Then
                                        NLadd(jA, 2 * kub - 1) = Npadd
                                        NLadd(jA, 2 * kub) = Npadd - 1
                                        NLadd(jA, kub + 5) = -i   '   --> -i
                                        '  一部判定の方法が変になっていることも考慮して、「NLadd=-i」にした
                                        Exit For
                                    End If
                                Next kub

                            End If

                        End If

                    Next ku

                    ' The centre point is the midpoint of the two side midside nodes at 2*ii+2 and
                    ' 2*ii+6, recorded in column 5.
                    iP = 2 * ii + 2
                    If iP > 8 Then iP = iP - 8
                    nb = NLelem(i, iP)
                    iP = iP + 4
                    If iP > 8 Then iP = iP - 8
                    nc = NLelem(i, iP)

                    Npadd = Npadd + 1
                    NLadd(i, 5) = Npadd
                    XLadd(Npadd) = 0.5 * (XL(nb) + XL(nc))
                    YLadd(Npadd) = 0.5 * (YL(nb) + YL(nc))

                End If
            Next i

        End If


    End Sub


    'right部分
    Private Sub RightPlaneData()
        '-------------------------------------------------
        '   Auz 5M   

        '        3/24/2012

        '   XMM用の４Ｍデータから断面作成用

        '                  　　　面セットの機能付加　6/11/2010
        '                         2008年1月版から反映 2/5/2009
        'No.26 　       Right_elementの網羅での抽出　4/17/2009
        '                       　    　　　  6/23/2010
        ' 　　Portcon　⇒Mesh Auzへの変更　　   5/24/2010
        '-------------------------------------------------

        Dim i, j, kb As Integer
        ' The right face file is read into SolDCom and checked against the left face counts and
        ' the reference element and node numbers KeLeft, KpLeft, KeRight, KpRight. Its nodes are
        ' then matched to left nodes: MpointL maps each right node to a left node, and NuL and NuR
        ' pair elements. A bad file closes the form; inconsistent data shows a message and End
        ' stops the program.
        Dim kp, ng As Integer
        Dim jj0L, jj0R, iL, iR, jL, jR As Integer
        Dim NuL(), NuR(), MpointL() As Integer

        '   左端面の節点数（左端面要素から求める）

        '--------     MUGICON右端面データファイルの入力      ------
        Try
            Call SolDCom.SfileInputU(SolDCom.Fadd)
        Catch ex As Exception
            MsgBox("右端断面データファイルを読み込めません！", ,
                                "ファイルエラー")
            Me.Close()
            Exit Sub
        End Try

        '  要素数・節点数のチェック         v7.5
        '===============================================

        If Nelemb <> SolDCom.Nelem Or Npointb <> SolDCom.Npoint Then
            ' SfileInputU has replaced SolDCom.Nelem and Npoint with the right face's counts;
            ' these are compared with the left counts kept in Nelemb and Npointb.
            MsgBox("左端面と右端面のデータが合いません！", ,
                                "データエラー")
            End
        End If


        If SolDCom.KeLeft < 1 Or SolDCom.KeLeft > SolDCom.Nelem Then
            MsgBox("左端面の基準要素番号が間違っています！", ,
                                  "データエラー")
            End
        End If

        If SolDCom.KeRight < 1 Or SolDCom.KeRight > SolDCom.Nelem Then
            MsgBox("右端面の基準要素番号が間違っています！", ,
                       "データエラー")
            End
        End If

        If SolDCom.KpLeft < 1 Or SolDCom.KpLeft > SolDCom.Npoint Then
            MsgBox("左端面の基準節点番号が間違っています！", 'v8.1
                                      , "データエラー")
            End
        End If

        If SolDCom.KpRight < 1 Or SolDCom.KpRight > SolDCom.Npoint Then
            MsgBox("右端面の基準節点番号が間違っています！", 'v8.1
                                      , "データエラー")
            End
        End If



        '===============================================

        ReDim NuL(SolDCom.Nelem)
        ReDim NuR(SolDCom.Nelem)
        ReDim MpointL(SolDCom.Npoint)

        '   基準要素における対応節点数の抽出
        '===============================================

        jj0L = 0
        ' Slot of the left reference node within the left reference element; 0 after the loop
        ' means it is absent.
        For j = 1 To 8
            kb = NLelem(SolDCom.KeLeft, j)
            If kb = SolDCom.KpLeft Then
                jj0L = j
                Exit For        '   v7.5
            End If
        Next j

        If jj0L = 0 Then
            MsgBox("左端面の基準要素内に基準節点がありません！", ,
                                  "データエラー")
            End
        End If

        '                                              ★★v7.5c
        jj0R = 0
        For j = 1 To 8
            kb = SolDCom.NNelem(SolDCom.KeRight, j)
            If kb = SolDCom.KpRight Then
                jj0R = j
                Exit For        '   v7.5
            End If
        Next j
        If jj0R = 0 Then
            MsgBox("右端面の基準要素内に基準節点がありません！", ,
                                  "データエラー")
            End
        End If

        '   対応節点の抽出　jj≦4(コーナー点）　⇒５以降(中間節点）

        jL = jj0L - 0
        ' Both reference elements are walked from the slot after the reference node, wrapping past
        ' 8, so left slot jj0L+k pairs with right slot jj0R+k. Both faces must list element nodes
        ' in the same rotational direction. Example: jj0L = 3 and jj0R = 7 pair left 4 with right
        ' 8, left 5 with right 1, and end with 3 with 7.
        jR = jj0R - 0

        For j = 1 To 8

            jL = jL + 1
            If jL > 8 Then jL = jL - 8
            jR = jR + 1
            If jR > 8 Then jR = jR - 8

            kb = SolDCom.NNelem(SolDCom.KeRight, jR)
            MpointL(kb) = NLelem(SolDCom.KeLeft, jL)

        Next j

        NuL(SolDCom.KeLeft) = SolDCom.KeRight
        NuR(SolDCom.KeRight) = SolDCom.KeLeft

        ' Grows the match outward. Each pass takes an unmatched right element with a midside node
        ' already mapped and finds an unmatched left element containing the corresponding left
        ' node. It then aligns their slots from those nodes and maps all eight. Passes stop when
        ' no unmatched right element touches a mapped midside node.
        Do                                  '♯100
            kp = 0
            For i = 1 To SolDCom.Nelem          'for8
                If NuR(i) = 0 Then              'if1●
                    ng = 0
                    For j = 2 To 8 Step 2       'for1●
                        kb = SolDCom.NNelem(i, j)
                        If MpointL(kb) > 0 Then     'if2●●
                            iR = i
                            jR = j
                            ng = 1
                            Exit For
                        End If            'endif2●●
                    Next j                      'endfor1●
                    If ng > 0 Then
                        kp = 1
                        Exit For
                    End If
                End If              'if1●
            Next i                  'for8
            If kp = 0 Then
                Exit Do
            End If
            For i = 1 To SolDCom.Nelem          'for9
                If NuL(i) = 0 Then          'if3●
                    ng = 0
                    ' The last matching slot in an element is kept, and the first unmatched left
                    ' element containing the node is used.
                    For j = 2 To 8              'for2●
                        If NLelem(i, j) = MpointL(kb) Then
                            iL = i
                            jL = j
                            ng = 1
                        End If
                    Next j                  'endfor2●
                    If ng > 0 Then
                        Exit For
                    End If
                End If              'endif3●
            Next i                      'endfor9
            If ng = 0 Then
                MsgBox("左端面と右端面のメッシュ構成が一致しません！", ,
                                     "データエラー")
                End
            End If
            '*********************************************
            jL = jL - 0
            jR = jR - 0
            For j = 1 To 8
                jL = jL + 1
                If jL > 8 Then jL = jL - 8
                jR = jR + 1
                If jR > 8 Then jR = jR - 8
                kb = SolDCom.NNelem(iR, jR)
                MpointL(kb) = NLelem(iL, jL)
            Next j
            NuL(iL) = iR
            NuR(iR) = iL
        Loop                            ' ♯100

        '   *****   左端面要素と右端面生成のための対応関係作成終了   *****

        '   節点ナンバーの読み込みと入れ替え　v7.5
        '   NRelem(i,j)-->右端面の節点ナンバー(j)(i:右端面要素)

        For i = 1 To SolDCom.Nelem
            ' Right elements take the left connectivity, because the right coordinates are stored
            ' under left node numbers below.
            For j = 1 To 8
                NRelem(i, j) = NLelem(i, j)
            Next j
        Next i

        '     節点座標の読み込み

        For i = 1 To SolDCom.Npoint
            ' Each right node's coordinates, relative to XBR and YBR, go to its matched left node,
            ' so XR, YR line up index by index with XL, YL for blending in MeshPlaneCalc.
            XR(MpointL(i)) = SolDCom.X(i) - SolDCom.XBR
            YR(MpointL(i)) = SolDCom.Y(i) - SolDCom.YBR
        Next i

    End Sub

    ''' <summary>
    ''' Compacts node numbering after ElemGeneR. It walks each face element through all its sections
    ''' in turn (i, i + Nelemb, ...) and gives every node the next number in JJ when first seen, so
    ''' Npoint shrinks to the count n. Nodes no element references get no number and are dropped.
    ''' NNelem is then rewritten through JJ and coordinates are moved from a backup to their new
    ''' numbers.
    ''' </summary>
    Private Sub ReNumberR()

        '   節点の再ナンバリング  ：　少数節点モデル 

        Dim Jp(), JJ() As Integer
        Dim Xbb(), Ybb(), Zbb() As Single
        ' This Npointb is a local that hides the class field; it holds the node count before
        ' compaction.
        Dim i, j, k, n, Npointb As Integer
        Dim l, m, nb As Integer

        ReDim Jp(SolDCom.Npoint)
        ReDim JJ(SolDCom.Npoint)

        ReDim Xbb(SolDCom.Npoint)
        ReDim Ybb(SolDCom.Npoint)
        ReDim Zbb(SolDCom.Npoint)

        '  節点データのバックアップ
        For i = 1 To SolDCom.Npoint
            Xbb(i) = SolDCom.Xdata(i)
            Ybb(i) = SolDCom.Ydata(i)
            Zbb(i) = SolDCom.Zdata(i)
        Next i

        '----------------------------------------------
        n = 0
        For i = 1 To Nelemb             'for14●
            '       要素の節点を検索、小さい番号からナンバー
            '   一般形(MAX:Nsect)

            k = 0
            For j = 1 To SolDCom.Nsect          'for13●
                ' l picks the same face element in section j, since ElemGeneR stores section m's
                ' elements after (m-1)*Nelemb others.
                l = i + k
                '        要素の節点を検索

                For m = 1 To 20
                    nb = SolDCom.NNelem(l, m)
                    If Jp(nb) = 0 Then
                        Jp(nb) = 1
                        n = n + 1
                        JJ(nb) = n
                    End If
                Next m              'endfor3

                k = k + Nelemb

            Next j                  'endfor13●
        Next i                      'endfor14●

        Npointb = SolDCom.Npoint
        SolDCom.Npoint = n
        ReDim SolDCom.Xdata(SolDCom.Npoint)
        ReDim SolDCom.Ydata(SolDCom.Npoint)
        ReDim SolDCom.Zdata(SolDCom.Npoint)


        '節点ナンバーの入れ替え

        For i = 1 To SolDCom.Nelem
            For m = 1 To 20

                nb = SolDCom.NNelem(i, m)
                SolDCom.NNelem(i, m) = JJ(nb)           'v5.164

            Next m
        Next i

        '    節点座標の入れ替え

        For i = 1 To Npointb
            ' JJ(i) = 0 marks a node never referenced, whose coordinates are discarded.
            If JJ(i) > 0 Then
                nb = JJ(i)
                SolDCom.Xdata(nb) = Xbb(i)
                SolDCom.Ydata(nb) = Ybb(i)
                SolDCom.Zdata(nb) = Zbb(i)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Maps the right-face planar coordinates through the right direction cosines and the Ns2
    ''' section origin. It stores them at NRb = (Npointb + Npv) * Nsect, where face Nsect begins in
    ''' the KindBody 0 numbering. Example: Npointb = 21, Npv = 8 and Nsect = 2 give NRb = 58.
    ''' </summary>
    Private Sub RightPlaneCalc()

        ' 自動メッシュ計算（断面座標）
        '  2/28/2011

        Dim i As Integer

        For i = 1 To Npointb '      移動軸上の点と中央軸上の点のマージ
            SolDCom.Xmodel(i) = XR(i) * SolDCom.CosRX(1) + YR(i) * SolDCom.CosRY(1) + SolDCom.Xsect(Ns2)
            SolDCom.Ymodel(i) = XR(i) * SolDCom.CosRX(2) + YR(i) * SolDCom.CosRY(2) + SolDCom.Ysect(Ns2)
            SolDCom.Zmodel(i) = XR(i) * SolDCom.CosRX(3) + YR(i) * SolDCom.CosRY(3) + SolDCom.Zsect(Ns2)
        Next i


        NRb = (Npointb + Npv) * SolDCom.Nsect
        Call SectStore(NRb, Npointb)

    End Sub
    ''' <summary>
    ''' Copies entries 1 to nb of the Xmodel scratch arrays into Xdata, Ydata and Zdata at ib+1 to
    ''' ib+nb. Callers pass the running total already stored as ib, so node numbers follow the order
    ''' of calls.
    ''' </summary>
    Private Sub SectStore(ByVal ib As Integer, ByVal nb As Integer)

        '   座標データの格納
        '               ★"Xyz2"
        Dim i, k As Integer

        For i = 1 To nb
            k = ib + i
            SolDCom.Xdata(k) = SolDCom.Xmodel(i)
            SolDCom.Ydata(k) = SolDCom.Ymodel(i)
            SolDCom.Zdata(k) = SolDCom.Zmodel(i)
        Next i

    End Sub
    ''' <summary>
    ''' Converts the left (kind = 1) or right (any other kind) direction cosines into angles with
    ''' Math.Acos, from 0 to π radians. MeshPlaneCalc interpolates these angles and takes their
    ''' cosines again.
    ''' </summary>
    Private Sub StdAngle(ByVal kind As Integer,
ByRef thetaX() As Single, ByRef thetaY() As Single)

        ' kind = 1：左端面
        ' kind =  ：右端面

        Dim i As Integer

        If kind = 1 Then
            For i = 1 To 3
                thetaX(i) = Math.Acos(SolDCom.CosLX(i))
                thetaY(i) = Math.Acos(SolDCom.CosLY(i))
            Next i
        Else
            For i = 1 To 3
                thetaX(i) = Math.Acos(SolDCom.CosRX(i))
                thetaY(i) = Math.Acos(SolDCom.CosRY(i))
            Next i
        End If

    End Sub
    ''' <summary>
    ''' Runs the whole generation when the form loads, showing a busy message before starting.
    ''' </summary>
    Private Sub MeshAuz5M_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Title As String

        Dim kh As Integer = 0

        Title = SolDCom.Title

        Me.Show()
        Me.Label2.Text = "計算中！ しばらくお待ちください。"

        '   回転軸上節点の付け替え  左端面

        '   Jpoint(i)=0;軸外節点、iより小さい番号から登録
        '               1;回転軸上節点

        '                   4/15/2011

        '      回転軸上節点の付け替え   left-face

        ' 入力データを読み込み(属性：Title, kind_elem, kind_material)
        '--------------------------------------------------------------------
        Call LeftPlaneData()
        ' LeftPlaneData closes the form when the file cannot be read, so generation stops here in
        ' that case.
        If Me.IsDisposed Then Exit Sub

        ' 自動メッシュ生成のための要素・節点数の再計算
        '--------------------------------------------------------------------
        'Kind_Body = 0: 円筒型　kind_sect = 0:0-->101

        If SolDCom.KindBody = 0 Then
            ' The similarity ratio is kept only for KindSect 1; KindSect 2 instead blends toward a
            ' separately read right face.
            If SolDCom.KindSect <> 1 Then SolDCom.RatioSim = 1
            If SolDCom.KindSect = 2 Then
                '    右端面の設定と要素のマッチング(v5.1)
                Call RightPlaneData()
                If Me.IsDisposed Then Exit Sub


            End If

        End If

        ' From here SolDCom.Nelem and Npoint hold mesh totals, while Nelemb and Npointb keep the
        ' face counts.
        SolDCom.Nelem = Nelemb * SolDCom.Nsect                       'Round cross-section.

        '       '       Round cross−section.(Kind_Sect<2)
        Call NodeCount(kh)

        ' NodeCount has already shown its data-error message.
        If kh < 0 Then
            Me.Close()
            Exit Sub
        End If

        '   Note:Kind_Body=0 and Kind_Sect=1,2 and Kind_Connect=1-9以外

        SolDCom.Npoint = Npointb * (SolDCom.Nsect + 1) +
                                Npv * SolDCom.Nsect

        '--------------------------------------------------------------------
        If SolDCom.KindBody > 0 And Ncenter > 0 Then
            ' Npbase keeps the base total of Npointb per face for Nsect+1 faces plus Npv per mid
            ' plane for Nsect mid planes; for example, 21*3 + 8*2 = 79 when Nsect = 2.
            Npbase = SolDCom.Npoint
            ' The added axis points exist on every odd face (1, 3, ...). For example, Npadd=5 adds
            ' 10 for Nsect=4 and for Nsect=3.
            SolDCom.Npoint = SolDCom.Npoint + Npadd * ((SolDCom.Nsect + 1) \ 2)
        End If

        ' 節点座標・要素配列の再定義
        '--------------------------------------------------------------------
        ReDim SolDCom.NNelem(SolDCom.Nelem, 20)
        ' These ReDims drop the face data read earlier; everything still needed from it now lives
        ' in the module fields.
        ReDim SolDCom.NumMat(SolDCom.Nelem)
        ReDim SolDCom.Xdata(SolDCom.Npoint)
        ReDim SolDCom.Ydata(SolDCom.Npoint)
        ReDim SolDCom.Zdata(SolDCom.Npoint)


        ' 自動メッシュ計算（左端面断面座標）
        '  2/28/2011
        '------------------------------------------------------------
        Call LeftPlaneCalc()

        ' 要素生成　　　Nelemb:対象となる左端の要素数
        '-----------------------------------------------------------------
        '左右端面とも円筒形（Kind_Sect=0)
        If SolDCom.KindBody = 0 Then   'round cylinder.(2/3/2011)

            ' メッシュ生成　
            '----------------------------------------------------------
            Call MeshPlaneCalc()
            '     要素生成
            '-------------
            Call ElemGene()


        Else '            円筒の一部 (5/31/2011)

            '    Ncenter=0,KindSect=1(2)の場合、NLadd法が使えない。

            If SolDCom.AngleMesh2 = SolDCom.AngleMesh + 360 Then
                ' KindRad 0 marks a sweep that closes a full turn; ElemGeneR and MeshPlaneCalR
                ' then wrap the last section onto face 0.
                KindRad = 0
            Else
                KindRad = 1
            End If


            '      メッシュ生成
            '---------------------------------------------------
            '------------------------------------------------------------

            Call MeshPlaneCalR()

            '      要素生成
            '  KindRadがゼロの場合（1周）Ncenter>0でも共通の方法でOK  2/4/2011

            '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
            Call ElemGeneR()
            '       （節点座標・節点ナンバー）

            '   KindRad>0かつNacenter>0なら以下は不必要

            If KindRad = 0 Or Ncenter > 0 Then

                ' Runs only for a full turn or when axis nodes exist. These are the cases where
                ' ElemGeneR reuses face-0 numbers instead of numbers in later planes.
                Call ReNumberR()

            End If

        End If '    KindBody=0 or 1
        '--------------------------------------------------------------------
        '　　　　ロータースラスタ・中央円筒・外周円筒データのマージ

        SolDCom.Title = Title

        SolDCom.DfilePrepA()  '      args=""-->"完"　Phase3 refinement.  v8.1
        '------------------------
        Call SolDCom.DataCheckS(kh)
        ' DataCheckS reports problems through kh, and a negative value ends generation without
        ' offering output.
        If kh < 0 Then
            MsgBox("生成したメッシュデータにエラーがありました！", ,
                                  "メッシュ生成エラー")
            Me.Close()
            Exit Sub
        End If
        SolDCom.KdataChange5 = 2  '（Mesh_Auz5：2)
        '　　メッシュ生成の最終判定  11/15/2011


        Me.Label2.Text = "計算終了！"
        Dim Fs As String
        Dim m As String = ""

        Fs = "構造データファイルへ出力しますか？"

        Me.BringToFront()

        Select Case MsgBox(Fs, MsgBoxStyle.YesNo,
                           "計算終了確認")
            Case MsgBoxResult.Yes
                '   出力ファイルの入力
                If SolDCom.Fauz <> "" Then   ' Phase3. v8.1 
                    Call SolDCom.FileName(SolDCom.Fauz, m)
                    SolDCom.Fm = m & ".au3"
                End If
                SolDCom.InOut = 1
                Dim fr As New SolDDat6
                fr.Show()
            Case MsgBoxResult.No
                '　　　　 No-->処理を終了            5/22/2010
        End Select

        ' The form closes after either answer.
        Me.Close()

        Exit Sub

    End Sub

End Class
