''' <summary>
''' A modal dialog that collects hole and gauge parameters and closes with OK only after every field
''' passes a numeric check and then a range check. Load centres it on the primary screen and fixes
''' its border; CmdOK validates, and CmdCancel returns Cancel.
''' </summary>
Public Class FrmVrsDraw

    Private Sub FrmVrsDraw_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Integer division centres the form; for example, a 1080-pixel-high screen and a 400-pixel
        ' form give Top = 340.
        Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2

        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog

    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles CmdOK.Click

        ' Type checks run before range checks so Val never sees non-numeric text; the first
        ' failing field shows its message and leaves the dialog open.
        If IsNumeric(Txttanbu0.Text) = False Then   '端部孔数
            MsgBox("端部孔数が数字で入力されていません")
            Exit Sub
        End If
        If IsNumeric(Txttanbu1.Text) = False Then   'ゲージオフセット
            MsgBox("ゲージオフセットが数字で入力されていません")
            Exit Sub
        End If
        If IsNumeric(Txttanbu2.Text) = False Then   '孔直径 
            MsgBox("孔直径が数字で入力されていません")
            Exit Sub
        End If
        If IsNumeric(Txttanbu3.Text) = False Then   'フィラ孔間隔  
            MsgBox("フィラ孔間隔が数字で入力されていません")
            Exit Sub
        End If
        If IsNumeric(TxtGage2.Text) = False Then   '第2ゲージ
            MsgBox("第2ゲージの数値が数字で入力されていません")
            Exit Sub
        End If


        ' Bounds are inclusive, so 0 and 15 both pass.
        If Val(Txttanbu0.Text) < 0 Or Val(Txttanbu0.Text) > 15 Then
            MsgBox("孔数は0以上15以下にしてください。")
            Exit Sub
        End If

        If Val(Txttanbu1.Text) < 10 Or Val(Txttanbu1.Text) > 90 Then
            MsgBox("ゲージオフセットは10%以上90%以下にしてください")
            Exit Sub
        End If

        If Val(Txttanbu2.Text) < 15 Or Val(Txttanbu2.Text) > 30 Then
            MsgBox("孔直径は15mm以上30mm以下にしてください")
            Exit Sub
        End If

        If Val(Txttanbu3.Text) < 0 Or Val(Txttanbu3.Text) > 4000 Then
            MsgBox("フィラ孔間隔は0mm以上4000mm以下にしてください。")
            Exit Sub
        End If

        If Val(TxtGage2.Text) < 10 Or Val(TxtGage2.Text) > 90 Then
            MsgBox("ゲージオフセット2は10%以上90%以下にしてください")
            Exit Sub
        End If


        ' Setting DialogResult closes a modally shown form and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK     'OK
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel     'キャンセル

    End Sub

End Class
