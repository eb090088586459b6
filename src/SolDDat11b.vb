' Builds a swept solid mesh of 20-node elements from a circular sector or a full disk. The form
' reads a radius, a length, an angle and three division counts, meshes the flat section with
' 8-node quadrilaterals radiating from a centre node, then repeats that section along the global X
' axis. Button1_Click runs the chain: DataSet, DataSizeS, MeshGeneS (PlaneLine, PlaneSect,
' ElemGeneS, ReNumberEP, SweepSet), SweepSection and SweepEnd. The SolDCom arrays and the counts
' Npointb, Npv, Nelemb and Ns2 carry data between steps, so each step must run after the one that
' sizes or fills what it reads. The last entered values are kept in a temporary file and reloaded
' when the form opens.
Imports System.Math

Public Class SolDDat11b
    '
    '*******    変 数 説 明    *******************************************************
    '
    '  寸法
    '      Rlen   : 各要素の長さ
    '      Alpha  : 稜線の角度
    '
    '***************************************************************************

    Dim Fx As String
    ''' <summary>
    ''' Element and node counts of the flat section, saved by LeftPlaneData1 before SweepSection
    ''' overwrites SolDCom.Nelem and Npoint with the swept totals.
    ''' </summary>
    Dim Nelemb As Integer
    Dim Npointb As Integer
    Dim NPsecStd As Integer
    ''' <summary>
    ''' Number of section nodes that NodeCount1 classes as corners; each middle station of the sweep
    ''' holds only these nodes.
    ''' </summary>
    Dim Npv As Integer
    ''' <summary>
    ''' Number of stations along the sweep, twice Nsect: even stations carry the full section, odd
    ''' stations only its corner nodes.
    ''' </summary>
    Dim Ns2 As Integer
    ''' <summary>
    ''' Rim point count set by DataSizeS: 2*Mesh(2)+1 for an open sector, 2*Mesh(2) for a full
    ''' circle, where a closing point would repeat the first.
    ''' </summary>
    Dim NumPstd As Integer
    Dim Alpha As Single
    ''' <summary>
    ''' Per section node, 0 for a corner node and 1 for a midside node, as set by NodeCount1.
    ''' </summary>
    Dim Jpoint() As Integer
    ''' <summary>
    ''' Division counts from TextBox4-6: Mesh(1) elements along the length, Mesh(2) strips around
    ''' the arc (must be even), Mesh(3) elements from rim to centre.
    ''' </summary>
    Dim Mesh(3) As Integer
    Dim NLelem(,) As Integer
    ''' <summary>
    ''' Gives each corner node of the section its position among the corner nodes, used to address
    ''' the corner-only stations.
    ''' </summary>
    Dim NumNodeV() As Integer
    Dim CosXb(3) As Single
    Dim CosYb(3) As Single
    ''' <summary>
    ''' Rlen(1) is the sweep length and Rlen(2) the radius of the rim arc.
    ''' </summary>
    Dim Rlen(2) As Single
    Dim XL() As Single
    Dim YL() As Single
    Dim XL2() As Single
    Dim YL2() As Single
    Dim XLdat() As Single
    Dim YLdat() As Single
    Dim ZLdat() As Single

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Val turns non-numeric text into 0, which then fails the checks below; kh returns 0 when
    ''' every check passes and -1 on the first failure, after a message box.
    ''' </summary>
    Private Sub DataSet(ByRef kh As Integer)

        'データセット用
        Rlen(1) = Val(TextBox1.Text)
        Rlen(2) = Val(TextBox2.Text)
        Alpha = Val(TextBox3.Text)
        Mesh(1) = Val(TextBox4.Text)
        Mesh(2) = Val(TextBox5.Text)
        Mesh(3) = Val(TextBox6.Text)

        'データチェック
        kh = 0
        Dim k As Integer

        '長さ及び半径に関するデータチェック
        If Rlen(1) <= 0 Or Rlen(2) <= 0 Then
            MsgBox("寸法が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            kh = -1
            Exit Sub
        End If

        '角度に関するデータチェック
        If Alpha <= 0 Or Alpha > 360 Then
            MsgBox("角度が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
            kh = -1
            Exit Sub
        End If

        '分割数に関するデータチェック
        For k = 1 To 3
            If Mesh(k) <= 0 Then
                MsgBox("分割数が間違っています！", MsgBoxStyle.OkOnly, "データエラー")
                kh = -1
                Exit Sub
            End If
        Next k

        ' Strips are paired two by two around the arc in PlaneSect and ElemGeneS, so an odd
        ' Mesh(2) is refused; being the last check, it falls straight through to End Sub.
        If ((Mesh(2) Mod 2) <> 0) Then
            MsgBox("周の分割数が偶数になっていません！", MsgBoxStyle.OkOnly, "データエラー")
            kh = -1
        End If

    End Sub

    ''' <summary>
    ''' Sizes the section buffers before PlaneSect fills them; e.g. Alpha 90, Mesh(2) 4 and Mesh(3)
    ''' 2 give NumPstd 9 and NPsecStd (9+5)*3 = 42, while PlaneSect writes 33 nodes.
    ''' </summary>
    Private Sub DataSizeS()
        If Alpha < 360 Then
            NumPstd = 2 * Mesh(2) + 1
            NPsecStd = (NumPstd + Mesh(2) + 1) * (Mesh(3) + 1)
        Else
            NumPstd = 2 * Mesh(2)
            NPsecStd = (NumPstd + Mesh(2)) * (Mesh(3) + 1)
        End If
        ReDim SolDCom.X(NPsecStd)
        ReDim SolDCom.Y(NPsecStd)
        ' One row per section element: Mesh(2) strips of Mesh(3) elements, eight nodes each.
        ReDim SolDCom.NNelem(Mesh(2) * Mesh(3), 8)
    End Sub

    ''' <summary>
    ''' Builds the 20-node solids. Each sweep segment ns spans a full station, a corner-only station
    ''' and the next full station, laid out one after another in Xdata by LeftPlaneCalc1 and
    ''' MeshPlaneCalc.
    ''' </summary>
    Private Sub ElemGene()
        Dim ne As Integer
        Dim ns As Integer
        Dim i As Integer
        Dim i2 As Integer
        Dim mi As Integer
        Dim mo As Integer
        Dim nc As Integer
        Dim n, ncount As Integer
        Dim LeftElem(8), LeftNode(8) As Integer

        ncount = 0
        ' Nodes per segment are one full station plus one corner-only station; e.g. with Npointb
        ' 33 and Npv 20, segment 2 gives nc 53, mi 86 and mo 106.
        n = Npointb + Npv
        For ns = 1 To SolDCom.Nsect
            nc = n * (ns - 1)
            mi = nc + Npointb
            mo = mi + Npv
            For ne = 1 To Nelemb
                For i = 1 To 8
                    LeftElem(i) = NLelem(ne, i)
                    LeftNode(i) = NumNodeV(LeftElem(i))
                Next i
                ncount = ncount + 1
                For i = 1 To 8
                    ' Slots 1-8 take the section element on the front full station, and slots
                    ' 13-20 take the same element on the back full station.
                    SolDCom.NNelem(ncount, i) = LeftElem(i) + nc
                    SolDCom.NNelem(ncount, i + 12) = LeftElem(i) + mo
                Next i
                ' Slots 9-12 are the mid-length nodes behind corners 1, 3, 5 and 7; they are
                ' looked up through NumNodeV because the middle station stores corner nodes only.
                For i = 1 To 4
                    i2 = 2 * i - 1
                    SolDCom.NNelem(ncount, i + 8) = LeftNode(i2) + mi
                Next i
            Next ne
        Next ns
    End Sub
    ''' <summary>
    ''' Node numbers follow the order PlaneSect wrote them: centre node 1, then for each strip pair
    ''' a corner line of 2*Mesh(3) nodes, a middle line of Mesh(3), a corner line of 2*Mesh(3)+2 and
    ''' another middle line.
    ''' </summary>
    Private Sub ElemGeneS()
        '*************************************************************************
        '        要素の生成
        '         L1,L2
        '    1      2       3        4
        'e1+--+---+---+--- (Lm3)加算(8,9,1〜5)
        'a2+23+---+--- (Lm3)加算(1〜8)
        ' |30| 3
        'a1+12+---+--->θ方向
        Dim ni As Integer 'ゼロへの引数
        Dim in2, in3, [is], kn, ke, j, ip1, ip2, ir, it, ico1, ico2 As Integer
        Dim np1, np2 As Integer
        Dim N(8) As Integer
        '
        '(1)変数の定義
        'ni=0の場合NS2=Mesh(2)
        '   =1の場合NS2=Mesh(2)-1
        If Alpha < 360.0# Then
            ' The loop numbers kn strips; for a full circle the last strip is left to the closing
            ' block below, because it joins back to the first line.
            kn = Mesh(2)
        Else
            kn = Mesh(2) - 1
        End If

        ' With Mesh(3) 2 this gives ip1 4, ip2 6, ico1 6 and ico2 8, so a strip pair uses 14 nodes
        ' and pair k starts after node 1+14*(k-1).
        ip1 = 2 * Mesh(3)    '中間点を持っていない点の数
        ip2 = ip1 + 2
        ir = Mesh(3)       '中間点を持っている点の数
        it = ir + 1
        ico1 = ip1 + ir
        ico2 = ip2 + ir
        '(2)セット（セクション１）
        ni = 0
        For [is] = 1 To kn
            in2 = Int(([is] - 1) / 2)
            in3 = 1 + (ico1 + ico2) * in2
            ' A strip with ni 0 starts on the short corner line, with the next corner line np2 =
            ' ico1 nodes ahead. A strip with ni 1 starts on the long corner line, so in3 skips
            ' ico1 nodes.
            If ni = 0 Then
                np1 = ip1
                np2 = ico1
            Else
                in3 = in3 + ico1
                np1 = ip2
                np2 = ico2
            End If
            ' These are the outer elements of the strip, rim inward; e.g. first strip, ke 1,
            ' Mesh(3) 2 gives N = 2, 6, 8, 9, 10, 7, 4, 3, with corners 2, 8, 10 and 4.
            For ke = 1 To Mesh(3) - 1
                SolDCom.Nelem = SolDCom.Nelem + 1
                N(1) = in3 + 2 * ke - 1
                N(2) = in3 + np1 + ke
                N(3) = N(1) + np2
                N(4) = N(3) + 1
                N(5) = N(4) + 1
                N(6) = N(2) + 1
                N(7) = N(1) + 2
                N(8) = N(1) + 1
                For j = 1 To 8
                    SolDCom.NNelem(SolDCom.Nelem, j) = N(j)
                Next j
            Next ke
            ' The innermost element of each strip closes on centre node 1, and the two strips of a
            ' pair share inner nodes of the long line; for Mesh(3) 2 the first gets 4, 7, 10, 11,
            ' 12, 13, 1, 5 and the second 10, 15, 18, 19, 1, 13, 12, 11.
            SolDCom.Nelem = SolDCom.Nelem + 1
            ke = Mesh(3)
            If ni = 0 Then
                N(1) = in3 + 2 * ke - 1
                N(2) = in3 + np1 + ke             '中点有り
                N(3) = N(1) + np2
                N(4) = N(3) + 1
                N(5) = N(4) + 1
                N(6) = N(5) + 1
                N(7) = 1
                N(8) = N(1) + 1
            Else
                N(1) = in3 + 2 * ke - 1
                N(2) = in3 + np1 + ke             '中点有り
                N(3) = N(1) + np2
                N(4) = N(3) + 1
                N(5) = 1
                N(6) = N(1) + 3
                N(7) = N(1) + 2
                N(8) = N(1) + 1
            End If
            For j = 1 To 8
                SolDCom.NNelem(SolDCom.Nelem, j) = N(j)
            Next j
            If ni = 0 Then
                ni = 1
            Else
                ni = 0
            End If
        Next [is]
        '
        'Mesh(2)が奇数の場合のセクション２の要素生成
        If Alpha = 360.0# Then
            [is] = Mesh(2)
            in2 = Int(([is] - 1) / 2)
            in3 = 1 + (ico1 + ico2) * in2
            np1 = ip2
            np2 = ico2
            in3 = in3 + ico1
            For ke = 1 To Mesh(3) - 1
                SolDCom.Nelem = SolDCom.Nelem + 1
                N(1) = in3 + 2 * ke - 1
                N(2) = in3 + np1 + ke
                N(3) = 1 + 2 * ke - 1
                N(4) = N(3) + 1
                N(5) = N(4) + 1
                N(6) = N(2) + 1
                N(7) = N(1) + 2
                N(8) = N(1) + 1
                For j = 1 To 8
                    SolDCom.NNelem(SolDCom.Nelem, j) = N(j)
                Next j
            Next ke
            SolDCom.Nelem = SolDCom.Nelem + 1
            ke = Mesh(3)
            N(1) = in3 + 2 * ke - 1
            N(2) = in3 + np1 + ke
            N(3) = 1 + 2 * ke - 1
            N(4) = N(3) + 1
            N(5) = 1
            N(6) = N(1) + 3
            N(7) = N(1) + 2
            N(8) = N(1) + 1
            For j = 1 To 8
                SolDCom.NNelem(SolDCom.Nelem, j) = N(j)
            Next j
        End If
    End Sub


    ''' <summary>
    ''' Places the flat section at station 0. Local (XL, YL) is mapped into 3D through CosLX and
    ''' CosLY and shifted by Xsect(0); with the SweepSet values, (x, y) becomes (0, -x, y). The
    ''' result goes to nodes 1..Npointb of Xdata.
    ''' </summary>
    Private Sub LeftPlaneCalc1()
        '**********************************************************************
        '     左側面のデータを使った実際の要素節点の決定
        Dim n As Integer
        For n = 1 To Npointb
            SolDCom.Xmodel(n) = XL(n) * SolDCom.CosLX(1) + YL(n) * SolDCom.CosLY(1) + SolDCom.Xsect(0)
            SolDCom.Ymodel(n) = XL(n) * SolDCom.CosLX(2) + YL(n) * SolDCom.CosLY(2) + SolDCom.Ysect(0)
            SolDCom.Zmodel(n) = XL(n) * SolDCom.CosLX(3) + YL(n) * SolDCom.CosLY(3) + SolDCom.Zsect(0)
        Next n
        '  セクション１の結果をセーブし、平行分割に笑う
        SectStore(0, Npointb)
    End Sub


    ''' <summary>
    ''' Copies the renumbered section into local arrays and saves its counts, because SweepSection
    ''' then resizes NNelem and overwrites Nelem and Npoint.
    ''' </summary>
    Private Sub LeftPlaneData1()
        '**********************************************************************
        '     本来の要素、節点に関する定義
        ReDim Jpoint(SolDCom.Npoint)
        ReDim NumNodeV(SolDCom.Npoint)
        ReDim NLelem(SolDCom.Nelem, 8)
        ReDim XL(SolDCom.Npoint)
        ReDim YL(SolDCom.Npoint)
        ReDim XLdat(SolDCom.Npoint)
        ReDim YLdat(SolDCom.Npoint)
        ReDim ZLdat(SolDCom.Npoint)
        ReDim SolDCom.Xmodel(SolDCom.Npoint)
        ReDim SolDCom.Ymodel(SolDCom.Npoint)
        ReDim SolDCom.Zmodel(SolDCom.Npoint)

        Ns2 = 2 * SolDCom.Nsect

        Dim i, j, na As Integer
        For na = 1 To SolDCom.Nelem
            For i = 1 To 8
                NLelem(na, i) = SolDCom.NNelem(na, i)
            Next i
        Next na
        For j = 1 To SolDCom.Npoint
            XL(j) = SolDCom.X(j)
            YL(j) = SolDCom.Y(j)
        Next j
        Nelemb = SolDCom.Nelem
        Npointb = SolDCom.Npoint
    End Sub
    ''' <summary>
    ''' DataSizeS must run first, since it sets NumPstd and sizes the SolDCom buffers filled here;
    ''' ReNumberEP gets na 1 for a full circle.
    ''' </summary>
    Private Sub MeshGeneS()
        Dim na As Integer
        '
        '   マッシュ線の生成
        ReDim XL2(NumPstd)
        ReDim YL2(NumPstd)
        ' The counters are reset because PlaneSect and ElemGeneS append to the current counts.
        SolDCom.Nelem = 0
        SolDCom.Npoint = 0
        Call PlaneLine()
        '
        '       セクションデータ生成
        Call PlaneSect()
        Call ElemGeneS()
        If Alpha = 360.0# Then
            na = 1
        Else
            na = 0
        End If
        Call SolDCom.ReNumberEP(0, na, Mesh(2), Mesh(3))
        SweepSet(Mesh(1), Rlen(1))
    End Sub
    ''' <summary>
    ''' Builds the sector section of the sweep from rim points given in order round the centre node
    ''' 1 at (0, 0): angle alphaV (360 closes it), m2 strips and m3 rings.
    ''' </summary>
    Friend Sub RimSection(ByVal alphaV As Single, ByVal m2 As Integer, ByVal m3 As Integer, ByVal rimX() As Single, ByVal rimY() As Single)
        Alpha = alphaV
        Mesh(2) = m2
        Mesh(3) = m3
        ' DataSizeS has to follow the Mesh values just set. PlaneSect reads rimX and rimY from
        ' index 1 up to 2*m2+1, or 2*m2 for 360.
        DataSizeS()
        XL2 = rimX
        YL2 = rimY
        SolDCom.Nelem = 0
        SolDCom.Npoint = 0
        Call PlaneSect()
        Call ElemGeneS()
        Call SolDCom.ReNumberEP(0, If(Alpha = 360.0#, 1, 0), m2, m3)
    End Sub
    ''' <summary>
    ''' Sets the sweep of the section along the global X axis, from 0 to length in m1 elements.
    ''' </summary>
    Friend Sub SweepSet(ByVal m1 As Integer, ByVal length As Single)
        ' KindConnect 0 makes MeshPlaneCalc fill the inner stations by straight interpolation
        ' between Xsect(0) and Xsect(Ns2).
        SolDCom.KindSect = 0
        SolDCom.KindConnect = 0
        SolDCom.Nsect = m1
        Ns2 = 2 * SolDCom.Nsect
        ReDim SolDCom.Xsect(Ns2)
        ReDim SolDCom.Ysect(Ns2)
        ReDim SolDCom.Zsect(Ns2)
        ' Section axes: local x maps to global -Y and local y to global Z.
        SolDCom.CosLX(1) = 0.0#
        SolDCom.CosLX(2) = -1.0#
        SolDCom.CosLX(3) = 0.0#
        SolDCom.CosLY(1) = 0.0#
        SolDCom.CosLY(2) = 0.0#
        SolDCom.CosLY(3) = 1.0#
        SolDCom.Xsect(0) = 0.0#
        SolDCom.Ysect(0) = 0.0#
        SolDCom.Zsect(0) = 0.0#
        SolDCom.Xsect(Ns2) = length
        SolDCom.Ysect(Ns2) = 0.0#
        SolDCom.Zsect(Ns2) = 0.0#
    End Sub

    ''' <summary>
    ''' Fills stations 1..Ns2, alternating a corner-only station (odd i) and a full station (even
    ''' i), and appends each to Xdata after station 0.
    ''' </summary>
    Private Sub MeshPlaneCalc()
        Dim n As Integer
        Dim nz As Integer
        Dim i As Integer
        Dim j As Integer
        Dim i2 As Integer
        Dim j3 As Integer
        Dim m As Integer
        Dim DSin As Single
        Dim X1, Y1, XL1, YL1, DCosB, DSinB As Single
        Dim Xb(3), Yb(3) As Single
        Dim nbc As Integer
        '
        '       マッシュ点の座標計算
        '*************************************************************************
        ReDim Xb(3)
        ReDim Yb(3)
        '
        '       セクション・データの生成
        nz = Ns2 - 1
        DSinB = Ns2
        n = 1
        nbc = Npointb
        If SolDCom.KindConnect = 0 Then
            ' Straight interpolation; e.g. Nsect 2 and length 10 give Ns2 4 and stations at X 2.5,
            ' 5 and 7.5, with 10 already set by SweepSet.
            For i = 1 To nz
                XL1 = i / DSinB
                YL1 = 1.0# - XL1
                SolDCom.Xsect(i) = YL1 * SolDCom.Xsect(0) + XL1 * SolDCom.Xsect(Ns2)
                SolDCom.Ysect(i) = YL1 * SolDCom.Ysect(0) + XL1 * SolDCom.Ysect(Ns2)
                SolDCom.Zsect(i) = YL1 * SolDCom.Zsect(0) + XL1 * SolDCom.Zsect(Ns2)
            Next i
        End If
        ' DCosB 1 and DSin 0 leave the section unrotated at every station.
        DCosB = 1.0#
        DSin = 0.0#
        For i = 1 To Ns2
            XL1 = i / DSinB
            YL1 = 1.0# - XL1
            For i2 = 1 To 3
                CosXb(i2) = SolDCom.CosLX(i2)
                CosYb(i2) = SolDCom.CosLY(i2)
            Next i2
            If n = 0 Then
                m = Npointb
                For j = 1 To Npointb
                    X1 = XL(j) * DCosB - YL(j) * DSin
                    Y1 = XL(j) * DSin + YL(j) * DCosB
                    For i2 = 1 To 3
                        Xb(i2) = X1 * CosXb(i2) + Y1 * CosYb(i2)
                    Next i2
                    SolDCom.Xmodel(j) = Xb(1) + SolDCom.Xsect(i)
                    SolDCom.Ymodel(j) = Xb(2) + SolDCom.Ysect(i)
                    SolDCom.Zmodel(j) = Xb(3) + SolDCom.Zsect(i)
                Next j
            Else
                ' Only nodes with Jpoint 0 are written, renumbered j3 in ascending node order,
                ' which is the same order NumNodeV uses in ElemGene.
                m = Npv
                j3 = 0
                For j = 1 To Npointb
                    If Jpoint(j) = 0 Then
                        j3 = j3 + 1
                        X1 = XL(j) * DCosB - YL(j) * DSin
                        Y1 = XL(j) * DSin + YL(j) * DCosB
                        For i2 = 1 To 3
                            Xb(i2) = X1 * CosXb(i2) + Y1 * CosYb(i2)
                        Next i2
                        SolDCom.Xmodel(j3) = Xb(1) + SolDCom.Xsect(i)
                        SolDCom.Ymodel(j3) = Xb(2) + SolDCom.Ysect(i)
                        SolDCom.Zmodel(j3) = Xb(3) + SolDCom.Zsect(i)
                    End If
                Next j
            End If
            ' nbc is the station's offset in Xdata and grows by Npointb or Npv, giving the layout
            ' ElemGene expects.
            SectStore(nbc, m)
            If n = 0 Then
                n = 1
            Else
                n = 0
            End If
            nbc = nbc + m
        Next i
    End Sub

    ''' <summary>
    ''' Classifies each node by the first element slot that names it. Odd slots (corners) give
    ''' Jpoint 0 and add to Npv; even slots (midsides) give Jpoint 1. Within an element, corner
    ''' slots are scanned before midside slots.
    ''' </summary>
    Private Sub NodeCount1()
        Dim i, n, j, i2 As Integer
        Dim nn(Npointb) As Integer
        '
        Npv = 0
        For n = 1 To Nelemb
            For j = 1 To 7 Step 2
                i = NLelem(n, j)
                If nn(i) = 0 Then
                    Npv = Npv + 1
                    nn(i) = 1
                    Jpoint(i) = 0
                End If
            Next j
            For j = 2 To 8 Step 2
                i = NLelem(n, j)
                If nn(i) = 0 Then
                    nn(i) = 1
                    Jpoint(i) = 1
                End If
            Next j
        Next n
        ' Numbers the nodes with Jpoint 0 one after another in ascending node order.
        i2 = 0
        For i = 1 To Npointb
            If Jpoint(i) = 0 Then
                i2 = i2 + 1
                NumNodeV(i) = i2
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Places rim points on a circle of radius Rlen(2) from angle 0 in steps of Rad/(2*Mesh(2));
    ''' e.g. Alpha 90 and Mesh(2) 2 give five points at 0, 22.5, 45, 67.5 and 90 degrees.
    ''' </summary>
    Private Sub PlaneLine()
        'Mesh(2)が偶数の場合1番目の分割ができないためAlpha=360度用は削除する。
        '*************************************************************************
        '        メッシュ線の生成
        Dim n, nx, i As Integer
        Dim Ang, Rad As Single
        Dim nn As Integer
        nn = 2 * Mesh(2)
        If Alpha < 360.0# Then
            Rad = Alpha * 3.14159265358979! / 180.0!
            nx = nn + 1
        Else
            Rad = 3.14159265358979 * 2.0#   '孔のためのラインを生成
            nx = nn    ' 重複を防ぐため１を引く
        End If
        Dim F1, F2, X1, Y1 As Single
        '
        ' データの計算
        Dim RadY As Single
        RadY = Rlen(2)
        i = 0
        For n = 1 To nx
            F1 = (n - 1) / nn
            Ang = Rad * F1
            F2 = Cos(Ang)
            Dim Y2 As Single
            Y2 = Sin(Ang)
            i = i + 1
            X1 = RadY * F2
            Y1 = RadY * Y2
            XL2(i) = X1
            YL2(i) = Y1
        Next n
    End Sub

    ''' <summary>
    ''' Writes node 1 at the centre, then, for each rim point, a radial line of nodes from the rim
    ''' inward, leaving out the centre. Corner lines (n 0) get 2*Mesh(3) nodes and middle lines (n
    ''' 1) get Mesh(3); with Mesh(3) 2 these sit at fractions 1, 0.75, 0.5, 0.25 and 1, 0.5 of the
    ''' rim point.
    ''' </summary>
    Private Sub PlaneSect()
        '
        '*************************************************************************
        '       節点データの生成
        Dim m, j, i As Integer
        Dim nn As Integer
        Dim n As Integer
        Dim m0, m1 As Integer
        nn = 2 * Mesh(2)
        If Alpha < 360.0# Then
            m0 = nn + 1
        Else
            m0 = nn
        End If
        Dim x1, xx, Y1, yy As Single
        SolDCom.Npoint = SolDCom.Npoint + 1
        SolDCom.X(SolDCom.Npoint) = 0.0#
        SolDCom.Y(SolDCom.Npoint) = 0.0#
        n = 0
        m1 = 0
        For m = 1 To m0
            xx = XL2(m)
            yy = YL2(m)
            If n = 0 Then
                j = 2 * Mesh(3)
            Else
                j = Mesh(3)
            End If
            For i = 1 To j
                x1 = (i - 1) / j
                Y1 = 1.0# - x1
                SolDCom.Npoint = SolDCom.Npoint + 1
                SolDCom.X(SolDCom.Npoint) = Y1 * xx
                SolDCom.Y(SolDCom.Npoint) = Y1 * yy
            Next i
            If n <> 0 Then
                n = 0
            Else
                ' On every second corner line (m1 toggles), the innermost node is split. With
                ' Mesh(3) 2 the line becomes fractions 1, 0.75, 0.5, 0.375, 0.25, 0.125, the extra
                ' nodes that the innermost elements of ElemGeneS share.
                If m1 <> 0 Then
                    SolDCom.X(SolDCom.Npoint + 1) = SolDCom.X(SolDCom.Npoint)
                    SolDCom.Y(SolDCom.Npoint + 1) = SolDCom.Y(SolDCom.Npoint)
                    SolDCom.X(SolDCom.Npoint) = 0.5 * (SolDCom.X(SolDCom.Npoint) + _
                     SolDCom.X(SolDCom.Npoint - 1))
                    SolDCom.Y(SolDCom.Npoint) = 0.5 * (SolDCom.Y(SolDCom.Npoint) + _
                     SolDCom.Y(SolDCom.Npoint - 1))
                    SolDCom.Npoint = SolDCom.Npoint + 2
                    SolDCom.X(SolDCom.Npoint) = 0.5 * SolDCom.X(SolDCom.Npoint - 1)
                    SolDCom.Y(SolDCom.Npoint) = 0.5 * SolDCom.Y(SolDCom.Npoint - 1)
                    m1 = 0
                Else
                    m1 = 1
                End If
                n = 1
            End If
        Next m
    End Sub
    ''' <summary>
    ''' Copies nodes 1..nb of Xmodel, Ymodel and Zmodel to positions ib+1..ib+nb of Xdata, Ydata and
    ''' Zdata.
    ''' </summary>
    Private Sub SectStore(ByVal ib As Integer, ByVal nb As Integer)
        '***********************************************************************
        '      Store to a plece of section into Database
        Dim i, n As Integer
        For i = 1 To nb
            n = ib + i
            SolDCom.Xdata(n) = SolDCom.Xmodel(i)
            SolDCom.Ydata(n) = SolDCom.Ymodel(i)
            SolDCom.Zdata(n) = SolDCom.Zmodel(i)
        Next i
    End Sub


    '*********************************************************
    Private Sub SolDDat11b_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restores the last entries from SolDDat11b.tmp in the order Button1_Click writes them;
        ' any read error is swallowed, keeping what was read so far and 0 for the rest.
        Fx = SolDCom.DirOpen & "\SolDDat11b.tmp"
        Dim ierr, Fn As Integer
        Try
            Fn = FreeFile()
            FileOpen(Fn, Fx, OpenMode.Input)
            ' ierr is set only after the open succeeds, so FileClose runs only on an opened file.
            ierr = 1
            Input(Fn, Rlen(1))
            Input(Fn, Rlen(2))
            Input(Fn, Alpha)
            Input(Fn, Mesh(1))
            Input(Fn, Mesh(2))
            Input(Fn, Mesh(3))
        Catch
        End Try
        If (ierr > 0) Then FileClose(Fn)

        TextBox1.Text = Str(Rlen(1))
        TextBox2.Text = Str(Rlen(2))
        TextBox3.Text = Str(Alpha)
        TextBox4.Text = Str(Mesh(1))
        TextBox5.Text = Str(Mesh(2))
        TextBox6.Text = Str(Mesh(3))

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Fn, kh As Integer
        '
        '
        '*****  データセット  *************************************************
        '
        Call DataSet(kh)

        ' The entries are saved even when DataSet rejected them, so they reappear on the next load
        ' for correction.
        Fn = FreeFile()
        FileOpen(Fn, Fx, OpenMode.Output)
        WriteLine(Fn, Rlen(1))
        WriteLine(Fn, Rlen(2))
        WriteLine(Fn, Alpha)
        WriteLine(Fn, Mesh(1))
        WriteLine(Fn, Mesh(2))
        WriteLine(Fn, Mesh(3))
        FileClose(Fn)

        If (kh >= 0) Then
            ' DataSizeS sizes the buffers that MeshGeneS fills, and SweepSection needs the
            ' stations SweepSet made inside MeshGeneS.
            Call DataSizeS()
            Call MeshGeneS()
            SweepSection()
            SolDCom.Title = "円柱（半径" + LTrim(Str(Rlen(2))) + "×長さ" + LTrim(Str(Rlen(1))) + "）"
            SweepEnd()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sweeps the section in X, Y and NNelem(,8) through the stations SweepSet made, into the
    ''' 20-node model.
    ''' </summary>
    Friend Sub SweepSection()
        Call LeftPlaneData1()
        SolDCom.Nelem = Nelemb * SolDCom.Nsect
        Call NodeCount1()
        ' E.g. Nsect 2, Npointb 33 and Npv 20 give 33*3 + 20*2 = 139 nodes.
        SolDCom.Npoint = Npointb * (SolDCom.Nsect + 1) + Npv * SolDCom.Nsect
        ReDim SolDCom.NNelem(SolDCom.Nelem, 20)
        ReDim SolDCom.NumMat(SolDCom.Nelem)
        ReDim SolDCom.Xdata(SolDCom.Npoint)
        ReDim SolDCom.Ydata(SolDCom.Npoint)
        ReDim SolDCom.Zdata(SolDCom.Npoint)
        ' Station 0 is written first, then stations 1..Ns2 after it, then the elements that
        ' reference this layout.
        Call LeftPlaneCalc1()
        Call MeshPlaneCalc()
        Call ElemGene()
    End Sub
    ''' <summary>
    ''' Prepares the model for the file, gives every element material 1 and offers the save.
    ''' </summary>
    Friend Shared Sub SweepEnd()
        'データファイルへデータを書き込む
        Call SolDCom.DfilePrepA()
        Dim nk As Integer
        ' NumMat is sized again after DfilePrepA, and every element gets material 1.
        ReDim SolDCom.NumMat(SolDCom.Nelem)
        For nk = 1 To SolDCom.Nelem
            SolDCom.NumMat(nk) = 1
        Next
        '
        '  データファイルへの書き込み
        '
        If MsgBox("新しい構造データをファイルへ出力しますか？", MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
            ' SolDDat6 opens only on Yes; on No the model stays in SolDCom.
            SolDCom.InOut = 1
            Dim newDat As New SolDDat6
            newDat.Show()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
