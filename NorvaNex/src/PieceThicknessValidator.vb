''' <summary>
''' Holds an inclusive thickness range and a default value that must lie inside it, all checked once
''' at construction.
''' </summary>
Public Class PieceThicknessValidator

    Public ReadOnly Property Minimum As Double

    Public ReadOnly Property Maximum As Double

    Public ReadOnly Property [Default] As Double

    Public Function IsValidRange(ByVal v As Double) As Boolean
        Return Me.Minimum <= v AndAlso v <= Me.Maximum
    End Function

    Public Sub New(ByVal minimum As Double, _
                   ByVal maximum As Double, _
                   ByVal [default] As Double)
        ' Written as Not (x > 0) so that NaN is rejected along with zero and negatives.
        If Not (minimum > 0) Then
            Throw New System.ArgumentOutOfRangeException("minimum")
        End If

        If Not (maximum >= minimum) Then
            Throw New System.ArgumentOutOfRangeException("maximum")
        End If

        Me._Minimum = minimum
        Me._Maximum = maximum

        ' The bounds are stored first because IsValidRange reads them; for example, with a range
        ' of 1 to 5, a default of 6 throws.
        If Not Me.IsValidRange([default]) Then
            Throw New System.ArgumentOutOfRangeException("default")
        End If
        Me._Default = [default]
    End Sub

End Class
