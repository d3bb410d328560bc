''' <summary>
''' Holds the program's settings as shared module state. Most settings are public or friend fields
''' that any code can change, and many are paired with a Default constant that does not initialize
''' them. The packing number property replaces Nothing or empty text with a single space. Settings
''' window bounds are stored as four integers and converted to and from a Rectangle.
''' </summary>
Friend Module Module1
    ''' <summary>
    ''' A single space, not empty text, stands for no packing number; the field starts with it and
    ''' the setter falls back to it.
    ''' </summary>
    Private Const defaultPackingNum As String = " "
    Private _PackingNum As String = defaultPackingNum
    Public Property PackingNum As String
        Get
            Return _PackingNum
        End Get
        Set(ByVal value As String)
            ' Example: setting "" or Nothing stores " ", so the getter returns " "; setting "A1"
            ' stores "A1" unchanged.
            _PackingNum = If(String.IsNullOrEmpty(value), defaultPackingNum, value)
        End Set
    End Property

    ''' <summary>
    ''' Colour 0, set before the front-piece lines are drawn.
    ''' </summary>
    Public Const defCOLOR_0 As Integer = 0
    ''' <summary>
    ''' A pick of a free point, with no snap.
    ''' </summary>
    Public Const SnapPoint As Dravarel.MGDS.Snap = Dravarel.MGDS.Snap.Nothing

    Public processOldStreet As String = " "
    ''' <summary>
    ''' In a Visual Basic declaration list with one As clause, every name takes that type, so all
    ''' three are String.
    ''' </summary>
    Public processDirection, processYoungDirection, processWebDirecton As String
    Public processLimitDate As String
    Public processPaint As String
    Public processLengthErr As String

    Public processPieceNo As Integer

    ''' <summary>
    ''' Both arrays have upper bound 20, so each holds 21 elements, indexes 0 to 20.
    ''' </summary>
    Public processLLine(20) As String, processLWidth(20) As Integer
    Public processPieceNet As String

    Public processUraPiece As Integer

    Public processMinDBLength As Integer '91/05/11
    Public processMinLength As Integer '91/05/12
    Public processAnataka As String '91/05/12
    Public processAnataka2 As String '93/01/08

    Public Const FSWORKS_UPDATE = "96/10/23" '96/10/23 20:00 at MEMO935

    Public userName, installDate, userSerialNumber As String
    Public myDocId As String = ""
    Public computerName As String = ""
    Public Const PWDCONST = 3
    Public userPassword As String

    Public programStartTime As DateTime

    Public Const DATECOUNTUNITS = 31 '100/166
    Public cadLinkUseFlag As Boolean

    ''' <summary>
    ''' Each Default constant pairs with the process field after it.
    ''' </summary>
    Friend Const DefaultIsPieceReversed As Boolean = False
    ''' <summary>
    ''' The Default constants never assign their fields here, so each field starts at its type's
    ''' zero value until set elsewhere; this one starts False.
    ''' </summary>
    Friend processIsPieceReversed As Boolean

    ''' <summary>
    ''' This field starts at 0, which is Rightward, not the Leftward default, and its name differs
    ''' from the constant it pairs with.
    ''' </summary>
    Friend Const DefaultElevationHorizontalDirection As ElevationHorizontalDirection = ElevationHorizontalDirection.Leftward
    Friend processLowerNumberedDirection As ElevationHorizontalDirection
    Friend Const DefaultPlanVerticalDirection As PlanVerticalDirection = PlanVerticalDirection.Upward
    Friend processPlanVerticalDirection As PlanVerticalDirection
    Friend Const DefaultPlanHorizontalDirection As PlanHorizontalDirection = PlanHorizontalDirection.Leftward
    Friend processPlanHorizontalDirection As PlanHorizontalDirection
    ''' <summary>
    ''' Likewise processDrawingType starts as Plan (0) while the default is Elevation (-1).
    ''' </summary>
    Friend Const DefaultDrawingType As DrawingType = DrawingType.Elevation
    Friend processDrawingType As DrawingType
    Friend Const DefaultPieceHole As HoleType = HoleType.OneHole
    Friend processPieceHole As HoleType

    Public processClearance As Single
    Public process2HoleClearance As Single
    Public process2HolePitch As String

    ''' <summary>
    ''' The field starts as Outside (0); the default Inside is -1.
    ''' </summary>
    Friend Const DefaultBackPlatePosition As BackPlatePosition = BackPlatePosition.Inside
    Friend processBackPlatePosition As BackPlatePosition
    Public processThickness As String

    Friend Const DefaultUseDualPieceClearance As Boolean = True
    Friend processUseDualPieceClearance As Boolean
    Friend Const DefaultDualPieceClearance As Double = 2
    Friend processDualPieceClearance As Double
    ''' <summary>
    ''' This default pairs with processWinClear despite the differing name.
    ''' </summary>
    Friend Const DefaultIsOpeningsClearanceEnabled As Boolean = True
    Friend processWinClear As Boolean

    ''' <summary>
    ''' Both length fields start at 0 until assigned, so until then the minimum and maximum are
    ''' equal.
    ''' </summary>
    Friend Const DefaultMinJikuPieceLength As Double = 7
    Friend processMinJikuPieceLength As Double
    Friend Const DefaultMaxJikuPieceLength As Double = 60
    Friend processMaxJikuPieceLength As Double
    Friend Const DefaultIncludeOtherLayers As Boolean = False
    Friend processIncludeOtherLayers As Boolean

    Public processShutterTB As String
    Public processShutterRL As String
    Public processMagusaTB As String
    Public processMagusaRL As String

    Friend Const DefaultIsWindowSingleHole As Boolean = True
    Friend processIsWindowSingleHole As Boolean
    Friend Const DefaultIncludeOnlyPieceColor As Boolean = False
    Friend processIncludeOnlyPieceColor As Boolean
    Friend Const DefaultIs2cwAnglePiece As Boolean = False
    Friend processIs2cwAnglePiece As Boolean
    Friend Const DefaultEnableThroughHole As Boolean = False
    Public processEnableThroughHole As Boolean

    Public ncPath As String
    Public workPath As String
    Public projectPath As String
    Public editFilename As String

    '作図設定
    Public processProject, processTopName, processBtmName, processStreetName As String
    Public maxLLine As Integer

    Public slantClear As Single

    Public processAibanAdjust As Integer

    Public processSlantAngle As Integer

    '出力色指定
    Public processGetWindowColor As Integer
    Public processUndetFSColor As Integer
    Public undetColor As Integer
    Public autoCheck As Integer

    Friend Const DefaultOnlyConvertSolidLines As Boolean = True
    Public processOnlyConvertSolidLines As Boolean

    Public processHd As String

    Public printerFontName As String
    Public mdFontSize1 As Single
    Public mdFontSize2 As Single
    Public mdFontSize3 As Single
    ''' <summary>
    ''' Upper bound 1 gives two sizes, at indexes 0 and 1.
    ''' </summary>
    Public printerFontSize(1) As Single

    ''' <summary>リンク画面位置の記憶</summary>
    Public fsWindowLeft As Integer
    Public fsWindowTop As Integer
    Public fsWindowRight As Integer
    Public fsWindowBottom As Integer
    Public gdsWindowLeft As Integer
    Public gdsWindowTop As Integer
    Public gdsWindowRight As Integer
    Public gdsWindowBottom As Integer

    ''' <summary>
    ''' Auto-implemented, so it starts as AngleOrPlate, the member with value 0.
    ''' </summary>
    Public Property ProcessPieceKind As PieceKind

    ''' <summary>
    ''' Right is Left plus Width and Bottom is Top plus Height, so a rectangle at (10, 20) sized 100
    ''' by 50 yields 10, 20, 110, 70; the ByRef parameters write straight into the variables the
    ''' caller passes.
    ''' </summary>
    Private Sub RectangleToLTRB(ByVal rectangle As Rectangle, ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer)
        left = rectangle.Left
        top = rectangle.Top
        right = rectangle.Right
        bottom = rectangle.Bottom
    End Sub

    ''' <summary>
    ''' FromLTRB rebuilds Width as right minus left and Height as bottom minus top, so it exactly
    ''' reverses SetGlobalSettingWindowBounds.
    ''' </summary>
    Friend Function GetGlobalSettingWindowBounds() As Rectangle
        Return Rectangle.FromLTRB(fsWindowLeft, fsWindowTop, fsWindowRight, fsWindowBottom)
    End Function

    ''' <summary>
    ''' Only the fs fields are written; the gds fields have their own setter taking four integers.
    ''' </summary>
    Friend Sub SetGlobalSettingWindowBounds(ByVal windowBounds As Rectangle)
        RectangleToLTRB(windowBounds, fsWindowLeft, fsWindowTop, fsWindowRight, fsWindowBottom)
    End Sub

    Friend Sub SetGlobalSettingMicroGDSBounds(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
        gdsWindowLeft = left
        gdsWindowTop = top
        gdsWindowRight = right
        gdsWindowBottom = bottom
    End Sub

    ''' <summary>
    ''' Inside equals CInt(True) and Outside equals CInt(False); the other direction, drawing and
    ''' hole enums follow the same -1 and 0 pattern.
    ''' </summary>
    Friend Enum BackPlatePosition As Integer
        Inside = -1
        Outside = 0
    End Enum

    Friend Enum DrawingType As Integer
        Elevation = -1
        Plan = 0
    End Enum

    Friend Enum ElevationHorizontalDirection As Integer
        Leftward = -1
        Rightward = 0
    End Enum

    Friend Enum HoleType As Integer
        OneHole = -1
        TwoHole = 0
    End Enum

    ''' <summary>
    ''' Unlike the other enums, this one uses 0 and 1.
    ''' </summary>
    Public Enum PieceKind As Integer
        AngleOrPlate = 0
        PlateOnly = 1
    End Enum

    Friend Enum PlanHorizontalDirection As Integer
        Leftward = -1
        Rightward = 0
    End Enum

    Friend Enum PlanVerticalDirection As Integer
        Upward = -1
        Downward = 0
    End Enum

End Module
