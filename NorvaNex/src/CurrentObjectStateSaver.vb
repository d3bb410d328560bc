' Records the current layer and object links on construction and makes that pair current again on
' the first Dispose, so a Using block can switch the current object and get it back. ApiExceptions
' in either step are ignored.
Imports Dravarel.MGDS

Public Class CurrentObjectStateSaver
    Implements IDisposable

    Private disposedValue As Boolean = False
    Private ReadOnly llink As Integer
    Private ReadOnly olink As Integer

    Public Sub New()
        Try
            llink = Cad.GetCurLayLink()
            olink = Cad.GetCurObjLink()
        Catch ex As ApiException
        End Try
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Try
                Cad.CurObject(llink, olink)
            Catch ex As ApiException
            End Try
        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。 
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
