''' <summary>
''' Wraps the directory-name and file-name lookups of System.IO.Path so that a rejected path returns
''' a caller-given default instead of throwing. Only the directory lookup also catches over-long
''' paths. The private constructor allows shared use only.
''' </summary>
Friend NotInheritable Class PathExtention
	Private Sub New()
	End Sub
	Public Shared Function GetDirectoryNameOrDefault(ByVal path As String, Optional ByVal [default] As String = "") As String
		Try
			Return System.IO.Path.GetDirectoryName(path)
		Catch ex As ArgumentException
			Return [default]
		Catch ex As System.IO.PathTooLongException
			Return [default]
		End Try
	End Function
	Public Shared Function GetFileNameOrDefault(ByVal path As String, Optional ByVal [default] As String = "") As String
		Try
			Return System.IO.Path.GetFileName(path)
		Catch ex As ArgumentException
			Return [default]
		End Try
	End Function
End Class
