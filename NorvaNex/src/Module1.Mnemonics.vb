' Exposes one shared, read-only Mnemonics instance, created with the module.
Partial Module Module1
    Public ReadOnly Property Mnem As New Mnemonics
End Module
