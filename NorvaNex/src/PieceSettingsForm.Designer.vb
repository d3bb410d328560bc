<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PieceSettingsForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBoxPiece = New System.Windows.Forms.GroupBox()
        Me.AnglePieceOrPlatePieceRadioButton = New System.Windows.Forms.RadioButton()
        Me.PlatePieceOnlyRadioButton = New System.Windows.Forms.RadioButton()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.GroupBoxPiece.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxPiece
        '
        Me.GroupBoxPiece.Controls.Add(Me.AnglePieceOrPlatePieceRadioButton)
        Me.GroupBoxPiece.Controls.Add(Me.PlatePieceOnlyRadioButton)
        Me.GroupBoxPiece.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxPiece.Name = "GroupBoxPiece"
        Me.GroupBoxPiece.Size = New System.Drawing.Size(264, 72)
        Me.GroupBoxPiece.TabIndex = 0
        Me.GroupBoxPiece.TabStop = False
        Me.GroupBoxPiece.Text = "取り付けるピース"
        '
        'AnglePieceOrPlatePieceRadioButton
        '
        Me.AnglePieceOrPlatePieceRadioButton.AutoSize = True
        Me.AnglePieceOrPlatePieceRadioButton.Location = New System.Drawing.Point(12, 20)
        Me.AnglePieceOrPlatePieceRadioButton.Name = "AnglePieceOrPlatePieceRadioButton"
        Me.AnglePieceOrPlatePieceRadioButton.TabIndex = 0
        Me.AnglePieceOrPlatePieceRadioButton.Text = "アングルピースまたはプレートピース"
        '
        'PlatePieceOnlyRadioButton
        '
        Me.PlatePieceOnlyRadioButton.AutoSize = True
        Me.PlatePieceOnlyRadioButton.Location = New System.Drawing.Point(12, 44)
        Me.PlatePieceOnlyRadioButton.Name = "PlatePieceOnlyRadioButton"
        Me.PlatePieceOnlyRadioButton.TabIndex = 1
        Me.PlatePieceOnlyRadioButton.Text = "プレートピースのみ"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(102, 96)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(84, 23)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "キャンセル(&C)"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(12, 96)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(84, 23)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "&OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'PieceSettingsForm
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(288, 131)
        Me.Controls.Add(Me.GroupBoxPiece)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OKButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PieceSettingsForm"
        Me.Text = "ピース取付設定"
        Me.GroupBoxPiece.ResumeLayout(False)
        Me.GroupBoxPiece.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents GroupBoxPiece As System.Windows.Forms.GroupBox
    Friend WithEvents AnglePieceOrPlatePieceRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PlatePieceOnlyRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents Cancel_Button As System.Windows.Forms.Button
    Private WithEvents OKButton As System.Windows.Forms.Button

End Class
