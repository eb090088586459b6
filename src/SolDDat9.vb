''' <summary>
''' Merges two solid meshes read from data files, a base structure and an added structure, into one
''' mesh held in SolDCom, and previews both side by side. Each file is loaded into SolDCom in turn
''' and then copied into the private *1 and *2 arrays, because every load overwrites the shared
''' arrays. The merge can first translate the added mesh so that two chosen join nodes coincide. It
''' then snaps base nodes onto the top faces of the last NEcross elements of the added mesh, fuses
''' added nodes that lie within a tolerance of base nodes, and appends the renumbered added elements
''' after the base ones. The preview button works out one common center and scale, so the two
''' pictures are drawn at the same size.
''' </summary>
Public Class SolDDat9

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Title1 As String
    ''' <summary>
    ''' KindAssem3 is 1 when the join-node option (RadioButton2) is selected and 0 otherwise.
    ''' KindPMove is 1 when the added file declares NEcross elements, which turns on the snapping of
    ''' base nodes in ReNumPoint.
    ''' </summary>
    Private KindAssem3 As Integer, KindPMove As Integer
    ''' <summary>
    ''' Join node numbers read from TextBox3 (base mesh) and TextBox4 (added mesh). NewData2 shifts
    ''' the added mesh so that node KP3add lands on node KP3base.
    ''' </summary>
    Private KP3add As Integer, KP3base As Integer
    Private Nelem1 As Integer, Nelem2 As Integer
    Private Npoint1 As Integer, Npoint2 As Integer
    ''' <summary>
    ''' DeltaMax is the user's fusion tolerance from TextBox5, where 0 means a tenth of the shortest
    ''' edge. Rlenmaxb keeps the common model size found by Button5, and DrawExecute restores
    ''' Rlenmax from it for every drawing.
    ''' </summary>
    Private DeltaMax As Single, Rlenmaxb As Single
    ''' <summary>
    ''' Snapping bookkeeping, re-created in BaseCrossCalc. KPset maps a base node to the added-mesh
    ''' node it was moved onto: 0 when untouched, -1 once MidPointCalc has recomputed it as a
    ''' midside node. KPset2 is the reverse map, and KEset2 flags added elements whose face has been
    ''' matched.
    ''' </summary>
    Private KEset2() As Integer, KPset() As Integer, KPset2() As Integer
    Private NNelem1(,) As Integer, NNelem2(,) As Integer
    Private NumMat1() As Integer, NumMat2() As Integer
    ''' <summary>
    ''' For each added-mesh node, the node number it receives in the merged mesh. ReNumPoint fills
    ''' it and Assemble reads it.
    ''' </summary>
    Private NumPoint2() As Integer
    Private Xdata1() As Single, Ydata1() As Single, Zdata1() As Single
    Private Xdata2() As Single, Ydata2() As Single, Zdata2() As Single

    ''' <summary>
    ''' Builds the merged element list. Base elements keep their numbers and connectivity, and each
    ''' added element is appended after them with its 20 node numbers translated through NumPoint2.
    ''' For example, with Nelem1 = 10, added element 2 becomes element 12 and its node j is written
    ''' as NumPoint2(j). The coordinates must already be in SolDCom, so ReNumPoint has to run first.
    ''' </summary>
    Private Sub Assemble()
        SolDCom.Nelem = Nelem1 + Nelem2
        ReDim SolDCom.NNelem(SolDCom.Nelem, 20)
        ReDim SolDCom.NumMat(SolDCom.Nelem)
        Dim i As Integer, k As Integer
        For i = 1 To Nelem1
            SolDCom.NumMat(i) = NumMat1(i)
            For k = 1 To 20
                SolDCom.NNelem(i, k) = NNelem1(i, k)
            Next
        Next
        ' Nelem is reset here and reused as the running index of the next appended element, so it
        ' ends back at Nelem1 + Nelem2.
        SolDCom.Nelem = Nelem1
        Dim j As Integer
        For i = 1 To Nelem2
            SolDCom.Nelem = SolDCom.Nelem + 1
            SolDCom.NumMat(SolDCom.Nelem) = NumMat2(i)
            For k = 1 To 20
                j = NNelem2(i, k)
                SolDCom.NNelem(SolDCom.Nelem, k) = NumPoint2(j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Snaps base nodes onto the top faces of the added mesh's crossing elements, starting from the
    ''' element ke chosen by StdElem. The seed face is matched to the base face whose centroid is
    ''' nearest its own. The loop then spreads outward, matching each unset crossing element to a
    ''' base face that shares an already snapped edge, until a full pass makes no new match.
    ''' </summary>
    Private Sub BaseCrossCalc(ByVal ke As Integer)
        Dim kbuf(8) As Integer
        Dim kb As Integer, ik As Integer, jp As Integer
        Dim kp As Integer, ie As Integer, ks As Integer, ksw As Integer
        Dim xb As Single, yb As Single, zb As Single
        ' The maps are re-created here, so each call starts with no node moved. SolDCom.Npoint
        ' must still equal the base node count at this point.
        ReDim KPset(SolDCom.Npoint)
        ReDim KPset2(Npoint2)
        ReDim KEset2(Nelem2)
        ' kbuf receives the eight top-face nodes of element ke, with corners at odd positions and
        ' midsides at even ones.
        SurfaceSet2(ke, kbuf)
        xb = 0
        yb = 0
        zb = 0
        For kb = 1 To 8
            ik = kbuf(kb)
            xb = xb + Xdata2(ik)
            yb = yb + Ydata2(ik)
            zb = zb + Zdata2(ik)
        Next
        ' Dividing the coordinate sums by 8 gives the face centroid, which is used to find the
        ' nearest base face.
        xb = xb / 8
        yb = yb / 8
        zb = zb / 8
        CrossElemSearch(ie, ks, xb, yb, zb)
        ' NearPointCalc picks the closest corner pair between the two faces. ElemPointMove uses
        ' that pair as the alignment anchor when it copies the whole face.
        NearPointCalc(ie, ks, jp, kp, kbuf)
        ElemPointMove(ke, ie, ks, jp, kp, kbuf)

        ' ksw records whether any element was newly matched in this pass. An element whose
        ' neighbour was matched later in the same pass needs another pass, so the loop repeats
        ' until nothing changes.
        Do
            ksw = 0
            For ke = Nelem2 - SolDCom.NEcross + 1 To Nelem2
                ' Matched elements are skipped. StdPointCalc returns jp = 0 when the element has
                ' no usable pair of snapped corners, which leaves it for a later pass.
                If KEset2(ke) = 0 Then
                    SurfaceSet2(ke, kbuf)
                    StdPointCalc(ke, jp, kp, kbuf)
                    If jp > 0 Then
                        BaseElemMove(ke, jp, kp, kbuf)
                        If KEset2(ke) > 0 Then ksw = 1
                    End If
                End If
            Next
        Loop While ksw > 0
    End Sub

    ''' <summary>
    ''' Finds the first base face with KSelem 0 that contains the snapped edge k1 to k2 as two
    ''' consecutive corners, then copies the added face onto it. The edge appears in the direction
    ''' opposite to the added face's kbuf order, which matches the opposite walk in ElemPointMove.
    ''' If no face matches, nothing is moved and ke stays unset.
    ''' </summary>
    Private Sub BaseElemMove(ByVal ke As Integer, ByVal k1 As Integer, ByVal k2 As Integer, ByVal kbuf() As Integer)
        Dim jbuf As Integer, jk1 As Integer, kk1 As Integer
        Dim ke0 As Integer, ks0 As Integer
        Dim ie As Integer, ks As Integer, ks1 As Integer, j1 As Integer
        ke0 = 0
        For ie = 1 To SolDCom.Nelem
            For ks = 1 To 6
                If SolDCom.KSelem(ie, ks) = 0 Then
                    SolDCom.SurfaceSet(ie, ks, SolDCom.KsurfPoint)
                    For ks1 = 1 To 7 Step 2
                        If SolDCom.KsurfPoint(ks1) = k1 Then
                            jbuf = 0
                            ' j1 is the corner after ks1. Position 7 wraps to 1, so the edge from
                            ' the last corner back to the first is tested too.
                            j1 = ks1 + 2
                            If j1 > 8 Then j1 = 1
                            If SolDCom.KsurfPoint(j1) = k2 Then jbuf = 1
                            If jbuf > 0 Then
                                ke0 = ie
                                ks0 = ks
                                ' The anchor for ElemPointMove is the added-mesh node that base
                                ' node k1 was moved onto, paired with k1 itself.
                                jk1 = KPset(k1)
                                kk1 = k1
                                Exit For
                            End If
                        End If
                    Next
                    If ke0 > 0 Then Exit For
                End If
            Next
            If ke0 > 0 Then Exit For
        Next
        ' KsurfPoint still holds the matched face, because all three loops exit right after it was
        ' filled. ElemPointMove relies on that.
        If ke0 > 0 Then ElemPointMove(ke, ke0, ks0, jk1, kk1, kbuf)
    End Sub

    ''' <summary>
    ''' Returns in kx and ks the element and face, among faces with KSelem 0, whose centroid (the
    ''' mean of its eight nodes) is nearest the point (xb, yb, zb). Squared distances are compared,
    ''' and the first face found wins a tie. If no face qualifies, kx and ks keep the values passed
    ''' in.
    ''' </summary>
    Private Sub CrossElemSearch(ByRef kx As Integer, ByRef ks As Integer, ByVal xb As Single, ByVal yb As Single, ByVal zb As Single)
        Dim kb As Integer, ksw As Integer
        Dim ie As Integer, is1 As Integer, ip1 As Integer
        Dim x1 As Single, y1 As Single, z1 As Single, r2 As Single, r2min As Single

        ksw = 0
        For ie = 1 To SolDCom.Nelem
            For is1 = 1 To 6
                If SolDCom.KSelem(ie, is1) = 0 Then
                    SolDCom.SurfaceSet(ie, is1, SolDCom.KsurfPoint)
                    x1 = 0
                    y1 = 0
                    z1 = 0
                    For kb = 1 To 8
                        ip1 = SolDCom.KsurfPoint(kb)
                        x1 = x1 + SolDCom.Xdata(ip1)
                        y1 = y1 + SolDCom.Ydata(ip1)
                        z1 = z1 + SolDCom.Zdata(ip1)
                    Next
                    x1 = x1 / 8
                    y1 = y1 / 8
                    z1 = z1 / 8
                    Dim dx As Single = x1 - xb
                    Dim dy As Single = y1 - yb
                    Dim dz As Single = z1 - zb
                    r2 = dx * dx + dy * dy + dz * dz
                    ' ksw = 0 means there is no candidate yet, so the first qualifying face seeds
                    ' the minimum.
                    If ksw = 0 Then
                        kx = ie
                        ks = is1
                        r2min = r2
                        ksw = 1
                    Else
                        If r2 < r2min Then
                            kx = ie
                            ks = is1
                            r2min = r2
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Places midside node km between nodes k1 and k2 on a circle of radius SolDCom.Vbase around
    ''' the X axis. Its x is the plain average of the two endpoints, while its Y-Z position uses the
    ''' average of their angles. Each angle is measured from the Y axis toward Z and made
    ''' non-negative: Pai is added when y is negative, and Dpai when the arctangent alone is
    ''' negative.
    ''' </summary>
    Private Sub CurveMiddle(ByVal k1 As Integer, ByVal k2 As Integer, ByVal km As Integer)
        Dim X2() As Single, Y2() As Single, Z2() As Single, Theta() As Single
        Dim k As Integer, kb As Integer
        Dim xb2 As Single
        ReDim X2(2), Y2(2), Z2(2), Theta(2)
        For k = 1 To 2
            If k = 1 Then
                kb = k1
            Else
                kb = k2
            End If
            X2(k) = SolDCom.Xdata(kb)
            Y2(k) = SolDCom.Ydata(kb)
            Z2(k) = SolDCom.Zdata(kb)
            If Y2(k) <> 0 Then
                xb2 = Math.Atan(Z2(k) / Y2(k))
                If Y2(k) < 0 Then
                    xb2 = xb2 + Pai
                Else
                    If xb2 < 0 Then xb2 = xb2 + Dpai
                End If
            Else
                ' When y is 0 the ratio z/y cannot be formed, so the angle is taken as Hpai for
                ' positive z and 3·Hpai for negative z.
                xb2 = Hpai
                If Z2(k) < 0 Then xb2 = xb2 + 2 * Hpai
            End If
            Theta(k) = xb2
        Next
        SolDCom.Xdata(km) = 0.5 * (X2(1) + X2(2))
        xb2 = 0.5 * (Theta(1) + Theta(2))
        ' The new point always lies at distance Vbase from the X axis, however far the endpoints
        ' are from it.
        SolDCom.Ydata(km) = SolDCom.Vbase * Math.Cos(xb2)
        SolDCom.Zdata(km) = SolDCom.Vbase * Math.Sin(xb2)
    End Sub

    ''' <summary>
    ''' Copies the base mesh now in SolDCom (title, materials, 20-node connectivity and coordinates)
    ''' into the *1 arrays, because loading the added file next overwrites SolDCom. Indexing is
    ''' 1-based throughout.
    ''' </summary>
    Private Sub DataStore1()
        ReDim NNelem1(SolDCom.Nelem, 20)
        ReDim NumMat1(SolDCom.Nelem)
        ReDim Xdata1(SolDCom.Npoint), Ydata1(SolDCom.Npoint), Zdata1(SolDCom.Npoint)
        Title1 = SolDCom.Title
        Dim ke As Integer, i As Integer
        For ke = 1 To SolDCom.Nelem
            NumMat1(ke) = SolDCom.NumMat(ke)
            For i = 1 To 20
                NNelem1(ke, i) = SolDCom.NNelem(ke, i)
            Next
        Next
        For i = 1 To SolDCom.Npoint
            Xdata1(i) = SolDCom.Xdata(i)
            Ydata1(i) = SolDCom.Ydata(i)
            Zdata1(i) = SolDCom.Zdata(i)
        Next
        Nelem1 = SolDCom.Nelem
        Npoint1 = SolDCom.Npoint
    End Sub

    ''' <summary>
    ''' Makes the same copy as DataStore1, for the added mesh into the *2 arrays. Its title is not
    ''' kept, so the merged mesh takes the base title.
    ''' </summary>
    Private Sub DataStore2()
        ReDim NNelem2(SolDCom.Nelem, 20)
        ReDim NumMat2(SolDCom.Nelem)
        ReDim Xdata2(SolDCom.Npoint), Ydata2(SolDCom.Npoint), Zdata2(SolDCom.Npoint)
        Dim ke As Integer, i As Integer
        For ke = 1 To SolDCom.Nelem
            NumMat2(ke) = SolDCom.NumMat(ke)
            For i = 1 To 20
                NNelem2(ke, i) = SolDCom.NNelem(ke, i)
            Next
        Next
        For i = 1 To SolDCom.Npoint
            Xdata2(i) = SolDCom.Xdata(i)
            Ydata2(i) = SolDCom.Ydata(i)
            Zdata2(i) = SolDCom.Zdata(i)
        Next
        Nelem2 = SolDCom.Nelem
        Npoint2 = SolDCom.Npoint
    End Sub

    ''' <summary>
    ''' Gives the merged mesh the base file's title and fixes Ngaus at 3.
    ''' </summary>
    Private Sub DfilePrep()
        SolDCom.Title = Title1
        SolDCom.Ngaus = 3
    End Sub

    ''' <summary>
    ''' Draws the mesh currently loaded in SolDCom into gr with a fixed view: distance factor 3,
    ''' height factor 2 and a 30 degree rotation about Z. It uses the common size Rlenmaxb and the
    ''' center CenterPos from Button5, so both pictures share one scale. When n1 is positive, that
    ''' node is circled in red as the join point. The DoEvents calls keep the form responsive
    ''' between projection steps.
    ''' </summary>
    Private Sub DrawExecute(ByVal n1 As Integer, ByRef gr As System.Drawing.Graphics)

        Dim i As Integer, d0 As Single
        ' KSelem is re-created at this file's element count, all zero, before the surface
        ' preparation and the checks below.
        ReDim SolDCom.KSelem(SolDCom.Nelem, 6)
        Dim fnt4 As New System.Drawing.Font("ＭＳ ゴシック", 8)
        Dim bsh4 As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        SolDCom.Elem3DPrep()
        SolDCom.DistFactor = 3
        SolDCom.HFactor = 2
        SolDCom.ZRotate = 30
        SolDCom.Rlenmax = Rlenmaxb
        For i = 1 To SolDCom.Npoint
            SolDCom.Xmodel(i) = SolDCom.Xdata(i) - SolDCom.CenterPos(1)
            SolDCom.Ymodel(i) = SolDCom.Ydata(i) - SolDCom.CenterPos(2)
            SolDCom.Zmodel(i) = SolDCom.Zdata(i) - SolDCom.CenterPos(3)
        Next
        SolDCom.Eyeh = SolDCom.Rlenmax * SolDCom.HFactor
        SolDCom.TmatrixCalD(0, 0, SolDCom.ZRotate, SolDCom.TransMat)
        SolDCom.ModelTrans(SolDCom.Npoint, SolDCom.Xmodel, SolDCom.Ymodel, SolDCom.Zmodel)
        System.Windows.Forms.Application.DoEvents()
        SolDCom.Rlenmodel = SolDCom.Rlenmax * SolDCom.DistFactor
        SolDCom.CoordiChange(SolDCom.Rlenmodel)
        System.Windows.Forms.Application.DoEvents()
        d0 = 0.8 * SolDCom.Rlenmax
        SolDCom.PerspecCalc(SolDCom.KE1, SolDCom.KE2, d0)
        System.Windows.Forms.Application.DoEvents()
        SolDCom.InnerCheck2(SolDCom.KE1, SolDCom.KE2)
        System.Windows.Forms.Application.DoEvents()

        If SolDCom.KrearTreat > 0 Then
            SolDCom.EyeCheck(SolDCom.KE1, SolDCom.KE2)
            SolDCom.SurfSort(SolDCom.KE1, SolDCom.KE2)
            System.Windows.Forms.Application.DoEvents()
        End If
        gr.DrawString(SolDCom.Title, fnt4, bsh4, 4, 4)
        SurfaceDrawC1(gr, SolDCom.KE1, SolDCom.KE2, 1, n1)
        System.Windows.Forms.Application.DoEvents()
        fnt4.Dispose() : bsh4.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the eight nodes of added face kbuf onto base face ks of element kx, which KsurfPoint
    ''' must hold. The anchor pair is base corner kp and added corner jp. From there the base face
    ''' is walked forward and the added face backward, both wrapping, because the two faces list
    ''' their nodes in opposite directions. The base face is then marked -1, so searches for KSelem
    ''' 0 skip it, and element ke is flagged done.
    ''' </summary>
    Private Sub ElemPointMove(ByVal ke As Integer, ByVal kx As Integer, ByVal ks As Integer, ByVal jp As Integer, ByVal kp As Integer, ByVal kbuf() As Integer)
        Dim kk As Integer, it As Integer
        Dim kp1 As Integer, kp2 As Integer, j1 As Integer
        For it = 1 To 7 Step 2
            If kbuf(it) = jp Then
                kk = it
                Exit For
            End If
        Next
        For it = 1 To 7 Step 2
            If SolDCom.KsurfPoint(it) = kp Then
                kp2 = it
                Exit For
            End If
        Next
        ' Adjusting by +1 and -1 first makes the first loop pass pair exactly the anchor
        ' positions. For example, kk = 3 and kp2 = 5 give the pairs (base 5, added 3), (6, 2), (7,
        ' 1), (8, 8), (1, 7), (2, 6), (3, 5), (4, 4).
        kk = kk + 1
        kp2 = kp2 - 1
        For it = 1 To 8
            kp2 = kp2 + 1
            If kp2 > 8 Then kp2 = 1
            kp1 = SolDCom.KsurfPoint(kp2)
            kk = kk - 1
            If kk < 1 Then kk = 8
            j1 = kbuf(kk)
            ' Only unmoved base nodes take new coordinates and have both maps set. A node moved by
            ' an earlier face keeps its first assignment, so an edge shared with a neighbouring
            ' face is not overwritten.
            If KPset(kp1) = 0 Then
                SolDCom.Xdata(kp1) = Xdata2(j1)
                SolDCom.Ydata(kp1) = Ydata2(j1)
                SolDCom.Zdata(kp1) = Zdata2(j1)
                KPset(kp1) = j1
                KPset2(j1) = kp1
            End If
        Next
        SolDCom.KSelem(kx, ks) = -1
        KEset2(ke) = 1
    End Sub

    ''' <summary>
    ''' Repositions midside nodes on base faces after snapping. For each moved corner (KPset &gt;
    ''' 0), each adjacent midside node whose far corner was not moved is recomputed between the two
    ''' corners and marked -1, so it is neither redone nor taken as a moved corner. The first pass
    ''' covers faces with KSelem 0, using CurveMiddle when KindBase is 0 and a straight midpoint
    ''' otherwise. The second pass covers faces with positive KSelem and always uses the straight
    ''' midpoint.
    ''' </summary>
    Private Sub MidPointCalc()
        Dim ke As Integer, iks As Integer, ks As Integer
        Dim ide1 As Integer, ide2 As Integer, ide3 As Integer, j1 As Integer
        For ke = 1 To SolDCom.Nelem
            For ks = 1 To 6
                If SolDCom.KSelem(ke, ks) = 0 Then
                    SolDCom.SurfaceSet(ke, ks, SolDCom.KsurfPoint)
                    For iks = 1 To 7 Step 2
                        j1 = SolDCom.KsurfPoint(iks)
                        If KPset(j1) > 0 Then
                            ' Forward side: midside iks+1 and far corner iks+2, with corner 7
                            ' wrapping to corner 1.
                            ide1 = iks + 1
                            ide3 = SolDCom.KsurfPoint(ide1)
                            If KPset(ide3) = 0 Then
                                ide2 = iks + 2
                                If ide2 > 8 Then ide2 = 1
                                ide1 = SolDCom.KsurfPoint(ide2)
                                If KPset(ide1) = 0 Then
                                    If SolDCom.KindBase = 0 Then
                                        CurveMiddle(j1, ide1, ide3)
                                    Else
                                        SolDCom.Xdata(ide3) = 0.5 * (SolDCom.Xdata(j1) + SolDCom.Xdata(ide1))
                                        SolDCom.Ydata(ide3) = 0.5 * (SolDCom.Ydata(j1) + SolDCom.Ydata(ide1))
                                        SolDCom.Zdata(ide3) = 0.5 * (SolDCom.Zdata(j1) + SolDCom.Zdata(ide1))
                                    End If
                                    KPset(ide3) = -1
                                End If
                            End If
                            ' Backward side: midside iks-1, where position 0 wraps to 8, and far
                            ' corner iks-2. Only iks = 1 gives a negative index, which wraps to
                            ' corner 7.
                            ide1 = iks - 1
                            If ide1 = 0 Then ide1 = 8
                            ide3 = SolDCom.KsurfPoint(ide1)
                            If KPset(ide3) = 0 Then
                                ide2 = iks - 2
                                If ide2 < 0 Then ide2 = 7
                                ide1 = SolDCom.KsurfPoint(ide2)
                                If KPset(ide1) = 0 Then
                                    If SolDCom.KindBase = 0 Then
                                        CurveMiddle(j1, ide1, ide3)
                                    Else
                                        SolDCom.Xdata(ide3) = 0.5 * (SolDCom.Xdata(j1) + SolDCom.Xdata(ide1))
                                        SolDCom.Ydata(ide3) = 0.5 * (SolDCom.Ydata(j1) + SolDCom.Ydata(ide1))
                                        SolDCom.Zdata(ide3) = 0.5 * (SolDCom.Zdata(j1) + SolDCom.Zdata(ide1))
                                    End If
                                    KPset(ide3) = -1
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Next
        For ke = 1 To SolDCom.Nelem
            For ks = 1 To 6
                If SolDCom.KSelem(ke, ks) > 0 Then
                    SolDCom.SurfaceSet(ke, ks, SolDCom.KsurfPoint)
                    For iks = 1 To 7 Step 2
                        j1 = SolDCom.KsurfPoint(iks)
                        If KPset(j1) > 0 Then
                            ide1 = iks + 1
                            ide3 = SolDCom.KsurfPoint(ide1)
                            If KPset(ide3) = 0 Then
                                ide2 = iks + 2
                                If ide2 > 8 Then ide2 = 1
                                ide1 = SolDCom.KsurfPoint(ide2)
                                If KPset(ide1) = 0 Then
                                    SolDCom.Xdata(ide3) = 0.5 * (SolDCom.Xdata(j1) + SolDCom.Xdata(ide1))
                                    SolDCom.Ydata(ide3) = 0.5 * (SolDCom.Ydata(j1) + SolDCom.Ydata(ide1))
                                    SolDCom.Zdata(ide3) = 0.5 * (SolDCom.Zdata(j1) + SolDCom.Zdata(ide1))
                                    KPset(ide3) = -1
                                End If
                            End If
                            ide1 = iks - 1
                            If ide1 = 0 Then ide1 = 8
                            ide3 = SolDCom.KsurfPoint(ide1)
                            If KPset(ide3) = 0 Then
                                ide2 = iks - 2
                                If ide2 < 0 Then ide2 = 7
                                ide1 = SolDCom.KsurfPoint(ide2)
                                If KPset(ide1) = 0 Then
                                    SolDCom.Xdata(ide3) = 0.5 * (SolDCom.Xdata(j1) + SolDCom.Xdata(ide1))
                                    SolDCom.Ydata(ide3) = 0.5 * (SolDCom.Ydata(j1) + SolDCom.Ydata(ide1))
                                    SolDCom.Zdata(ide3) = 0.5 * (SolDCom.Zdata(j1) + SolDCom.Zdata(ide1))
                                    KPset(ide3) = -1
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns in jp and kp the closest pair made of one corner of added face kbuf and one corner
    ''' of base face ks of element kx. It compares squared distances over all 16 pairs, and the
    ''' first pair found wins a tie.
    ''' </summary>
    Private Sub NearPointCalc(ByVal kx As Integer, ByVal ks As Integer, ByRef jp As Integer, ByRef kp As Integer, ByVal kbuf() As Integer)
        Dim k1 As Integer, ksw As Integer, j1 As Integer
        Dim x1 As Single, y1 As Single, z1 As Single, r2 As Single, r2min As Single
        ' KsurfPoint is refilled for the chosen face, because CrossElemSearch leaves it holding
        ' the last face it examined. ElemPointMove later reads this same KsurfPoint.
        SolDCom.SurfaceSet(kx, ks, SolDCom.KsurfPoint)
        ksw = 0
        For j1 = 1 To 7 Step 2
            Dim j2 As Integer = kbuf(j1)
            For k1 = 1 To 7 Step 2
                Dim k2 As Integer = SolDCom.KsurfPoint(k1)
                x1 = SolDCom.Xdata(k2) - Xdata2(j2)
                y1 = SolDCom.Ydata(k2) - Ydata2(j2)
                z1 = SolDCom.Zdata(k2) - Zdata2(j2)
                r2 = x1 * x1 + y1 * y1 + z1 * z1
                If ksw = 0 Then
                    jp = j2
                    kp = k2
                    r2min = r2
                    ksw = 1
                Else
                    If r2 < r2min Then
                        jp = j2
                        kp = k2
                        r2min = r2
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Translates every added-mesh node by the vector from added node KP3add to base node KP3base,
    ''' so the two join nodes coincide. For example, a base node at (10, 0, 0) and an added node at
    ''' (2, 1, 0) give a shift of (8, -1, 0), applied to all Npoint2 nodes.
    ''' </summary>
    Private Sub NewData2()
        Dim ik As Integer
        Dim dx As Single, dy As Single, dz As Single
        dx = Xdata1(KP3base) - Xdata2(KP3add)
        dy = Ydata1(KP3base) - Ydata2(KP3add)
        dz = Zdata1(KP3base) - Zdata2(KP3add)
        For ik = 1 To Npoint2
            Xdata2(ik) = Xdata2(ik) + dx
            Ydata2(ik) = Ydata2(ik) + dy
            Zdata2(ik) = Zdata2(ik) + dz
        Next
    End Sub

    ''' <summary>
    ''' Reloads the base file into SolDCom and draws it in PictureBox1. In join mode the base join
    ''' node is checked against this file's node count and circled. Otherwise n1 stays 0 and no
    ''' marker is drawn.
    ''' </summary>
    Private Sub Picture1Draw()
        Dim n1 As Integer

        If System.IO.File.Exists(SolDCom.Fm) Then
            Try
                SolDCom.DfileInputU(SolDCom.Fm)
            Catch ex As Exception
                MsgBox("ベース構造ファイルを読み込めません！", , "ファイルエラー")
                Exit Sub
            End Try
            If KindAssem3 > 0 Then
                n1 = KP3base
                If n1 < 1 Or n1 > SolDCom.Npoint Then
                    MsgBox("結合点の節点番号にエラーがあります！", , "結合点設定エラー")
                    Exit Sub
                End If
            End If
            System.Windows.Forms.Application.DoEvents()
            Dim gr1 As System.Drawing.Graphics = PictureBox1.CreateGraphics
            gr1.Clear(Color.White)
            DrawExecute(n1, gr1)
            gr1.Dispose()
        Else
            MsgBox("ベースファイルが開けません！", , "オープンエラー")
        End If
    End Sub

    ''' <summary>
    ''' Does the same as Picture1Draw for the added file, drawing into PictureBox2 and marking
    ''' KP3add.
    ''' </summary>
    Private Sub Picture2Draw()
        Dim n1 As Integer

        If System.IO.File.Exists(SolDCom.Fadd) Then
            Try
                SolDCom.DfileInputU(SolDCom.Fadd)
            Catch ex As Exception
                MsgBox("追加構造ファイルを読み込めません！", , "ファイルエラー")
                Exit Sub
            End Try
            If KindAssem3 > 0 Then
                n1 = KP3add
                If n1 < 1 Or n1 > SolDCom.Npoint Then
                    MsgBox("結合点の節点番号にエラーがあります！", , "結合点設定エラー")
                    Exit Sub
                End If
            End If
            System.Windows.Forms.Application.DoEvents()
            Dim gr2 As System.Drawing.Graphics = PictureBox2.CreateGraphics
            gr2.Clear(Color.White)
            DrawExecute(n1, gr2)
            gr2.Dispose()
        Else
            MsgBox("追加ファイルが開けません！", , "オープンエラー")
        End If
    End Sub

    ''' <summary>
    ''' Builds the merged node list in SolDCom and fills NumPoint2. The tolerance xa is DeltaMax, or
    ''' a tenth of rlenb (the shortest edge over both meshes) when DeltaMax is 0. When KindPMove is
    ''' 1, base nodes are first snapped onto the crossing faces and the moved coordinates are
    ''' written back into the *1 arrays. Each added node is then fused with a base node inside the
    ''' tolerance, or appended as a new node.
    ''' </summary>
    Private Sub ReNumPoint(ByVal rlenb As Single)
        Dim i1 As Integer, j1 As Integer, jp1 As Integer
        Dim dx As Single, dy As Single, dz As Single
        Dim xtmp As Single, ytmp As Single, ztmp As Single

        Dim ie As Integer, xa As Single

        If DeltaMax = 0 Then
            xa = rlenb * 0.1
        Else
            xa = DeltaMax
        End If
        ' This block rebuilds the base mesh in SolDCom, which still holds the added file.
        ' SolDCom.NEcross still carries the added file's value, and StdElem and BaseCrossCalc use
        ' it to locate the crossing elements.
        If KindPMove = 1 Then
            SolDCom.Nelem = Nelem1
            SolDCom.Npoint = Npoint1
            ReDim SolDCom.KdrawElem(SolDCom.Nelem)
            ReDim SolDCom.KSelem(SolDCom.Nelem, 6)
            ReDim SolDCom.NNelem(SolDCom.Nelem, 20)
            ReDim SolDCom.Xdata(SolDCom.Npoint), SolDCom.Ydata(SolDCom.Npoint), SolDCom.Zdata(SolDCom.Npoint)
            For ie = 1 To Nelem1
                SolDCom.KdrawElem(ie) = 1
                For j1 = 1 To 20
                    SolDCom.NNelem(ie, j1) = NNelem1(ie, j1)
                Next
            Next
            For i1 = 1 To SolDCom.Npoint
                SolDCom.Xdata(i1) = Xdata1(i1)
                SolDCom.Ydata(i1) = Ydata1(i1)
                SolDCom.Zdata(i1) = Zdata1(i1)
            Next
            ' Every element is flagged for drawing, and InnerCheck2 runs over the whole base mesh
            ' before the face searches, which filter faces by their KSelem entries.
            SolDCom.InnerCheck2(1, SolDCom.Nelem)
            Dim ke As Integer
            ' StdElem fills ke with the seed crossing element, which BaseCrossCalc then starts
            ' from.
            StdElem(ke)
            BaseCrossCalc(ke)
            MidPointCalc()
            For i1 = 1 To SolDCom.Npoint
                Xdata1(i1) = SolDCom.Xdata(i1)
                Ydata1(i1) = SolDCom.Ydata(i1)
                Zdata1(i1) = SolDCom.Zdata(i1)
            Next
        End If
        ' The coordinate arrays are sized for the case where no node fuses. Npoint is then reset
        ' to Npoint1 and grows by one for each appended node.
        SolDCom.Npoint = Npoint1 + Npoint2
        ReDim NumPoint2(Npoint2)
        ReDim SolDCom.Xdata(SolDCom.Npoint), SolDCom.Ydata(SolDCom.Npoint), SolDCom.Zdata(SolDCom.Npoint)
        For i1 = 1 To Npoint1
            SolDCom.Xdata(i1) = Xdata1(i1)
            SolDCom.Ydata(i1) = Ydata1(i1)
            SolDCom.Zdata(i1) = Zdata1(i1)
        Next
        SolDCom.Npoint = Npoint1
        For j1 = 1 To Npoint2
            xtmp = Xdata2(j1)
            ytmp = Ydata2(j1)
            ztmp = Zdata2(j1)
            Dim ik1 As Integer = 0
            ' Only the original base nodes are searched. Two added nodes are therefore never fused
            ' with each other, and the first base node inside the box wins even when a later one
            ' is closer.
            For i1 = 1 To Npoint1
                dx = Math.Abs(xtmp - SolDCom.Xdata(i1))
                dy = Math.Abs(ytmp - SolDCom.Ydata(i1))
                dz = Math.Abs(ztmp - SolDCom.Zdata(i1))
                ' The test is a box, not a sphere. With xa = 5, an added node at (100, 3, -2)
                ' fuses with a base node at (98, 0, 0), because no axis differs by more than 5.
                If dx <= xa And dy <= xa And dz <= xa Then
                    jp1 = i1
                    ik1 = 1
                    Exit For
                End If
            Next
            If ik1 = 0 Then
                SolDCom.Npoint = SolDCom.Npoint + 1
                SolDCom.Xdata(SolDCom.Npoint) = xtmp
                SolDCom.Ydata(SolDCom.Npoint) = ytmp
                SolDCom.Zdata(SolDCom.Npoint) = ztmp
                jp1 = SolDCom.Npoint
            End If
            NumPoint2(j1) = jp1
        Next
    End Sub

    ''' <summary>
    ''' Finds the smallest squared edge length over all elements. It measures the corner-to-corner
    ''' edges of the faces formed by nodes 1 to 8 and by nodes 13 to 20, plus the four edges from
    ''' corner kb to corner kb+12. If ik is already 1 on entry, the rlenmin from the previous call
    ''' is carried on, so two calls yield one minimum over two meshes. The result stays squared.
    ''' </summary>
    Private Sub SLengthCalc(ByRef ik As Integer, ByRef rlenmin As Single)
        Dim ke As Integer, is1 As Integer, kb As Integer, ke1 As Integer
        Dim ks1 As Integer, ke2 As Integer
        Dim i1 As Integer, i2 As Integer
        Dim dx As Single, dy As Single, dz As Single, r2 As Single
        For ke = 1 To SolDCom.Nelem
            For is1 = 1 To 2
                Select Case is1
                    Case 1
                        i1 = 1
                        i2 = 8
                    Case 2
                        i1 = 13
                        i2 = 20
                End Select
                For kb = i1 To i2 Step 2
                    ke1 = SolDCom.NNelem(ke, kb)
                    ks1 = kb + 2
                    ' Past the last corner, the edge closes back to the face's first corner: kb =
                    ' 7 pairs with 1, and kb = 19 pairs with 13.
                    If ks1 > i2 Then
                        Select Case is1
                            Case 1
                                ks1 = 1
                            Case 2
                                ks1 = 13
                        End Select
                    End If
                    ke2 = SolDCom.NNelem(ke, ks1)
                    dx = SolDCom.Xdata(ke1) - SolDCom.Xdata(ke2)
                    dy = SolDCom.Ydata(ke1) - SolDCom.Ydata(ke2)
                    dz = SolDCom.Zdata(ke1) - SolDCom.Zdata(ke2)
                    r2 = dx * dx + dy * dy + dz * dz
                    If ik = 0 Then
                        ik = 1
                        rlenmin = r2
                    Else
                        If r2 < rlenmin Then
                            rlenmin = r2
                        End If
                    End If
                Next
            Next
            ' These vertical edges are compared without checking ik, which the loop above has
            ' already set to 1.
            For kb = 1 To 7 Step 2
                ke1 = SolDCom.NNelem(ke, kb)
                ks1 = kb + 12
                ke2 = SolDCom.NNelem(ke, ks1)
                dx = SolDCom.Xdata(ke1) - SolDCom.Xdata(ke2)
                dy = SolDCom.Ydata(ke1) - SolDCom.Ydata(ke2)
                dz = SolDCom.Zdata(ke1) - SolDCom.Zdata(ke2)
                r2 = dx * dx + dy * dy + dz * dz
                If r2 < rlenmin Then rlenmin = r2
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns in ke the crossing element (one of the last NEcross added elements) whose top face
    ''' has a node nearest the centroid of all crossing top faces together. Matching therefore
    ''' starts from the middle of the group. NEcross must be positive, because the centroid divides
    ''' by 8·NEcross.
    ''' </summary>
    Private Sub StdElem(ByRef ke As Integer)
        Dim kbuf(8) As Integer, ksw As Integer
        Dim x1 As Single, y1 As Single, z1 As Single, r2 As Single, r2min As Single
        Dim i1 As Integer, kb As Integer, ip1 As Integer
        Dim rc As Single

        x1 = 0
        y1 = 0
        z1 = 0
        For i1 = Nelem2 - SolDCom.NEcross + 1 To Nelem2
            SurfaceSet2(i1, kbuf)
            For kb = 1 To 8
                ip1 = kbuf(kb)
                x1 = x1 + Xdata2(ip1)
                y1 = y1 + Ydata2(ip1)
                z1 = z1 + Zdata2(ip1)
            Next
        Next
        ' rc counts every face node summed above, eight per crossing element, so nodes shared
        ' between faces are counted once per face.
        rc = 8 * SolDCom.NEcross
        x1 = x1 / rc
        y1 = y1 / rc
        z1 = z1 / rc

        ksw = 0
        For i1 = Nelem2 - SolDCom.NEcross + 1 To Nelem2
            SurfaceSet2(i1, kbuf)
            For kb = 1 To 8
                ip1 = kbuf(kb)
                Dim dx As Single = Xdata2(ip1) - x1
                Dim dy As Single = Ydata2(ip1) - y1
                Dim dz As Single = Zdata2(ip1) - z1
                r2 = dx * dx + dy * dy + dz * dz
                If ksw = 0 Then
                    r2min = r2
                    ke = i1
                    ksw = 1
                Else
                    If r2 < r2min Then
                        r2min = r2
                        ke = i1
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Decides how crossing element ke can be matched from its face kbuf. With no corner snapped,
    ''' k1 = k2 = 0 and the element waits. With all four corners snapped, it is flagged done without
    ''' moving anything. Otherwise it returns the base nodes of the first two consecutive snapped
    ''' corners, k1 for corner kb+2 and k2 for corner kb: corners 1 and 3 mapped to base nodes 40
    ''' and 41 give k1 = 41, k2 = 40. Snapped corners that are not neighbours, such as 1 and 5,
    ''' return 0.
    ''' </summary>
    Private Sub StdPointCalc(ByVal ke As Integer, ByRef k1 As Integer, ByRef k2 As Integer, ByVal kbuf() As Integer)

        Dim ksw As Integer, kb As Integer, ie1 As Integer, ie2 As Integer
        k1 = 0
        k2 = 0
        ksw = 0
        For kb = 1 To 7 Step 2
            If KPset2(kbuf(kb)) > 0 Then
                ksw = 1
                Exit For
            End If
        Next
        If ksw = 1 Then
            For kb = 1 To 7 Step 2
                If KPset2(kbuf(kb)) = 0 Then
                    ksw = 0
                    Exit For
                End If
            Next
            If ksw = 1 Then
                KEset2(ke) = 1
                Exit Sub
            End If
            For kb = 1 To 7 Step 2
                ie1 = KPset2(kbuf(kb))
                If ie1 > 0 Then
                    ie2 = kb + 2
                    If ie2 > 8 Then ie2 = 1
                    ie2 = KPset2(kbuf(ie2))
                    If ie2 > 0 Then
                        k1 = ie2
                        k2 = ie1
                        Exit Sub
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Paints NSdraw faces in the order given by KEorder and KSorder, each from its eight projected
    ''' nodes and filled by material number. It then circles node n1 in red with a radius of 4
    ''' pixels when n1 is positive.
    ''' </summary>
    Private Sub SurfaceDrawC1(ByRef gr As System.Drawing.Graphics, ByVal k1 As Integer, ByVal k2 As Integer, ByVal kind As Integer, ByVal n1 As Integer)
        Dim kb As Integer, ie1 As Integer, is1 As Integer, ip1 As Integer
        Dim xs As Single, ys As Single
        For kb = 1 To SolDCom.NSdraw
            ie1 = SolDCom.KEorder(kb)
            is1 = SolDCom.KSorder(kb)
            SolDCom.SurfaceSet(ie1, is1, SolDCom.KsurfPoint)
            For k1 = 1 To 8
                ip1 = SolDCom.KsurfPoint(k1)
                xs = SolDCom.Xscreen(ip1)
                ys = SolDCom.Yscreen(ip1)
                SolDCom.XYCalc(xs, ys)
                SolDCom.Xdraw(k1) = xs
                SolDCom.Ydraw(k1) = ys
            Next
            ' Colours cycle every seven materials: material 1 is white, 2 is light blue and so on
            ' to 7, which is light gray, and material 8 is white again.
            Select Case (SolDCom.NumMat(ie1) - 1) Mod 7
                Case 0
                    SolDCom.PaintExe(gr, 8, Color.White, kind)
                Case 1
                    SolDCom.PaintExe(gr, 8, Color.LightBlue, kind)
                Case 2
                    SolDCom.PaintExe(gr, 8, Color.LightGreen, kind)
                Case 3
                    SolDCom.PaintExe(gr, 8, Color.LightCyan, kind)
                Case 4
                    SolDCom.PaintExe(gr, 8, Color.LightPink, kind)
                Case 5
                    SolDCom.PaintExe(gr, 8, Color.LightYellow, kind)
                Case 6
                    SolDCom.PaintExe(gr, 8, Color.LightGray, kind)
            End Select
        Next
        If n1 > 0 Then
            xs = SolDCom.Xscreen(n1)
            ys = SolDCom.Yscreen(n1)
            SolDCom.XYCalc(xs, ys)
            Dim RR As Single = 4
            Dim bb As Single = 2 * RR
            gr.DrawEllipse(Pens.Red, xs - RR, ys - RR, bb, bb)
        End If
    End Sub

    ''' <summary>
    ''' Fills kbuf with the top-face nodes 13 to 20 of added element ib in reverse order (13, 20,
    ''' 19, …, 14). Corners sit at odd positions, and the face runs opposite to the base faces it is
    ''' matched against.
    ''' </summary>
    Private Sub SurfaceSet2(ByVal ib As Integer, ByRef kbuf() As Integer)
        kbuf(1) = NNelem2(ib, 13)
        kbuf(2) = NNelem2(ib, 20)
        kbuf(3) = NNelem2(ib, 19)
        kbuf(4) = NNelem2(ib, 18)
        kbuf(5) = NNelem2(ib, 17)
        kbuf(6) = NNelem2(ib, 16)
        kbuf(7) = NNelem2(ib, 15)
        kbuf(8) = NNelem2(ib, 14)
    End Sub

    ''' <summary>
    ''' Runs the merge. It checks that both files open, loads and copies the base mesh (rejecting it
    ''' if it declares crossing elements), then the added mesh, and measures the shortest edge over
    ''' both. It then optionally aligns the join nodes, fuses nodes, assembles elements and checks
    ''' the result. Once the check is reached, SolDCom holds the merged mesh, the user may open
    ''' SolDDat6 to write it out, and the form closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i1 As Integer, j5 As Integer
        Dim rlenbs As Single
        SolDCom.Fm = TextBox1.Text
        SolDCom.Fadd = TextBox2.Text
        ' Opening and closing a reader only tests that each path can be read before any data is
        ' loaded.
        Try
            Dim stf As New System.IO.StreamReader(SolDCom.Fm)
            stf.Close()
        Catch ex As Exception
            SolDCom.KfileOK = 0
            MsgBox("ベース構造ファイルが開けません！", , "オープンエラー")
            Exit Sub
        End Try
        Try
            Dim stf As New System.IO.StreamReader(SolDCom.Fadd)
            stf.Close()
        Catch ex As Exception
            SolDCom.KfileOK = 0
            MsgBox("追加構造ファイルが開けません！", , "オープンエラー")
            Exit Sub
        End Try
        DeltaMax = Val(TextBox5.Text)
        If DeltaMax < 0 Then DeltaMax = 0
        Try
            SolDCom.DfileInputU(SolDCom.Fm)
        Catch ex As Exception
            MsgBox("ベース構造ファイルを読み込めません！", , "ファイルエラー")
            Exit Sub
        End Try
        System.Windows.Forms.Application.DoEvents()
        If SolDCom.NEcross > 0 Then
            MsgBox("交差柱状体がベースファイルに指定されています！", , "データエラー")
            Exit Sub
        End If
        ' i1 = 0 starts a fresh minimum. The second SLengthCalc call reuses i1 and rlenbs, so the
        ' minimum covers both meshes.
        i1 = 0
        SLengthCalc(i1, rlenbs)
        DataStore1()
        Try
            SolDCom.DfileInputU(SolDCom.Fadd)
        Catch ex As Exception
            MsgBox("追加構造ファイルを読み込めません！", , "ファイルエラー")
            Exit Sub
        End Try
        System.Windows.Forms.Application.DoEvents()
        ' Crossing elements are accepted only in the added file, and their presence turns on
        ' base-node snapping in ReNumPoint.
        If SolDCom.NEcross > 0 Then
            KindPMove = 1
        Else
            KindPMove = 0
        End If
        SLengthCalc(i1, rlenbs)
        ' SLengthCalc returns squared lengths, so the square root gives the shortest edge used for
        ' the default tolerance.
        rlenbs = Math.Sqrt(rlenbs)
        DataStore2()
        ' In join-node mode, each number must lie inside its own mesh's node range before the
        ' added mesh is shifted.
        If KindAssem3 > 0 Then
            KP3base = Val(TextBox3.Text)
            KP3add = Val(TextBox4.Text)
            j5 = 0
            If KP3base < 1 Or KP3base > Npoint1 Then
                j5 = 1
            End If
            If KP3add < 1 Or KP3add > Npoint2 Then
                j5 = 1
            End If
            If j5 > 0 Then
                MsgBox("結合点の節点番号にエラーがあります！", , "結合点設定エラー")
                Exit Sub
            End If
            NewData2()
        End If
        ' The order matters: ReNumPoint builds the merged coordinates and NumPoint2, Assemble
        ' needs NumPoint2, and DfilePrep restores the base title after the added file replaced it.
        ReNumPoint(rlenbs)
        Assemble()
        DfilePrep()
        ' The merged mesh has no crossing elements, so NEcross is cleared before the data check.
        SolDCom.NEcross = 0
        ' A negative j5 from DataCheckS reports errors in the merged mesh. Otherwise KdataChange5
        ' is set to 2 and the user is offered output.
        SolDCom.DataCheckS(j5)
        If j5 < 0 Then
            MsgBox("生成したメッシュデータにエラーがありました！", , "メッシュ生成エラー")
        Else
            SolDCom.KdataChange5 = 2
            Dim YN As MsgBoxResult = MsgBox("合成構造をデータファイルへ出力しますか？", _
                     MsgBoxStyle.YesNo, "計算終了確認")
            If YN = MsgBoxResult.Yes Then
                SolDCom.InOut = 1
                Dim frm6 As New SolDDat6
                frm6.Show()
            End If
        End If

        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick the base file. The dialog is preset with the current path, so canceling
    ''' leaves Fm unchanged.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.au3)|*.au3"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.FileName = SolDCom.Fm
        OpenFileDialog1.ShowDialog()
        SolDCom.Fm = OpenFileDialog1.FileName
        TextBox1.Text = SolDCom.Fm
    End Sub

    ''' <summary>
    ''' Does the same as Button3 for the added file path.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.au3)|*.au3"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.FileName = SolDCom.Fadd
        OpenFileDialog1.ShowDialog()
        SolDCom.Fadd = OpenFileDialog1.FileName
        TextBox2.Text = SolDCom.Fadd
    End Sub

    ''' <summary>
    ''' Restores the last file names, shows DeltaMax, and starts in plain merge mode with the
    ''' join-node inputs hidden.
    ''' </summary>
    Private Sub SolDDat9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If SolDCom.Fm = "" Then SolDCom.TmpFileIn()
        TextBox1.Text = SolDCom.Fm
        TextBox2.Text = SolDCom.Fadd
        TextBox5.Text = Str(DeltaMax)
        KindAssem3 = 0
        RadioButton1.Checked = True
        Label6.Visible = False
        Label7.Visible = False
        TextBox3.Visible = False
        TextBox4.Visible = False
    End Sub

    ''' <summary>
    ''' Previews both files at one common scale. The first pass loads each file, finds its extents
    ''' and merges them into one box: its longest side becomes Rlenmax and its midpoint the shared
    ''' CenterPos. The second pass projects each file with the same view and merges the screen
    ''' extents, which DrawScale uses to fit both into the picture area. Each file is then drawn by
    ''' Picture1Draw and Picture2Draw.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim xtyp As String, fm As String, k As Integer, i1 As Integer
        Dim dpiX As Single, dpiY As Single
        Dim xaxlen As Single, yaxlen As Single
        Dim gr1 As System.Drawing.Graphics
        Dim XAminb As Single, YAminb As Single
        Dim XAmaxb As Single, YAmaxb As Single
        Dim XAmax As Single, YAmax As Single
        Dim XAmin2(3), XAmax2(3), XAmin3(3), XAmax3(3) As Single

        SolDCom.Rlenmax = 0
        SolDCom.Fm = TextBox1.Text
        SolDCom.Fadd = TextBox2.Text
        For k = 1 To 2
            If k = 1 Then
                fm = SolDCom.Fm
                xtyp = "ベース構造ファイルが開けません！"
            Else
                fm = SolDCom.Fadd
                xtyp = "追加構造ファイルが開けません！"
            End If
            If System.IO.File.Exists(fm) Then
                Try
                    SolDCom.DfileInputU(fm)
                Catch ex As Exception
                    MsgBox(xtyp, , "ファイルエラー")
                    Exit Sub
                End Try
                System.Windows.Forms.Application.DoEvents()
                SolDCom.Elem3DPrep()
                SolDCom.AxisCheck(SolDCom.KE1, SolDCom.KE2, SolDCom.Rlenmax)
                For i1 = 1 To 3
                    SolDCom.CenterPos(i1) = 0.5 * (SolDCom.AxisMin(i1) + SolDCom.AxisMax(i1))
                Next
                For i1 = 1 To SolDCom.Npoint
                    SolDCom.Xmodel(i1) = SolDCom.Xdata(i1) - SolDCom.CenterPos(1)
                    SolDCom.Ymodel(i1) = SolDCom.Ydata(i1) - SolDCom.CenterPos(2)
                    SolDCom.Zmodel(i1) = SolDCom.Zdata(i1) - SolDCom.CenterPos(3)
                Next
                SolDCom.AxisCheckM(SolDCom.KE1, SolDCom.KE2, SolDCom.Rlenmax, XAmax2, XAmin2)
                ' The first file's extents are stored, and the second file's are widened to cover
                ' both. For example, x ranges of 0 to 10 and 5 to 20 merge to 0 to 20.
                If k = 1 Then
                    For i1 = 1 To 3
                        XAmin3(i1) = XAmin2(i1)
                        XAmax3(i1) = XAmax2(i1)
                    Next
                Else
                    For i1 = 1 To 3
                        If XAmin3(i1) < XAmin2(i1) Then
                            XAmin2(i1) = XAmin3(i1)
                        End If
                        If XAmax3(i1) > XAmax2(i1) Then
                            XAmax2(i1) = XAmax3(i1)
                        End If
                    Next
                    ' Rlenmax becomes the longest side of the merged box: sides of 20, 8 and 6
                    ' give 20.
                    SolDCom.Rlenmax = XAmax2(1) - XAmin2(1)
                    For i1 = 2 To 3
                        xaxlen = XAmax2(i1) - XAmin2(i1)
                        If xaxlen > SolDCom.Rlenmax Then
                            SolDCom.Rlenmax = xaxlen
                        End If
                    Next
                End If
            Else
                MsgBox(xtyp, , "オープンエラー")
                Exit Sub
            End If
        Next
        ' Rlenmaxb keeps this size for DrawExecute, which restores Rlenmax from it before each
        ' drawing.
        Rlenmaxb = SolDCom.Rlenmax
        If KindAssem3 > 0 Then
            KP3base = Val(TextBox3.Text)
            KP3add = Val(TextBox4.Text)
        End If
        For i1 = 1 To 3
            SolDCom.CenterPos(i1) = 0.5 * (XAmin2(i1) + XAmax2(i1))
        Next
        ' The view settings here match DrawExecute, so the screen extents measured now fit the
        ' drawings made later.
        For k = 1 To 2
            If k = 1 Then
                fm = SolDCom.Fm
            Else
                fm = SolDCom.Fadd
            End If
            SolDCom.DfileInputU(fm)
            System.Windows.Forms.Application.DoEvents()
            SolDCom.Elem3DPrep()
            For i1 = 1 To SolDCom.Npoint
                SolDCom.Xmodel(i1) = SolDCom.Xdata(i1) - SolDCom.CenterPos(1)
                SolDCom.Ymodel(i1) = SolDCom.Ydata(i1) - SolDCom.CenterPos(2)
                SolDCom.Zmodel(i1) = SolDCom.Zdata(i1) - SolDCom.CenterPos(3)
            Next
            SolDCom.DistFactor = 3
            SolDCom.HFactor = 2
            SolDCom.ZRotate = 30
            SolDCom.Rlenmax = Rlenmaxb
            SolDCom.Eyeh = SolDCom.Rlenmax * SolDCom.HFactor
            SolDCom.Rlenmodel = SolDCom.Rlenmax * SolDCom.DistFactor
            Dim d0 As Single = 0.8 * SolDCom.Rlenmax
            SolDCom.TmatrixCalD(0, 0, SolDCom.ZRotate, SolDCom.TransMat)
            SolDCom.ModelTrans(SolDCom.Npoint, SolDCom.Xmodel, SolDCom.Ymodel, SolDCom.Zmodel)
            System.Windows.Forms.Application.DoEvents()
            SolDCom.CoordiChange(SolDCom.Rlenmodel)
            System.Windows.Forms.Application.DoEvents()
            SolDCom.PerspecCalc(SolDCom.KE1, SolDCom.KE2, d0)
            System.Windows.Forms.Application.DoEvents()
            SolDCom.AxisCheck2(SolDCom.KE1, SolDCom.KE2, SolDCom.XaxisMin, XAmax, SolDCom.YaxisMin, YAmax)
            If k = 1 Then
                XAminb = SolDCom.XaxisMin
                XAmaxb = XAmax
                YAminb = SolDCom.YaxisMin
                YAmaxb = YAmax
            Else
                If XAminb < SolDCom.XaxisMin Then
                    SolDCom.XaxisMin = XAminb
                End If
                If XAmaxb > XAmax Then
                    XAmax = XAmaxb
                End If
                If YAminb < SolDCom.YaxisMin Then
                    SolDCom.YaxisMin = YAminb
                End If
                If YAmaxb > YAmax Then
                    YAmax = YAmaxb
                End If
            End If
        Next
        ' The picture area bounds come from the Paint handlers, which leave a 20-pixel margin.
        gr1 = Me.PictureBox1.CreateGraphics()
        dpiX = gr1.DpiX
        dpiY = gr1.DpiY
        xaxlen = SolDCom.Xupper - SolDCom.Xlower
        yaxlen = SolDCom.Yupper - SolDCom.Ylower

        SolDCom.DrawScale(0, dpiX, dpiY, xaxlen, yaxlen, SolDCom.XaxisMin, XAmax, SolDCom.YaxisMin, YAmax)
        gr1.Dispose()

        ' If the base picture fails to draw, the error is reported and the added picture is still
        ' attempted.
        Try
            Picture1Draw()
        Catch ex As Exception
            xtyp = "ﾍﾞｰｽﾌｧｲﾙの構造図は作画できません！"
            MsgBox(xtyp, , "作画エラー")
        End Try
        Try
            Picture2Draw()
        Catch ex As Exception
            xtyp = "追加ﾌｧｲﾙの構造図は作画できません！"
            MsgBox(xtyp, , "作画エラー")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Sets a 20-pixel margin inside this box in the shared SolDCom bounds and clears the box.
    ''' Drawings made through CreateGraphics are erased whenever the box repaints. Both boxes write
    ''' the same fields, so the last one painted sets them.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim gr As System.Drawing.Graphics = e.Graphics
        SolDCom.Xlower = 20
        SolDCom.Xupper = PictureBox1.Width - 20
        SolDCom.Ylower = 20
        SolDCom.Yupper = PictureBox1.Height - 20
        gr.Clear(Color.White)
    End Sub

    Private Sub PictureBox2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox2.Paint
        Dim gr As System.Drawing.Graphics = e.Graphics
        SolDCom.Xlower = 20
        SolDCom.Xupper = PictureBox2.Width - 20
        SolDCom.Ylower = 20
        SolDCom.Yupper = PictureBox2.Height - 20
        gr.Clear(Color.White)
    End Sub

    ''' <summary>
    ''' Returns to plain merge mode and hides the join-node inputs. Clicking while already in that
    ''' mode does nothing.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If KindAssem3 > 0 Then
            KindAssem3 = 0
            Label6.Visible = False
            Label7.Visible = False
            TextBox3.Visible = False
            TextBox4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Switches to join-node mode and shows the inputs for the two node numbers.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If KindAssem3 = 0 Then
            KindAssem3 = 1
            Label6.Visible = True
            Label7.Visible = True
            TextBox3.Visible = True
            TextBox4.Visible = True
        End If
    End Sub
End Class
