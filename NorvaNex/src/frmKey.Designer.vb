<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmKey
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmKey))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.FraSuper = New System.Windows.Forms.GroupBox()
        Me.CmdEditID = New System.Windows.Forms.Button()
        Me.CmdPrintPassword = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.CmdNewCustomer = New System.Windows.Forms.Button()
        Me.TxtDate = New System.Windows.Forms.TextBox()
        Me.TxtId = New System.Windows.Forms.ComboBox()
        Me.TxtUser = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FraPwd = New System.Windows.Forms.GroupBox()
        Me.TxtPwd = New System.Windows.Forms.TextBox()
        Me.LBLID = New System.Windows.Forms.TextBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FraSuper.SuspendLayout()
        Me.FraPwd.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(20, 21)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(307, 223)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FraSuper
        '
        Me.FraSuper.BackColor = System.Drawing.Color.White
        Me.FraSuper.Controls.Add(Me.CmdEditID)
        Me.FraSuper.Controls.Add(Me.CmdPrintPassword)
        Me.FraSuper.Controls.Add(Me.Command1)
        Me.FraSuper.Controls.Add(Me.Command2)
        Me.FraSuper.Controls.Add(Me.CmdNewCustomer)
        Me.FraSuper.Controls.Add(Me.TxtDate)
        Me.FraSuper.Controls.Add(Me.TxtId)
        Me.FraSuper.Controls.Add(Me.TxtUser)
        Me.FraSuper.Controls.Add(Me.Label5)
        Me.FraSuper.Controls.Add(Me.Label2)
        Me.FraSuper.Controls.Add(Me.Label1)
        Me.FraSuper.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraSuper.Location = New System.Drawing.Point(12, 12)
        Me.FraSuper.Name = "FraSuper"
        Me.FraSuper.Size = New System.Drawing.Size(326, 100)
        Me.FraSuper.TabIndex = 5
        Me.FraSuper.TabStop = False
        Me.FraSuper.Text = "管理者の項目"
        '
        'CmdEditID
        '
        Me.CmdEditID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdEditID.Location = New System.Drawing.Point(270, 42)
        Me.CmdEditID.Name = "CmdEditID"
        Me.CmdEditID.Size = New System.Drawing.Size(46, 23)
        Me.CmdEditID.TabIndex = 10
        Me.CmdEditID.Text = "修正"
        Me.CmdEditID.UseVisualStyleBackColor = True
        '
        'CmdPrintPassword
        '
        Me.CmdPrintPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdPrintPassword.Location = New System.Drawing.Point(270, 13)
        Me.CmdPrintPassword.Name = "CmdPrintPassword"
        Me.CmdPrintPassword.Size = New System.Drawing.Size(46, 23)
        Me.CmdPrintPassword.TabIndex = 9
        Me.CmdPrintPassword.Text = "印刷"
        Me.CmdPrintPassword.UseVisualStyleBackColor = True
        '
        'Command1
        '
        Me.Command1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command1.Location = New System.Drawing.Point(198, 71)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(118, 23)
        Me.Command1.TabIndex = 8
        Me.Command1.Text = "パスワードの計算"
        Me.Command1.UseVisualStyleBackColor = True
        '
        'Command2
        '
        Me.Command2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command2.Location = New System.Drawing.Point(198, 42)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(75, 23)
        Me.Command2.TabIndex = 7
        Me.Command2.Text = "ＩＤの計算"
        Me.Command2.UseVisualStyleBackColor = True
        '
        'CmdNewCustomer
        '
        Me.CmdNewCustomer.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdNewCustomer.Location = New System.Drawing.Point(198, 13)
        Me.CmdNewCustomer.Name = "CmdNewCustomer"
        Me.CmdNewCustomer.Size = New System.Drawing.Size(75, 23)
        Me.CmdNewCustomer.TabIndex = 6
        Me.CmdNewCustomer.Text = "新規顧客"
        Me.CmdNewCustomer.UseVisualStyleBackColor = True
        '
        'TxtDate
        '
        Me.TxtDate.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtDate.Location = New System.Drawing.Point(92, 72)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.Size = New System.Drawing.Size(100, 22)
        Me.TxtDate.TabIndex = 5
        Me.TxtDate.Text = "日付"
        '
        'TxtId
        '
        Me.TxtId.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtId.FormattingEnabled = True
        Me.TxtId.Location = New System.Drawing.Point(92, 43)
        Me.TxtId.Name = "TxtId"
        Me.TxtId.Size = New System.Drawing.Size(100, 23)
        Me.TxtId.TabIndex = 4
        Me.TxtId.Text = "ＩＤ"
        '
        'TxtUser
        '
        Me.TxtUser.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtUser.FormattingEnabled = True
        Me.TxtUser.Location = New System.Drawing.Point(92, 14)
        Me.TxtUser.Name = "TxtUser"
        Me.TxtUser.Size = New System.Drawing.Size(100, 23)
        Me.TxtUser.TabIndex = 3
        Me.TxtUser.Text = "顧客名"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "契約日"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(32, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ＩＤ"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "会社名"
        '
        'FraPwd
        '
        Me.FraPwd.BackColor = System.Drawing.Color.White
        Me.FraPwd.Controls.Add(Me.TxtPwd)
        Me.FraPwd.Controls.Add(Me.LBLID)
        Me.FraPwd.Controls.Add(Me.CmdCancel)
        Me.FraPwd.Controls.Add(Me.CmdOK)
        Me.FraPwd.Controls.Add(Me.Label4)
        Me.FraPwd.Controls.Add(Me.Label3)
        Me.FraPwd.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraPwd.Location = New System.Drawing.Point(12, 113)
        Me.FraPwd.Name = "FraPwd"
        Me.FraPwd.Size = New System.Drawing.Size(326, 131)
        Me.FraPwd.TabIndex = 7
        Me.FraPwd.TabStop = False
        Me.FraPwd.Text = "パスワードの入力"
        '
        'TxtPwd
        '
        Me.TxtPwd.Location = New System.Drawing.Point(195, 53)
        Me.TxtPwd.Name = "TxtPwd"
        Me.TxtPwd.Size = New System.Drawing.Size(78, 22)
        Me.TxtPwd.TabIndex = 5
        Me.TxtPwd.Text = "****"
        '
        'LBLID
        '
        Me.LBLID.Location = New System.Drawing.Point(23, 53)
        Me.LBLID.Name = "LBLID"
        Me.LBLID.Size = New System.Drawing.Size(100, 22)
        Me.LBLID.TabIndex = 4
        Me.LBLID.Text = "ID番号"
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(174, 91)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(99, 34)
        Me.CmdCancel.TabIndex = 3
        Me.CmdCancel.Text = "キャンセル"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOK
        '
        Me.CmdOK.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdOK.Location = New System.Drawing.Point(23, 91)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(100, 34)
        Me.CmdOK.TabIndex = 2
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(180, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 15)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "パスワード"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "お客様のID"
        '
        'FrmKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(350, 256)
        Me.Controls.Add(Me.FraPwd)
        Me.Controls.Add(Me.FraSuper)
        Me.Controls.Add(Me.TextBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmKey"
        Me.FraSuper.ResumeLayout(False)
        Me.FraSuper.PerformLayout()
        Me.FraPwd.ResumeLayout(False)
        Me.FraPwd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents FraSuper As System.Windows.Forms.GroupBox
    Friend WithEvents CmdEditID As System.Windows.Forms.Button
    Friend WithEvents CmdPrintPassword As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents CmdNewCustomer As System.Windows.Forms.Button
    Friend WithEvents TxtDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtId As System.Windows.Forms.ComboBox
    Friend WithEvents TxtUser As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FraPwd As System.Windows.Forms.GroupBox
    Friend WithEvents TxtPwd As System.Windows.Forms.TextBox
    Friend WithEvents LBLID As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
