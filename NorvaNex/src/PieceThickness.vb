''' <summary>
''' A piece thickness (mm) kept within the range of its validator. ToString gives the init-file
''' line and the attribute text; SetFromFileLine reads that line back.
''' </summary>
Public MustInherit Class PieceThickness

    Private ReadOnly _validator As PieceThicknessValidator

    Public ReadOnly Property Value As Double

    Protected Sub New(ByVal validator As PieceThicknessValidator)
        _validator = validator
        _Value = validator.Default
    End Sub

    Public ReadOnly Property Minimum As Double
        Get
            Return _validator.Minimum
        End Get
    End Property

    Public ReadOnly Property Maximum As Double
        Get
            Return _validator.Maximum
        End Get
    End Property

    Public Function ToDecimal() As Decimal
        Return CDec(Value)
    End Function

    ''' <summary>
    ''' A value outside the range throws ArgumentOutOfRangeException and keeps the old value.
    ''' </summary>
    Public Sub From(ByVal value As Decimal)
        If Not _validator.IsValidRange(value) Then
            Throw New ArgumentOutOfRangeException("value")
        End If
        _Value = value
    End Sub

    ''' <summary>
    ''' A line that is not a number within the range gives the default.
    ''' </summary>
    Public Sub SetFromFileLine(ByVal line As String)
        Dim v As Double = SafeConvert.CDblOrDefault(line, _validator.Default)
        _Value = If(_validator.IsValidRange(v), v, _validator.Default)
    End Sub

    Public Overrides Function ToString() As String
        Return CStr(Value)
    End Function

End Class

Public Class PlatePieceThickness
    Inherits PieceThickness

    Public Sub New(ByVal validator As PieceThicknessValidator)
        MyBase.New(validator)
    End Sub

End Class

Public Class AnglePieceThickness
    Inherits PieceThickness

    Public Sub New(ByVal validator As PieceThicknessValidator)
        MyBase.New(validator)
    End Sub

End Class
