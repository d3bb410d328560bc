''' <summary>
''' Remembers the last two values assigned to Current and derives their difference (Pitch) and their
''' midpoint. A position of 0 counts as unset, so Pitch and MiddleOfCurrentAndPrevious throw
''' InvalidOperationException until two non-zero values have been assigned in a row.
''' </summary>
Public Class CurrentAndPreviousPosition
    Private Const invalidPosition As Double = 0

    Private _previousPosition As Double = invalidPosition
    Private _currentPosition As Double = invalidPosition

    Public Property Current As Double
        Get
            Return _currentPosition
        End Get
        Set(value As Double)
            _previousPosition = _currentPosition
            _currentPosition = value
        End Set
    End Property

    Public Sub MakeCurrentPositionInvalid()
        Current = invalidPosition
    End Sub

    Public ReadOnly Property IsValid As Boolean
        Get
            Return _previousPosition <> invalidPosition AndAlso _currentPosition <> invalidPosition
        End Get
    End Property

    Public ReadOnly Property Pitch As Double
        Get
            If Not IsValid Then
                Throw New InvalidOperationException
            End If
            ' Example: assigning 10 and then 14 gives Pitch 4 and midpoint 12.
            Return _currentPosition - _previousPosition
        End Get
    End Property

    Public ReadOnly Property MiddleOfCurrentAndPrevious As Double
        Get
            If Not IsValid Then
                Throw New InvalidOperationException
            End If
            Return (_currentPosition + _previousPosition) / 2
        End Get
    End Property
End Class
