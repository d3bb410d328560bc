''' <summary>
''' Records which CAD document is current when created and makes it current again when disposed, so
''' a Using block can restore it. The constructor asks DocGetCurID for the ID and keeps an empty
''' string if the API throws. Dispose passes that ID to DocFind, calls DocResynch, swallows API
''' errors, and does this at most once.
''' </summary>
Public Class ActiveDocumentStateSaver
	Implements IDisposable
	Public Sub New()
		Try
			Dravarel.MGDS.Cad.DocGetCurID(DocumentId)
		Catch ex As Dravarel.MGDS.ApiException
			_DocumentId = ""
		End Try
	End Sub
	''' <summary>
	''' 作業開始時のドキュメントID
	''' </summary>
	Public ReadOnly Property DocumentId As String = ""
	''' <summary>
	''' 作業開始時のドキュメントをアクティブにする
	''' </summary>
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue Then
			Try
				Dravarel.MGDS.Cad.DocFind(False, Me.DocumentId)
				Dravarel.MGDS.Cad.DocResynch()
			Catch ex As Dravarel.MGDS.ApiException
				'何もしない
			End Try
		End If
		Me.disposedValue = True
	End Sub
	Private disposedValue As Boolean = False	'	重複する呼び出しを検出するには

	' IDisposable
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
End Class
