''' <summary>
''' Dialog that only accepts a choice from LstWinName. Button2 and a list double-click both run OK,
''' which warns and sets DialogResult to None to keep the dialog open when nothing is selected.
''' </summary>
Public Class FrmWinScan
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    Call OK()
  End Sub
	Private Sub LstWinName_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstWinName.DoubleClick
		OK()
	End Sub

	Private Sub OK()
    If LstWinName.SelectedIndex = -1 Then
      System.Windows.Forms.MessageBox.Show(Me, "同期するドキュメントを選択してください。")
      Me.DialogResult = DialogResult.None
    Else
      Me.DialogResult = DialogResult.OK
    End If
  End Sub

End Class
