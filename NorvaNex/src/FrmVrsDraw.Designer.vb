<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVrsDraw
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVrsDraw))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Txttanbu0 = New System.Windows.Forms.TextBox()
        Me.Txttanbu1 = New System.Windows.Forms.TextBox()
        Me.Txttanbu2 = New System.Windows.Forms.TextBox()
        Me.Txttanbu3 = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Optfr1 = New System.Windows.Forms.RadioButton()
        Me.Optfr0 = New System.Windows.Forms.RadioButton()
        Me.ChkChidori = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtGage2 = New System.Windows.Forms.TextBox()
        Me.Optstatholeup = New System.Windows.Forms.RadioButton()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "端部孔数"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ｹﾞｰｼﾞｵﾌｾｯﾄ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "a / ( a + b ) x 100"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "孔直径"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "フィラ孔間隔"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(181, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "a"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(181, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 12)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "b"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(204, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 12)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "ﾋﾟｯﾁ"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(181, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "端明"
        '
        'Txttanbu0
        '
        Me.Txttanbu0.Location = New System.Drawing.Point(114, 15)
        Me.Txttanbu0.Name = "Txttanbu0"
        Me.Txttanbu0.Size = New System.Drawing.Size(41, 19)
        Me.Txttanbu0.TabIndex = 9
        Me.Txttanbu0.Text = "2"
        '
        'Txttanbu1
        '
        Me.Txttanbu1.Location = New System.Drawing.Point(114, 51)
        Me.Txttanbu1.Name = "Txttanbu1"
        Me.Txttanbu1.Size = New System.Drawing.Size(41, 19)
        Me.Txttanbu1.TabIndex = 10
        Me.Txttanbu1.Text = "54.0"
        '
        'Txttanbu2
        '
        Me.Txttanbu2.Location = New System.Drawing.Point(114, 112)
        Me.Txttanbu2.Name = "Txttanbu2"
        Me.Txttanbu2.Size = New System.Drawing.Size(41, 19)
        Me.Txttanbu2.TabIndex = 11
        Me.Txttanbu2.Text = "18"
        '
        'Txttanbu3
        '
        Me.Txttanbu3.Location = New System.Drawing.Point(183, 147)
        Me.Txttanbu3.Name = "Txttanbu3"
        Me.Txttanbu3.Size = New System.Drawing.Size(41, 19)
        Me.Txttanbu3.TabIndex = 12
        Me.Txttanbu3.Text = "600"
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Optfr1)
        Me.Frame1.Controls.Add(Me.Optfr0)
        Me.Frame1.Location = New System.Drawing.Point(82, 137)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(95, 37)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = False
        '
        'Optfr1
        '
        Me.Optfr1.AutoSize = True
        Me.Optfr1.Location = New System.Drawing.Point(47, 11)
        Me.Optfr1.Name = "Optfr1"
        Me.Optfr1.Size = New System.Drawing.Size(35, 16)
        Me.Optfr1.TabIndex = 1
        Me.Optfr1.TabStop = True
        Me.Optfr1.Text = "無"
        Me.Optfr1.UseVisualStyleBackColor = True
        '
        'Optfr0
        '
        Me.Optfr0.AutoSize = True
        Me.Optfr0.Location = New System.Drawing.Point(6, 11)
        Me.Optfr0.Name = "Optfr0"
        Me.Optfr0.Size = New System.Drawing.Size(35, 16)
        Me.Optfr0.TabIndex = 0
        Me.Optfr0.TabStop = True
        Me.Optfr0.Text = "有"
        Me.Optfr0.UseVisualStyleBackColor = True
        '
        'ChkChidori
        '
        Me.ChkChidori.AutoSize = True
        Me.ChkChidori.Location = New System.Drawing.Point(14, 198)
        Me.ChkChidori.Name = "ChkChidori"
        Me.ChkChidori.Size = New System.Drawing.Size(84, 16)
        Me.ChkChidori.TabIndex = 14
        Me.ChkChidori.Text = "千鳥孔配置"
        Me.ChkChidori.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TxtGage2)
        Me.GroupBox2.Controls.Add(Me.Optstatholeup)
        Me.GroupBox2.Location = New System.Drawing.Point(104, 180)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(185, 43)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "千鳥配置条件"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(100, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 12)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "ｹﾞｰｼﾞ2"
        '
        'TxtGage2
        '
        Me.TxtGage2.Location = New System.Drawing.Point(144, 16)
        Me.TxtGage2.Name = "TxtGage2"
        Me.TxtGage2.Size = New System.Drawing.Size(35, 19)
        Me.TxtGage2.TabIndex = 1
        Me.TxtGage2.Text = "70.0"
        '
        'Optstatholeup
        '
        Me.Optstatholeup.AutoSize = True
        Me.Optstatholeup.Location = New System.Drawing.Point(4, 17)
        Me.Optstatholeup.Name = "Optstatholeup"
        Me.Optstatholeup.Size = New System.Drawing.Size(87, 16)
        Me.Optstatholeup.TabIndex = 0
        Me.Optstatholeup.TabStop = True
        Me.Optstatholeup.Text = "第1孔ｹﾞｰｼﾞ1"
        Me.Optstatholeup.UseVisualStyleBackColor = True
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(39, 234)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(75, 23)
        Me.CmdOK.TabIndex = 16
        Me.CmdOK.Text = "実行"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(171, 233)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.CmdCancel.TabIndex = 17
        Me.CmdCancel.Text = "取り消し"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'FrmVrsDraw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ChkChidori)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Txttanbu3)
        Me.Controls.Add(Me.Txttanbu2)
        Me.Controls.Add(Me.Txttanbu1)
        Me.Controls.Add(Me.Txttanbu0)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmVrsDraw"
        Me.Text = "ブレス中央孔の作図"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Txttanbu0 As System.Windows.Forms.TextBox
    Friend WithEvents Txttanbu1 As System.Windows.Forms.TextBox
    Friend WithEvents Txttanbu2 As System.Windows.Forms.TextBox
    Friend WithEvents Txttanbu3 As System.Windows.Forms.TextBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Optfr1 As System.Windows.Forms.RadioButton
    Friend WithEvents Optfr0 As System.Windows.Forms.RadioButton
    Friend WithEvents ChkChidori As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtGage2 As System.Windows.Forms.TextBox
    Friend WithEvents Optstatholeup As System.Windows.Forms.RadioButton
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
End Class
