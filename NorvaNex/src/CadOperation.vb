' Copies object axes into the session, replacing handedness -1 with right-handed, and opens a
' scale-50 blank file.
Imports Dravarel.MGDS
Module CadOperation

	Public Sub SetMyAngleAndScale()
		Dim axes As Cad.Axes = HECad.GetObjectAxes()
		If axes.handedness = -1 Then
			axes.handedness = AxesHand.Right
		End If
		Cad.SetAxes(axes)
	End Sub

	Public Sub CadCreateBlankManFile()
		Cad.OpenFile(HECad.GetPrefBlankManFile())
		Cad.SetAxesScale(50)
	End Sub

End Module
