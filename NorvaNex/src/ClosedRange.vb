''' <summary>
''' A range of numbers that holds both of its ends.
''' </summary>
Public Class ClosedRange

    Public ReadOnly Property Min As Double

    Public ReadOnly Property Max As Double

    Public Sub New(ByVal min As Double, ByVal max As Double)
        Me._Min = min
        Me._Max = max
    End Sub

    Public Function InRange(ByVal v As Double) As Boolean
        Return Me.Min <= v AndAlso v <= Me.Max
    End Function

End Class
