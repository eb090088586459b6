''' <summary>
''' A Windows Forms main menu for building and editing 20-node solid element models, all held in
''' shared arrays (Xdata/Ydata/Zdata coordinates, NNelem connectivity, NumMat materials, counts
''' Npoint and Nelem). Each menu click sets shared flags such as InOut or KindElem and then shows
''' another form, which does the reading, saving, generating or drawing. On load it reads saved
''' options and recent-file lists, then fills the recent-file submenus. CalcMiddle and DataCheck
''' work on the loaded model directly. Handlers that need a model first check that Nelem and Npoint
''' are at least 1.
''' </summary>
Public Class SolDMenu
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region


    ''' <summary>
    ''' Moves every mid-side node of each element to the exact midpoint of the two corner nodes it
    ''' joins, straightening all edges. NNelem positions 1-8 form one face and 13-20 the opposite
    ''' face: corners sit at odd positions and mid-sides at even ones. Positions 9-12 join corner i
    ''' to corner i+12. Only coordinates change; connectivity is untouched.
    ''' </summary>
    Private Sub CalcMiddle()

        Dim i, j, k, k2, n, Linit, Num, kend As Integer
        ' The outer loop rewrites coordinates element by element, so a node shared by several
        ' elements gets the same average each time.
        For n = 1 To Nelem
            For j = 1 To 2
                Select Case j
                    ' j selects a face: positions 1-8 (corners 1,3,5,7) or 13-20 (corners
                    ' 13,15,17,19), with kend as the last position on that face.
                    Case 1
                        Linit = 1
                        kend = 8
                    Case 2
                        Linit = 13
                        kend = 20
                End Select
                ' Each corner at position i pairs with the next corner at i+2, and the node at i+1
                ' between them becomes their midpoint.
                For i = Linit To kend Step 2
                    Num = NNelem(n, i)
                    k = i + 2
                    ' Wraps the last edge of a face back to its first corner. For example, i=7
                    ' gives k=9, which is past 8, so position 8 becomes the midpoint of positions
                    ' 7 and 1; on the other face i=19 pairs with 13.
                    If k > kend Then
                        Select Case j
                            Case 1
                                k = 1
                            Case 2
                                k = 13
                        End Select
                    End If
                    ' k is reused here: it stops being a position and becomes the global node
                    ' number of the second corner.
                    k = NNelem(n, k)
                    k2 = NNelem(n, i + 1)
                    ' Single-precision average of the two corner coordinates, written into the
                    ' mid-side node's slot in the shared coordinate arrays.
                    Xdata(k2) = (Xdata(Num) + Xdata(k)) / 2.0!
                    Ydata(k2) = (Ydata(Num) + Ydata(k)) / 2.0!
                    Zdata(k2) = (Zdata(Num) + Zdata(k)) / 2.0!
                Next
            Next
            ' Edges joining the two faces: corner i pairs with corner i+12, for example 5 with 17,
            ' and the node between them is at position 9, 10, 11 or 12.
            For i = 1 To 7 Step 2
                Num = NNelem(n, i)
                k = NNelem(n, i + 12)
                ' Maps corner 1,3,5,7 to edge position 9,10,11,12; for example i=3 writes the node
                ' at position 10 as the midpoint of positions 3 and 15.
                Select Case i
                    Case 1
                        k2 = 9
                    Case 3
                        k2 = 10
                    Case 5
                        k2 = 11
                    Case 7
                        k2 = 12
                End Select
                k2 = NNelem(n, k2)
                Xdata(k2) = (Xdata(Num) + Xdata(k)) / 2.0!
                Ydata(k2) = (Ydata(Num) + Ydata(k)) / 2.0!
                Zdata(k2) = (Zdata(Num) + Zdata(k)) / 2.0!
            Next
        Next
        Dim ans As Integer
        ' Asks whether to save the recomputed data. On Yes, InOut=1 makes SolDDat6 open in its
        ' output mode, the same flag value the other save paths use.
        ans = MsgBox("中間点計算後のデータをファイルへ保存しますか？", MsgBoxStyle.YesNo, "ファイル保存")
        If ans = MsgBoxResult.Yes Then
            InOut = 1
            Dim wnd1 As New SolDDat6
            wnd1.Show()
        End If

    End Sub
    ''' <summary>
    ''' Checks the loaded model and collects up to ten numbered messages in ErrBuf(1..10). It stops
    ''' and shows them with the abort note once ten are reached, or at once on an undefined node
    ''' number, because later checks index arrays by node number. Checks run in order: counts,
    ''' materials and node numbers, duplicate coordinates, unused nodes, nodes used both as corner
    ''' and mid-side, then Jacobian signs.
    ''' </summary>
    Private Sub DataCheck()
        '   20節点２次元断面を仮定する
        Dim i, j, k, k1, k2, l, n, num, Nerr As Integer
        Dim nDigi As Integer
        Dim nInteg, Ng As Integer
        Dim Area, u, v, w As Single
        Dim dx, dy, dz As Single
        Dim ErrBuf(10) As String
        Dim s1, s2 As String

        ' nDigi is the number of node positions checked per element. It is 20 only when KindElem
        ' is 0; otherwise it stays 0 and the per-element node-number loop below does nothing.
        If KindElem = 0 Then
            nDigi = 20
        End If
        s2 = "になっています！"
        ' s2 is the shared message ending; Nerr counts errors and is also the ErrBuf index, so
        ' entries start at 1.
        Nerr = 0
        '   節点数
        If Npoint < 20 Then
            Nerr = Nerr + 1
            s1 = "Error" & LTrim(Str(Nerr))
            ErrBuf(Nerr) = s1 & "  節点数が不足です！"
        End If
        '   要素数
        If Nelem < 1 Then
            Nerr = Nerr + 1
            s1 = "Error" & LTrim(Str(Nerr))
            ErrBuf(Nerr) = s1 & "  要素数が" & Str(Nelem) & s2
        End If
        '   要素データ（節点位置が異常でないこと）
        Dim Loc() As Integer
        ' Per element: the material number must be at least 1, each node number must lie in
        ' 1..Npoint, and no node number may appear twice within the element.
        For j = 1 To Nelem
            Num = NumMat(j)
            ' 材料番号
            If Num < 1 Then
                Nerr = Nerr + 1
                s1 = "Error" & LTrim(Str(Nerr))
                s1 = s1 & "  要素番号" & Str(j) & "で"
                ErrBuf(Nerr) = s1 & " 材料番号が" & Str(Num) & s2
                ' The ten-entry limit matches ErrBuf's upper bound; reaching it shows the list
                ' with kind 1, which adds the abort line.
                If Nerr = 10 Then
                    ErrorDisp(1, Nerr, ErrBuf)
                    Exit Sub
                End If
                '取止め
            End If
            '   節点番号
            For k = 1 To nDigi
                k1 = NNelem(j, k)
                ' An undefined node number ends the check immediately, whatever the count. The
                ' later checks use node numbers as indexes into Loc and the coordinate arrays.
                If k1 < 1 Or k1 > Npoint Then
                    Nerr = Nerr + 1
                    s1 = "Error" & LTrim(Str(Nerr))
                    s1 = s1 & "  要素番号" & Str(j) & "の"
                    s1 = s1 & " 節点番号" & Str(k1)
                    ErrBuf(Nerr) = s1 & "は定義されていません！"
                    ErrorDisp(1, Nerr, ErrBuf)
                    Exit Sub
                    '取止め
                End If
                ' Compares each position only with later ones, so each duplicate pair is reported
                ' once.
                If k < nDigi Then
                    For k2 = k + 1 To nDigi
                        l = NNelem(j, k2)
                        If k1 = l Then
                            Nerr = Nerr + 1
                            s1 = "Error" & LTrim(Str(Nerr))
                            s1 = s1 & "  要素番号" & Str(j) & "で"
                            s1 = s1 & " ２つの節点番号が" & Str(k1)
                            ErrBuf(Nerr) = s1 & s2
                            If Nerr = 10 Then
                                ErrorDisp(1, Nerr, ErrBuf)
                                Exit Sub
                                '取止め
                            End If
                        End If
                    Next k2
                End If
            Next k
        Next j
        '   節点座標値の重複チェック
        For k1 = 1 To Npoint - 1
            For k2 = k1 + 1 To Npoint
                ' Every pair of nodes is compared, about Npoint²/2 tests. Only exact equality of
                ' all three Single coordinates counts as the same position.
                dx = Xdata(k1) - Xdata(k2)
                dy = Ydata(k1) - Ydata(k2)
                dz = Zdata(k1) - Zdata(k2)
                If dx = 0 And dy = 0 And dz = 0 Then
                    Nerr = Nerr + 1
                    s1 = "Error" & LTrim(Str(Nerr))
                    s1 = s1 & "  節点番号" & Str(k1) & "、" & Str(k2)
                    ErrBuf(Nerr) = s1 & "が 同じ座標位置" & s2
                    If Nerr = 10 Then
                        ErrorDisp(1, Nerr, ErrBuf)
                        Exit Sub
                        '取止め
                    End If
                End If
            Next k2
        Next k1
        '   不使用節点のチェック
        ReDim Loc(Npoint)
        ' Loc(n)=1 marks every node number referenced by any element; nodes left at 0 are reported
        ' as unused.
        For j = 1 To Nelem
            For k = 1 To 20
                Loc(NNelem(j, k)) = 1
            Next k
        Next j
        For k1 = 1 To Npoint
            If Loc(k1) = 0 Then
                Nerr = Nerr + 1
                s1 = "Error" & LTrim(Str(Nerr))
                ErrBuf(Nerr) = s1 & "  節点番号" & Str(k1) & "が使われていません！"
                If Nerr = 10 Then
                    ErrorDisp(1, Nerr, ErrBuf)
                    Exit Sub
                    '取止め
                End If
            End If
        Next k1
        ' ReDim without Preserve resets Loc to zeros so it can be reused as a corner-node marker.
        ReDim Loc(Npoint)
        '   節点が頂点と中間節点の両方に使われていないこと
        For j = 1 To Nelem
            ' Marks every node that appears at a corner position (odd positions on both faces) in
            ' any element.
            For k = 1 To 7 Step 2
                k1 = NNelem(j, k)
                If Loc(k1) = 0 Then
                    Loc(k1) = 1
                End If
            Next k
            For k = 13 To 19 Step 2
                k1 = NNelem(j, k)
                If Loc(k1) = 0 Then
                    Loc(k1) = 1
                End If
            Next k
        Next j
        ' A node marked as a corner anywhere must not appear at a mid-side position (2-8 even,
        ' 9-12, 14-20 even) in any element. For example, a node that is corner 3 of element 1 and
        ' position 10 of element 2 is reported.
        For n = 1 To Nelem
            For k = 2 To 8 Step 2
                k1 = NNelem(n, k)
                If Loc(k1) > 0 Then
                    Nerr = Nerr + 1
                    s1 = "Error" & LTrim(Str(Nerr))
                    ErrBuf(Nerr) = s1 & "  節点番号" & Str(k1) & "が頂点と中間節点に使われています！"
                    If Nerr = 10 Then
                        ErrorDisp(1, Nerr, ErrBuf)
                        Exit Sub
                        '取止め
                    End If
                End If
            Next k
            For k = 9 To 12
                k1 = NNelem(n, k)
                If Loc(k1) > 0 Then
                    Nerr = Nerr + 1
                    s1 = "Error" & LTrim(Str(Nerr))
                    ErrBuf(Nerr) = s1 & "  節点番号" & Str(k1) & "が頂点と中間節点に使われています！"
                    If Nerr = 10 Then
                        ErrorDisp(1, Nerr, ErrBuf)
                        Exit Sub
                        '取止め
                    End If
                End If
            Next k
            For k = 14 To 20 Step 2
                k1 = NNelem(n, k)
                If Loc(k1) > 0 Then
                    Nerr = Nerr + 1
                    s1 = "Error" & LTrim(Str(Nerr))
                    ErrBuf(Nerr) = s1 & "  節点番号" & Str(k1) & "が頂点と中間節点に使われています！"
                    If Nerr = 10 Then
                        ErrorDisp(1, Nerr, ErrBuf)
                        Exit Sub
                        '取止め
                    End If
                End If
            Next k
        Next n
        '   要素積分値の負、０値のチェック
        If Nerr = 0 And KindElem = 0 Then
            '   要素の面積|Jacobian| (du*dv*dw)
            Ngaus = 3
            ' Runs only when no earlier error was found and the element kind is 0. It uses
            ' three-point Gauss points ±0.7745967 and 0 with weights 0.5555556 and 0.8888889,
            ' sampling each element at 3×3×3 = 27 points.
            PosGaus(3) = 0.7745967
            PosGaus(1) = -PosGaus(3)
            PosGaus(2) = 0.0#
            WeightG(1) = 0.5555556
            WeightG(3) = WeightG(1)
            WeightG(2) = 0.8888889
            ' Copies the element's 20 node coordinates into XE/YE/ZE, which ShapeFunc and
            ' JacobElem read for the current point.
            For num = 1 To Nelem
                For i = 1 To 20
                    n = NNelem(num, i)
                    XE(i) = Xdata(n)
                    YE(i) = Ydata(n)
                    ZE(i) = Zdata(n)
                Next i
                ' nInteg numbers the integration points 1..27 in the order the loops visit them, w
                ' varying fastest, and it appears in the message.
                nInteg = 0
                For i1 = 1 To Ngaus
                    u = PosGaus(i1)
                    For j1 = 1 To Ngaus
                        v = PosGaus(j1)
                        For k1 = 1 To Ngaus
                            nInteg = nInteg + 1
                            w = PosGaus(k1)
                            ShapeFunc(u, v, w)
                            JacobElem(Ng, Area)
                            ' An error is recorded whenever Ng is negative after JacobElem at that
                            ' point, so one bad element can add several messages.
                            If Ng < 0 Then
                                Nerr = Nerr + 1
                                s1 = "Error" & LTrim(Str(Nerr))
                                s1 = s1 & "  要素" & Str(num) & "の積分点"
                                s1 = s1 & Str(nInteg) & "で"
                                ErrBuf(Nerr) = s1 & " 面積が負か0" & s2
                                If Nerr = 10 Then
                                    ErrorDisp(1, Nerr, ErrBuf)
                                    Exit Sub
                                    '取止め
                                End If
                            End If
                        Next k1
                    Next j1
                Next i1
            Next num
        End If
        ' With no errors, a confirmation box appears; otherwise the collected messages are shown
        ' without the abort line.
        If Nerr = 0 Then
            s1 = "データのエラーチェックが終了しました！"
            MsgBox(s1, MsgBoxStyle.OkOnly, "データＯＫ")
        Else
            ErrorDisp(0, Nerr, ErrBuf)
        End If
    End Sub
    ''' <summary>
    ''' Joins entries 1..num of abuf with CRLF into one message box. Index 0 is never shown, which
    ''' matches callers filling from 1. Any kind above 0 adds a closing line saying the check was
    ''' cut short.
    ''' </summary>
    Private Sub ErrorDisp(ByVal kind As Integer, ByVal num As Integer, _
                         ByRef abuf() As String)
        Dim i As Integer
        Dim abufD As String
        Dim buf As String
        buf = Chr(13) & Chr(10)
        abufD = ""
        For i = 1 To num
            abufD = abufD & abuf(i) & buf
        Next i
        If kind > 0 Then
            abufD = abufD & "データチェックを打切りました！！"
        End If
        MsgBox(abufD, MsgBoxStyle.OkOnly, "データエラー")
    End Sub
    ''' <summary>
    ''' Opens recent file i of list k. Lists 3, 4 and 5 set the current file name Fauz, Fauc or Fm
    ''' and show the matching form in input mode (InOut=0). Any other k only sets InOut.
    ''' </summary>
    Private Sub UFileOpen(ByVal k As Integer, ByVal i As Integer)
        Dim Fa As String
        Fa = UFile(k, i)
        Select Case k
            Case 3
                Fauz = Fa
            Case 4
                Fauc = Fa
            Case 5
                Fm = Fa
        End Select
        InOut = 0
        Select Case k
            Case 3
                Dim wnd As New MeshAuz6
                wnd.Show()
            Case 4
                Dim wnd As New MeshAuc6
                wnd.Show()
            Case 5
                Dim wnd As New SolDDat6
                wnd.Show()
        End Select

    End Sub
    ''' <summary>
    ''' Rebuilds the six recent-file entries of list k, where 3, 4 and 5 map to the UseFileC,
    ''' UseFileD and UseFileE items. A non-empty UFile(k, I) becomes an enabled item labelled "I:
    ''' name"; an empty one is disabled and blank.
    ''' </summary>
    Private Sub UFiletreat(ByVal k As Integer)
        Dim I As Integer
        Dim MenuCheck3 As System.Windows.Forms.MenuItem = UseFileC1
        For I = 1 To 6
            Select Case I
                Case 1
                    Select Case k
                        Case 3
                            MenuCheck3 = UseFileC1
                        Case 4
                            MenuCheck3 = UseFileD1
                        Case 5
                            MenuCheck3 = UseFileE1
                    End Select
                Case 2
                    Select Case k
                        Case 3
                            MenuCheck3 = UseFileC2
                        Case 4
                            MenuCheck3 = UseFileD2
                        Case 5
                            MenuCheck3 = UseFileE2
                    End Select
                Case 3
                    Select Case k
                        Case 3
                            MenuCheck3 = UseFileC3
                        Case 4
                            MenuCheck3 = UseFileD3
                        Case 5
                            MenuCheck3 = UseFileE3
                    End Select
                Case 4
                    Select Case k
                        Case 3
                            MenuCheck3 = UseFileC4
                        Case 4
                            MenuCheck3 = UseFileD4
                        Case 5
                            MenuCheck3 = UseFileE4
                    End Select
                Case 5
                    Select Case k
                        Case 3
                            MenuCheck3 = UseFileC5
                        Case 4
                            MenuCheck3 = UseFileD5
                        Case 5
                            MenuCheck3 = UseFileE5
                    End Select
                Case 6
                    Select Case k
                        Case 3
                            MenuCheck3 = UseFileC6
                        Case 4
                            MenuCheck3 = UseFileD6
                        Case 5
                            MenuCheck3 = UseFileE6
                    End Select
            End Select
            If UFile(k, I) <> "" Then
                MenuCheck3.Enabled = True
                MenuCheck3.Text = LTrim(Str(I)) & ": " & UFile(k, I)
            Else
                MenuCheck3.Enabled = False
                MenuCheck3.Text = ""
            End If
        Next I
        ' Clearing the change flag means the Popup handlers skip the rebuild until something sets
        ' KnewUFile(k) again.
        KnewUFile(k) = 0
    End Sub
    ''' <summary>
    ''' Runs once at start. KdataBackup defaults to 1 before OptFileIn reads the options, so the
    ''' menu check shows whatever value the options leave. UseFileIn loads the recent-file lists
    ''' before every list is drawn.
    ''' </summary>
    Private Sub SolDMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' File input
        DirOpen = System.Windows.Forms.Application.StartupPath
        Cr = Chr(13) & Chr(10)
        KdataBackup = 1
        OptFileIn()
        If KdataBackup > 0 Then
            MenuItem9.Checked = True
        End If
        UseFileIn()
        For k = 1 To 5
            UFiletreat(k)
        Next k
    End Sub
    Private Sub PartData0a_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartData0a.Click

        ' KdataChange3 above 0 means the part-structure spec data has unsaved changes. Answering
        ' Yes discards them by clearing the flag; No cancels the open.
        If KdataChange3 > 0 Then
            Dim ans2 As Integer
            Dim s4 As String
            s4 = Fauz & "部分構造仕様データファイルが変更されていますが、保存なしでよいですか？"
            ans2 = MsgBox(s4, MsgBoxStyle.YesNo, "部分構造仕様データ変更の警告")
            If ans2 = MsgBoxResult.Yes Then
                KdataChange3 = 0
            Else
                Exit Sub
            End If
        End If
        InOut = 0
        Dim wnd As New MeshAuz6
        wnd.Show()

    End Sub
    Private Sub PartData0b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartData0b.Click

        Dim wnd As New MeshAuz1
        wnd.Show()

    End Sub
    ''' <summary>
    ''' Same form as the open path but with InOut=1, so MeshAuz6 acts in save mode.
    ''' </summary>
    Private Sub PartData0c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartData0c.Click

        InOut = 1
        Dim wnd As New MeshAuz6
        wnd.Show()

    End Sub
    ''' <summary>
    ''' Element kind 0 is set before the generator form opens; DataCheck's Jacobian check depends on
    ''' this value.
    ''' </summary>
    Private Sub PartData1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartData1.Click

        KindElem = 0
        Dim wnd As New MeshAuz5M
        wnd.Show()

    End Sub
    ''' <summary>
    ''' When a spec file is loaded, the solid-data file name is derived from it: Root is read back
    ''' after FileName(Fauz, Root), so a root of "beam" gives Fm = "beam.au3". Without a spec file,
    ''' Fm keeps its earlier value.
    ''' </summary>
    Private Sub PartData2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartData2.Click
        Dim Root As String

        Root = ""
        If Fauz <> "" Then
            FileName(Fauz, Root)
            Fm = Root & ".au3"
        End If
        InOut = 1
        Dim wnd As New SolDDat6
        wnd.Show()

    End Sub
    Private Sub PartData4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartData4.Click

        ' Drawing needs a loaded model. Elem3DPrep builds the node and element reference arrays
        ' before E3DDrawC is shown.
        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        '要素データから他の三次元節点、要素を参照する配列の作成
        Elem3DPrep()
        '３次元的に作画する画面
        Dim wnd As New E3DDrawC
        wnd.Show()

    End Sub
    Private Sub CrosData0a_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrosData0a.Click

        ' Same discard prompt as the part-structure path, for the crossing-column spec data
        ' tracked by KdataChange4.
        If KdataChange4 > 0 Then
            Dim ans2 As Integer
            Dim s4 As String
            s4 = Fauc & "交差柱状体仕様データファイルが変更されていますが、保存なしでよいですか？"
            ans2 = MsgBox(s4, MsgBoxStyle.YesNo, "交差柱状体仕様データ変更の警告")
            If ans2 = MsgBoxResult.Yes Then
                KdataChange4 = 0
            Else
                Exit Sub
            End If
        End If
        InOut = 0
        Dim wnd As New MeshAuc6
        wnd.Show()

    End Sub
    Private Sub CrosData0b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrosData0b.Click

        Dim wnd As New MeshAuc1
        wnd.Show()

    End Sub
    Private Sub CrosData0c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrosData0c.Click

        InOut = 1
        Dim wnd As New MeshAuc6
        wnd.Show()

    End Sub
    Private Sub CrosData1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrosData1.Click

        KindElem = 0
        Dim wnd As New MeshAuc5M
        wnd.Show()

    End Sub
    ''' <summary>
    ''' Same name derivation as the part-structure path, but from Fauc.
    ''' </summary>
    Private Sub CrosData2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrosData2.Click
        Dim Root As String

        Root = ""
        If Fauc <> "" Then
            FileName(Fauc, Root)
            Fm = Root & ".au3"
        End If
        InOut = 1
        Dim wnd As New SolDDat6
        wnd.Show()

    End Sub
    Private Sub CrosData4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrosData4.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        '要素データから他の三次元節点、要素を参照する配列の作成
        Elem3DPrep()
        '３次元的に作画する画面
        Dim wnd As New E3DDrawC
        wnd.Show()

    End Sub
    Private Sub MainData0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData0.Click

        If KdataChange5 > 0 Then
            Dim ans2 As Integer
            Dim s4 As String
            ' KdataChange5 = 2 marks a generated mesh that was never saved, which gets a message
            ' without a file name; any other positive value marks an edited, named file.
            If KdataChange5 = 2 Then
                s4 = "立体メッシュデータが保存されていませんが、保存なしでよいですか？"
            Else
                s4 = Fm & "立体データファイルが変更されていますが、保存なしでよいですか？"
            End If
            ans2 = MsgBox(s4, MsgBoxStyle.YesNo, "立体データ変更の警告")
            If ans2 = MsgBoxResult.Yes Then
                KdataChange5 = 0
            Else
                Exit Sub
            End If
        End If
        InOut = 0
        Dim wnd As New SolDDat6
        wnd.Show()

    End Sub
    Private Sub MainData1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData1.Click

        Dim wnd As New SolDDat1
        wnd.Show()

    End Sub
    ''' <summary>
    ''' The midpoint step indexes NNelem and the coordinate arrays, so it runs only when a model is
    ''' loaded.
    ''' </summary>
    Private Sub MainData2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData2.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Call CalcMiddle()

    End Sub
    Private Sub MainData3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData3.Click

        InOut = 1
        Dim wnd As New SolDDat6
        wnd.Show()

    End Sub
    Private Sub MainData5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData5.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        '要素データから他の三次元節点、要素を参照する配列の作成
        Elem3DPrep()
        '３次元的に作画する画面
        Dim wnd As New E3DDrawC
        wnd.Show()

    End Sub
    Private Sub MainData6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData6.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Dim wnd As New SolDDat8
        wnd.Show()

    End Sub
    Private Sub MainData7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData7.Click

        Dim wnd As New SolDDat9
        wnd.Show()

    End Sub
    Private Sub MainData8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData8.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Dim wnd As New SolDDel1
        wnd.Show()

    End Sub
    Private Sub MainData9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData9.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Dim wnd As New SolDAdd
        wnd.Show()

    End Sub
    ''' <summary>
    ''' Renumbers nodes to reduce the stiffness bandwidth. The identity numbering Kcomp(i)=i gives
    ''' the current bandwidth Nbefore, and PnumImproveNew returns the improved value Nnow using the
    ''' DataX/Y/Znew work arrays.
    ''' </summary>
    Private Sub MainData10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData10.Click
        Dim i, Nnow, Nbefore As Integer
        Dim DataXnew() As Single
        Dim DataYnew() As Single
        Dim DataZnew() As Single
        Dim ans As Integer
        Dim s1, s3, s4 As String

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        '   張出し配列設置
        ReDim DataXnew(Npoint)
        ReDim DataYnew(Npoint)
        ReDim DataZnew(Npoint)


        '   照査、再付番用領域を設ける
        Call AxisValueTreat(DataXnew, DataYnew, DataZnew)
        '変更前の節点付番を設定
        ReDim Kcomp(Npoint)
        For i = 1 To Npoint
            Kcomp(i) = i
        Next i
        Call BandWidth2(Nbefore, Kcomp)
        Call PnumImproveNew(Nnow, Nbefore, DataXnew, DataYnew, _
                            DataZnew)
        ' The data is marked changed before the result is known, so leaving or reopening will
        ' prompt even if the bandwidth did not improve.
        KdataChange5 = 1
        ' Offers a save only on real improvement. For example, Nbefore=120 and Nnow=45 reports 120
        ' to 45 and asks whether to write the file; equal values just report no change.
        If Nnow < Nbefore Then
            s1 = "バンド幅が" & Str(Nbefore) & "から" & Str(Nnow)
            s1 = s1 & "に改良されます！"
            s3 = "新しい構造データをファイルへ出力しますか？"
            s4 = s1 & Chr(13) & Chr(10) & s3
            ans = MsgBox(s4, MsgBoxStyle.YesNo, "計算終了確認")
            If ans = MsgBoxResult.Yes Then
                InOut = 1
                Dim wnd As New SolDDat6
                wnd.Show()
            End If
        Else
            s1 = "バンド幅は" & Str(Nbefore) & "のままで改良されません！"
            s4 = s1
            MsgBox(s4, MsgBoxStyle.OkOnly, "計算終了確認")
        End If


    End Sub
    ''' <summary>
    ''' Runs the full consistency check on the model currently in memory.
    ''' </summary>
    Private Sub MainData11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainData11.Click

        DataCheck()

    End Sub
    ''' <summary>
    ''' Asks in turn about unsaved part-structure, crossing-column and solid data. Any answer other
    ''' than Yes cancels the exit; passing all three ends the application with End.
    ''' </summary>
    Private Sub MenuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEnd.Click
        Dim ans2 As Integer
        Dim s4 As String

        If KdataChange3 > 0 Then

            s4 = Fauz & "部分構造仕様データファイルが変更されていますが、保存なしでよいですか？"
            ans2 = MsgBox(s4, MsgBoxStyle.YesNo, "部分構造仕様データ変更の警告")
            If ans2 <> MsgBoxResult.Yes Then
                Exit Sub
            End If

        End If
        If KdataChange4 > 0 Then
            s4 = Fauc & "交差柱状体仕様データファイルが変更されていますが、保存なしでよいですか？"
            ans2 = MsgBox(s4, MsgBoxStyle.YesNo, "交差柱状体仕様データ変更の警告")
            If ans2 <> MsgBoxResult.Yes Then
                Exit Sub
            End If

        End If
        If KdataChange5 > 0 Then
            If KdataChange5 = 2 Then
                s4 = "立体メッシュデータが保存されていませんが、保存なしでよいですか？"
            Else
                s4 = Fm & "立体データファイルが変更されていますが、保存なしでよいですか？"
            End If
            ans2 = MsgBox(s4, MsgBoxStyle.YesNo, "立体データ変更の警告")
            If ans2 <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        End

    End Sub
    ''' <summary>
    ''' Each recent-file item passes its list (3 = C, 4 = D, 5 = E) and its row 1..6 to UFileOpen.
    ''' </summary>
    Private Sub UseFileC1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileC1.Click

        UFileOpen(3, 1)

    End Sub
    Private Sub UseFileC2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileC2.Click

        UFileOpen(3, 2)

    End Sub
    Private Sub UseFileC3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileC3.Click

        UFileOpen(3, 3)

    End Sub
    Private Sub UseFileC4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileC4.Click

        UFileOpen(3, 4)

    End Sub
    Private Sub UseFileC5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileC5.Click

        UFileOpen(3, 5)

    End Sub
    Private Sub UseFileC6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileC6.Click

        UFileOpen(3, 6)

    End Sub
    Private Sub UseFileD1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileD1.Click

        UFileOpen(4, 1)

    End Sub
    Private Sub UseFileD2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileD2.Click

        UFileOpen(4, 2)

    End Sub
    Private Sub UseFileD3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileD3.Click

        UFileOpen(4, 3)

    End Sub
    Private Sub UseFileD4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileD4.Click

        UFileOpen(4, 4)

    End Sub
    Private Sub UseFileD5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileD5.Click

        UFileOpen(4, 5)

    End Sub
    Private Sub UseFileD6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileD6.Click

        UFileOpen(4, 6)

    End Sub
    Private Sub UseFileE1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileE1.Click

        UFileOpen(5, 1)

    End Sub
    Private Sub UseFileE2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileE2.Click

        UFileOpen(5, 2)

    End Sub
    Private Sub UseFileE3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileE3.Click

        UFileOpen(5, 3)

    End Sub
    Private Sub UseFileE4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileE4.Click

        UFileOpen(5, 4)

    End Sub
    Private Sub UseFileE5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileE5.Click

        UFileOpen(5, 5)

    End Sub
    Private Sub UseFileE6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileE6.Click

        UFileOpen(5, 6)

    End Sub
    ''' <summary>
    ''' A list is rebuilt on popup only when KnewUFile marks it as changed; UFiletreat then clears
    ''' the mark.
    ''' </summary>
    Private Sub UseFileA_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If KnewUFile(1) > 0 Then

            UFiletreat(1)

        End If

    End Sub
    Private Sub UseFileB_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If KnewUFile(2) > 0 Then

            UFiletreat(2)

        End If

    End Sub
    Private Sub UseFileC_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileC.Popup

        If KnewUFile(3) > 0 Then

            UFiletreat(3)

        End If

    End Sub
    Private Sub UseFileD_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileD.Popup

        If KnewUFile(4) > 0 Then

            UFiletreat(4)

        End If

    End Sub
    Private Sub UseFileE_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseFileE.Popup

        If KnewUFile(5) > 0 Then
            UFiletreat(5)
        End If

    End Sub
    Private Sub AnalFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalFile.Click

        Dim wnd As New SolDDat10
        wnd.Show()

    End Sub
    ''' <summary>
    ''' Each of the following editing forms needs a loaded model, so an empty model is rejected
    ''' first.
    ''' </summary>
    Private Sub MenuDivide2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDivide2.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Dim wnd As New SolDDat7
        wnd.Show()

    End Sub
    Private Sub MenuSlope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSlope.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Dim wnd As New SolDDat3
        wnd.Show()

    End Sub
    Private Sub MenuCircBR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCircBR.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Dim wnd As New SolDDat4
        wnd.Show()

    End Sub
    Private Sub MenuReverse2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuReverse2.Click

        If Nelem < 1 Or Npoint < 1 Then
            MsgBox("構造データが入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        Dim wnd As New SolDDat5
        wnd.Show()

    End Sub
    ''' <summary>
    ''' Toggles the backup option and writes it back with OptFileOut at once, so the choice is read
    ''' again by OptFileIn on the next start.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If MenuItem9.Checked = True Then
            MenuItem9.Checked = False
            KdataBackup = 0
        Else
            MenuItem9.Checked = True
            KdataBackup = 1
        End If
        OptFileOut()
    End Sub
    ''' <summary>
    ''' Each shape generator form is opened with KindElem reset to 0, the same element kind the
    ''' other generators use.
    ''' </summary>
    Private Sub MenuRectCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRectCol.Click
        KindElem = 0
        Dim wnd As New SolDDat11a
        wnd.Show()
    End Sub
    Private Sub MenuCylinder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCylinder.Click
        KindElem = 0
        Dim wnd As New SolDDat11b
        wnd.Show()
    End Sub
    Private Sub MenuCylinder2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCylinder2.Click
        KindElem = 0
        Dim wnd As New SolDDat11c
        wnd.Show()
    End Sub
    Private Sub MenuSpec0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSpec0.Click
        KindElem = 0
        Dim wnd As New SolDDat11d
        wnd.Show()
    End Sub
    Private Sub MenuSpec1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSpec1.Click
        KindElem = 0
        Dim wnd As New SolDDat11
        wnd.Show()
    End Sub
    Private Sub MenuTriCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTriCol.Click
        KindElem = 0
        Dim wnd As New SolDDat11e
        wnd.Show()
    End Sub
    Private Sub MenuCyl1Ring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCyl1Ring.Click
        KindElem = 0
        Dim wnd As New SolDDat11f
        wnd.Show()
    End Sub
    Private Sub MenuCyl2Ring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCyl2Ring.Click
        KindElem = 0
        Dim wnd As New SolDDat11g
        wnd.Show()
    End Sub
    ''' <summary>
    ''' These plate forms open without the model check or an element-kind reset.
    ''' </summary>
    Private Sub MenuPL3D1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPL3D1.Click
        Dim wnd As New Plate3D1
        wnd.Show()
    End Sub
    Private Sub MenuPL3D2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPL3D2.Click
        Dim wnd As New Plate3D2
        wnd.Show()
    End Sub
    ''' <summary>
    ''' InOut=0 opens MeshAun6 in input mode; the later handler opens it with InOut=1 for saving.
    ''' </summary>
    Private Sub MenuPL3D3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPL3D3.Click
        InOut = 0
        Dim wnd As New MeshAun6
        wnd.Show()
    End Sub
    ''' <summary>
    ''' Builds the reference arrays with Elem3DPrep before SecNDraw draws. Unlike the other drawing
    ''' paths, there is no model check here.
    ''' </summary>
    Private Sub MenuPL3D4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPL3D4.Click
        '要素データから他の三次元節点、要素を参照する配列の作成
        Elem3DPrep()
        '３次元的に作画する画面
        Dim wnd As New SecNDraw
        wnd.Show()
    End Sub
    ''' <summary>
    ''' Opens MeshAuzN with no flags set.
    ''' </summary>
    Private Sub MenuPL3D5_Click(sender As Object, e As EventArgs) Handles MenuPL3D5.Click
        Dim fmNFLAga As New MeshAuzN
        fmNFLAga.Show()
    End Sub
    ''' <summary>
    ''' Same form as the plate input path, in save mode.
    ''' </summary>
    Private Sub MenuPL4Da_Click(sender As Object, e As EventArgs) Handles MenuPL4Da.Click
        InOut = 1
        Dim wnd As New MeshAun6
        wnd.Show()
    End Sub
End Class
