''' <summary>
''' Immutable character style holding a name, a height and a font name. A null name or font name is
''' rejected.
''' </summary>
Public Class CharStyle

    Public ReadOnly Property Name As String

    Public ReadOnly Property Height As Double

    Public ReadOnly Property FontName As String

    Public Sub New(ByVal name As String, ByVal height As Double, ByVal fontName As String)
        If name Is Nothing Then
            Throw New System.ArgumentNullException("name")
        End If

        If fontName Is Nothing Then
            Throw New System.ArgumentNullException("fontName")
        End If

        Me._Name = name
        Me._Height = height
        Me._FontName = fontName

    End Sub

    Public Overrides Function ToString() As String
        ' Doubled quotes emit literal quote marks around each attribute value.
        Return String.Format("<TTCharstyle Name=""{0}"" Height=""{1}"" FontName=""{2}""/>", Me.Name, Me.Height, Me.FontName)
    End Function

End Class
