' A form that, on load, shows either an open or a save dialog depending on InOut, then reads or
' writes the data file named in Fm and closes itself. Each dialog's FileOk handler sets KfileOK to
' 1, and failures reset it to 0, so the load handler checks it after each step before going on. On
' success the path is recorded in UFile slot 5 and TmpFileOut is called.
Option Strict Off
Option Explicit On
Public Class SolDDat6
    Private Sub DfileIn()
        'データファイル読込み
        Dim FileName1 As String

        FileName1 = ""
        ' When KdataBackup is positive, the current file is copied to its name plus ".bak". Any
        ' earlier copy is deleted first, because File.Copy without overwrite fails if the target
        ' exists.
        If KdataBackup > 0 Then
            SolDCom.FileName(SolDCom.Fm, FileName1)         'データファイル名の分離
            FileName1 = FileName1 + ".bak"
            If System.IO.File.Exists(FileName1) = True Then
                System.IO.File.Delete(FileName1)
            End If
            System.IO.File.Copy(SolDCom.Fm, FileName1)
        End If

        ' On a read failure KfileOK is cleared, so SolDDat6_Load exits after this call instead of
        ' recording the file.
        Dim ErrCode As Integer = 0
        Try
            SolDCom.DfileInputU(SolDCom.Fm)                     '入力ファイル読込み
            KdataChange5 = 0
        Catch ex As Exception
            ErrCode = -1
        End Try

        If ErrCode < 0 Then
            SolDCom.KfileOK = 0
            MsgBox("入力データファイルを読み込めません！", , "ファイルエラー")
            Me.Close()
        End If

    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        SolDCom.KfileOK = 1
    End Sub

    Private Sub SaveFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        SolDCom.KfileOK = 1
    End Sub

    Private Sub SolDDat6_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


        If SolDCom.Fm = "" Then
            TmpFileIn()
        End If
        ' This is reset before the dialog so that a cancel leaves it at 0, since only the FileOk
        ' handlers set it to 1.
        SolDCom.KfileOK = 0

        ' ファイルのオープン/保存ダイアログ

        If InOut = 0 Then
            OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.au3)|*.au3"
            ' Filter indices are 1-based, so 2 preselects the .au3 filter.
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.FileName = Fm
            OpenFileDialog1.ShowDialog()


            '入力データファイル指定
            If KfileOK > 0 Then
                Fm = OpenFileDialog1.FileName
                Try
                    ' Opening and closing a reader checks that the chosen file can be read before
                    ' DfileIn loads it.
                    Dim streamReader As New System.IO.StreamReader(Fm)
                    streamReader.Close()
                Catch ex As Exception
                    KfileOK = 0
                    MsgBox("指定されたデータファイルが開けません！", , "オープンエラー")
                    Me.Close()
                End Try
            End If
        Else
            SaveFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.au3)|*.au3"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.FileName = Fm
            SaveFileDialog1.CreatePrompt = True
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.ShowDialog()
            '出力データファイル指定
            If KfileOK > 0 Then
                Fm = SaveFileDialog1.FileName
            End If
        End If
        If KfileOK > 0 Then
            If InOut = 0 Then
                DfileIn()
                If KfileOK = 0 Then Exit Sub
            Else
                DfileOutU(SolDCom.Fm)                         '出力ファイル書込み
                KdataChange5 = 0
            End If

            ' The file is added to slot 5 of the file list only when it differs from the entry
            ' already at UFile(5, 1).
            If SolDCom.Fm <> UFile(5, 1) Then
                UFile(5, 0) = SolDCom.Fm
                UFileAdd(5)
                KnewUFile(5) = 1                'データファイル変更数
            End If
            Fy = ""
            TmpFileOut()
        End If
        Me.Close()                              'フォームの閉じる
    End Sub


End Class
