''' <summary>
''' Models one classification line. AssortingFS stores the line's layer and object links, name,
''' processing length, Y and Z positions, point count and an AssortingProcess, and its constructor
''' turns them into a single text line once. That text then serves as the object's ToString, hash
''' code and ordinal equality key, so two instances with the same rendered text count as equal.
''' AssortingProcess is a mutable builder: UP, PL, Wpl and L validate and store the processing kind,
''' material symbol and dimensions. Its ToString yields the bracketed specification that is embedded
''' in the AssortingFS text, so configure the AssortingProcess fully before passing it to the
''' AssortingFS constructor.
''' </summary>
Module Assorting
    ''' <summary>
    ''' 分類線をあらわすクラス
    ''' Ver 1.1	加工長を適正な形に変更
    ''' </summary>
    Friend NotInheritable Class AssortingFS
        Implements IEquatable(Of AssortingFS)
        ''' <summary>ObjectDataクラスのLayerLinkを格納するクラス変数</summary>
        Private _LayerLink As Integer
        ''' <summary>ObjectDataクラスのObjectLinkを格納するクラス変数</summary>
        Private _ObjectLink As Integer
        ''' <summary>種別名</summary>
        Private _ObjectName As String
        ''' <summary>先端からの距離（加工長）</summary>
        Private _Length As Double
        ''' <summary>Z軸と直交する軸方向の長さ（Y軸方向）</summary>
        Private _Y As Double
        ''' <summary>Z軸成分</summary>
        Private _Z As Double
        ''' <summary>ポイント数</summary>
        Private _NumberOfPoints As Integer
        ''' <summary>加工方向</summary>
        Private _Process As AssortingProcess

        ''' <summary>ObjectDataクラスのLayerLinkを取得するプロパティ</summary>
        ''' <value>ObjectDataクラスのLayerLink</value>
        ''' <returns>LayerLink</returns>
        Private ReadOnly Property LayerLink As Integer
            Get
                Return _LayerLink
            End Get
        End Property
        ''' <summary>ObjectDataクラスのObjectLinkを取得するプロパティ</summary>
        ''' <value>ObjectDataクラスのObjectLink</value>
        ''' <returns>ObjectLink</returns>
        Private ReadOnly Property ObjectLink As Integer
            Get
                Return _ObjectLink
            End Get
        End Property
        ''' <summary>種別名を取得するプロパティ</summary>
        ''' <value>種別名</value>
        ''' <returns>種別名</returns>
        Friend ReadOnly Property ObjectName As String
            Get
                Return _ObjectName
            End Get
        End Property
        ''' <summary>先端からの距離（加工長）を取得するプロパティ</summary>
        ''' <value>先端からの距離（加工長）</value>
        ''' <returns>先端からの距離（加工長）</returns>
        Friend ReadOnly Property Length As Double
            Get
                Return _Length
            End Get
        End Property
        ''' <summary>Z軸と直交する軸方向の長さ（Y軸方向）を取得するプロパティ</summary>
        ''' <value>Z軸と直交する軸方向の長さ（Y軸方向）</value>
        ''' <returns>Z軸と直交する軸方向の長さ（Y軸方向）</returns>
        Friend ReadOnly Property Y As Double
            Get
                Return _Y
            End Get
        End Property
        ''' <summary>Z軸成分を取得するプロパティ</summary>
        ''' <value>Z軸成分</value>
        ''' <returns>Z軸成分</returns>
        Private ReadOnly Property Z As Double
            Get
                Return _Z
            End Get
        End Property
        ''' <summary>ポイント数を取得するプロパティ</summary>
        ''' <value>ポイント数</value>
        ''' <returns>ポイント数</returns>
        Private ReadOnly Property NumberOfPoints As Integer
            Get
                Return _NumberOfPoints
            End Get
        End Property
        ''' <summary>加工方向を取得するプロパティ</summary>
        ''' <value>加工方向</value>
        ''' <returns>加工方向</returns>
        Friend ReadOnly Property Process As AssortingProcess
            Get
                Return _Process
            End Get
        End Property

        ''' <summary>
        ''' Holds the text built by MakeString in the constructor; ToString, GetHashCode and both
        ''' Equals overloads read only this value.
        ''' </summary>
        Private ReadOnly _string As String

        ''' <summary>
        ''' Arguments are stored without any validation; a Nothing objectName makes the rendered
        ''' text start with an empty name.
        ''' </summary>
        Friend Sub New(layerLink As Integer, objectLink As Integer, objectName As String,
                       length As Double, y As Double, z As Double, numberOfPoints As Integer,
                       process As AssortingProcess)
            Me._LayerLink = layerLink
            Me._ObjectLink = objectLink
            Me._ObjectName = objectName
            Me._Length = length
            Me._Y = y
            Me._Z = z
            Me._NumberOfPoints = numberOfPoints
            Me._Process = process
            ' Runs last because MakeString reads every field through the properties. The process
            ' text is captured here, so changing the AssortingProcess object afterwards does not
            ' alter ToString, hashing or equality.
            Me._string = Me.MakeString()
        End Sub

        ''' <summary>
        ''' Reads the fields through the properties, including the Private ones, and is called only
        ''' once, from the constructor.
        ''' </summary>
        Private Function MakeString() As String
            ' Positive values get a leading space and five zero-padded integer digits with two
            ' decimals, so 123.4 gives " 00123.40"; the negative section also keeps a space, so -5
            ' gives " -00005.00".
            Dim lengthString As String = Format(Length, " 00000.00; -00000.00")
            ' Unlike the length, the negative section here has no leading space: 5 gives "
            ' 00005.00" but -5 gives "-00005.00".
            Dim yString As String = Format(Y, " 00000.00;-00000.00")
            ' A Z of exactly 0.0 drops the whole Z part, slash included; any other value, even one
            ' that rounds to 00000.00, appends "/" and the formatted number.
            Dim zString As String = If(Z = 0.0, String.Empty, "/" & Format(Z, " 00000.00;-00000.00"))
            ' ObjectLink is printed twice, as {1} and {8}. For example, name "X", ObjectLink 3,
            ' length 123.4, Y 5, Z 0, 9 points, a process rendering "4" and LayerLink 2 give "X 3(
            ' 00123.40/ 00005.00)Pt= 9,4, 2, 3".
            Return String.Format("{0} {1}({2}/{3}{4})Pt= {5},{6}, {7}, {8}",
                                 ObjectName, ObjectLink, lengthString, yString, zString,
                                 NumberOfPoints, Process, LayerLink, ObjectLink)
        End Function

        Public Overrides Function ToString() As String
            Return Me._string
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Hashes the same cached text that Equals compares, so objects that are equal always
            ' produce the same hash code.
            Return Me.ToString().GetHashCode()
        End Function

        Public Overloads Function Equals(other As AssortingFS) As Boolean Implements IEquatable(Of AssortingFS).Equals
            If other Is Nothing Then
                Return False
            End If
            ' Equality is ordinal on the rendered text, so it follows the formatting precision:
            ' lengths 1.001 and 1.004 both render as " 00001.00" and, with all other fields alike,
            ' compare equal.
            Return String.Equals(Me.ToString(), other.ToString(), StringComparison.Ordinal)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            ' TryCast yields Nothing for a Nothing or non-AssortingFS argument, and the typed
            ' overload turns that into False.
            Return Me.Equals(TryCast(obj, AssortingFS))
        End Function

        Friend Function Is2HolePlate() As Boolean
            ' True only when the process kind is exactly "4" and the line has 9 points; the
            ' material and dimensions of the process are not checked.
            Return Process.Type = "4" AndAlso NumberOfPoints = 9
        End Function
    End Class

    ''' <summary>
    ''' AssortingFSクラスのProcess変数に格納するクラス
    ''' </summary>
    Friend NotInheritable Class AssortingProcess
        ''' <summary>加工種別</summary>
        Private _Type As String
        ''' <summary>材質を区別するための記号</summary>
        Private _Plate As String
        ''' <summary>材質がプレートの場合の板厚</summary>
        Private _PlateThickness As Double
        ''' <summary>材質が山形の場合の山の高さ</summary>
        Private _Height As Integer
        ''' <summary>スラント角度</summary>
        Private _Slant As Double
        ''' <summary>プレートの幅またはフランジの幅</summary>
        Private _Width As Integer
        ''' <summary>孔の縦方向の幅</summary>
        Private _HoleHeight As Integer
        ''' <summary>荷物の加工長に最も近い孔中心の位置</summary>
        Private _HolePitch As Integer
        ''' <summary>Z軸にそった孔のオフセット</summary>
        Private _Offset As Double

        ''' <summary>AssortingProcessの新しいインスタンスを生成する</summary>
        Public Sub New()
            ' Writes _Plate directly with the empty symbol, so a fresh instance renders as just
            ' "NL"; Width, HoleHeight, HolePitch, PlateThickness and Height start at 0.
            Me._Type = "NL"
            Me._Plate = ""
            Me.Slant = 0.0
            Me.Offset = 0.0
        End Sub

        ''' <summary>加工種別を取得または設定する</summary>
        ''' <returns>加工種別を表す文字列</returns>
        ''' <remarks>
        ''' 設定する文字列は以下に掲げるもののいずれかとする
        ''' <list type="bullet">
        ''' <item>C</item>
        ''' <item>E</item>
        ''' <item>0</item>
        ''' <item>1</item>
        ''' <item>4</item>
        ''' <item>5</item>
        ''' <item>6</item>
        ''' <item>7</item>
        ''' <item>8</item>
        ''' <item>9</item>
        ''' <item>A</item>
        ''' <item>UN</item>
        ''' <item>PW</item>
        ''' <item>NL</item>
        ''' </list></remarks>
        Friend Property Type As String
            Get
                Return Me._Type
            End Get
            Set(value As String)
                If value Is Nothing Then
                    ' A Nothing value is rejected separately, before the allowed-value check, with
                    ' ArgumentNullException.
                    Throw New ArgumentNullException("Value")
                End If
                ' Only the listed kinds are accepted; anything else throws ArgumentException and
                ' leaves the previous kind in place.
                Select Case value
                    Case "C",
                         "E",
                         "0", "1",
                         "4", "5", "6", "7", "8", "9",
                         "A",
                         "UN", "PW",
                         "NL"
                        Me._Type = value
                    Case Else
                        Throw New ArgumentException(String.Format("""{0}""は無効な値です", value), "Type")
                End Select
            End Set
        End Property

        ''' <summary>材質を表す記号を取得または設定する</summary>
        ''' <remarks> 
        ''' 設定する文字列は以下とする
        ''' <list type="bullet">
        ''' <item>[empty]</item>
        ''' <item>L</item>
        ''' <item>PL</item>
        ''' <item>UP</item>
        ''' <item>WPL</item>
        ''' </list></remarks>
        Private Property Plate As String
            Get
                Return Me._Plate
            End Get
            Set(value As String)
                If value Is Nothing Then
                    Throw New ArgumentNullException("Value")
                End If
                ' The empty symbol is accepted and makes ToString print only the kind, with no
                ' bracketed part.
                Select Case value
                    Case "",
                         "UP",
                         "PL",
                         "WPL",
                         "L"
                        Me._Plate = value
                    Case Else
                        Throw New ArgumentException(String.Format("""{0}""は無効な値です。", value), "Plate")
                End Select
            End Set
        End Property
        Private Function GetMessage(target As String, value As Double) As String
            ' Builds the error message for PlateThickness and Height, quoting the current Plate
            ' symbol, the property being set and the rejected value.
            Return String.Format("{0}が不正な""{1}""の時、{2}に値""{3}""をセットしようとしました。", "Plate", Plate, target, value)
        End Function

        ''' <summary>材質がプレートの場合の板厚を取得または設定する</summary>
        Private Property PlateThickness As Double
            Get
                Return Me._PlateThickness
            End Get
            Set(value As Double)
                ' Precondition: Plate must already be "PL" or "WPL", so Plate has to be assigned
                ' before the thickness; otherwise InvalidOperationException is thrown and the
                ' thickness stays unchanged.
                Select Case Plate
                    Case "PL", "WPL"
                        Me._PlateThickness = value
                    Case Else
                        Throw New InvalidOperationException(GetMessage("PlateThickness", value))
                End Select
            End Set
        End Property

        ''' <summary>材質が山形の場合の山の高さを取得または設定する</summary>
        Private Property Height As Integer
            Get
                Return Me._Height
            End Get
            Set(value As Integer)
                ' Accepted only while Plate is "L", which is why L sets Plate first; with any
                ' other symbol this throws InvalidOperationException.
                Select Case Plate
                    Case "L"
                        Me._Height = value
                    Case Else
                        Throw New InvalidOperationException(GetMessage("Height", value))
                End Select
            End Set
        End Property

        ''' <summary>スラント角度を取得または設定する</summary>
        Private Property Slant As Double
            Get
                Return Me._Slant
            End Get
            Set(value As Double)
                ' Slant has no validation and is kept even when Plate is not PL or WPL; only the
                ' PL and WPL renderings print it.
                Me._Slant = value
            End Set
        End Property

        ''' <summary>プレートの幅またはフランジの幅を取得または設定する</summary>
        Private Property Width As Integer
            Get
                Return Me._Width
            End Get
            Set(value As Integer)
                Me._Width = value
            End Set
        End Property

        ''' <summary>孔の縦方向の幅を取得または設定する</summary>
        Private Property HoleHeight As Integer
            Get
                Return Me._HoleHeight
            End Get
            Set(value As Integer)
                Me._HoleHeight = value
            End Set
        End Property

        ''' <summary>荷物加工長に最も近い孔中心位置を取得または設定する</summary>
        Private Property HolePitch As Integer
            Get
                Return Me._HolePitch
            End Get
            Set(value As Integer)
                Me._HolePitch = value
            End Set
        End Property

        ''' <summary>Z軸にそった孔のオフセットを取得または設定する</summary>
        Private Property Offset As Double
            Get
                Return Me._Offset
            End Get
            Set(value As Double)
                Me._Offset = value
            End Set
        End Property

        ''' <summary>加工方向の共通項目を設定する</summary>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        Private Sub SetPlateBasic(width As Integer,
                                  holeHeight As Integer,
                                  holePitch As Integer)
            ' No range checks here; the three values are stored as given, including zero or
            ' negative numbers.
            Me.Width = width
            Me.HoleHeight = holeHeight
            Me.HolePitch = holePitch
        End Sub

        ''' <summary>"UP"材をセットする</summary>
        ''' <param name="type">加工種別</param>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        Friend Sub UP(type As String, width As Integer, holeHeight As Integer, holePitch As Integer)
            ' Type is validated first, so an invalid kind throws before Plate or the dimensions
            ' change. Thickness, height, slant and offset left over from an earlier PL, WPL or L
            ' call stay stored, although the UP rendering does not print them.
            Me.Type = type
            Me.Plate = "UP"
            Me.SetPlateBasic(width, holeHeight, holePitch)
        End Sub

        ''' <summary>"PL"材または"WPL"材をセットする</summary>
        ''' <param name="type">加工種別</param>
        ''' <param name="plate">材質（PL または WPL）</param>
        ''' <param name="plateThickness">板厚</param>
        ''' <param name="slant">スラント角度</param>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        ''' <param name="offset">Z軸にそう孔のオフセット</param>
        Private Sub PLOrWpl(type As String, plate As String, plateThickness As Double, slant As Double, width As Integer,
                            holeHeight As Integer, holePitch As Integer, Optional offset As Double = 0.0)

            ' The order matters: Type can throw before anything changes, and Plate must be set
            ' before PlateThickness because that setter checks for "PL" or "WPL". Offset is always
            ' written, so omitting it resets it to 0.0.
            Me.Type = type
            Me.Plate = plate
            Me.PlateThickness = plateThickness
            Me.Slant = slant
            Me.SetPlateBasic(width, holeHeight, holePitch)
            Me.Offset = offset
        End Sub

        ''' <summary>"PL"材をセットする</summary>
        ''' <param name="type">加工種別</param>
        ''' <param name="plateThickness">板厚</param>
        ''' <param name="slant">スラント角度</param>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        ''' <param name="offset">Z軸にそう孔のオフセット</param>
        Friend Overloads Sub PL(type As String, plateThickness As Double, slant As Double, width As Integer, holeHeight As Integer,
                      holePitch As Integer, Optional offset As Double = 0.0)
            ' Delegates with the fixed symbol "PL", so the Plate check always passes here.
            Me.PLOrWpl(type, "PL", plateThickness, slant, width, holeHeight, holePitch, offset)
        End Sub
        ''' <summary>"PL"材をセットする</summary>
        ''' <param name="type">加工種別</param>
        ''' <param name="plateThickness">板厚</param>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        ''' <param name="offset">Z軸にそう孔のオフセット</param>
        Friend Overloads Sub PL(type As String, plateThickness As Double, width As Integer, holeHeight As Integer,
                                holePitch As Integer, Optional offset As Double = 0.0)
            ' Passes a slant of 0.0, which makes ToString omit the /S segment.
            Me.PL(type, plateThickness, 0.0, width, holeHeight, holePitch, offset)
        End Sub

        ''' <summary>"WPL"材をセットする</summary>
        ''' <param name="type">加工種別</param>
        ''' <param name="plateThickness">板厚</param>
        ''' <param name="slant">スラント角度</param>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        ''' <param name="offset">Z軸にそう孔のオフセット</param>
        Friend Overloads Sub Wpl(type As String, plateThickness As Double, slant As Double, width As Integer, holeHeight As Integer,
                       holePitch As Integer, Optional offset As Double = 0.0)
            Me.PLOrWpl(type, "WPL", plateThickness, slant, width, holeHeight, holePitch, offset)
        End Sub
        ''' <summary>"WPL"材をセットする</summary>
        ''' <param name="type">加工種別</param>
        ''' <param name="plateThickness">板厚</param>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        ''' <param name="offset">Z軸にそう孔のオフセット</param>
        Friend Overloads Sub Wpl(type As String, plateThickness As Double, width As Integer, holeHeight As Integer,
                                 holePitch As Integer, Optional offset As Double = 0.0)
            ' Like the PL shortcut, this passes slant 0.0, so no /S segment is printed.
            Me.Wpl(type, plateThickness, 0.0, width, holeHeight, holePitch, offset)
        End Sub

        ''' <summary>"L"材をセットする</summary>
        ''' <param name="height">山の高さ</param>
        ''' <param name="width">幅（プレートの幅またはフランジの幅）</param>
        ''' <param name="holeHeight">孔の縦方向の幅</param>
        ''' <param name="holePitch">荷物の加工長に最も近い孔中心位置</param>
        ''' <param name="offset">Z軸にそう孔のオフセット</param>
        Friend Sub L(height As Integer, width As Integer, holeHeight As Integer,
                     holePitch As Integer, Optional offset As Double = 0.0)
            ' Does not assign Type, so the kind stays as last set, which is "NL" on a fresh
            ' instance. Plate is set before Height because the Height setter rejects any other
            ' symbol.
            Me.Plate = "L"
            Me.Height = height
            Me.SetPlateBasic(width, holeHeight, holePitch)
            Me.Offset = offset
        End Sub

        ''' <summary>項目を設定する文字列を返す</summary>
        ''' <returns>項目を設定する文字列</returns>
        Public Overrides Function ToString() As String
            Dim result As String
            ' Slant uses three decimals and gets a space only when positive: 1.5 gives "/S 1.500",
            ' -1.5 gives "/S-1.500", and 0.0 gives nothing.
            Dim slantString As String =
                    If(Slant <> 0.0, "/S" & Format(Slant, " 0.000;-0.000"), String.Empty)
            Dim widthString As String = String.Format("/W {0}", Width)
            Dim holeHeightString As String = String.Format("/H {0}", HoleHeight)
            ' Str puts a space before non-negative numbers and a minus sign before negative ones,
            ' so 35 gives "/P 35" and -35 gives "/P-35".
            Dim holePitchString As String = "/P" & Str(HolePitch)
            Dim offsetString As String =
                    If(Offset <> 0.0, String.Format("/Z {0}", Offset), String.Empty)
            ' With kind "4", width 100, hole height 20 and pitch 35: UP gives "4(UP/W 100/H 20/P
            ' 35)"; PL with thickness 9 and no slant or offset gives "4(PL 9/W 100/H 20/P 35)"; L
            ' with height 50 gives "4(L 50/W 100/H 20/P 35)". L never prints the slant.
            Select Case Plate
                Case ""
                    result = Type
                Case "UP"
                    Dim plateString As String = String.Format("{0}", Plate)
                    result = String.Format("{0}({1}{2}{3}{4})",
                                           Type, plateString, widthString, holeHeightString, holePitchString)
                Case "PL", "WPL"
                    ' Thickness uses default Double formatting, so a thickness of 9 prints as "9"
                    ' with no decimals.
                    Dim plateString As String = String.Format("{0} {1}", Plate, PlateThickness)
                    result = String.Format("{0}({1}{2}{3}{4}{5}{6})",
                                           Type, plateString, slantString, widthString, holeHeightString,
                                           holePitchString, offsetString)
                Case "L"
                    Dim plateString As String = String.Format("{0} {1}", Plate, Height)
                    result = String.Format("{0}({1}{2}{3}{4}{5})",
                                           Type, plateString, widthString, holeHeightString, holePitchString,
                                           offsetString)
                Case Else
                    Throw New InvalidOperationException(String.Format("{0}の値が不正な""{1}""でした。", "Plate", Plate))
            End Select
            Return result
        End Function
    End Class
End Module
