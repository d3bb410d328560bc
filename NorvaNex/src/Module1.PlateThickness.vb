' Exposes shared plate and angle thickness processors, each built with its own validator
' arguments.
Partial Module Module1
    Public ReadOnly Property ProcessPlateThickness As New PlatePieceThickness(New PieceThicknessValidator(4, 12, 6.0))
    Public ReadOnly Property ProcessAngleThickness As New AnglePieceThickness(New PieceThicknessValidator(4, 12, 4.5))
End Module
