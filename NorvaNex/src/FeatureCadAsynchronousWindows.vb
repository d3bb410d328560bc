' Provides three disposable savers, each reading one piece of CAD state when constructed and
' writing it back on the first Dispose: the current layer, object and primitive links; the axes
' origin from GetSetAxesOrg; and the edit-object name from GetSetEditObj. They wrap code in Using
' blocks that changes that state, and ApiExceptions while reading or restoring are ignored.
Imports Dravarel.MGDS

Public Class CurrentPrimitiveStateSaver
    Implements IDisposable

    Private disposedValue As Boolean = False
    Private ReadOnly llink As Integer
    Private ReadOnly olink As Integer
    Private ReadOnly plink As Integer

    Public Sub New()
        Try
            llink = Cad.GetCurLayLink()
            olink = Cad.GetCurObjLink()
            plink = Cad.GetCurPriLink()
        Catch ex As ApiException
        End Try
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Try
                ' The links are restored one after another inside a single Try, so if one call
                ' throws, the ones after it are skipped.
                Cad.CurLayLink(llink)
                Cad.CurObjLink(olink)
                Cad.CurPriLink(plink)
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

Public Class SetAxesOrgStateSaver
    Implements IDisposable

    Private disposedValue As Boolean = False
    Private ReadOnly org As Cad.Vector

    Public Sub New()
        Try
            Cad.GetSetAxesOrg(org)
        Catch ex As ApiException
        End Try
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Try
                Cad.SetAxesOrg(org)
            Catch ex As ApiException
            End Try
        End If
        ' Set whether or not the restore succeeded, so repeated Dispose calls never restore twice.
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。 
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class

Public Class SetEditObjectsStateSaver
    Implements IDisposable

    Private disposedValue As Boolean = False
    Private ReadOnly objName As String

    Public Sub New()
        ' Initialised first so objName is an empty string rather than Nothing if reading the name
        ' fails.
        objName = ""
        Try
            Cad.GetSetEditObj(objName)
        Catch ex As ApiException
        End Try
    End Sub


    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Try
                Cad.SetEditObj(objName)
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
