<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolDDat11f
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SolDDat11f))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    Me.TextBox2 = New System.Windows.Forms.TextBox()
    Me.TextBox4 = New System.Windows.Forms.TextBox()
    Me.TextBox5 = New System.Windows.Forms.TextBox()
    Me.TextBox6 = New System.Windows.Forms.TextBox()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.TextBox3 = New System.Windows.Forms.TextBox()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.Label10 = New System.Windows.Forms.Label()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label1.Location = New System.Drawing.Point(177, 18)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(170, 24)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "円断面のリングの生成"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(16, 56)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(165, 12)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "本設定のみで円柱を生成します。"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(30, 86)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(38, 12)
    Me.Label3.TabIndex = 2
    Me.Label3.Text = "半径Ｒ"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(30, 114)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(65, 12)
    Me.Label4.TabIndex = 3
    Me.Label4.Text = "角度α（°）"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(30, 217)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(56, 12)
    Me.Label6.TabIndex = 5
    Me.Label6.Text = "分割数m1"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(30, 245)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(56, 12)
    Me.Label7.TabIndex = 6
    Me.Label7.Text = "分割数m2"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(30, 300)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(56, 12)
    Me.Label8.TabIndex = 7
    Me.Label8.Text = "分割数m3"
    '
    'TextBox1
    '
    Me.TextBox1.Location = New System.Drawing.Point(84, 85)
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(64, 19)
    Me.TextBox1.TabIndex = 8
    '
    'TextBox2
    '
    Me.TextBox2.Location = New System.Drawing.Point(104, 111)
    Me.TextBox2.Name = "TextBox2"
    Me.TextBox2.Size = New System.Drawing.Size(64, 19)
    Me.TextBox2.TabIndex = 9
    '
    'TextBox4
    '
    Me.TextBox4.Location = New System.Drawing.Point(96, 214)
    Me.TextBox4.Name = "TextBox4"
    Me.TextBox4.Size = New System.Drawing.Size(56, 19)
    Me.TextBox4.TabIndex = 11
    '
    'TextBox5
    '
    Me.TextBox5.Location = New System.Drawing.Point(96, 242)
    Me.TextBox5.Name = "TextBox5"
    Me.TextBox5.Size = New System.Drawing.Size(56, 19)
    Me.TextBox5.TabIndex = 12
    '
    'TextBox6
    '
    Me.TextBox6.Location = New System.Drawing.Point(96, 297)
    Me.TextBox6.Name = "TextBox6"
    Me.TextBox6.Size = New System.Drawing.Size(56, 19)
    Me.TextBox6.TabIndex = 13
    '
    'Button1
    '
    Me.Button1.BackColor = System.Drawing.SystemColors.ControlLight
    Me.Button1.Location = New System.Drawing.Point(245, 400)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(74, 25)
    Me.Button1.TabIndex = 15
    Me.Button1.Text = "設定"
    Me.Button1.UseVisualStyleBackColor = False
    '
    'Button2
    '
    Me.Button2.BackColor = System.Drawing.SystemColors.ControlLight
    Me.Button2.Location = New System.Drawing.Point(400, 400)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(75, 25)
    Me.Button2.TabIndex = 16
    Me.Button2.Text = "中止"
    Me.Button2.UseVisualStyleBackColor = False
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(106, 269)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(41, 12)
    Me.Label5.TabIndex = 17
    Me.Label5.Text = "（偶数）"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(30, 166)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(56, 12)
    Me.Label9.TabIndex = 18
    Me.Label9.Text = "円の半径ｒ"
    '
    'TextBox3
    '
    Me.TextBox3.Location = New System.Drawing.Point(97, 163)
    Me.TextBox3.Name = "TextBox3"
    Me.TextBox3.Size = New System.Drawing.Size(64, 19)
    Me.TextBox3.TabIndex = 19
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(204, 56)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(486, 328)
    Me.PictureBox1.TabIndex = 14
    Me.PictureBox1.TabStop = False
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(106, 135)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(59, 12)
    Me.Label10.TabIndex = 20
    Me.Label10.Text = "（最大360）"
    '
    'SolDDat11f
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.HighlightText
    Me.ClientSize = New System.Drawing.Size(706, 437)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.TextBox3)
    Me.Controls.Add(Me.Label9)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.TextBox6)
    Me.Controls.Add(Me.TextBox5)
    Me.Controls.Add(Me.TextBox4)
    Me.Controls.Add(Me.TextBox2)
    Me.Controls.Add(Me.TextBox1)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Name = "SolDDat11f"
    Me.Text = "SolDDat11f"
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
