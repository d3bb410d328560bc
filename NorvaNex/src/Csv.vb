''' <summary>
''' Reads and writes rows of CSV fields, each row one T through an ICsvMapping. A row that maps to
''' Nothing, such as a header, is skipped.
''' </summary>
Public Class Csv(Of T As Class)

    Private ReadOnly _mapping As ICsvMapping(Of T)

    Public Sub New(ByVal mapping As ICsvMapping(Of T))
        _mapping = mapping
    End Sub

    Public Function Read(ByVal reader As IO.TextReader) As ICollection(Of T)
        Dim items As ICollection(Of T) = _mapping.Factory()
        Using parser As New FileIO.TextFieldParser(reader)
            parser.SetDelimiters(",")
            parser.HasFieldsEnclosedInQuotes = True
            parser.TrimWhiteSpace = False
            While Not parser.EndOfData
                Dim item As T = _mapping.FromCsvItems(parser.ReadFields())
                If item IsNot Nothing Then items.Add(item)
            End While
        End Using
        Return items
    End Function

    Public Sub Write(ByVal writer As IO.TextWriter, ByVal items As ICollection(Of T))
        For Each item As T In items
            writer.WriteLine(String.Join(",", _mapping.ToCsvItems(item).Select(AddressOf Quote)))
        Next
    End Sub

    ''' <summary>
    ''' A field holding a comma, a quote or a line break is quoted, its quotes doubled.
    ''' </summary>
    Private Shared Function Quote(ByVal field As String) As String
        If field.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return field
        Return """" & field.Replace("""", """""") & """"
    End Function

End Class
