' Pairs a steel section name with its unit weight; the constructor sets both, and both stay
' writable afterwards.
Imports Microsoft.VisualBasic

Public Class Material
    Public Property BeamType As String

    Public Property UnitWeight As Double

    Public Sub New(beamType As String, unitWeight As Double)
        Me.BeamType = beamType
        Me.UnitWeight = unitWeight
    End Sub

    ' 型鋼名, 単位重量(kg/m)
End Class
