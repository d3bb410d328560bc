<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutputSettingsForm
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
        Me.GroupBoxFont = New System.Windows.Forms.GroupBox()
        Me.FontsComboBox = New System.Windows.Forms.ComboBox()
        Me.DefaultButton = New System.Windows.Forms.Button()
        Me.Font1SampleLabel = New System.Windows.Forms.Label()
        Me.Font2SampleLabel = New System.Windows.Forms.Label()
        Me.Font1Label = New System.Windows.Forms.Label()
        Me.Font2Label = New System.Windows.Forms.Label()
        Me.Font1MMLabel = New System.Windows.Forms.Label()
        Me.Font2MMLabel = New System.Windows.Forms.Label()
        Me.Font3SampleLabel = New System.Windows.Forms.Label()
        Me.Font3MMLabel = New System.Windows.Forms.Label()
        Me.Font3Label = New System.Windows.Forms.Label()
        Me.Font1NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Font2NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Font3NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.GroupBoxFont.SuspendLayout()
        CType(Me.Font1NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Font2NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Font3NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxFont
        '
        Me.GroupBoxFont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxFont.Controls.Add(Me.FontsComboBox)
        Me.GroupBoxFont.Controls.Add(Me.DefaultButton)
        Me.GroupBoxFont.Controls.Add(Me.Font1SampleLabel)
        Me.GroupBoxFont.Controls.Add(Me.Font2SampleLabel)
        Me.GroupBoxFont.Controls.Add(Me.Font1Label)
        Me.GroupBoxFont.Controls.Add(Me.Font2Label)
        Me.GroupBoxFont.Controls.Add(Me.Font1MMLabel)
        Me.GroupBoxFont.Controls.Add(Me.Font2MMLabel)
        Me.GroupBoxFont.Controls.Add(Me.Font3SampleLabel)
        Me.GroupBoxFont.Controls.Add(Me.Font3MMLabel)
        Me.GroupBoxFont.Controls.Add(Me.Font3Label)
        Me.GroupBoxFont.Controls.Add(Me.Font1NumericUpDown)
        Me.GroupBoxFont.Controls.Add(Me.Font2NumericUpDown)
        Me.GroupBoxFont.Controls.Add(Me.Font3NumericUpDown)
        Me.GroupBoxFont.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxFont.Name = "GroupBoxFont"
        Me.GroupBoxFont.Size = New System.Drawing.Size(444, 148)
        Me.GroupBoxFont.TabIndex = 3
        Me.GroupBoxFont.TabStop = False
        Me.GroupBoxFont.Text = "フォント設定(&F)"
        '
        'FontsComboBox
        '
        Me.FontsComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FontsComboBox.FormattingEnabled = True
        Me.FontsComboBox.Location = New System.Drawing.Point(6, 18)
        Me.FontsComboBox.Name = "FontsComboBox"
        Me.FontsComboBox.Size = New System.Drawing.Size(432, 20)
        Me.FontsComboBox.TabIndex = 0
        '
        'DefaultButton
        '
        Me.DefaultButton.AutoSize = True
        Me.DefaultButton.Location = New System.Drawing.Point(6, 119)
        Me.DefaultButton.Name = "DefaultButton"
        Me.DefaultButton.Size = New System.Drawing.Size(106, 23)
        Me.DefaultButton.TabIndex = 13
        Me.DefaultButton.Text = "デフォルトに戻す(&D)"
        Me.DefaultButton.UseVisualStyleBackColor = True
        '
        'Font1SampleLabel
        '
        Me.Font1SampleLabel.AutoSize = True
        Me.Font1SampleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Font1SampleLabel.Location = New System.Drawing.Point(193, 43)
        Me.Font1SampleLabel.Name = "Font1SampleLabel"
        Me.Font1SampleLabel.Size = New System.Drawing.Size(215, 15)
        Me.Font1SampleLabel.TabIndex = 4
        Me.Font1SampleLabel.Text = "A通り 納期= 塗装= Page.001"
        '
        'Font2SampleLabel
        '
        Me.Font2SampleLabel.AutoSize = True
        Me.Font2SampleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Font2SampleLabel.Location = New System.Drawing.Point(193, 68)
        Me.Font2SampleLabel.Name = "Font2SampleLabel"
        Me.Font2SampleLabel.Size = New System.Drawing.Size(103, 15)
        Me.Font2SampleLabel.TabIndex = 8
        Me.Font2SampleLabel.Text = "123 456 7890"
        '
        'Font1Label
        '
        Me.Font1Label.AutoSize = True
        Me.Font1Label.Location = New System.Drawing.Point(6, 46)
        Me.Font1Label.Name = "Font1Label"
        Me.Font1Label.Size = New System.Drawing.Size(57, 12)
        Me.Font1Label.TabIndex = 1
        Me.Font1Label.Text = "ヘッダー(&H)"
        '
        'Font2Label
        '
        Me.Font2Label.AutoSize = True
        Me.Font2Label.Location = New System.Drawing.Point(6, 71)
        Me.Font2Label.Name = "Font2Label"
        Me.Font2Label.Size = New System.Drawing.Size(70, 12)
        Me.Font2Label.TabIndex = 5
        Me.Font2Label.Text = "寸法値等(&M)"
        '
        'Font1MMLabel
        '
        Me.Font1MMLabel.AutoSize = True
        Me.Font1MMLabel.Location = New System.Drawing.Point(164, 46)
        Me.Font1MMLabel.Name = "Font1MMLabel"
        Me.Font1MMLabel.Size = New System.Drawing.Size(23, 12)
        Me.Font1MMLabel.TabIndex = 3
        Me.Font1MMLabel.Text = "mm"
        '
        'Font2MMLabel
        '
        Me.Font2MMLabel.AutoSize = True
        Me.Font2MMLabel.Location = New System.Drawing.Point(164, 71)
        Me.Font2MMLabel.Name = "Font2MMLabel"
        Me.Font2MMLabel.Size = New System.Drawing.Size(23, 12)
        Me.Font2MMLabel.TabIndex = 7
        Me.Font2MMLabel.Text = "mm"
        '
        'Font3SampleLabel
        '
        Me.Font3SampleLabel.AutoSize = True
        Me.Font3SampleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Font3SampleLabel.Location = New System.Drawing.Point(193, 93)
        Me.Font3SampleLabel.Name = "Font3SampleLabel"
        Me.Font3SampleLabel.Size = New System.Drawing.Size(151, 15)
        Me.Font3SampleLabel.TabIndex = 12
        Me.Font3SampleLabel.Text = "p:1 50 6/100 UP Wd"
        '
        'Font3MMLabel
        '
        Me.Font3MMLabel.AutoSize = True
        Me.Font3MMLabel.Location = New System.Drawing.Point(164, 96)
        Me.Font3MMLabel.Name = "Font3MMLabel"
        Me.Font3MMLabel.Size = New System.Drawing.Size(23, 12)
        Me.Font3MMLabel.TabIndex = 11
        Me.Font3MMLabel.Text = "mm"
        '
        'Font3Label
        '
        Me.Font3Label.AutoSize = True
        Me.Font3Label.Location = New System.Drawing.Point(6, 96)
        Me.Font3Label.Name = "Font3Label"
        Me.Font3Label.Size = New System.Drawing.Size(93, 12)
        Me.Font3Label.TabIndex = 9
        Me.Font3Label.Text = "ピース、ピッチ等(&P)"
        '
        'Font1NumericUpDown
        '
        Me.Font1NumericUpDown.DecimalPlaces = 2
        Me.Font1NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.Font1NumericUpDown.Location = New System.Drawing.Point(105, 44)
        Me.Font1NumericUpDown.Name = "Font1NumericUpDown"
        Me.Font1NumericUpDown.Size = New System.Drawing.Size(53, 19)
        Me.Font1NumericUpDown.TabIndex = 2
        Me.Font1NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Font1NumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Font2NumericUpDown
        '
        Me.Font2NumericUpDown.DecimalPlaces = 2
        Me.Font2NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.Font2NumericUpDown.Location = New System.Drawing.Point(105, 69)
        Me.Font2NumericUpDown.Name = "Font2NumericUpDown"
        Me.Font2NumericUpDown.Size = New System.Drawing.Size(53, 19)
        Me.Font2NumericUpDown.TabIndex = 6
        Me.Font2NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Font2NumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Font3NumericUpDown
        '
        Me.Font3NumericUpDown.DecimalPlaces = 2
        Me.Font3NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.Font3NumericUpDown.Location = New System.Drawing.Point(105, 94)
        Me.Font3NumericUpDown.Name = "Font3NumericUpDown"
        Me.Font3NumericUpDown.Size = New System.Drawing.Size(53, 19)
        Me.Font3NumericUpDown.TabIndex = 10
        Me.Font3NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Font3NumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(102, 166)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(84, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "キャンセル(&C)"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(12, 166)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(84, 23)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "&OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'OutputSettingsForm
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(468, 201)
        Me.Controls.Add(Me.GroupBoxFont)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OKButton)
        Me.MinimumSize = New System.Drawing.Size(300, 39)
        Me.Name = "OutputSettingsForm"
        Me.Text = "CADデータ出力設定"
        Me.GroupBoxFont.ResumeLayout(False)
        Me.GroupBoxFont.PerformLayout()
        CType(Me.Font1NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Font2NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Font3NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents GroupBoxFont As System.Windows.Forms.GroupBox
    Private WithEvents FontsComboBox As System.Windows.Forms.ComboBox
    Private WithEvents DefaultButton As System.Windows.Forms.Button
    Private WithEvents Font1SampleLabel As System.Windows.Forms.Label
    Private WithEvents Font2SampleLabel As System.Windows.Forms.Label
    Private WithEvents Font1Label As System.Windows.Forms.Label
    Private WithEvents Font2Label As System.Windows.Forms.Label
    Private WithEvents Font1MMLabel As System.Windows.Forms.Label
    Private WithEvents Font2MMLabel As System.Windows.Forms.Label
    Private WithEvents Font3SampleLabel As System.Windows.Forms.Label
    Private WithEvents Font3MMLabel As System.Windows.Forms.Label
    Private WithEvents Font3Label As System.Windows.Forms.Label
    Private WithEvents Font1NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Font2NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Font3NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Cancel_Button As System.Windows.Forms.Button
    Private WithEvents OKButton As System.Windows.Forms.Button

End Class
