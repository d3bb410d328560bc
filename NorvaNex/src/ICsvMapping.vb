''' <summary>
''' Converts a T to and from CSV field strings; Factory supplies a collection of T.
''' </summary>
Public Interface ICsvMapping(Of T)
    Function Factory() As ICollection(Of T)
    Function FromCsvItems(items As IEnumerable(Of String)) As T
    Function ToCsvItems(userData As T) As IEnumerable(Of String)
End Interface
