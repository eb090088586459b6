''' <summary>仕様データ › データ入力・修正: MeshAuz1 (part) and MeshAuc1 (crossing).</summary>
Public Class SpecInputTests

    ''' <summary>
    ''' Clicks the menu item and pumps the message loop for 100 ms so the form it opens is shown,
    ''' then requires exactly one open form of type T; Single throws if the click opened none or
    ''' more than one.
    ''' </summary>
    Private Shared Function OpenForm(Of T As Form)(item As MenuItem) As T
        item.PerformClick()
        UiDriver.Pump(100)
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    <Fact>
    Public Sub PartSpecEnteredByHandGeneratesTheMesh()
        ' The section file is copied into a fresh temp folder, so anything written beside it stays
        ' out of the shared data folder.
        Dim sect = CopyOf("sect1.aum")
        Using menu = StartMenu()
            ' Cleared first, so the 1 asserted after the form closes can only have been set by
            ' pressing Button1.
            KdataChange3 = 0
            Using form = OpenForm(Of MeshAuz1)(menu.PartData0b)
                form.TextBox1.Text = "Part by hand"
                form.RadioButton1.Checked = True
                form.RadioButton3.Checked = True
                form.RadioButton6.Checked = True
                ' The mesh count: 4 gives Nsect 4, and the later check expects UBound(Xsect) to be
                ' 8, twice that count.
                form.TextBox2.Text = "4"
                form.TextBox6.Text = sect
                form.TextBox12.Text = "1" : form.TextBox13.Text = "1"
                form.TextBox16.Text = "1, 0, 0" : form.TextBox17.Text = "0, 0, 1"
                form.TextBox18.Text = "1, 0, 0" : form.TextBox19.Text = "0, 0, 1"
                ' Two points, one per line; the second has Y 10, which the test expects to find in
                ' Ysect(8), the last section point.
                form.TextBox20.Text = "0, 0, 0" & vbCrLf & "0, 10, 0"
                form.Button1.PerformClick()
            End Using
            Assert.Equal(1, KdataChange3)
            Assert.Equal({4, 8}, {Nsect, UBound(Xsect)})
            Assert.Equal({10.0!, 1.0!}, {Ysect(8), CosLY(3)})
            ' The confirmation box is answered No, so nothing is written to a structure file;
            ' Nelem 4 below then counts the elements kept in memory.
            Using ui As New UiDriver(DialogResult.No)
                menu.PartData1.PerformClick()
                UiDriver.Pump()
                Assert.Equal("計算終了確認|構造データファイルへ出力しますか？", ui.LastMessage)
            End Using
            Assert.Equal(4, Nelem)
        End Using
    End Sub

    <Fact>
    Public Sub CrossingSpecEnteredByHandIsStored()
        Using menu = StartMenu()
            KdataChange4 = 0
            Using form = OpenForm(Of MeshAuc1)(menu.CrosData0b)
                ' The entries map onto the globals checked below: RadioButton2 gives KindBase 1,
                ' TextBox2 gives Vbase 10, TextBox3 gives AngleMesh 90, TextBox4 gives Nsect 2,
                ' the first component of TextBox8 gives CosLX(1) 1, and TextBox10 gives Xsect(0)
                ' 3.
                form.RadioButton2.Checked = True
                form.TextBox2.Text = "10"
                form.TextBox3.Text = "90"
                form.TextBox4.Text = "2"
                ' A bare file name rather than a path; Faum keeps it exactly as typed.
                form.TextBox5.Text = "sect1.aum"
                form.TextBox8.Text = "1, 0, 0"
                form.TextBox10.Text = "3"
                form.Button1.PerformClick()
            End Using
            Assert.Equal(1, KdataChange4)
            Assert.Equal({1.0!, 10.0!, 90.0!, 2.0!, 1.0!, 3.0!}, {KindBase, Vbase, AngleMesh, Nsect, CosLX(1), Xsect(0)})
            Assert.Equal("sect1.aum", Faum)
        End Using
    End Sub

    <Fact>
    Public Sub SpecInputRefusesNoMeshesAndNoSectionFile()
        ' No answers are queued, because each error box has only an OK button and the driver
        ' closes such boxes with OK.
        Using menu = StartMenu(), ui As New UiDriver()
            KdataChange3 = 0
            Using form = OpenForm(Of MeshAuz1)(menu.PartData0b)
                form.TextBox6.Text = "sect1.aum"
                ' Each error is raised alone: after each check the faulty field is corrected
                ' before the next one is broken.
                form.TextBox2.Text = "0"
                form.Button1.PerformClick()
                Assert.Equal("データエラー|分割数が間違っています！", ui.LastMessage)
                form.TextBox2.Text = "2"
                ' A single blank counts as no file name, and gives the same message as the empty
                ' box in MeshAuc1 below.
                form.TextBox6.Text = " "
                form.Button1.PerformClick()
                Assert.Equal("データエラー|断面データファイル名が入力されていません！", ui.LastMessage)
                form.TextBox6.Text = "sect1.aum"
                ' Choosing RadioButton4 brings the magnification in TextBox4 into play; 0 there is
                ' refused.
                form.RadioButton4.Checked = True
                form.TextBox4.Text = "0"
                form.Button1.PerformClick()
                Assert.Equal("データエラー|相似倍率が間違っています！", ui.LastMessage)
                ' The form stays open after refused input, and at 81 KdataChange3 is still 0.
                Assert.True(form.Visible)
            End Using
            Assert.Equal(0, KdataChange3)
            Using form = OpenForm(Of MeshAuc1)(menu.CrosData0b)
                form.TextBox4.Text = "2"
                form.TextBox5.Text = ""
                form.Button1.PerformClick()
                Assert.Equal("データエラー|断面データファイル名が入力されていません！", ui.LastMessage)
            End Using
        End Using
    End Sub
End Class
