''' <summary>
''' Lists the family name of each font installed on the system.
''' </summary>
Module Fonts
    Function GetInstalledFontNames() As IEnumerable(Of String)
        Using fonts As New Drawing.Text.InstalledFontCollection
            Return From fontFamily In fonts.Families Select fontFamily.Name
        End Using
    End Function

End Module
