''' <summary>
''' Builds a 20-node solid mesh of a ring with a circular cross-section from six dialog values, and
''' remembers those values in a temp file between openings. Button1 validates and saves the inputs.
''' DataSizeS and MeshGeneS (PlaneLine, PlaneSect, ElemGeneS) then build an 8-node quad disc in
''' SolDCom.X, Y and NNelem. Revolve sweeps that section about the Z axis in a fixed order:
''' LeftPlaneData1 copies it, NodeCount1 separates corner from midside nodes, LeftPlaneCalc2 and
''' MeshPlaneCalR write node layers into Xdata/Ydata/Zdata, and ElemGeneR joins the layers into
''' elements. Every step shares the class fields and the SolDCom counters Nelem, Npoint and Nsect,
''' and RevolveSection reuses the sweep on a section already held in SolDCom.
''' </summary>
Public Class SolDDat11f
  Dim Fx As String
  ''' <summary>
  ''' Nelemb and Npointb count the flat section's elements and nodes, Npv counts its corner nodes,
  ''' and Ns2 is twice Nsect, the number of node layers the sweep adds after face 0.
  ''' </summary>
  Dim KindRad, Nelemb, Npointb, NPsecStd, Npv, Ns2, NumPstd As Integer
  Dim Alpha As Single
  ''' <summary>
  ''' Jpoint is 0 for a corner node and 1 for a midside-only node; NumNodeV gives each corner node
  ''' its 1-based position within a midside layer.
  ''' </summary>
  Dim Jpoint(), Mesh(3), NLelem(,), NumNodeV() As Integer
  Dim Rlen(2) As Single
  Dim XL(), YL() As Single
  Dim XL2(), YL2() As Single
  Dim XLdat(), YLdat(), ZLdat() As Single
  ''' <summary>
  ''' Val returns 0 for blank or non-numeric text, so such boxes fail the positive checks; only the
  ''' first error is reported, and kh = -1 tells the caller not to build.
  ''' </summary>
  Private Sub DataSet(ByRef kh As Integer)
    Dim k1 As Integer
    Rlen(1) = Val(TextBox1.Text)   'Input Dialog Data Set
    Alpha = Val(TextBox2.Text)
    Rlen(2) = Val(TextBox3.Text)
    Mesh(1) = Val(TextBox4.Text)
    Mesh(2) = Val(TextBox5.Text)
    Mesh(3) = Val(TextBox6.Text)
    kh = 0
    If Rlen(1) <= 0 Or Rlen(2) <= 0 Then
      MsgBox("寸法が間違っています！", , "データエラー")
      kh = -1
    ElseIf Alpha <= 0 Or Alpha > 360 Then
      MsgBox("角度が間違っています！", , "データエラー")
      kh = -1
    Else
      ' Exits on the first non-positive count, so the evenness test below runs only when all three
      ' counts are positive.
      For k1 = 1 To 3
        If Mesh(k1) <= 0 Then
          MsgBox("分割数が間違っています！", , "データエラー")
          kh = -1
          Exit Sub
        End If
      Next
      ' PlaneSect and ElemGeneS pair the rays two by two, and the closing sector in ElemGeneS
      ' assumes the odd pattern, so the circumferential count must be even.
      If Mesh(2) Mod 2 <> 0 Then
        MsgBox("周の分割数が偶数になっていません！", , "データエラー")
        kh = -1
      End If
    End If
  End Sub
  ''' <summary>
  ''' With Mesh(2)=4 and Mesh(3)=2, NumPstd = 8 boundary points, NPsecStd = (8+4)*3 = 36 node slots
  ''' and 8 element rows, one per sector and radial ring.
  ''' </summary>
  Private Sub DataSizeS()  'Data Storage
    Dim m1, m3, ms As Integer
    m1 = Mesh(1)
    m3 = Mesh(3)
    ms = Mesh(2)
    NumPstd = 2 * ms
    NPsecStd = (NumPstd + ms) * (m3 + 1)
    ReDim SolDCom.X(NPsecStd), SolDCom.Y(NPsecStd)
    ReDim SolDCom.NNelem(ms * m3, 8)
  End Sub
  ''' <summary>
  ''' Each section k spans three node blocks: face ib = (Npointb+Npv)*(k-1), the midside layer ic =
  ''' ib+Npointb, and the next face nc; with Npointb=29, Npv=13 and k=2 these are 42, 71 and 84.
  ''' </summary>
  Private Sub ElemGeneR()
    Dim j, j1, ib, ic As Integer
    Dim k, k1, k2, k11, nb, nc As Integer
    Dim nlc(8), nbc(8) As Integer
    j = 0
    nb = Npointb + Npv
    For k = 1 To SolDCom.Nsect
      k2 = k Mod 2
      ib = nb * (k - 1)
      ic = ib + Npointb
      ' On a closed ring the last section ends on face 0, so nc = 0 reuses the first face's node
      ' numbers.
      If KindRad = 0 And k = SolDCom.Nsect Then
        nc = 0
      Else
        nc = ic + Npv
      End If
      For j1 = 1 To Nelemb
        For k1 = 1 To 8
          nlc(k1) = NLelem(j1, k1)
          nbc(k1) = NumNodeV(nlc(k1))
        Next
        j = j + 1
        For k1 = 1 To 8
          SolDCom.NNelem(j, k1) = nlc(k1) + ib
          SolDCom.NNelem(j, k1 + 12) = nlc(k1) + nc
        Next
        ' Only corner positions 1, 3, 5 and 7 get an edge along the sweep, so nodes 9 to 12 come
        ' from the corner node's number within the midside layer.
        For k1 = 1 To 4
          k11 = 2 * k1 - 1
          SolDCom.NNelem(j, k1 + 8) = nbc(k11) + ic
        Next
      Next
    Next
  End Sub
  ''' <summary>
  ''' Nodes are numbered with node 1 at the centre, then ray by ray from PlaneSect. A pair whose
  ''' full ray has no extra nodes holds in1 = 3*m3 nodes, and the next pair holds in2 = 3*m3+2. For
  ''' m3=2, the first element is 2,6,8,9,10,7,4,3.
  ''' </summary>
  Private Sub ElemGeneS()
    Dim i, mb, ms, m1, m3 As Integer
    Dim j, j1, j1b, jc As Integer
    Dim ni(8), nb, nc, nr As Integer
    Dim ns, in1, in2, i1, i2, k As Integer
    m1 = Mesh(1)
    ms = Mesh(2)
    m3 = Mesh(3)
    mb = ms - 1
    nb = 2 * m3
    nc = nb + 2
    nr = m3
    ns = m3 + 1
    in1 = nb + nr
    in2 = nc + nr
    j = 0
    For j1 = 1 To mb
      j1b = Int((j1 - 1) / 2)
      jc = 1 + (in1 + in2) * j1b
      ' j alternates between sectors: j=0 starts on a pair's plain full ray, and j=1 starts in1
      ' nodes later, on the full ray that carries the two extra inner nodes.
      If j = 0 Then
        i1 = nb
        i2 = in1
      Else
        jc = jc + in1
        i1 = nc
        i2 = in2
      End If
      For i = 1 To m3 - 1
        SolDCom.Nelem = SolDCom.Nelem + 1
        ni(1) = jc + 2 * i - 1
        ni(2) = jc + i1 + i
        ni(3) = ni(1) + i2
        ni(4) = ni(3) + 1
        ni(5) = ni(4) + 1
        ni(6) = ni(2) + 1
        ni(7) = ni(1) + 2
        ni(8) = ni(1) + 1
        For k = 1 To 8
          SolDCom.NNelem(SolDCom.Nelem, k) = ni(k)
        Next
      Next
      ' The innermost element of each sector closes on centre node 1, using the two extra inner
      ' nodes either on the far ray (j=0) or on its own ray (j=1).
      i = m3
      SolDCom.Nelem = SolDCom.Nelem + 1
      If j = 0 Then
        ni(1) = jc + 2 * i - 1
        ni(2) = jc + i1 + i
        ni(3) = ni(1) + i2
        ni(4) = ni(3) + 1
        ni(5) = ni(4) + 1
        ni(6) = ni(5) + 1
        ni(7) = 1
        ni(8) = ni(1) + 1
      Else
        ni(1) = jc + 2 * i - 1
        ni(2) = jc + i1 + i
        ni(3) = ni(1) + i2
        ni(4) = ni(3) + 1
        ni(5) = 1
        ni(6) = ni(1) + 3
        ni(7) = ni(1) + 2
        ni(8) = ni(1) + 1
      End If
      For k = 1 To 8
        SolDCom.NNelem(SolDCom.Nelem, k) = ni(k)
      Next
      If j = 0 Then
        j = 1
      Else
        j = 0
      End If
    Next
    ' The last sector always follows the j=1 pattern because Mesh(2) is even, and its far side
    ' wraps to the first ray, whose i-th corner is node 1+2i-1.
    j1 = ms
    j1b = Int((j1 - 1) / 2)
    jc = 1 + (in1 + in2) * j1b
    i1 = nc
    i2 = in2
    jc = jc + in1
    For i = 1 To m3 - 1
      SolDCom.Nelem = SolDCom.Nelem + 1
      ni(1) = jc + 2 * i - 1
      ni(2) = jc + i1 + i
      ni(3) = 1 + 2 * i - 1
      ni(4) = ni(3) + 1
      ni(5) = ni(4) + 1
      ni(6) = ni(2) + 1
      ni(7) = ni(1) + 2
      ni(8) = ni(1) + 1
      For k = 1 To 8
        SolDCom.NNelem(SolDCom.Nelem, k) = ni(k)
      Next
    Next
    i = m3
    SolDCom.Nelem = SolDCom.Nelem + 1
    ni(1) = jc + 2 * i - 1
    ni(2) = jc + i1 + i
    ni(3) = 1 + 2 * i - 1
    ni(4) = ni(3) + 1
    ni(5) = 1
    ni(6) = ni(1) + 3
    ni(7) = ni(1) + 2
    ni(8) = ni(1) + 1
    For k = 1 To 8
      SolDCom.NNelem(SolDCom.Nelem, k) = ni(k)
    Next
  End Sub
  ''' <summary>
  ''' Face 0 lies at sweep angle zero: the shifted section X becomes model X and section Y becomes
  ''' Z.
  ''' </summary>
  Private Sub LeftPlaneCalc2()
    Dim j1 As Integer
    Dim x_, y_ As Single
    For j1 = 1 To Npointb
      x_ = XL(j1)
      y_ = YL(j1)
      SolDCom.Xmodel(j1) = x_
      SolDCom.Ymodel(j1) = 0
      SolDCom.Zmodel(j1) = y_
    Next
    Call SectStore(0, Npointb)
  End Sub
  ''' <summary>
  ''' Adding Rlen(1) moves the disc out to the ring radius, so revolving about Z traces the ring.
  ''' </summary>
  Private Sub LeftPlaneData1()
    Dim j, j1, k1 As Integer
    ReDim Jpoint(SolDCom.Npoint), NumNodeV(SolDCom.Npoint), NLelem(SolDCom.Nelem, 8)
    ReDim XL(SolDCom.Npoint), YL(SolDCom.Npoint)
    ReDim XLdat(SolDCom.Npoint), YLdat(SolDCom.Npoint), ZLdat(SolDCom.Npoint)
    ReDim SolDCom.Xmodel(SolDCom.Npoint), SolDCom.Ymodel(SolDCom.Npoint), SolDCom.Zmodel(SolDCom.Npoint)
    ' Each swept section adds a midside layer and an end face, so there are 2*Nsect layers.
    Ns2 = 2 * SolDCom.Nsect
    For j = 1 To SolDCom.Nelem
      For k1 = 1 To 8
        NLelem(j, k1) = SolDCom.NNelem(j, k1)
      Next
    Next
    For j1 = 1 To SolDCom.Npoint
      XL(j1) = SolDCom.X(j1) + Rlen(1)
      YL(j1) = SolDCom.Y(j1)
    Next
    Nelemb = SolDCom.Nelem
    Npointb = SolDCom.Npoint
  End Sub
  Private Sub MeshGeneS()
    Dim ms As Integer

    ms = Mesh(2)
    ReDim XL2(NumPstd), YL2(NumPstd)
    SolDCom.Nelem = 0
    SolDCom.Npoint = 0
    Call PlaneLine()
    Call PlaneSect()
    Call ElemGeneS()
    Call SolDCom.ReNumberEP(0, 1, Mesh(2), Mesh(3))
    SolDCom.Nsect = Mesh(1)
  End Sub
  ''' <summary>
  ''' Layer k sits at angle k/Ns2 of the sweep. Odd layers hold only the Npv corner nodes, and even
  ''' layers hold all Npointb nodes. Layers are stored consecutively from Npointb, which matches the
  ''' ib/ic/nc offsets used by ElemGeneR.
  ''' </summary>
  Private Sub MeshPlaneCalR()
    Dim j, k, k1, k_1 As Integer
    Dim nk1, Ns, N_v, nb As Integer
    Dim x_, y_ As Single
    Dim co, si, th, dn, t As Single
    th = Pai * Alpha / 180.0F
    nb = Npointb
    ' When the ring is closed the final face would coincide with face 0, so it is skipped; Nsect=4
    ' then gives 7 layers instead of 8.
    If KindRad = 0 Then
      Ns = Ns2 - 1
    Else
      Ns = Ns2
    End If
    dn = Ns2
    k1 = 1
    nk1 = Npointb
    For k = 1 To Ns
      t = k / dn * th
      co = Math.Cos(t)
      si = Math.Sin(t)
      If k1 = 0 Then
        k_1 = k Mod 4
        If k_1 > 0 Then
          N_v = nb
        Else
          N_v = Npointb
        End If
        For j = 1 To N_v
          x_ = XL(j)
          y_ = YL(j)
          SolDCom.Xmodel(j) = x_ * co
          SolDCom.Ymodel(j) = x_ * si
          SolDCom.Zmodel(j) = y_
        Next
      Else
        ' Corner nodes are written in point order, the same order NodeCount1 used to assign
        ' NumNodeV.
        N_v = Npv
        k_1 = 0
        For j = 1 To Npointb
          If Jpoint(j) = 0 Then
            k_1 = k_1 + 1
            x_ = XL(j)
            y_ = YL(j)
            SolDCom.Xmodel(k_1) = x_ * co
            SolDCom.Ymodel(k_1) = x_ * si
            SolDCom.Zmodel(k_1) = y_
          End If
        Next
      End If
      Call SectStore(nk1, N_v)
      If k1 = 0 Then
        k1 = 1
      Else
        k1 = 0
      End If
      nk1 = nk1 + N_v
    Next
  End Sub
  ''' <summary>
  ''' A node's first appearance decides its role: corner positions 1, 3, 5 and 7 set Jpoint 0 and
  ''' count toward Npv, and even positions set Jpoint 1.
  ''' </summary>
  Private Sub NodeCount1()
    Dim Ntx, j, k, k2 As Integer
    Dim nl() As Integer
    ReDim nl(Npointb)
    Npv = 0
    For j = 1 To Nelemb
      For k = 1 To 7 Step 2
        k2 = NLelem(j, k)
        If nl(k2) = 0 Then
          Npv = Npv + 1
          nl(k2) = 1
          Jpoint(k2) = 0
        End If
      Next
      For k = 2 To 8 Step 2
        k2 = NLelem(j, k)
        If nl(k2) = 0 Then
          nl(k2) = 1
          Jpoint(k2) = 1
        End If
      Next
    Next
    Ntx = 0
    For j = 1 To Npointb
      If Jpoint(j) = 0 Then
        Ntx = Ntx + 1
        NumNodeV(j) = Ntx
      End If
    Next
  End Sub
  ''' <summary>
  ''' Places 2*Mesh(2) boundary points on a circle of radius Rlen(2), at equal fractions of Dpai,
  ''' starting on the +X axis.
  ''' </summary>
  Private Sub PlaneLine()
    Dim Np, N1, i As Integer
    Dim r, r0, r1, r2, t As Single
    Dim sn, cs As Single
    Np = 2 * Mesh(2)
    r0 = Rlen(2)
    N1 = 0
    For i = 1 To Np
      t = (i - 1) / Np
      r = Dpai * t
      cs = Math.Cos(r)
      sn = Math.Sin(r)
      N1 = N1 + 1
      r1 = r0 * cs
      r2 = r0 * sn
      XL2(N1) = r1
      YL2(N1) = r2
    Next
  End Sub
  ''' <summary>
  ''' After the centre node, each boundary point sends a ray inward, excluding the centre: even rays
  ''' get 2*m3 nodes and odd rays get m3 midside nodes.
  ''' </summary>
  Private Sub PlaneSect()
    Dim j, j1, j1b, j1d, n As Integer
    Dim x_, x1 As Single
    Dim y1, t As Single
    Dim Np As Integer
    Np = 2 * Mesh(2)
    SolDCom.Npoint = SolDCom.Npoint + 1
    SolDCom.X(SolDCom.Npoint) = 0
    SolDCom.Y(SolDCom.Npoint) = 0
    j1b = 0
    j1d = 0
    For j1 = 1 To Np
      x1 = XL2(j1)
      y1 = YL2(j1)
      If j1b = 0 Then
        n = 2 * Mesh(3)
      Else
        n = Mesh(3)
      End If
      For j = 1 To n
        x_ = (j - 1) / n
        t = 1 - x_
        SolDCom.Npoint = SolDCom.Npoint + 1
        SolDCom.X(SolDCom.Npoint) = t * x1
        SolDCom.Y(SolDCom.Npoint) = t * y1
      Next
      ' On every second full ray the inner end is refined. For m3=2, t = 1, .75, .5, .25 becomes
      ' 1, .75, .5, .375, .25, .125, adding two nodes.
      If j1b = 0 Then
        If j1d = 0 Then
          j1d = 1
        Else
          SolDCom.X(SolDCom.Npoint + 1) = SolDCom.X(SolDCom.Npoint)
          SolDCom.Y(SolDCom.Npoint + 1) = SolDCom.Y(SolDCom.Npoint)
          SolDCom.X(SolDCom.Npoint) = 0.5 * (SolDCom.X(SolDCom.Npoint) + SolDCom.X(SolDCom.Npoint - 1))
          SolDCom.Y(SolDCom.Npoint) = 0.5 * (SolDCom.Y(SolDCom.Npoint) + SolDCom.Y(SolDCom.Npoint - 1))
          SolDCom.Npoint = SolDCom.Npoint + 2
          SolDCom.X(SolDCom.Npoint) = 0.5 * SolDCom.X(SolDCom.Npoint - 1)
          SolDCom.Y(SolDCom.Npoint) = 0.5 * SolDCom.Y(SolDCom.Npoint - 1)
          j1d = 0
        End If
        j1b = 1
      Else
        j1b = 0
      End If
    Next
  End Sub
  ''' <summary>
  ''' Copies scratch nodes 1..nb into the model arrays starting at position ib+1.
  ''' </summary>
  Private Sub SectStore(ByVal ib As Integer, ByVal nb As Integer)
    Dim j, NN1 As Integer
    For j = 1 To nb
      NN1 = ib + j
      SolDCom.Xdata(NN1) = SolDCom.Xmodel(j)
      SolDCom.Ydata(NN1) = SolDCom.Ymodel(j)
      SolDCom.Zdata(NN1) = SolDCom.Zmodel(j)
    Next
  End Sub
  Private Sub SolDDat11f_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Fx = SolDCom.DirOpen + "\" + "SolDDat11f.tmp"
    Dim Kh, FileNum As Integer

    Try
      FileNum = FreeFile()
      FileOpen(FileNum, Fx, OpenMode.Input)
      ' Kh becomes 1 only after the open succeeds, so the close runs only on an opened file;
      ' values already read are kept if a later read fails.
      Kh = 1
      Input(FileNum, Rlen(1))
      Input(FileNum, Alpha)
      Input(FileNum, Rlen(2))
      Input(FileNum, Mesh(1))
      Input(FileNum, Mesh(2))
      Input(FileNum, Mesh(3))
    Catch
    End Try

    If Kh > 0 Then FileClose(FileNum)

    TextBox1.Text = Str(Rlen(1))
    TextBox2.Text = Str(Alpha)
    TextBox3.Text = Str(Rlen(2))
    TextBox4.Text = Str(Mesh(1))
    TextBox5.Text = Str(Mesh(2))
    TextBox6.Text = Str(Mesh(3))
  End Sub
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Dim fn, kh As Integer

    Call DataSet(kh)
    fn = FreeFile()
    ' Inputs are saved before the validity check, so the dialog reopens with the same values even
    ' when they were rejected.
    FileOpen(fn, Fx, OpenMode.Output)
    WriteLine(fn, Rlen(1))
    WriteLine(fn, Alpha)
    WriteLine(fn, Rlen(2))
    WriteLine(fn, Mesh(1))
    WriteLine(fn, Mesh(2))
    WriteLine(fn, Mesh(3))
    FileClose(fn)
    If kh >= 0 Then

      ' DataSizeS must run first because it sets NumPstd and sizes X, Y and NNelem for MeshGeneS.
      Call DataSizeS()
      Call MeshGeneS()
      Revolve()
      SolDCom.Title = "円断面のリング（リング半径" + LTrim(Str(Rlen(1))) + _
                                              "×角度（°）" + LTrim(Str(Alpha)) + _
                                              "×円半径" + LTrim(Str(Rlen(2))) + "）"
      SolDDat11b.SweepEnd()
      Close()
    End If
  End Sub
  ''' <summary>
  ''' Revolves the section in X, Y and NNelem(,8), moved out by ringR, about the Z axis over alpha
  ''' degrees in m1 elements, into the 20-node model.
  ''' </summary>
  Friend Sub RevolveSection(ByVal ringR As Single, ByVal alphaV As Single, ByVal m1 As Integer)
    ' Mesh is not read on this path, so the section in SolDCom and these three values fully drive
    ' the sweep.
    Rlen(1) = ringR
    Alpha = alphaV
    SolDCom.Nsect = m1
    Revolve()
  End Sub
  Private Sub Revolve()
    Call LeftPlaneData1()
    SolDCom.Nelem = Nelemb * SolDCom.Nsect
    Call NodeCount1()
    ' There are Nsect+1 full faces of Npointb nodes and Nsect midside layers of only the Npv
    ' corner nodes. With Npointb=29, Npv=13 and Nsect=4 this gives 29*5+13*4 = 197. A closed
    ' ring ends on face 0, so it has one full face fewer.
    SolDCom.Npoint = Npointb * (SolDCom.Nsect + 1) + Npv * SolDCom.Nsect
    If Alpha = 360 Then SolDCom.Npoint = SolDCom.Npoint - Npointb
    ' Resizing NNelem to 20 columns discards the 8-node section, which is why LeftPlaneData1 must
    ' copy it into NLelem first.
    ReDim SolDCom.NNelem(SolDCom.Nelem, 20), SolDCom.NumMat(SolDCom.Nelem)
    ReDim SolDCom.Xdata(SolDCom.Npoint), SolDCom.Ydata(SolDCom.Npoint), SolDCom.Zdata(SolDCom.Npoint)
    Call LeftPlaneCalc2()
    ' KindRad must be set before MeshPlaneCalR and ElemGeneR, which both branch on it to close the
    ' ring.
    If Alpha = 360 Then KindRad = 0 Else KindRad = 1
    Call MeshPlaneCalR()
    Call ElemGeneR()
  End Sub
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    Close()
  End Sub
End Class
