''' <summary>
''' Reads or writes the plane mesh file through SnFileInputU or SnFileOutU from the Load handler;
''' InOut 0 reads. Only the FileOk handlers set KfileOK to 1, so a cancelled dialog leaves it 0 and
''' nothing is read or written. A chosen input file is test-opened first, and a failing read in
''' PlaneFileIn reports the error and closes the form. Unlike the spec file forms, it calls
''' TmpFileIn whenever Faun is empty, before a save as well, and it sets no change flag or UFile
''' entry.
''' </summary>
Public Class MeshAun6
    Private Sub PlaneFileIn()
        '平面メッシュファイル読込み
        Dim ErrCode As Integer = 0
        Try
            SnFileInputU(Faun)                     '入力ファイル読込み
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

    Private Sub MeshAun6_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        If Faun = "" Then
            TmpFileIn()
        End If
        KfileOK = 0

        ' ファイルのオープン/保存ダイアログ
        If InOut = 0 Then
            OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.aun)|*.aun"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.FileName = Faun
            OpenFileDialog1.ShowDialog()

            '入力データファイル指定
            If KfileOK > 0 Then
                Faun = OpenFileDialog1.FileName
                Try
                    ' Opening and closing at once only tests that the file can be opened;
                    ' PlaneFileIn does the read.
                    Dim streamReader As New System.IO.StreamReader(Faun)
                    streamReader.Close()
                Catch ex As Exception
                    ' KfileOK 0 makes the rest of Load skip the read.
                    KfileOK = 0
                    MsgBox("指定されたデータファイルが開けません！", , "オープンエラー")
                    Me.Close()
                End Try
            End If
        Else
            SaveFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.aun)|*.aun"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.FileName = Faun
            SaveFileDialog1.CreatePrompt = True
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.ShowDialog()
            '出力データファイル指定
            If KfileOK > 0 Then
                Faun = SaveFileDialog1.FileName
            End If
        End If
        If KfileOK > 0 Then
            If InOut = 0 Then
                PlaneFileIn()
                ' PlaneFileIn has already reported the failure and closed the form.
                If KfileOK = 0 Then Exit Sub
            Else
                SnFileOutU(Faun)                         '出力ファイル書込み
            End If
            TmpFileOut()
        End If
        Me.Close()                              'フォームの閉じる
    End Sub

End Class
