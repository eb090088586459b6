' Builds a 3D mesh of 20-node solid elements by sweeping one 8-node planar section between a left
' and a right end face. The end faces come from two section files, or from one file plus a copy
' shifted along the section normal by Hdist. Button3_Click saves the settings and calls MeshGene.
' MeshGene loads the faces and counts corner nodes with NodeCount. MeshPlaneCalc then writes
' interpolated node layers into Xdata/Ydata/Zdata, and ElemGene wires those layers into NNelem.
' These steps share the form's arrays and the counts Nelemb, Npointb, Npv and Ns2, so they must
' run in that order.
Imports System.IO
Public Class MeshAuzN
    Dim Fx As String
    ''' <summary>
    ''' KindPlate 0 reads the left face from Faun and the right face from Fadd; 1 reads one file and
    ''' generates the other face by offset Hdist.
    ''' </summary>
    Dim KindPlate As Integer
    ''' <summary>
    ''' Nelemb and Npointb are the element and node counts of one section; Npv is the number of
    ''' corner nodes in it, set by NodeCount.
    ''' </summary>
    Dim Nelemb As Integer, Npointb As Integer, Npv As Integer
    ''' <summary>
    ''' Ns2 is twice Nsect, because each section step adds a corner-only middle layer and a full
    ''' layer.
    ''' </summary>
    Dim Ns2 As Integer
    Dim Hdist As Single
    ''' <summary>
    ''' Jpoint marks each section node 0 for corner and 1 for midside.
    ''' </summary>
    Dim Jpoint() As Integer
    ''' <summary>
    ''' NLelem and NRelem hold the 8-node connectivity of the left and right face sections.
    ''' </summary>
    Dim NLadd(,) As Integer, NLelem(,) As Integer, NRelem(,) As Integer
    ''' <summary>
    ''' NumNodeV gives each corner node its 1-based rank among corner nodes in ascending node order.
    ''' </summary>
    Dim NumMatL() As Integer, NumNodeV() As Integer
    ''' <summary>
    ''' Left face, work buffer and right face coordinates, indexed by section node number from 1.
    ''' </summary>
    Dim XLdat() As Single, YLdat() As Single, ZLdat() As Single
    Dim XMdat() As Single, YMdat() As Single, ZMdat() As Single
    Dim XRdat() As Single, YRdat() As Single, ZRdat() As Single
    ''' <summary>
    ''' Two-file mode shows the second-file controls and hides the offset distance. One-file mode
    ''' does the reverse, and the radio buttons follow KindPlate.
    ''' </summary>
    Private Sub CondDisp()
        If KindPlate = 0 Then
            RadioButton1.Checked = True
            Button1.Text = "左端の断面ファイル名"
            Button2.Visible = True
            Label4.Visible = True
            TextBox4.Visible = True
            Label6.Visible = False
            TextBox5.Visible = False
        Else
            RadioButton2.Checked = True
            Button1.Text = "断面ファイル名"
            Label6.Visible = True
            TextBox5.Visible = True
            Button2.Visible = False
            TextBox4.Visible = False
            Label4.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Element k = (nest-1)*Nelemb + i takes the base element's material. Its 20 nodes come from
    ''' three consecutive layers written by MeshPlaneCalc: a near full layer, a corner-only middle
    ''' layer and a far full layer.
    ''' </summary>
    Private Sub ElemGene()
        Dim i As Integer, k As Integer, iv As Integer, jv As Integer, nest As Integer
        Dim nodev(8) As Integer, nnvv(8) As Integer
        Dim ib As Integer, ib0 As Integer, ib1 As Integer, ib2 As Integer
        k = 0
        ' jv is the node count of one section step. With Npointb=10 and Npv=4, nest=2 gives ib1=14
        ' for the near layer, ib2=24 for the middle corners and ib0=28 for the far layer.
        jv = Npointb + Npv
        For nest = 1 To Nsect
            ib1 = jv * (nest - 1)
            ib2 = ib1 + Npointb
            ib0 = ib2 + Npv
            For i = 1 To Nelemb
                For iv = 1 To 8
                    nodev(iv) = NLelem(i, iv)
                    nnvv(iv) = NumNodeV(nodev(iv))
                Next iv
                k = k + 1
                NumMat(k) = NumMatL(i)
                For iv = 1 To 8
                    ' Positions 1-8 take the node on the near full layer, and positions 13-20 take
                    ' the same node on the far full layer.
                    NNelem(k, iv) = nodev(iv) + ib1
                    NNelem(k, iv + 12) = nodev(iv) + ib0
                Next iv
                ' Positions 9-12 take the middle-layer copies of corners 1, 3, 5 and 7, found
                ' through NumNodeV. This matches the order in which MeshPlaneCalc packs corner
                ' nodes.
                For iv = 1 To 4
                    ib = 2 * iv - 1
                    NNelem(k, iv + 8) = nnvv(ib) + ib2
                Next iv
            Next  i
        Next nest
    End Sub
    ''' <summary>
    ''' Reads a section file into the shared Nelem, Npoint, NNelem, NumMat and X/Y/Z, then keeps it
    ''' as the left face. On a read error it closes the form, so callers test IsDisposed before
    ''' continuing.
    ''' </summary>
    Private Sub LeftPlaneData(ByVal fxx As String)
        Dim i As Integer, k As Integer, iv As Integer
        Dim kh As Integer
        kh = 0

        Try
            SnFileInputU(fxx)
        Catch ex As Exception
            kh = -1
        End Try

        If kh < 0 Then
            MsgBox(fxx & "ファイルを読み込めません！", , "ファイルエラー")
            Me.Close()
            Exit Sub
        End If

        ' Every per-section array is sized here, so this must run before RightPlaneData with kind
        ' 1 or before RightPlaneGene.
        ReDim Jpoint(Npoint), NumNodeV(Npoint)
        ReDim NLelem(Nelem, 8), NumMatL(Nelem), NRelem(Nelem, 8)
        ReDim XLdat(Npoint), YLdat(Npoint), ZLdat(Npoint)
        ReDim XRdat(Npoint), YRdat(Npoint), ZRdat(Npoint)
        ReDim Xmodel(Npoint), Ymodel(Npoint), Zmodel(Npoint)

        Ns2 = 2 * Nsect
        For i = 1 To Nelem
            NumMatL(i) = NumMat(i)
            For iv = 1 To 8
                NLelem(i, iv) = NNelem(i, iv)
            Next iv
        Next i

        Nelemb = Nelem
        Npointb = Npoint
        For k = 1 To Npoint
            XLdat(k) = X(k)
            YLdat(k) = Y(k)
            ZLdat(k) = Z(k)
        Next k

        For k = 1 To Npointb
            Xmodel(k) = X(k)
            Ymodel(k) = Y(k)
            Zmodel(k) = Z(k)
        Next k
    End Sub
    ''' <summary>
    ''' Builds the left face from the right face just loaded by RightPlaneData. The unit normal n of
    ''' element 1 is taken, and every node is shifted by -Hdist*n. MeshGene calls this only when
    ''' Hdist is negative, so the shift is |Hdist| along n.
    ''' </summary>
    Private Sub LeftPlaneGene()

        Dim i As Integer, k As Integer, iv As Integer
        Dim inode As Integer
        Dim xp As Single, yp As Single, zp As Single
        Dim a As Single, b As Single, c As Single, s As Single
        Dim rc(3) As Single, ss(3) As Single, tt(3) As Single, uu(3) As Single

        Ns2 = 2 * Nsect
        For i = 1 To Nelem
            NumMatL(i) = NumMat(i)
            For iv = 1 To 8
                NLelem(i, iv) = NNelem(i, iv)
            Next iv
        Next i

        xp = 0.0 : yp = 0.0 : zp = 0.0
        ' The centroid of midside nodes 2, 4, 6 and 8 of element 1 is the origin; nodes 2 and 4
        ' give the two edge vectors.
        For iv = 2 To 8 Step 2
            inode = NNelem(1, iv)
            xp = xp + X(inode)
            yp = yp + Y(inode)
            zp = zp + Z(inode)
            Select Case iv
                Case 2
                    ss(2) = X(inode)
                    tt(2) = Y(inode)
                    uu(2) = Z(inode)
                Case 4
                    ss(3) = X(inode)
                    tt(3) = Y(inode)
                    uu(3) = Z(inode)
            End Select
        Next iv

        ss(1) = xp / 4.0 : tt(1) = yp / 4.0 : uu(1) = zp / 4.0
        ' a, b and c form the cross product (P2-P1)x(P4-P1). For example, P2-P1=(1,0,0) and
        ' P4-P1=(0,1,0) give (0,0,1).
        a = (tt(2) - tt(1)) * (uu(3) - uu(1)) - (uu(2) - uu(1)) * (tt(3) - tt(1))
        b = (uu(2) - uu(1)) * (ss(3) - ss(1)) - (ss(2) - ss(1)) * (uu(3) - uu(1))
        c = (ss(2) - ss(1)) * (tt(3) - tt(1)) - (tt(2) - tt(1)) * (ss(3) - ss(1))
        ' s is 0 when nodes 2 and 4 are collinear with the centroid.
        s = Math.Sqrt(a * a + b * b + c * c)
        rc(1) = a / s : rc(2) = b / s : rc(3) = c / s
        a = Hdist * rc(1)
        b = Hdist * rc(2)
        c = Hdist * rc(3)

        For k = 1 To Npoint
            XLdat(k) = X(k) - a
            YLdat(k) = Y(k) - b
            ZLdat(k) = Z(k) - c
        Next k

        For k = 1 To Npointb
            Xmodel(k) = X(k)
            Ymodel(k) = Y(k)
            Zmodel(k) = Z(k)
        Next k

    End Sub
    ''' <summary>
    ''' When Hdist&lt;0, the file is read as the right face and the left face is generated;
    ''' otherwise the file is the left face and the right face is generated. Either way, right =
    ''' left - |Hdist|*n.
    ''' </summary>
    Private Sub MeshGene()
        Label2.Text = "計算中！ しばらくお待ちください。"

        If KindPlate = 0 Then
            LeftPlaneData(Faun)
            If Not IsDisposed Then RightPlaneData(Fadd, 1)
        Else
            If Hdist < 0.0 Then
                RightPlaneData(Faun, 0)
                If Not IsDisposed Then LeftPlaneGene()
            Else
                LeftPlaneData(Faun)
                If Not IsDisposed Then RightPlaneGene()
            End If
        End If
        ' A failed file read has already closed the form.
        If IsDisposed Then Exit Sub

        Nelem = Nelemb * Nsect
        Dim kh As Integer
        ' NodeCount must run before Npoint is computed, because it sets Npv. With Npointb=10,
        ' Npv=4 and Nsect=3, Npoint = 10*4 + 4*3 = 52.
        NodeCount(kh)

        If kh < 0 Then Me.Close()
        Npoint = Npointb * (Nsect + 1) + Npv * Nsect

        ReDim NNelem(Nelem, 20), NumMat(Nelem), Xdata(Npoint), Ydata(Npoint), Zdata(Npoint)
        KindElem = 0
        MeshPlaneCalc() : ElemGene()
    End Sub
    ''' <summary>
    ''' Layer 0 is the left face. Layer i=1..Ns2 uses weight wr=i/Ns2: odd i stores corner nodes
    ''' only and even i stores a full layer, so i=Ns2 reproduces the right face. With Nsect=3, wr
    ''' runs 1/6 (corners), 1/3 (full), and so on to 1.
    ''' </summary>
    Private Sub MeshPlaneCalc()
        Dim i As Integer, j As Integer
        Dim iskip As Integer
        Dim nb As Integer, nbb As Integer, ib As Integer
        Dim wg As Single, wl As Single, wr As Single

        nbb = Ns2 - 1
        wg = Ns2

        For j = 1 To Npointb
            Xdata(j) = XLdat(j)
            Ydata(j) = YLdat(j)
            Zdata(j) = ZLdat(j)
        Next j

        ' Starting at 1 makes the first interpolated layer corner-only; the flag then alternates
        ' after each layer.
        iskip = 1
        ib = Npointb
        For i = 1 To Ns2
            wr = i / wg : wl = 1.0 - wr
            If iskip = 0 Then
                nb = Npointb
                For j = 1 To Npointb
                    Xmodel(j) = wl * XLdat(j) + wr * XRdat(j)
                    Ymodel(j) = wl * YLdat(j) + wr * YRdat(j)
                    Zmodel(j) = wl * ZLdat(j) + wr * ZRdat(j)
                Next j
            Else
                nb = Npv
                nbb = 0
                For j = 1 To Npointb
                    ' Corners are packed in ascending node order, which gives the same numbering
                    ' as NumNodeV.
                    If Jpoint(j) = 0 Then
                        nbb = nbb + 1
                        Xmodel(nbb) = wl * XLdat(j) + wr * XRdat(j)
                        Ymodel(nbb) = wl * YLdat(j) + wr * YRdat(j)
                        Zmodel(nbb) = wl * ZLdat(j) + wr * ZRdat(j)
                    End If
                Next j
            End If
            Call SectStore(ib, nb)
            If iskip = 0 Then
                iskip = 1
            Else
                iskip = 0
            End If
            ' ib is the global offset of the next layer, advanced by the node count just stored.
            ib = ib + nb
        Next i
    End Sub
    ''' <summary>
    ''' Odd positions 1, 3, 5 and 7 are corners and even positions are midsides. NLpoint keeps a
    ''' node's first classification, so a node first met at a midside position stays midside. Npv
    ''' counts the corners.
    ''' </summary>
    Private Sub NodeCount(ByRef kh As Integer)
        Dim i As Integer, iv As Integer, n As Integer, in1 As Integer
        Dim NLpoint() As Integer
        ReDim NLpoint(Npointb)
        kh = 0 : Npv = 0
        For i = 1 To Nelemb
            For iv = 1 To 7 Step 2
                in1 = NLelem(i, iv)
                If NLpoint(in1) = 0 Then
                    Npv = Npv + 1
                    NLpoint(in1) = 1
                    Jpoint(in1) = 0
                End If
            Next iv
            For iv = 2 To 8 Step 2
                in1 = NLelem(i, iv)
                If NLpoint(in1) = 0 Then
                    NLpoint(in1) = 1
                    Jpoint(in1) = 1
                End If
            Next iv
        Next i
        n = 0
        ' Corners get consecutive numbers 1..Npv.
        For i = 1 To Npointb
            If Jpoint(i) = 0 Then n = n + 1 : NumNodeV(i) = n
        Next i
    End Sub
    ''' <summary>
    ''' With kind 1, this is the second file in two-file mode and its counts must equal the left
    ''' face's. With kind 0, it is the only file, so it sizes the arrays and sets the base counts.
    ''' </summary>
    Private Sub RightPlaneData(ByVal fxx As String, ByVal kind As Integer)
        Dim i As Integer, k As Integer, iv As Integer
        Dim kh As Integer
        kh = 0
        Try
            SnFileInputU(fxx)
        Catch ex As Exception
            kh = -1
        End Try

        If kh < 0 Then
            MsgBox(fxx & "ファイルを読み込めません！", , "ファイルエラー")
            Me.Close()
            Exit Sub
        End If

        If kind > 0 Then
            ' End stops the whole application, not only this form.
            If Not Nelemb = Nelem Or Not Npointb = Npoint Then
                MsgBox("左端面と右端面のデータが合いません！", , "データエラー")
                End
            End If
        End If

        If kind = 0 Then
            ReDim Jpoint(Npoint), NumNodeV(Npoint)
            ReDim NLelem(Nelem, 8), NumMatL(Nelem), NRelem(Nelem, 8)
            ReDim XLdat(Npoint), YLdat(Npoint), ZLdat(Npoint)
            ReDim XRdat(Npoint), YRdat(Npoint), ZRdat(Npoint)
            ReDim Xmodel(Npoint), Ymodel(Npoint), Zmodel(Npoint)
            Nelemb = Nelem
            Npointb = Npoint
        End If

        For i = 1 To Nelem
            For iv = 1 To 8
                NRelem(i, iv) = NNelem(i, iv)
            Next iv
        Next i

        For k = 1 To Npoint
            XRdat(k) = X(k)
            YRdat(k) = Y(k)
            ZRdat(k) = Z(k)
        Next k
    End Sub
    ''' <summary>
    ''' Mirrors LeftPlaneGene using the left face still held in NNelem and X/Y/Z: the right face is
    ''' the left shifted by -Hdist*n, with Hdist not negative here.
    ''' </summary>
    Private Sub RightPlaneGene()

        Dim i As Integer, k As Integer, iv As Integer
        Dim inode As Integer
        Dim xp As Single, yp As Single, zp As Single
        Dim a As Single, b As Single, c As Single, s As Single
        Dim rc(3) As Single, ss(3) As Single, tt(3) As Single, uu(3) As Single

        Ns2 = 2 * Nsect
        For i = 1 To Nelem
            For iv = 1 To 8
                NRelem(i, iv) = NNelem(i, iv)
            Next iv
        Next i

        xp = 0.0 : yp = 0.0 : zp = 0.0
        For iv = 2 To 8 Step 2
            inode = NNelem(1, iv)
            xp = xp + X(inode)
            yp = yp + Y(inode)
            zp = zp + Z(inode)
            Select Case iv
                Case 2
                    ss(2) = X(inode)
                    tt(2) = Y(inode)
                    uu(2) = Z(inode)
                Case 4
                    ss(3) = X(inode)
                    tt(3) = Y(inode)
                    uu(3) = Z(inode)
            End Select
        Next iv

        ss(1) = xp / 4.0 : tt(1) = yp / 4.0 : uu(1) = zp / 4.0
        a = (tt(2) - tt(1)) * (uu(3) - uu(1)) - (uu(2) - uu(1)) * (tt(3) - tt(1))
        b = (uu(2) - uu(1)) * (ss(3) - ss(1)) - (ss(2) - ss(1)) * (uu(3) - uu(1))
        c = (ss(2) - ss(1)) * (tt(3) - tt(1)) - (tt(2) - tt(1)) * (ss(3) - ss(1))
        s = Math.Sqrt(a * a + b * b + c * c)
        rc(1) = a / s : rc(2) = b / s : rc(3) = c / s
        a = Hdist * rc(1)
        b = Hdist * rc(2)
        c = Hdist * rc(3)

        For k = 1 To Npoint
            XRdat(k) = X(k) - a
            YRdat(k) = Y(k) - b
            ZRdat(k) = Z(k) - c
        Next k

    End Sub
    ''' <summary>
    ''' Copies the first nb work-buffer nodes to global positions ib+1 through ib+nb.
    ''' </summary>
    Private Sub SectStore(ByVal ib As Integer, ByVal nb As Integer)
        Dim i As Integer, j As Integer
        For j = 1 To nb
            i = ib + j
            Xdata(i) = Xmodel(j)
            Ydata(i) = Ymodel(j)
            Zdata(i) = Zmodel(j)
        Next j
    End Sub

    ''' <summary>
    ''' Reads KindPlate, Nsect and Hdist in the order Button3_Click writes them. The empty Catch
    ''' leaves the current values when the file is missing or unreadable.
    ''' </summary>
    Private Sub MeshAuzN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Faun = "" Then TmpFileIn()
        Fx = DirOpen & "\MeshAuzN.tmp"
        Try
            Dim SR As New StreamReader(Fx)
            KindPlate = SR.ReadLine
            Nsect = SR.ReadLine
            Hdist = SR.ReadLine
            SR.Close()
        Catch
        End Try

        Nsect = 3

        TextBox1.Text = Title
        TextBox2.Text = LTrim(Str(Nsect))
        TextBox3.Text = Faun
        TextBox4.Text = Fadd
        TextBox5.Text = Str(Hdist)

        Call CondDisp()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Faun = "" Then TmpFileIn()

        ' Resetting KfileOK means a cancelled dialog leaves it at 0, since only the FileOk handler
        ' sets it to 1.
        KfileOK = 0
        OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.aun)|*.aun"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.FileName = Faun
        OpenFileDialog1.ShowDialog()

        If KfileOK > 0 Then
            Faun = OpenFileDialog1.FileName
            ' Opening and closing a reader checks that the file can be read; a failure closes the
            ' form.
            Try
                Dim sr As StreamReader
                sr = New StreamReader(Faun)
                sr.Close()
                TextBox3.Text = Faun
            Catch
                KfileOK = 0
                MsgBox("指定されたデータファイルが開けません！", , "オープンエラー")
                Me.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Chooses the right-face file used only in two-file mode, with the same checks as
    ''' Button1_Click.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        KfileOK = 0
        OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.aun)|*.aun"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.FileName = Fadd
        OpenFileDialog1.ShowDialog()

        If KfileOK > 0 Then
            Fadd = OpenFileDialog1.FileName
            Try
                Dim sr As StreamReader
                sr = New StreamReader(Fadd)
                sr.Close()
                TextBox4.Text = Fadd
            Catch
                KfileOK = 0
                MsgBox("指定されたデータファイルが開けません！", , "オープンエラー")
                Me.Close()
            End Try
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim ff As String, fbase As String = ""

        Title = TextBox1.Text : ff = Title
        ' Val returns 0 for non-numeric text, so the section count is held at 1 or more.
        Nsect = Val(TextBox2.Text) : If Nsect < 1 Then Nsect = 1
        Hdist = Val(TextBox5.Text)
        Faun = TextBox3.Text
        Fadd = TextBox4.Text

        Call TmpFileOut()
        ' Lines are written in the order MeshAuzN_Load reads them back.
        Dim sw As New StreamWriter(Fx)
        sw.WriteLine(KindPlate)
        sw.WriteLine(Nsect)
        sw.WriteLine(Hdist)
        sw.Close()

        MeshGene()
        ' MeshGene closes the form when a section file cannot be read.
        If IsDisposed Then Exit Sub
        DfilePrepA()
        ' Puts back the title taken from TextBox1 when it was not empty.
        If Not ff = "" Then Title = ff

        Dim kh As Integer
        DataCheckS(kh)
        If kh < 0 Then
            MsgBox("生成したメッシュデータにエラーがありました！", , "メッシュ生成エラー")
        Else
            KdataChange5 = 2 : Label2.Text = "計算終了！"
            Dim msg As String = "構造データファイルへ出力しますか？"
            Me.BringToFront()
            If MsgBox(msg, vbYesNo, "計算終了確認") = vbYes Then
                If Not Faun = "" Then
                    ' The structure output name is Faun's base name with an .au3 extension.
                    FileName(Faun, fbase) : Fm = fbase & ".au3"
                End If
                InOut = 1
                Dim form2 As New SolDDat6
                form2.Show()
            End If
        End If

        Me.Close()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' CondDisp is redrawn only when the mode actually changes.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If KindPlate = 1 Then
            KindPlate = 0
            Call CondDisp()
        End If
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If KindPlate = 0 Then
            KindPlate = 1
            Call CondDisp()
        End If
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        KfileOK = 1
    End Sub

End Class
