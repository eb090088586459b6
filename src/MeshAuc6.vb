''' <summary>
''' Reads or writes the crossing spec file from the Load handler, which closes the form when done;
''' InOut 0 reads and any other value writes. Only the FileOk handlers set KfileOK to 1, so a
''' cancelled dialog leaves it 0 and nothing is read or written. A chosen input file is first opened
''' and closed as a test, then read by AucFileInputU inside SpecFileIn, which reports a failure and
''' closes the form. After a successful read or write, a name different from UFile(4, 1) is placed
''' in UFile(4, 0) and UFileAdd(4) runs, and TmpFileOut is called.
''' </summary>
Public Class MeshAuc6
    Private Sub SpecFileIn()
        '仕様データファイル読込み
        Dim ErrCode As Integer = 0
        Try
            AucFileInputU(Fauc)                     '入力ファイル読込み
            ' KdataChange4 is cleared only when the read succeeds, so a failed read leaves the
            ' spec marked as changed.
            KdataChange4 = 0
        Catch ex As Exception
            ErrCode = -1
        End Try

        If ErrCode < 0 Then
            KfileOK = 0
            MsgBox("入力データファイルを読み込めません！", , "ファイルエラー")
            Me.Close()
        End If

    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        KfileOK = 1
    End Sub

    Private Sub SaveFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        KfileOK = 1
    End Sub

    Private Sub MeshAuc6_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The last names are taken only for reading; a save keeps the spec in memory as it is.
        If Fauc = "" And InOut = 0 Then
            TmpFileIn()
        End If
        KfileOK = 0

        ' ファイルのオープン/保存ダイアログ
        If InOut = 0 Then
            OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.auc)|*.auc"
            ' Filter index 2 preselects the .auc entry of the filter list.
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.FileName = Fauc
            OpenFileDialog1.ShowDialog()

            '入力データファイル指定
            If KfileOK > 0 Then
                Fauc = OpenFileDialog1.FileName
                Try
                    ' Opening and closing at once only tests that the file can be opened; the read
                    ' itself comes later in SpecFileIn.
                    Dim streamReader As New System.IO.StreamReader(Fauc)
                    streamReader.Close()
                Catch ex As Exception
                    ' KfileOK 0 makes the rest of Load skip the read.
                    KfileOK = 0
                    MsgBox("指定されたデータファイルが開けません！", , "オープンエラー")
                    Me.Close()
                End Try
            End If
        Else
            SaveFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.auc)|*.auc"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.FileName = Fauc
            SaveFileDialog1.CreatePrompt = True
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.ShowDialog()
            '出力データファイル指定
            If KfileOK > 0 Then
                Fauc = SaveFileDialog1.FileName
            End If
        End If
        If KfileOK > 0 Then
            If InOut = 0 Then
                SpecFileIn()
                ' SpecFileIn has already reported the failure and closed the form.
                If KfileOK = 0 Then Exit Sub
            Else
                AucFileOutU(Fauc)                         '出力ファイル書込み
                ' A completed save also clears the change mark.
                KdataChange4 = 0
            End If

            If Fauc <> UFile(4, 1) Then
                UFile(4, 0) = Fauc
                UFileAdd(4)
                KnewUFile(4) = 1                'データファイル変更数
            End If
            TmpFileOut()
        End If
        Me.Close()                              'フォームの閉じる
    End Sub

End Class
