' Adds SelectPoly to Vector arrays: the vertex count and vertices go to SetSelPoly, then selection
' runs in the given mode.
Imports System.Runtime.CompilerServices

Module VectorArrayExtensions
    <Extension()>
    Public Sub SelectPoly(ByVal self As Dravarel.MGDS.Cad.Vector(), ByVal selMode As Dravarel.MGDS.SelectionPoly)
        Dim nvert As Integer = self.Length

        Dravarel.MGDS.Cad.SetSelPoly(nvert, self)
        Dravarel.MGDS.Cad.SelectPoly(selMode)
    End Sub

End Module
