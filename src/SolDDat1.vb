''' <summary>
''' Whole-model input: the title, a grid of nodes and a grid of 20-node elements, shown from the
''' model in memory and stored back by 設定. Node and element numbers are the row numbers.
''' </summary>
Public Class SolDDat1
    Private Sub SolDDat1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.ColumnCount = 4
        DataGridView2.ColumnCount = 22
        Dim heads() As String = {"番号", "Ｘ", "Ｙ", "Ｚ"}
        For j = 0 To 3
            DataGridView1.Columns(j).HeaderText = heads(j)
        Next
        DataGridView2.Columns(0).HeaderText = "番号"
        DataGridView2.Columns(1).HeaderText = "材料"
        For j = 1 To 20
            DataGridView2.Columns(j + 1).HeaderText = LTrim(Str(j))
        Next
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView2.Columns(0).ReadOnly = True
        TextBox1.Text = Title
        ' The values are shown as text ("R" keeps every digit), so an edited cell keeps what is typed
        ' and GridValues decides what is not a number.
        For i = 1 To Npoint
            DataGridView1.Rows.Add(i, Xdata(i).ToString("R"), Ydata(i).ToString("R"), Zdata(i).ToString("R"))
        Next
        For ne = 1 To Nelem
            Dim row(21) As Object
            row(0) = ne : row(1) = CStr(NumMat(ne))
            For j = 1 To 20
                row(j + 1) = CStr(NNelem(ne, j))
            Next
            DataGridView2.Rows.Add(row)
        Next
    End Sub
    Private Sub Grid_RowsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.RowsRemoved, DataGridView2.RowsRemoved, DataGridView1.UserAddedRow, DataGridView2.UserAddedRow
        ' 行番号を節点番号・要素番号として表示し直す
        Dim grid = CType(sender, DataGridView)
        For Each r As DataGridViewRow In grid.Rows
            If Not r.IsNewRow Then r.Cells(0).Value = r.Index + 1
        Next
    End Sub
    ''' <summary>The numbers of the grid's rows, row by row from column first; Nothing when a cell is not a number.</summary>
    Private Shared Function GridValues(ByVal grid As DataGridView, ByVal first As Integer) As Double(,)
        Dim rows = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
        Dim v(rows.Count, grid.ColumnCount - 1) As Double
        For i = 0 To rows.Count - 1
            For j = first To grid.ColumnCount - 1
                Dim s As String = Convert.ToString(rows(i).Cells(j).Value)
                If Not IsNumeric(s) Then Return Nothing
                v(i + 1, j) = CDbl(s)
            Next
        Next
        Return v
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim nodes = GridValues(DataGridView1, 1)
        Dim elems = GridValues(DataGridView2, 1)
        Dim kh As Integer
        If nodes Is Nothing Or elems Is Nothing Then
            MsgBox("数値でないデータがあります！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If Nelem = 0 And Npoint = 0 Then NEcross = 0
        Title = TextBox1.Text
        KindElem = 0
        Npoint = nodes.GetUpperBound(0)
        Nelem = elems.GetUpperBound(0)
        ReDim Xdata(Npoint), Ydata(Npoint), Zdata(Npoint), NNelem(Nelem, 20), NumMat(Nelem)
        For i = 1 To Npoint
            Xdata(i) = nodes(i, 1) : Ydata(i) = nodes(i, 2) : Zdata(i) = nodes(i, 3)
        Next
        For ne = 1 To Nelem
            NumMat(ne) = elems(ne, 1)
            For j = 1 To 20
                NNelem(ne, j) = elems(ne, j + 1)
            Next
        Next
        DataCheckS(kh)
        If kh < 0 Then
            KdataChange5 = 1
            MsgBox("生成したメッシュデータにエラーがありました！", , "メッシュ生成エラー")
        Else
            SolDDat5.SaveAsk()
        End If
        Me.Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
