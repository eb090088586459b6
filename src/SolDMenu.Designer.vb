Partial Class SolDMenu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents PartData0 As System.Windows.Forms.MenuItem
    Friend WithEvents PartData0a As System.Windows.Forms.MenuItem
    Friend WithEvents PartData0b As System.Windows.Forms.MenuItem
    Friend WithEvents PartData0c As System.Windows.Forms.MenuItem
    Friend WithEvents PartData1 As System.Windows.Forms.MenuItem
    Friend WithEvents PartData2 As System.Windows.Forms.MenuItem
    Friend WithEvents PartData4 As System.Windows.Forms.MenuItem
    Friend WithEvents CrosData0 As System.Windows.Forms.MenuItem
    Friend WithEvents CrosData0a As System.Windows.Forms.MenuItem
    Friend WithEvents CrosData0b As System.Windows.Forms.MenuItem
    Friend WithEvents CrosData0c As System.Windows.Forms.MenuItem
    Friend WithEvents CrosData1 As System.Windows.Forms.MenuItem
    Friend WithEvents CrosData2 As System.Windows.Forms.MenuItem
    Friend WithEvents CrosData4 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData0 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEnd As System.Windows.Forms.MenuItem
    Friend WithEvents MainData11 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData10 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData9 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData8 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData7 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData6 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData5 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData3 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileC As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileC1 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileC2 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileC3 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileC4 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileC5 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileC6 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileD As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileD1 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileD2 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileD3 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileD4 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileE As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileE1 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileE2 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileE3 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileE4 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileE5 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileE6 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileD5 As System.Windows.Forms.MenuItem
    Friend WithEvents UseFileD6 As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AnalFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDivide2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSlope As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCircBR As System.Windows.Forms.MenuItem
    Friend WithEvents MenuReverse2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSpec1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRectCol As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCylinder As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCylinder2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSpec0 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTriCol As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCyl1Ring As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCyl2Ring As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPL3D1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPL3D2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPL3D3 As System.Windows.Forms.MenuItem
    Friend WithEvents MainData2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPL3D4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPL3D5 As MenuItem
    Friend WithEvents MenuPL4Da As MenuItem
    Friend WithEvents Label4 As Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PartData0 = New System.Windows.Forms.MenuItem
        Me.PartData0a = New System.Windows.Forms.MenuItem
        Me.PartData0b = New System.Windows.Forms.MenuItem
        Me.PartData0c = New System.Windows.Forms.MenuItem
        Me.UseFileC = New System.Windows.Forms.MenuItem
        Me.UseFileC1 = New System.Windows.Forms.MenuItem
        Me.UseFileC2 = New System.Windows.Forms.MenuItem
        Me.UseFileC3 = New System.Windows.Forms.MenuItem
        Me.UseFileC4 = New System.Windows.Forms.MenuItem
        Me.UseFileC5 = New System.Windows.Forms.MenuItem
        Me.UseFileC6 = New System.Windows.Forms.MenuItem
        Me.PartData1 = New System.Windows.Forms.MenuItem
        Me.PartData2 = New System.Windows.Forms.MenuItem
        Me.PartData4 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.CrosData0 = New System.Windows.Forms.MenuItem
        Me.CrosData0a = New System.Windows.Forms.MenuItem
        Me.CrosData0b = New System.Windows.Forms.MenuItem
        Me.CrosData0c = New System.Windows.Forms.MenuItem
        Me.UseFileD = New System.Windows.Forms.MenuItem
        Me.UseFileD1 = New System.Windows.Forms.MenuItem
        Me.UseFileD2 = New System.Windows.Forms.MenuItem
        Me.UseFileD3 = New System.Windows.Forms.MenuItem
        Me.UseFileD4 = New System.Windows.Forms.MenuItem
        Me.UseFileD5 = New System.Windows.Forms.MenuItem
        Me.UseFileD6 = New System.Windows.Forms.MenuItem
        Me.CrosData1 = New System.Windows.Forms.MenuItem
        Me.CrosData2 = New System.Windows.Forms.MenuItem
        Me.CrosData4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MainData0 = New System.Windows.Forms.MenuItem
        Me.MainData1 = New System.Windows.Forms.MenuItem
        Me.MainData2 = New System.Windows.Forms.MenuItem
        Me.MainData3 = New System.Windows.Forms.MenuItem
        Me.MainData5 = New System.Windows.Forms.MenuItem
        Me.MainData6 = New System.Windows.Forms.MenuItem
        Me.MainData7 = New System.Windows.Forms.MenuItem
        Me.MainData8 = New System.Windows.Forms.MenuItem
        Me.MainData9 = New System.Windows.Forms.MenuItem
        Me.MainData10 = New System.Windows.Forms.MenuItem
        Me.MenuDivide2 = New System.Windows.Forms.MenuItem
        Me.MenuSlope = New System.Windows.Forms.MenuItem
        Me.MenuCircBR = New System.Windows.Forms.MenuItem
        Me.MenuReverse2 = New System.Windows.Forms.MenuItem
        Me.MainData11 = New System.Windows.Forms.MenuItem
        Me.UseFileE = New System.Windows.Forms.MenuItem
        Me.UseFileE1 = New System.Windows.Forms.MenuItem
        Me.UseFileE2 = New System.Windows.Forms.MenuItem
        Me.UseFileE3 = New System.Windows.Forms.MenuItem
        Me.UseFileE4 = New System.Windows.Forms.MenuItem
        Me.UseFileE5 = New System.Windows.Forms.MenuItem
        Me.UseFileE6 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuRectCol = New System.Windows.Forms.MenuItem
        Me.MenuCylinder = New System.Windows.Forms.MenuItem
        Me.MenuCylinder2 = New System.Windows.Forms.MenuItem
        Me.MenuSpec0 = New System.Windows.Forms.MenuItem
        Me.MenuSpec1 = New System.Windows.Forms.MenuItem
        Me.MenuTriCol = New System.Windows.Forms.MenuItem
        Me.MenuCyl1Ring = New System.Windows.Forms.MenuItem
        Me.MenuCyl2Ring = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuPL3D1 = New System.Windows.Forms.MenuItem
        Me.MenuPL3D2 = New System.Windows.Forms.MenuItem
        Me.MenuPL3D3 = New System.Windows.Forms.MenuItem
        Me.MenuPL3D4 = New System.Windows.Forms.MenuItem
        Me.MenuPL4Da = New System.Windows.Forms.MenuItem()
        Me.MenuPL3D5 = New System.Windows.Forms.MenuItem()
        Me.AnalFile = New System.Windows.Forms.MenuItem
        Me.MenuEnd = New System.Windows.Forms.MenuItem
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem1, Me.MenuItem6, Me.AnalFile, Me.MenuEnd})
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.PartData0, Me.PartData1, Me.PartData2, Me.PartData4, Me.MenuItem8})
        Me.MenuItem3.Text = "部分データ  "
        '
        'PartData0
        '
        Me.PartData0.Index = 0
        Me.PartData0.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.PartData0a, Me.PartData0b, Me.PartData0c, Me.UseFileC})
        Me.PartData0.Text = "仕様データ"
        '
        'PartData0a
        '
        Me.PartData0a.Index = 0
        Me.PartData0a.Text = "ファイル読み込み"
        '
        'PartData0b
        '
        Me.PartData0b.Index = 1
        Me.PartData0b.Text = "データ入力・修正"
        '
        'PartData0c
        '
        Me.PartData0c.Index = 2
        Me.PartData0c.Text = "データ保存"
        '
        'UseFileC
        '
        Me.UseFileC.Index = 3
        Me.UseFileC.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.UseFileC1, Me.UseFileC2, Me.UseFileC3, Me.UseFileC4, Me.UseFileC5, Me.UseFileC6})
        Me.UseFileC.Text = "最新使用したファイル"
        '
        'UseFileC1
        '
        Me.UseFileC1.Index = 0
        Me.UseFileC1.Text = "UseFileC1"
        '
        'UseFileC2
        '
        Me.UseFileC2.Index = 1
        Me.UseFileC2.Text = "UseFileC2"
        '
        'UseFileC3
        '
        Me.UseFileC3.Index = 2
        Me.UseFileC3.Text = "UseFileC3"
        '
        'UseFileC4
        '
        Me.UseFileC4.Index = 3
        Me.UseFileC4.Text = "UseFileC4"
        '
        'UseFileC5
        '
        Me.UseFileC5.Index = 4
        Me.UseFileC5.Text = "UseFileC5"
        '
        'UseFileC6
        '
        Me.UseFileC6.Index = 5
        Me.UseFileC6.Text = "UseFileC6"
        '
        'PartData1
        '
        Me.PartData1.Index = 1
        Me.PartData1.Text = "部分メッシュ生成"
        '
        'PartData2
        '
        Me.PartData2.Index = 2
        Me.PartData2.Text = "生成データ保存"
        '
        'PartData4
        '
        Me.PartData4.Index = 3
        Me.PartData4.Text = "構造の作画"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem9})
        Me.MenuItem8.Text = "オプション"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 0
        Me.MenuItem9.Text = "バックアップファイル作成"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CrosData0, Me.CrosData1, Me.CrosData2, Me.CrosData4})
        Me.MenuItem4.Text = "交差データ  "
        '
        'CrosData0
        '
        Me.CrosData0.Index = 0
        Me.CrosData0.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CrosData0a, Me.CrosData0b, Me.CrosData0c, Me.UseFileD})
        Me.CrosData0.Text = "交差仕様データ"
        '
        'CrosData0a
        '
        Me.CrosData0a.Index = 0
        Me.CrosData0a.Text = "ファイル読み込み"
        '
        'CrosData0b
        '
        Me.CrosData0b.Index = 1
        Me.CrosData0b.Text = "データ入力・修正"
        '
        'CrosData0c
        '
        Me.CrosData0c.Index = 2
        Me.CrosData0c.Text = "データ保存"
        '
        'UseFileD
        '
        Me.UseFileD.Index = 3
        Me.UseFileD.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.UseFileD1, Me.UseFileD2, Me.UseFileD3, Me.UseFileD4, Me.UseFileD5, Me.UseFileD6})
        Me.UseFileD.Text = "最近使用したファイル"
        '
        'UseFileD1
        '
        Me.UseFileD1.Index = 0
        Me.UseFileD1.Text = "UseFileD1"
        '
        'UseFileD2
        '
        Me.UseFileD2.Index = 1
        Me.UseFileD2.Text = "UseFileD2"
        '
        'UseFileD3
        '
        Me.UseFileD3.Index = 2
        Me.UseFileD3.Text = "UseFileD3"
        '
        'UseFileD4
        '
        Me.UseFileD4.Index = 3
        Me.UseFileD4.Text = "UseFileD4"
        '
        'UseFileD5
        '
        Me.UseFileD5.Index = 4
        Me.UseFileD5.Text = "UseFileD5"
        '
        'UseFileD6
        '
        Me.UseFileD6.Index = 5
        Me.UseFileD6.Text = "UseFileD6"
        '
        'CrosData1
        '
        Me.CrosData1.Index = 1
        Me.CrosData1.Text = "交差メッシュ生成"
        '
        'CrosData2
        '
        Me.CrosData2.Index = 2
        Me.CrosData2.Text = "生成データ保存"
        '
        'CrosData4
        '
        Me.CrosData4.Index = 3
        Me.CrosData4.Text = "構造の作画"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainData0, Me.MainData1, Me.MainData2, Me.MainData3, Me.MainData5, Me.MainData6, Me.MainData7, Me.MainData8, Me.MainData9, Me.MainData10, Me.MenuDivide2, Me.MenuSlope, Me.MenuCircBR, Me.MenuReverse2, Me.MainData11, Me.UseFileE})
        Me.MenuItem5.Text = "全体データ  "
        '
        'MainData0
        '
        Me.MainData0.Index = 0
        Me.MainData0.Text = "ファイル読み込み"
        '
        'MainData1
        '
        Me.MainData1.Index = 1
        Me.MainData1.Text = "データ入力・修正"
        '
        'MainData2
        '
        Me.MainData2.Index = 2
        Me.MainData2.Text = "中間節点自動計算"
        '
        'MainData3
        '
        Me.MainData3.Index = 3
        Me.MainData3.Text = "ファイルへ保存"
        '
        'MainData5
        '
        Me.MainData5.Index = 4
        Me.MainData5.Text = "構造の作画"
        '
        'MainData6
        '
        Me.MainData6.Index = 5
        Me.MainData6.Text = "構造モデルの移動"
        '
        'MainData7
        '
        Me.MainData7.Index = 6
        Me.MainData7.Text = "構造の合成"
        '
        'MainData8
        '
        Me.MainData8.Index = 7
        Me.MainData8.Text = "要素の削除"
        '
        'MainData9
        '
        Me.MainData9.Index = 8
        Me.MainData9.Text = "要素の追加"
        '
        'MainData10
        '
        Me.MainData10.Index = 9
        Me.MainData10.Text = "節点付番の改良"
        '
        'MenuDivide2
        '
        Me.MenuDivide2.Index = 10
        Me.MenuDivide2.Text = "２分割"
        '
        'MenuSlope
        '
        Me.MenuSlope.Index = 11
        Me.MenuSlope.Text = "面の傾斜化"
        '
        'MenuCircBR
        '
        Me.MenuCircBR.Index = 12
        Me.MenuCircBR.Text = "円穴の底・入口のＲ"
        '
        'MenuReverse2
        '
        Me.MenuReverse2.Index = 13
        Me.MenuReverse2.Text = "構造の反転"
        '
        'MainData11
        '
        Me.MainData11.Index = 14
        Me.MainData11.Text = "データチェック（含積分）"
        '
        'UseFileE
        '
        Me.UseFileE.Index = 15
        Me.UseFileE.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.UseFileE1, Me.UseFileE2, Me.UseFileE3, Me.UseFileE4, Me.UseFileE5, Me.UseFileE6})
        Me.UseFileE.Text = "最近使用したファイル"
        '
        'UseFileE1
        '
        Me.UseFileE1.Index = 0
        Me.UseFileE1.Text = "UseFileE1"
        '
        'UseFileE2
        '
        Me.UseFileE2.Index = 1
        Me.UseFileE2.Text = "UseFileE2"
        '
        'UseFileE3
        '
        Me.UseFileE3.Index = 2
        Me.UseFileE3.Text = "UseFileE3"
        '
        'UseFileE4
        '
        Me.UseFileE4.Index = 3
        Me.UseFileE4.Text = "UseFileE4"
        '
        'UseFileE5
        '
        Me.UseFileE5.Index = 4
        Me.UseFileE5.Text = "UseFileE5"
        '
        'UseFileE6
        '
        Me.UseFileE6.Index = 5
        Me.UseFileE6.Text = "UseFileE6"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuRectCol, Me.MenuCylinder, Me.MenuCylinder2, Me.MenuSpec0, Me.MenuSpec1, Me.MenuTriCol, Me.MenuCyl1Ring, Me.MenuCyl2Ring})
        Me.MenuItem1.Text = "立体直接生成  "
        '
        'MenuRectCol
        '
        Me.MenuRectCol.Index = 0
        Me.MenuRectCol.Text = "四角柱"
        '
        'MenuCylinder
        '
        Me.MenuCylinder.Index = 1
        Me.MenuCylinder.Text = "円柱"
        '
        'MenuCylinder2
        '
        Me.MenuCylinder2.Index = 2
        Me.MenuCylinder2.Text = "円筒"
        '
        'MenuSpec0
        '
        Me.MenuSpec0.Index = 3
        Me.MenuSpec0.Text = "横穴付き円柱"
        '
        'MenuSpec1
        '
        Me.MenuSpec1.Index = 4
        Me.MenuSpec1.Text = "横穴付き円筒"
        '
        'MenuTriCol
        '
        Me.MenuTriCol.Index = 5
        Me.MenuTriCol.Text = "三角柱"
        '
        'MenuCyl1Ring
        '
        Me.MenuCyl1Ring.Index = 6
        Me.MenuCyl1Ring.Text = "円断面のリング"
        '
        'MenuCyl2Ring
        '
        Me.MenuCyl2Ring.Index = 7
        Me.MenuCyl2Ring.Text = "円筒断面のリング"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuPL3D1, Me.MenuPL3D2, Me.MenuPL3D3, Me.MenuPL3D4, Me.MenuPL4Da, Me.MenuPL3D5})
        Me.MenuItem6.Text = "３次元平面の利用  "
        '
        'MenuPL3D1
        '
        Me.MenuPL3D1.Index = 0
        Me.MenuPL3D1.Text = "四角形のメッシュ生成"
        '
        'MenuPL3D2
        '
        Me.MenuPL3D2.Index = 1
        Me.MenuPL3D2.Text = "三角形のメッシュ生成"
        '
        'MenuPL3D3
        '
        Me.MenuPL3D3.Index = 2
        Me.MenuPL3D3.Text = "平面メッシュの読み込み"
        '
        'MenuPL3D4
        '
        Me.MenuPL3D4.Index = 3
        Me.MenuPL3D4.Text = "平面メッシュの作画"
        '
        'MenuPL4Da
        '
        Me.MenuPL4Da.Index = 4
        Me.MenuPL4Da.Text = "平面メッシュの保存"
        '
        'MenuPL3D5
        '
        Me.MenuPL3D5.Index = 5
        Me.MenuPL3D5.Text = "柱状体のメッシュ生成"
        '
        'AnalFile
        '
        Me.AnalFile.Index = 5
        Me.AnalFile.Text = "解析用へ変換  "
        '
        'MenuEnd
        '
        Me.MenuEnd.Index = 6
        Me.MenuEnd.Text = "終了"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(168, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(192, 32)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ＦＥＭ立体データ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(208, 298)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "説明書（PDFファイル）を参照"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(464, 344)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(179, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "フリーソフト（著作権開放）　　サンプル工房"
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(99, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(335, 171)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = vbCrLf & "　六面体２次要素の立体メッシュを作成" & vbCrLf & _
        "　　1)断面データは「ＦＥＭ断面データ」ソフトで作成" & vbCrLf & "　　2)メッシュを自動生成" & vbCrLf & _
        "　　3)構造の回転、合成その他処理も可能" & vbCrLf & "　　4)柱状体交差データも生成可能" & vbCrLf & _
        "　　5)立体の直接生成や３次元平面の利用も可能" & vbCrLf & vbCrLf & "　各ＦＥＭ解析用にデータファイル出力" & _
        vbCrLf & vbCrLf & vbCrLf
        '
        'SolDMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(676, 381)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Menu = Me.MainMenu1
        Me.Name = "SolDMenu"
        Me.Text = "SolDMenu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
