''' <summary>
''' Bit flags meant to be combined with Or; every value except None and Mask is a distinct single
''' bit.
''' </summary>
<Flags>
Friend Enum JointMode
    None = 0
    PieceReverse = 1
    RightDirection = 2
    WindowUp = 4
    WindowDown = 8
    NoPieceUp = 16
    NoPieceDown = 32
    NoAngleUp = 64
    NoAngleDown = 128
    LineUp = 256
    LineDown = 512
    NoLongPieceUp = 1024
    NoLongPieceDown = 2048
    NoPieceCenter = 4096
    NoLongPieceCenter = 8192
    NoPieceH = 1 << 14
    NoNormalPieceUp = 1 << 15
    NoNormalPieceDown = 1 << 16
    ''' <summary>
    ''' Covers every flag except RightDirection, NoAngleUp and NoAngleDown (value 130877), so And
    ''' with Mask clears those three.
    ''' </summary>
    Mask = PieceReverse Or WindowUp Or WindowDown Or
           NoPieceUp Or NoPieceDown Or
           LineUp Or LineDown Or NoLongPieceUp Or NoLongPieceDown Or
           NoPieceCenter Or NoLongPieceCenter Or NoPieceH Or NoNormalPieceUp Or
           NoNormalPieceDown
End Enum
