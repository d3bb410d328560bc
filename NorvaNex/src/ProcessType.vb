Public Enum ProcessType
    None = 0
    T1
    T2
    T3
    T4
    T5
    ''' <summary>
    ''' Numbering jumps here, so T11 to T17 take the values 11 to 17.
    ''' </summary>
    T11 = 11
    T12
    T13
    T14
    T15
    T16
    T17
    T22 = 22
    T25 = 25
    ''' <summary>
    ''' The angle piece of FS:2CW:, FS:2MC: and FS:2KC: members; it is drawn as T25.
    ''' </summary>
    MC_CW_T25 = T25
    T31 = 31
    T32
    T33
    T36 = 36
End Enum
