' Maps Material objects to and from two-field CSV rows for the Csv reader and writer: the section
' name comes first, then the unit weight, under a matching two-column header.
Imports System.Collections
Imports Microsoft.VisualBasic
Imports CsvTableMapper.Csv

Friend Class MaterialMapping
    Implements ICsvMapping(Of Material)

    Public ReadOnly Property Header() As IEnumerable(Of String)
        Get
            Return {"型鋼名", "単位重量(kg/m)"}
        End Get
    End Property

    Public Function Factory() As ICollection(Of Material) Implements ICsvMapping(Of Material).Factory
        Return New List(Of Material)
    End Function

    Public Function FromCsvItems(ByVal items As IEnumerable(Of String)) As Material Implements ICsvMapping(Of Material).FromCsvItems
        Try
            Dim name = items(0)
            ' CDbl throws InvalidCastException for a non-numeric weight field, and the catch below
            ' turns that row into Nothing instead of an error.
            Dim load = CDbl(items(1))
            Return New Material(name, load)
        Catch ex As InvalidCastException
            Return Nothing
        End Try
    End Function

    Public Function ToCsvItems(ByVal t As Material) As IEnumerable(Of String) Implements ICsvMapping(Of Material).ToCsvItems
        Return {t.BeamType, t.UnitWeight.ToString()}
    End Function
End Class
