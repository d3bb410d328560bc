''' <summary>
''' The font name and the three character sizes (mm) of the machining drawings.
''' </summary>
Public Class FontSettings

    Public Shared ReadOnly Property [Default] As New FontSettings("ＭＳ ゴシック", 5.5F, 4.0F, 3.0F)

    Public ReadOnly Property Name As String

    Public ReadOnly Property Size1 As Single

    Public ReadOnly Property Size2 As Single

    Public ReadOnly Property Size3 As Single

    Public Sub New(ByVal name As String, ByVal size1 As Single, ByVal size2 As Single, ByVal size3 As Single)
        Me._Name = name
        Me._Size1 = size1
        Me._Size2 = size2
        Me._Size3 = size3
    End Sub

End Class
