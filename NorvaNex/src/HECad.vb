' Shared helpers over the Cad API of Dravarel.MGDS. Many call a Cad method that fills a variable
' passed to it and return that variable; others add defaults, degree-to-radian conversion or fixed
' vectors to Cad's move and rotate calls. Many act on the current layer, object or primitive, so
' callers first select it (for example with CurObject or CurPriSelectionFirst) and then read or
' change it. Size and Rectangle feed DrawRectangle, DocForEach and DocEnumerate walk the documents
' with DocFirst and DocNext, and Mnemonic defines an attribute through MnemDefLV.
Imports Dravarel.MGDS
Imports Dravarel.MGDS.Export.DXFDWG

''' <summary>
''' HE版 CAD関連の関数群
''' </summary>
Public NotInheritable Class HECad

    ''' <summary>
    ''' Private constructor: callers use only the shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' 属性が存在しない場合にデフォルト値を返す
    ''' 文字列版
    ''' </summary>
    Public Shared Function GetAttributeOrDefault(mnemonic As String, Optional defaultValue As String = "") As String
        ' Any ApiException yields defaultValue, not just a missing attribute; with the default
        ' argument a missing attribute reads as "".
        Try
            Dim tmpValue As String = ""
            Cad.GetAttVal(mnemonic, tmpValue)
            Return tmpValue
        Catch ex As ApiException
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' 属性が存在しない場合にデフォルト値を返す
    ''' </summary>
    Public Shared Function GetAttributeOrDefault(mnemonic As String, defaultValue As Double) As Double
        Try
            Dim tmpValue As String = Nothing
            Cad.GetAttVal(mnemonic, tmpValue)
            Dim v As Double
            ' Text that doesn't parse also gives defaultValue; e.g. "12.5" returns 12.5 and "abc"
            ' returns the default. TryParse uses the current culture's number format.
            Return If(Double.TryParse(tmpValue, v), v, defaultValue)
        Catch ex As ApiException When ex.ErrorOccurred(AppErrorType.MGDS, AppError.GetAttDataFail)
            Return defaultValue
        End Try
    End Function

    Public Shared Sub Polyline(points As Cad.Vector())
        ' The point count comes from the array length, so every element becomes a vertex of the
        ' one polyline.
        Cad.Polyline(points.Length, points)
    End Sub

    Public Shared Sub CurObject(op As Cad.ObjPair)
        Cad.CurObject(op.llink, op.vlink)
    End Sub

    Public Shared Function GetCurObjHook() As Cad.Vector
        Dim p As Cad.Vector
        ' Cad.GetCurObjHook fills p; the same fill-and-return pattern is used by many getters
        ' below.
        Cad.GetCurObjHook(p)
        Return p
    End Function

    Public Shared Function GetObjectAxes() As Cad.Axes
        Dim axes As Cad.Axes
        Cad.GetObjectAxes(axes)
        Return axes
    End Function

    ''' <summary>カレントプリミティブの指定インデックスの頂点を取得する</summary>
    Public Shared Function GetCurPriPt(index As Integer) As Cad.Vector
        Dim v As Cad.Vector
        Cad.GetCurPriPt(index, v)
        Return v
    End Function

    ''' <summary>カレントプリミティブとして、選択されているプリミティブの一つめを設定する</summary>
    Public Shared Sub CurPriSelectionFirst()
        Dim v(0) As Cad.PriTriple
        ' A one-element array asks for a single selection, so only the first selected primitive
        ' becomes current.
        Cad.GetPriSelections(1, v)
        Cad.CurPrimitive(v(0).llink, v(0).vlink, v(0).plink)
    End Sub

    ''' <summary>度をラジアンに変換する</summary>
    Public Shared Function DegreeToRadian(degree As Double) As Double
        ' E.g. 180 gives π and 90 gives about 1.5708.
        Return degree * (Math.PI / 180)
    End Function

    ''' <summary>ラジアンを度に変換する</summary>
    Public Shared Function RadianToDegree(radian As Double) As Double
        Return radian * 180 / Math.PI
    End Function

    ''' <summary>
    ''' カレントプリミティブを回転する。
    ''' 回転中心は Z=0 とする。
    ''' </summary>
    ''' <param name="degree">degree</param>
    Public Shared Sub CurPriRotateFromDegree(degree As Double)
        ' The angle, in radians, is the vector's Z component; X and Y are 0.
        Cad.CurPriRotate(New Cad.Vector(0, 0, DegreeToRadian(degree)))
    End Sub

    ''' <summary>
    ''' カレントプリミティブを、pivotを中心として回転する
    ''' </summary>
    Public Shared Sub CurPriRotateFromDegree(degree As Double, pivot As Cad.Vector)
        ' Passes pivot as both points with factor 1 and the angle in radians, whereas the move
        ' helpers pass the origin and an offset with angle 0.
        Cad.CurPriMove(False, pivot, pivot, 1, DegreeToRadian(degree))
    End Sub

    Public Shared Sub CurPriMove(distance As Cad.Vector)
        Cad.CurPriMove(False, New Cad.Vector(0, 0, 0), distance, 1.0, 0)
    End Sub

    Public Shared Sub CurPriMove(Optional distanceX As Double = 0, Optional distanceY As Double = 0, Optional distanceZ As Double = 0)
        ' Omitted distances default to 0; e.g. CurPriMove(distanceY:=5) passes the offset (0, 5,
        ' 0).
        Cad.CurPriMove(False, New Cad.Vector(0, 0, 0), New Cad.Vector(distanceX, distanceY, distanceZ), 1.0, 0)
    End Sub

    ''' <summary>
    ''' カレントオブジェクトを回転する。
    ''' </summary>
    ''' <param name="degree">degree</param>
    Public Shared Sub CurObjRotateFromDegree(degree As Double)
        Cad.CurObjRotate(New Cad.Vector(0, 0, DegreeToRadian(degree)))
    End Sub


    ''' <summary>
    ''' カレントオブジェクトを移動する。
    ''' </summary>
    Public Shared Sub CurObjMove(distance As Cad.Vector, Optional byScale As Double = 1.0)
        ' byScale goes to the fourth argument, where the other move helpers pass 1.0.
        Cad.CurObjMove(False, New Cad.Vector(0, 0, 0), distance, byScale, 0)
    End Sub

    ''' <summary>
    ''' カレントオブジェクトを移動する。
    ''' </summary>
    Public Shared Sub CurObjMove(Optional distanceX As Double = 0, Optional distanceY As Double = 0, Optional distanceZ As Double = 0)
        Cad.CurObjMove(False, New Cad.Vector(0, 0, 0), New Cad.Vector(distanceX, distanceY, distanceZ), 1.0, 0)
    End Sub

    Public Shared Sub SetAxesOrg(Optional x As Double = 0, Optional y As Double = 0, Optional z As Double = 0)
        ' With no arguments the origin is set to (0, 0, 0).
        Cad.SetAxesOrg(New Cad.Vector(x, y, z))
    End Sub

    Public Shared Sub SetAxesOrg(org As Cad.Vector)
        Cad.SetAxesOrg(org)
    End Sub

    Public Shared Sub DebugCurrentObject()
    End Sub

    Public Shared Sub DebugCurrentPrimitive()
    End Sub

    Public Shared Function GetCurPriType() As String
        Dim priType As String = Nothing
        Cad.GetCurPriType(priType)
        Return priType
    End Function

    Public Shared Function IsCurPriTypeLine() As Boolean
        Return GetCurPriType() = "LINE"
    End Function

    Public Shared Function IsCurPriTypeText() As Boolean
        Return GetCurPriType() = "TEXT"
    End Function

    ''' <summary>
    ''' カレントプリミティブがLINEタイプで、NPがnpであるか
    ''' </summary>
    ''' <param name="np">頂点数</param>
    Public Shared Function IsCurPriLineNP(np As Integer) As Boolean
        ' AndAlso skips the vertex count query when the primitive is not a LINE.
        Return IsCurPriTypeLine() AndAlso Cad.GetCurPriNP() = np
    End Function

    Public Shared Function GetCurPriPts() As Cad.Vector()
        Dim nPoints = Cad.GetCurPriNP()
        ' VB array bounds are upper indices, so nPoints - 1 sizes the array to exactly nPoints;
        ' e.g. 4 points give indices 0 to 3, and 0 points give an empty array.
        Dim result(nPoints - 1) As Cad.Vector
        Cad.GetCurPriPts(nPoints, result)
        Return result
    End Function

    Public Shared Function GetCurPriPts(nPoints As Integer) As Cad.Vector()
        ' The size comes from the caller, not from the primitive's own vertex count.
        Dim result(nPoints - 1) As Cad.Vector
        Cad.GetCurPriPts(nPoints, result)
        Return result
    End Function

    Public Shared Function GetSetWndName() As String
        Dim str As String = Nothing
        Cad.GetSetWndName(str)
        Return str
    End Function

    ''' <summary>ドキュメントを書き込み可に設定する</summary>
    Public Shared Function [DocActivate]() As String
        Dim fn As String = Nothing
        Cad.DocActivate(fn)
        Return fn
    End Function

    Public Shared Function GetStyleMapNameFile() As String
        Dim s As String = ""
        Cad.GetStyleMapName(s)
        Return s
    End Function

    Public Shared Function GetPrefDxfTextStyleFile() As String
        Dim s As String = ""
        Cad.GetPrefDXFTextStyleFile(s)
        Return s
    End Function

    Public Shared Function GetPrefDxfLineTypeFile() As String
        Dim s As String = ""
        Cad.GetPrefDXFLineTypeFile(s)
        Return s
    End Function

    Public Shared Function GetDefaultStyleMappingFile() As StyleMappingFile
        ' Each default file object only wraps the name returned by the matching getter above.
        Return New StyleMappingFile With {.Filename = GetStyleMapNameFile()}
    End Function

    Public Shared Function GetDefaultPrefDxfTextStyleFile() As ChartypesFile
        Return New ChartypesFile With {.Filename = GetPrefDxfTextStyleFile()}
    End Function

    Public Shared Function GetDefaultPrefDxfLineTypeFile() As LinetypesFile
        Return New LinetypesFile With {.Filename = GetPrefDxfLineTypeFile()}
    End Function

    ''' <summary>
    ''' Plain width and height pair used by Rectangle and its Inflate.
    ''' </summary>
    Public Structure Size
        Public Property Width As Double
        Public Property Height As Double
        Sub New(width As Double, height As Double)
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

    ''' <summary>
    ''' Axis-aligned box; with positive sizes, Location is the corner with the smallest x and y, as
    ''' DrawRectangle draws it.
    ''' </summary>
    Public Structure Rectangle
        Public Property Location As Cad.Vector
        Public Property Size As Size
        Sub New(location As Cad.Vector, size As Size)
            Me._location = location
            Me._size = size
        End Sub
        ''' <summary>
        ''' Grows the box by size on every side; e.g. a 10 by 4 box at (0, 0) inflated by (1, 1)
        ''' becomes 12 by 6 at (-1, -1). As a Structure method it changes only the variable it is
        ''' called on.
        ''' </summary>
        Public Sub Inflate(size As Size)
            _location.x -= size.Width
            _location.y -= size.Height
            _size.Width += size.Width * 2
            _size.Height += size.Height * 2
        End Sub
    End Structure


    Public Shared Sub DrawRectangle(rectangle As Rectangle)
        Dim location = rectangle.Location
        Dim size = rectangle.Size
        ' Five points with the first repeated close the outline; every corner uses location.z.
        Dim pts = {
            location,
            New Cad.Vector(location.x + size.Width, location.y, location.z),
            New Cad.Vector(location.x + size.Width, location.y + size.Height, location.z),
            New Cad.Vector(location.x, location.y + size.Height, location.z),
            location
        }
        HECad.Polyline(pts)
    End Sub

    Public Shared Function GetSetData() As String
        Dim str As String = Nothing
        Cad.GetSetData(str)
        Return str
    End Function

    Public Shared Function GetTitle() As String
        Dim str As String = Nothing
        Cad.GetTitle(str)
        Return str
    End Function

    Public Shared Function GetCurLayName() As String
        Dim str As String = Nothing
        Cad.GetCurLayName(str)
        Return str
    End Function

    Public Shared Function GetCurObjName() As String
        Dim str As String = Nothing
        Cad.GetCurObjName(str)
        Return str
    End Function

    ''' <summary>カレントプリミティブの長さを取得する</summary>
    Public Shared Function GetCurPriLen() As Double
        Dim d As Double
        Cad.GetCurPriLen(d)
        Return d
    End Function

    Public Shared Function GetSetUnits() As String
        Dim str As String = Nothing
        Cad.GetSetUnits(str)
        Return str
    End Function

    Public Shared Function GetCurObjScale() As Double
        Dim scale As Double
        Cad.GetCurObjScale(scale)
        Return scale
    End Function

    Public Shared Function GetSetAxesAngle() As Cad.Vector
        DebugCurrentObject()
        DebugCurrentPrimitive()
        Dim v As Cad.Vector
        Cad.GetSetAxesAngle(v)
        Return v
    End Function

    Public Shared Function GetSetLineStyle() As String
        Dim str As String = Nothing
        Cad.GetSetLineStyle(str)
        Return str
    End Function

    Public Shared Function GetCurObjAxes() As Cad.Vector
        Dim v As Cad.Vector
        Cad.GetCurObjAxes(v)
        Return v
    End Function

    Public Shared Function GetSetAxesScale() As Double
        Dim dbl As Double
        Cad.GetSetAxesScale(dbl)
        Return dbl
    End Function

    Public Shared Function GetExtentSize() As Double
        Dim d As Double
        Cad.GetExtentSize(d)
        Return d
    End Function

    ''' <summary>
    ''' 注意：
    '''     プリミティブ追加直後（カレントプリミティブが設定されるため）の場合に
    '''     Cad.GetCurPriLink() で取得したプリミティブが操作している追加プリミティブになる
    '''     わけではない。関数名だけでは紛らわしいので使用には注意すること。
    ''' </summary>
    Public Shared Function GetPrimitive() As Cad.PriTriple
        ' The three links are read separately and packed, so the result reflects whatever is
        ' current at call time.
        Dim llink = Cad.GetCurLayLink()
        Dim olink = Cad.GetCurObjLink()
        Dim plink = Cad.GetCurPriLink()
        Return New Cad.PriTriple(llink, olink, plink)
    End Function

    Public Shared Sub DocForEach(action As Action(Of String))
        Dim fn As String = Nothing
        ' If DocFirst returns False, action is never called; otherwise it runs for the DocFirst
        ' name and then for each name DocNext yields until it returns False.
        If Not Cad.DocFirst(fn) Then
            Return
        End If
        Do
            action(fn)
        Loop While Cad.DocNext(fn)
    End Sub

    ''' <summary>
    ''' Lazy: DocFirst is not called until enumeration starts, and func runs once per document as
    ''' each item is requested.
    ''' </summary>
    Public Shared Iterator Function DocEnumerate(Of TResult)(func As Func(Of String, TResult)) As IEnumerable(Of TResult)
        Dim fn As String = Nothing
        If Not Cad.DocFirst(fn) Then
            Return
        End If
        Do
            Yield func(fn)
        Loop While Cad.DocNext(fn)
    End Function

    Public Shared Function DocGetName() As String
        Dim fn As String = Nothing
        Cad.DocGetName(fn)
        Return fn
    End Function

    ''' <param name="element">情報を取得するタグ名</param>
    Public Shared Function GetXmlDocType(element As String) As String
        Dim str As String = Nothing
        Cad.GetXMLDoctype(str, element)
        Return str
    End Function

    Public Shared Function GetPrefBlankManFile() As String
        Dim fn As String = Nothing
        Cad.GetPrefBlankManFile(fn)
        Return fn
    End Function

    ''' <summary>選択されていないプリミティブは結果に含まれない。</summary>
    Public Shared Function GetPriSelections() As Cad.PriTriple()
        Dim n = Cad.GetNumSelPrim()
        ' With nothing selected an empty array is returned without calling GetPriSelections.
        If n <= 0 Then
            Return {}
        End If

        Dim N_1 = n - 1 'インデックスは0ベース
        ' E.g. 3 selected primitives give r(2), an array of three.
        Dim r(N_1) As Cad.PriTriple
        Cad.GetPriSelections(n, r)
        Return r
    End Function

    ''' <summary>
    ''' Holds the arguments for Cad.MnemDefLV; nothing is defined until Define passes them on in
    ''' constructor order.
    ''' </summary>
    Public Class Mnemonic
        Public ReadOnly Property Name As String
        Public ReadOnly Property AttributeType As AttributeType
        Public ReadOnly Property MaxNumList As Integer
        Public ReadOnly Property Min As Integer
        Public ReadOnly Property Max As Integer
        Public ReadOnly Property Prompt As String
        Public ReadOnly Property WordList As String

        Sub New(name As String, attributeType As AttributeType, maxNumList As Integer, min As Integer, max As Integer, prompt As String, wordList As String)
            Me.Name = name
            Me.AttributeType = attributeType
            Me.MaxNumList = maxNumList
            Me.Min = min
            Me.Max = max
            Me.Prompt = prompt
            Me.WordList = wordList
        End Sub

        Friend Sub Define()
            Cad.MnemDefLV(Name, AttributeType, MaxNumList, Min, Max, Prompt, WordList)
        End Sub
    End Class
End Class
