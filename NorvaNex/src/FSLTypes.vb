' Parses comma-separated number strings into Cad.ObjPair values and gathers named constants for
' CAD character styles, colours and line styles. The constant classes have private constructors,
' so they hold values only and are never instantiated. CadDocNameId pairs a document name with its
' id and lists the open documents through HECad.
Imports Dravarel.MGDS
Module Attributes
    Public Function ToObjPair(ByVal attribute As String) As Cad.ObjPair
        ' Takes the first two digit runs joined by a comma with optional spaces, e.g. "12 , 7"
        ' gives (12, 7); without a match CInt gets empty text and throws.
        With System.Text.RegularExpressions.Regex.Match(attribute, "(\d+) *, *(\d+)")
            Return New Cad.ObjPair(CInt(.Groups.Item(1).Value), CInt(.Groups.Item(2).Value))
        End With
    End Function
    Public Function ListToObjPairs(ByVal attributeList As String) As Cad.ObjPair()
        Dim strs As String() = attributeList.Split(","c)
        ' Rounds the count down to even so a trailing unpaired value is dropped: 5 parts give
        ' endIndex 4 and pairs (0,1),(2,3).
        Dim endIndex As Integer = strs.Length - strs.Length Mod 2
        Dim list As New List(Of Cad.ObjPair)
        For i As Integer = 0 To endIndex - 1 Step 2
            list.Add(New Cad.ObjPair(CInt(strs(i)), CInt(strs(i + 1))))
        Next
        Return list.ToArray()
    End Function
End Module
Class CadCharStyle
    Friend Const Gothic18 As String = "ゴシック18"
    Friend Const Gothic25 As String = "ゴシック25"
    Friend Const Gothic35 As String = "ゴシック35"
    Friend Const Gothic40 As String = "ゴシック40"
    Friend Const Gothic50 As String = "ゴシック50"
    Friend Const Gothic70 As String = "ゴシック70"
    Friend Const Gothic120 As String = "ゴシック120"

    ''' <summary>
    ''' Aiban text uses the same style as Gothic50.
    ''' </summary>
    Friend Const Aiban As String = Gothic50

    Private Sub New()
    End Sub
End Class
Class CadColor
    Friend Const Black As Integer = &H27

    Friend Const Piece As Integer = &H6
    Friend Const Aiban As Integer = &H8
    Friend Const Web As Integer = &H7

    Friend Const Lip As Integer = 4

    Friend Const Opening As Integer = 6

    Private Sub New()
    End Sub
End Class
Class CadLineStyle
    Friend Const [Default] As String = "DEFAULT"
    Friend Const DottedLine01 As String = "点線01"
    Friend Const SolidLine01 As String = "実線01"
    Friend Const _5A As String = "5A"

    Private Sub New()
    End Sub
End Class
Public Structure CadDocNameId
    Public Property Name As String
    Public Property Id As String

    Public Sub New(ByVal name As String, ByVal id As String)
        Me.Name = name
        Me.Id = id
    End Sub
    Public Overrides Function ToString() As String
        Return String.Format("{0},{1}", Name, Id)
    End Function
    Public Shared Function GetDocs() As CadDocNameId()
        ' DocGetName takes no id and runs inside the callback, so each name is whatever it returns
        ' at that step of the enumeration.
        Return HECad.DocEnumerate(Of CadDocNameId)(Function(docId) New CadDocNameId(HECad.DocGetName(), docId)).ToArray()
    End Function
End Structure
