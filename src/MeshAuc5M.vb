''' <summary>
''' Builds a 3D mesh of 20-node solid elements by sweeping a 2D section of 8-node elements from a
''' left end plane to a right end that lies on either a cylinder or a flat plane. The load handler
''' runs the steps in a fixed order: read the section, count its corner nodes, place the left end,
''' place the right end, interpolate the layers between them, then build connectivity and check it.
''' Each step fills Xmodel/Ymodel/Zmodel as a one-layer buffer, which SectStore copies into
''' Xdata/Ydata/Zdata at a given node offset. For each section the node list holds a full layer of
''' Npointb nodes and then a middle layer of only the Npv corner nodes; the last full layer starts
''' at NRb.
''' </summary>
Public Class MeshAuc5M

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'この位置に初期化処理を追加してください

    End Sub

    ''' <summary>
    ''' Nelemb and Npointb hold the 2D section counts, Npv its corner-node count, NRb the offset of
    ''' the right-end layer, and Ns2 the number of layer steps (2 * Nsect).
    ''' </summary>
    Private Nelemb, Npointb, Npv, NRb, Ns2 As Integer
    ''' <summary>
    ''' Jpoint is 0 for a corner node and 1 for a midside node; NumNodeV gives a corner node's
    ''' position within a middle layer.
    ''' </summary>
    Private Jpoint(), NLelem(,), NumMatL(), NumNodeV() As Integer
    Private CosXb(3), CosYb(3), XL(), YL() As Single
    ''' <summary>
    ''' Places the right end on the plane Y = Vbase, moving each left-end node back in X by |dy| *
    ''' cos/sin so the sweep leans at AngleMesh degrees; with AngleMesh 45, y = 0 and Vbase = 10, X
    ''' drops by 10.
    ''' </summary>
    Private Sub CrossPlaneCalF()
        Dim h, sinb, cosb As Single
        Dim i As Single
        Dim x1, y1, z1 As Single
        h = 3.141592653F * AngleMesh / 180
        sinb = Math.Sin(h)
        cosb = Math.Cos(h)
        For i = 1 To Npointb
            x1 = Xdata(i) : y1 = Ydata(i) : z1 = Zdata(i)
            Ymodel(i) = Vbase
            If AngleMesh = 90 Then
                Xmodel(i) = x1
            Else
                Xmodel(i) = x1 - Math.Abs((y1 - Vbase) / sinb) * cosb
            End If
            Zmodel(i) = z1
        Next i
        ' The right end follows Nsect blocks of full plus middle layers.
        NRb = (Npointb + Npv) * Nsect
        SectStore(NRb, Npointb)
    End Sub
    ''' <summary>
    ''' Places the right end on the lower half of a cylinder of radius Vbase around the X axis, with
    ''' y = -sqrt(Vbase^2 - z^2); Vbase 5 and z 3 give y = -4.
    ''' </summary>
    Private Sub CrossPlaneCalR()
        Dim h, hsq, sinb, cosb As Single
        Dim i As Single
        Dim x1, y1, z1 As Single
        h = 3.141592653F * AngleMesh / 180
        sinb = Math.Sin(h)
        cosb = Math.Cos(h)
        For i = 1 To Npointb
            x1 = Xdata(i) : y1 = Ydata(i) : z1 = Zdata(i)
            hsq = Vbase * Vbase - z1 * z1
            ' A node outside the radius gets y = 0 and z clamped to +Vbase or -Vbase.
            If hsq < 0 Then
                hsq = 0
                If z1 > 0 Then
                    Zmodel(i) = Vbase
                Else
                    Zmodel(i) = -Vbase
                End If
            Else
                hsq = -System.Math.Sqrt(hsq)
                Zmodel(i) = z1
            End If
            Ymodel(i) = hsq
            If AngleMesh = 90 Then
                Xmodel(i) = x1
            Else
                Xmodel(i) = x1 - Math.Abs((y1 - hsq) / sinb) * cosb
            End If
        Next i
        NRb = (Npointb + Npv) * Nsect
        SectStore(NRb, Npointb)
    End Sub
    ''' <summary>
    ''' Writes each element's 20 node numbers over two lines and each node's coordinates to a file
    ''' in DirOpen, then Stop halts execution.
    ''' </summary>
    Private Sub Debug2()
        Dim FileName As String
        Dim MO As String
        Dim NumFile, i, k, j As Integer
        NumFile = FreeFile()
        FileName = DirOpen + "\MeshAuz5debug2.dat"
        FileOpen(NumFile, FileName, OpenMode.Output)
        MO = "要素データ（要素番号、8節点番号）"
        For i = 1 To Nelem
            MO = Str(i)
            For k = 1 To 10
                MO = MO + "," + Str(NNelem(i, k))
            Next k
            PrintLine(NumFile, MO)
            MO = "  " + Str(NNelem(i, 11))
            For k = 12 To 20
                MO = MO + "," + Str(NNelem(i, k))
            Next k
            PrintLine(NumFile, MO)
        Next i
        MO = "節点データ（節点番号、Ｘ、Ｙ、Ｚ）"
        For j = 1 To Npoint
            MO = Str(j) : MO = MO + ",  " + Str(Xdata(j))
            MO = MO + ",  " + Str(Ydata(j)) : MO = MO + ",  " + Str(Zdata(j))
            PrintLine(NumFile, MO)
        Next j
        FileClose(NumFile)
        Stop
    End Sub
    ''' <summary>
    ''' For each section, positions 1-8 take the front face (offset NsN), 13-20 the back face
    ''' (offset LN2), and 9-12 the middle-layer copies of corners 1, 3, 5 and 7. With Npointb 21 and
    ''' Npv 8, section 2 gives NsN 29, NNB 50 and LN2 58.
    ''' </summary>
    Private Sub ElemGene()
        Dim LN1, NN As Integer
        Dim LN2, NNB, L As Integer
        Dim Ns2N, NsN, ns, NsP, i, j As Integer
        Dim NelemP(8), NP(8) As Integer
        Ns2N = (Npointb + Npv)
        NN = 0
        NsP = Npointb + Npv
        For ns = 1 To Nsect
            NsN = NsP * (ns - 1) : NNB = NsN + Npointb : LN2 = NNB + Npv
            For LN1 = 1 To Nelemb
                For i = 1 To 8
                    NelemP(i) = NLelem(LN1, i)
                    NP(i) = NumNodeV(NelemP(i))
                Next i
                NN = NN + 1 : NumMat(NN) = NumMatL(LN1)
                For L = 1 To 8
                    NNelem(NN, L) = NelemP(L) + NsN
                    NNelem(NN, L + 12) = NelemP(L) + LN2
                Next L
                For L = 1 To 4
                    j = L * 2 - 1
                    NNelem(NN, L + 8) = NP(j) + NNB
                Next L
            Next LN1
        Next ns
    End Sub
    ''' <summary>
    ''' Maps the local section coordinates into 3D, using CosLX and CosLY as the in-plane axes and
    ''' the Xsect(0) point as origin. It stores them as nodes 1..Npointb, which both right-end
    ''' routines read back, so it must run first.
    ''' </summary>
    Private Sub LeftPlaneCalc()
        Dim i As Integer
        For i = 1 To Npointb
            Xmodel(i) = XL(i) * CosLX(1) + YL(i) * CosLY(1) + Xsect(0)
            Ymodel(i) = XL(i) * CosLX(2) + YL(i) * CosLY(2) + Ysect(0)
            Zmodel(i) = XL(i) * CosLX(3) + YL(i) * CosLY(3) + Zsect(0)
        Next i
        SectStore(0, Npointb)
    End Sub
    Private Sub LeftPlaneData()
        Dim JE As Integer
        Dim i, j As Integer
        JE = 0
        Try
            ' On a read failure the form is closed, and the load handler stops by testing
            ' IsDisposed.
            SfileInputU(Faum)
        Catch ex As Exception
            JE = -1
        End Try
        If JE < 0 Then
            MsgBox("左端断面データファイルを読み込めません！", , "ファイルエラー")
            Me.Close()
            Exit Sub
        End If

        ' Xmodel and its partners are sized to the section's node count, which is the largest
        ' layer ever buffered.
        ReDim Jpoint(Npoint), NumNodeV(Npoint), NLelem(Nelem, 8), NumMatL(Nelem), XL(Npoint), YL(Npoint)
        ReDim Xmodel(Npoint), Ymodel(Npoint), Zmodel(Npoint)
        Ns2 = 2 * Nsect
        For i = 1 To Nelem
            NumMatL(i) = NumMat(i)
            For j = 1 To 8
                NLelem(i, j) = NNelem(i, j)
            Next j
        Next i
        For i = 1 To Npoint
            XL(i) = X(i) - XBL : YL(i) = Y(i) - YBL
        Next i
        Nelemb = Nelem : Npointb = Npoint
    End Sub
    ''' <summary>
    ''' Interpolates linearly between left node j and right node NRb + j with fraction Ns / Ns2. Odd
    ''' steps build middle layers of corner nodes only, packed in node order. Even steps build full
    ''' layers. With Nsect 2 the steps are 0.25 (middle), 0.5 (full) and 0.75 (middle).
    ''' </summary>
    Private Sub MeshPlaneCalc()
        Dim Ns, i, j As Integer
        Dim NsP, NPL, NPR, j2 As Integer
        Dim X1, X2 As Single
        Dim XM(3) As Single
        Dim h As Single
        h = Ns2
        NsP = Npointb
        i = 1
        For Ns = 1 To Ns2 - 1
            X1 = Ns / h : X2 = 1 - X1
            If i = 0 Then
                NPL = Npointb
                For j = 1 To Npointb
                    NPR = NRb + j
                    Xmodel(j) = Xdata(j) * X2 + Xdata(NPR) * X1
                    Ymodel(j) = Ydata(j) * X2 + Ydata(NPR) * X1
                    Zmodel(j) = Zdata(j) * X2 + Zdata(NPR) * X1
                Next j
            Else
                NPL = Npv : j2 = 0
                For j = 1 To Npointb
                    If Jpoint(j) = 0 Then
                        j2 = j2 + 1
                        NPR = NRb + j
                        Xmodel(j2) = Xdata(j) * X2 + Xdata(NPR) * X1
                        Ymodel(j2) = Ydata(j) * X2 + Ydata(NPR) * X1
                        Zmodel(j2) = Zdata(j) * X2 + Zdata(NPR) * X1
                    End If
                Next j
            End If
            SectStore(NsP, NPL)
            If i = 0 Then i = 1 Else i = 0
            NsP = NsP + NPL
        Next Ns
    End Sub
    ''' <summary>
    ''' Corners sit at odd element positions and midside nodes at even ones. A node keeps the role
    ''' it first gets, and corners are numbered 1..Npv in ascending node order to match
    ''' MeshPlaneCalc's packing.
    ''' </summary>
    Private Sub NodeCount()
        Dim L, LL, kP, j As Integer
        Dim i As Integer
        Dim Npointp() As Integer
        ReDim Npointp(Npointb) : Npv = 0
        For L = 1 To Nelemb
            For j = 1 To 7 Step 2
                kP = NLelem(L, j)
                If Npointp(kP) = 0 Then
                    Npv = Npv + 1 : Npointp(kP) = 1 : Jpoint(kP) = 0
                End If
            Next j
            For j = 2 To 8 Step 2
                kP = NLelem(L, j)
                If Npointp(kP) = 0 Then
                    Npointp(kP) = 1 : Jpoint(kP) = 1
                End If
            Next j
        Next L
        LL = 0
        For i = 1 To Npointb
            If Jpoint(i) = 0 Then
                LL = LL + 1 : NumNodeV(i) = LL
            End If
        Next i
    End Sub
    Private Sub SectStore(ByVal ib As Integer, ByVal nb As Integer)
        Dim i, ii As Integer
        For i = 1 To nb
            ii = ib + i
            Xdata(ii) = Xmodel(i) : Ydata(ii) = Ymodel(i) : Zdata(ii) = Zmodel(i)
        Next i
    End Sub

    Private Sub MeshAuc5M_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Name, Title1 As String
        Name = ""
        Title1 = Title
        Me.Show()
        Label2.Text = "計算中！ しばらくお待ちください。"
        LeftPlaneData()
        If Me.IsDisposed Then Exit Sub
        ' NodeCount must set Npv before the total node count is computed; with Npointb 21, Npv 8
        ' and Nsect 2 the total is 21 * 3 + 8 * 2 = 79.
        Nelem = Nelemb * Nsect : NodeCount() : Npoint = Npointb * (Nsect + 1) + Npv * Nsect
        ReDim NNelem(Nelem, 20), NumMat(Nelem), Xdata(Npoint), Ydata(Npoint), Zdata(Npoint)
        LeftPlaneCalc()
        If KindBase = 0 Then
            CrossPlaneCalR()
        Else
            CrossPlaneCalF()
        End If
        MeshPlaneCalc()
        ElemGene() : NEcross = Nelemb
        Title = Title1
        Dim Jerr As Integer
        DataCheckS(Jerr)
        If Jerr < 0 Then
            MsgBox("生成したメッシュデータにエラーがありました！", , "メッシュ生成エラー")
        Else
            ' Output is offered only when DataCheckS reports no error; choosing it derives an .au3
            ' name from Fauc and opens SolDDat6 with InOut set to 1.
            KdataChange5 = 2
            Label2.Text = "計算終了！"
            Dim Mes1 As String
            Mes1 = "交差柱状体を構造データファイルへ出力しますか？"
            Me.BringToFront()
            If MsgBox(Mes1, MsgBoxStyle.YesNo, "計算終了確認") = MsgBoxResult.Yes Then
                If Fauc <> "" Then FileName(Fauc, Name) : Fm = Name + ".au3"
                InOut = 1 : Dim dlgDat As New SolDDat6 : dlgDat.Show()
            End If
        End If
        Me.Close()
    End Sub
End Class
