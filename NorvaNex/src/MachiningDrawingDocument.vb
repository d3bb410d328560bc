' Draws cross-section symbols of steel members for the machining drawing's three-direction view
' through Cad and HECad calls, in drawing units where CM (567) is one centimetre. DrawCrossSection
' reads a colon-delimited type token from the object name and hands off to drawers anchored on
' (xOrg, yHi), whose outlines lie between yHi-708 and yHi-1275, or to drawers centred on (xOrg,
' yHi-991), each returning a distance such as the 283.5 half-width of a 567 square.
' DrawMagusaCrossSectionPart turns a face and a side into an angle, then draws each C-channel or
' square pipe as a named object, shifted by a clamped, scaled distance and rotated.
' CrossSectionOn3Direction is a separate dispatcher that also draws dotted centre lines. Line
' style, character style, selection and the current primitive live in the CAD session, so the code
' deselects and sets a style before drawing, and selects the current primitive before moving or
' rotating it.
Option Explicit On

Imports System.Text.RegularExpressions
Imports NorvaNex.HECad
Imports HECad.DrawText
Imports Dravarel.MGDS
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

''' <summary>
''' Every member is Shared and works only through the CAD session state. Calls draw immediately, and
''' no result is held in this class.
''' </summary>
Friend Class MachiningDrawingDocument

    Private Const CM As Double = 567    ' 1cm = 567mm（1:200時）

    ''' <summary>
    ''' The private constructor blocks instances, so the class is used only through its Shared
    ''' members.
    ''' </summary>
    Private Sub New()

    End Sub

#Region "各部加工 3方向外観図"

#Region "各部加工 3方向外観図 C型鋼断面部品"
    ''' <summary>
    ''' Two values only. GetRotationAngleDegree maps each one, with the face name, to an opposite
    ''' quarter-turn angle.
    ''' </summary>
    Public Enum Position
        Right
        Left
    End Enum

    ''' <summary>
    ''' 回転角（度）
    ''' </summary>
    ''' <param name="left3D">3方向外観の左パース（マグサパーツが見ている面の図面上：向き）</param>
    ''' <param name="pos">回転方向（左|右）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRotationAngleDegree(left3D As String, pos As Position) As Double
        ' Right and Left give opposite angles for the same face: 奥 is 270 for Right and 90 for
        ' Left, and 前 is the reverse. Any other left3D throws NorvaNexException with the value in
        ' brackets. A pos outside the enum throws ArgumentOutOfRangeException.
        Select Case pos
            Case Position.Right
                Select Case left3D
                    Case "奥" : Return 270
                    Case "前" : Return 90
                    Case Else : Throw New NorvaNexException("3方向合成の属性データが正しくありません [" & left3D & "]")
                End Select
            Case Position.Left
                Select Case left3D
                    Case "奥" : Return 90
                    Case "前" : Return 270
                    Case Else : Throw New NorvaNexException("3方向合成の属性データが正しくありません [" & left3D & "]")
                End Select
            Case Else : Throw New ArgumentOutOfRangeException("pos")
        End Select
    End Function

    ''' <summary>
    ''' 各部加工3方向外観図のL型、C型のうちC型鋼をレイヤ"JZ"へ描く
    ''' </summary>
    ''' <param name="left3D">3方向外観の左パース（マグサパーツが見ている面の図面上：向き）</param>
    ''' <param name="anyMagusa">現物合わせを使用するマグサ情報（配列）</param>
    ''' <param name="pos">配置方向（左|右）</param>
    ''' <param name="center">基点</param>
    ''' <remarks></remarks>
    Public Shared Sub DrawMagusaCrossSectionPart(left3D As String,
                                                 anyMagusa As List(Of DistributedDrawingDocument.MagusaInfo3Direction.MagusaInfo),
                                                 pos As Position,
                                                 center As Cad.Vector)
        ' The angle is looked up once, before the loop. An unrecognised left3D therefore throws
        ' NorvaNexException even when anyMagusa is empty, and nothing is drawn.
        Dim rotationAngle As Double = GetRotationAngleDegree(left3D, pos)

        ' Each entry is drawn on its own at the same centre, offset by its own Distance. List
        ' order only sets drawing order, and an empty list draws nothing after the angle check.
        For Each magusa In anyMagusa
            ' The prefix test is case-sensitive. A BeamType that starts with neither "C-" nor "K-"
            ' is skipped without drawing or error.
            If magusa.BeamType.StartsWith("C-") Then
                Dim isMirror As Boolean = False
                ' Only the exact value "左" flips the channel. Any other WebDirection, including an
                ' empty one, keeps the default opening.
                If magusa.WebDirection = "左" Then
                    isMirror = True
                End If
                ' The real Distance is passed unscaled. The callee converts and clamps it, so two
                ' members farther apart than the clamp can land on the same spot.
                DrawAMagusaCrossSectionCChannel(center, isMirror, magusa.Distance, rotationAngle)
            ElseIf magusa.BeamType.StartsWith("K-") Then
                DrawAMagusaCrossSectionKakuPipe(center, magusa.Distance, rotationAngle)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 縦連マグサの断面部品をC型鋼：1つ、描画
    ''' </summary>
    ''' <param name="center">基準点</param>
    ''' <param name="isMirror">左右反転するか</param>
    ''' <param name="realDistance">実寸間隔[mm]</param>
    ''' <param name="rotateDegree">角度：左方向：90,右方向:270</param>
    ''' <remarks></remarks>
    Private Shared Sub DrawAMagusaCrossSectionCChannel(center As Cad.Vector, isMirror As Boolean, realDistance As Double, rotateDegree As Double)
        ' The Using block spans creation, drawing, selection, move and rotation. Dispose runs even
        ' if one of the CAD calls throws.
        Using New CurrentPrimitiveStateSaver
            ' The named object is created at the centre before any geometry is drawn. The outline
            ' and the selection that follow come after it, in this order.
            Cad.CreateObject("CrossSection:C", center)

            ' The style is reset to DEFAULT here, so the outline does not take on a dotted style
            ' left by an earlier unknown-part drawing.
            Cad.DeselectAll() : Cad.SetLineStyle("DEFAULT")
            ' The C outline is drawn centred on the given point, spanning ±141.75 across and
            ' ±283.5 vertically. The move and rotation below therefore start from a symmetric
            ' shape.
            DrawCrossSectionCChannel(center.x, center.y)
            ' The current primitive is selected so that the CurObj move and rotate calls below act
            ' on the outline just drawn.
            HECad.CurPriSelectionFirst()

            ' 回転後に移動すると面倒なので、先に移動
            Using New SetAxesOrgStateSaver
                ' The axes origin is placed on the centre, so the rotations below turn the part
                ' about that point rather than the drawing origin.
                HECad.SetAxesOrg(center.x, center.y, 0)

                ' Mirroring is done as a half turn about the centre, before the move. The half
                ' turn therefore reverses only the opening of the C and not the direction of the
                ' offset.
                If isMirror Then
                    HECad.CurObjRotateFromDegree(180)
                End If
                ' The offset is applied along x before the turn. Example: realDistance 50 becomes
                ' 283.5 along x, and the 90° or 270° turn then carries it onto the vertical axis
                ' with the part.
                HECad.CurObjMove(RealDistanceToMachiningDrawingDistance(realDistance), 0, 0)
                ' The angle comes from GetRotationAngleDegree, which gives 90 or 270. Both quarter
                ' turns are about the centre, so the same x offset serves either side, with its
                ' sign reversed between them.
                HECad.CurObjRotateFromDegree(rotateDegree)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' 縦連マグサの断面部品を角パイプ：1つ、描画
    ''' </summary>
    ''' <param name="center">基準点</param>
    ''' <param name="realDistance">実寸間隔[mm]</param>
    ''' <param name="rotateDegree">角度：左方向：90,右方向:270</param>
    ''' <remarks></remarks>
    Private Shared Sub DrawAMagusaCrossSectionKakuPipe(center As Cad.Vector, realDistance As Double, rotateDegree As Double)
        ' This follows the same steps as the C-channel version but has no mirror step. The square
        ' pipe looks the same after a half turn.
        Using New CurrentPrimitiveStateSaver
            Cad.CreateObject("CrossSection:K", center)

            Cad.DeselectAll() : Cad.SetLineStyle("DEFAULT")
            ' The default pipe is a full CM square, 567 per side, with an inner square shrunk by
            ' 28.35 per edge.
            DrawCrossSectionKakuPipeAtCenter(center)
            HECad.CurPriSelectionFirst()

            ' 回転後に移動すると面倒なので、先に移動
            Using New SetAxesOrgStateSaver
                HECad.SetAxesOrg(center.x, center.y, 0)
                ' The offset is scaled and clamped the same way as for the C-channel and is moved
                ' before the quarter turn, so it ends up vertical.
                HECad.CurObjMove(RealDistanceToMachiningDrawingDistance(realDistance), 0, 0)
                HECad.CurObjRotateFromDegree(rotateDegree)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' '実寸間隔[mm]を各部加工図での間隔[mm]に変換する
    ''' （最大間隔になるとはみ出してしまうため、上下各1.25cmまで間隔をとり、それ以上になる場合は1.25cmのまま描画する）
    ''' </summary>
    ''' <param name="realDistance">実寸間隔[mm]（上への移動が正、下への移動が負）</param>
    ''' <returns>各部加工図での間隔[mm]（上への移動が正、下への移動が負）</returns>
    ''' <remarks></remarks>
    Private Shared Function RealDistanceToMachiningDrawingDistance(realDistance As Double) As Double
        ' The value is divided by 100 before scaling, so 100 real units map to one CM. Example:
        ' 120 gives 680.4, and -30 gives -170.1.
        Dim distance As Double = realDistance / 100 * CM
        ' The result is clamped to ±1.25 CM (±708.75). Example: 200 would give 1134 and is
        ' returned as 708.75, and -150 gives -708.75. This limit matches the half-length of the
        ' lines drawn by DrawCrossSectionCenterLine.
        If CM * 1.25 < distance Then
            Return CM * 1.25
        ElseIf distance < -CM * 1.25 Then
            Return -CM * 1.25
        Else
            Return distance
        End If

    End Function

    ''' <summary>
    ''' 各部加工3方向外観図のL型、C型のうちC型鋼をレイヤ"JZ"へ描く
    ''' </summary>
    ''' <param name="objectName">部品名称</param>
    '''<param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <param name="beamType">C型鋼の場合のみ用いる。  
    '''                        部品の種類</param>
    ''' <param name="direction">部品の向き</param>
    ''' <param name="charStyle">現在の文字スタイル設定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSection(objectName As String, xOrg As Single, yHi As Single, beamType As String, direction As String, charStyle As String) As Double
        ' The centre-based drawers use yHi-991 as their centre. That is about the middle of the
        ' band from yHi-708 to yHi-1275 used by the corner-anchored drawers (708 + 283.5 = 991.5),
        ' so both kinds line up.
        Dim TmpVct As New Cad.Vector(xOrg, yHi - 991, 0)

        ' DEFAULT is set once before dispatch and no branch below changes the line style. Only the
        ' unknown-part fallback switches to dotted.
        Cad.DeselectAll() : Cad.SetLineStyle("DEFAULT")

        ' ----------------------
        ' 各部加工3方向外観図のL型、C型のうちC型鋼をレイヤ"JZ"へ描く
        ' ----------------------
        Dim Distance As Double
        ' Tokens are matched with their colons, so ":C:" does not match inside ":2CC:", and ":KC:"
        ' does not match inside ":2KC:". If a name holds several tokens, the first test in this
        ' order wins.
        If InStr(objectName, ":2CB:") > 0 Then
            ' The 2CB, 2CC, 2CW, C, MC, 2MC, KC and 2KC drawers take the raw xOrg and yHi. K, L,
            ' 2L, H, V and the fallback take the computed centre vector.
            Distance = DrawCrossSection2CB(xOrg, yHi, direction)      ' 2CB材
        ElseIf InStr(objectName, ":K:") > 0 Then
            ' For K, beamType sets the width-to-height ratio and direction chooses which side gets
            ' scaled, so an unparsable beamType still draws, using a 100 by 100 ratio.
            Distance = DrawCrossSectionKakuPipe(TmpVct, beamType, direction)          ' K材
        ElseIf InStr(objectName, ":2CC:") > 0 Then
            Distance = DrawCrossSection2CC(xOrg, yHi)      ' 2CC材
        ElseIf InStr(objectName, ":2CW:") > 0 Then
            Distance = DrawCrossSection2CW(xOrg, yHi, beamType, direction, charStyle)      ' 2CW材
        ElseIf InStr(objectName, ":C:") > 0 Then
            Distance = DrawCrossSectionC(xOrg, yHi, direction)       ' C材
        ElseIf InStr(objectName, ":MC:") > 0 Then
            Distance = DrawCrossSectionMC(xOrg, yHi)      ' MC材
        ElseIf InStr(objectName, ":2MC:") > 0 Then
            ' The 2MC, 2KC and 2CW drawers read a single character out of beamType for their
            ' label. That parse runs before any geometry is drawn.
            Distance = DrawCrossSection2MC(xOrg, yHi, beamType, charStyle) ' 2MC材
        ElseIf InStr(objectName, ":KC:") > 0 Then
            Distance = DrawCrossSectionKC(xOrg, yHi)      ' KC材
        ElseIf InStr(objectName, ":2KC:") > 0 Then
            Distance = DrawCrossSection2KC(xOrg, yHi, beamType, charStyle) ' 2KC材
        ElseIf InStr(objectName, ":L:") > 0 Then
            Distance = DrawCrossSectionL(TmpVct)       ' L材
        ElseIf InStr(objectName, ":2L:") > 0 Then
            Distance = DrawCrossSection2L(TmpVct)       ' 2L材
        ElseIf InStr(objectName, ":H:") > 0 Then
            ' H always draws at CM width, and its height follows the ratio of the two numbers in
            ' beamType.
            Distance = DrawCrossSectionH(TmpVct, beamType)       ' H材
        ElseIf InStr(objectName, ":V:") > 0 Then
            Distance = DrawCrossSectionV(TmpVct)       ' V材
        Else
            ' Unknown names are drawn as a full-size square pipe in the dotted style. That style
            ' stays set in the session after this call returns.
            Cad.SetLineStyle("点線01")
            Distance = DrawCrossSectionUnknown(TmpVct)      ' 不明部品
        End If

        ' The returned distance is whatever the chosen drawer reported, for example 283.5 for the
        ' 567-wide shapes and 141.75 for the narrow C, MC, KC and L shapes.
        Return Distance
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（2CB)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <param name="direction">部品の向き</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSection2CB(xOrg As Single,
                                                yHi As Single,
                                                direction As String) As Double
        ' Only the exact string "縦" takes the first branch. Every other direction value, including
        ' an empty one, draws the second layout.
        If direction = "縦" Then
            '---(2CBX)-------------------------------------------------------
            ' 外形
            Dim mytmpVct As New Cad.Vector
            ' The outer square is 567 wide, running from xOrg-283 to xOrg+284, and 567 tall,
            ' running from yHi-708 down to yHi-1275.
            mytmpVct.x = xOrg - 283 : mytmpVct.y = yHi - 708   '56.7
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 567
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.y += 567
            Cad.LineTo(mytmpVct)
            '中柱外面
            mytmpVct.x = xOrg : mytmpVct.y = yHi - 708
            Cad.MoveTo(mytmpVct) : mytmpVct.y -= 113
            Cad.LineTo(mytmpVct)
            mytmpVct.x = xOrg : mytmpVct.y = yHi - 1275
            Cad.MoveTo(mytmpVct) : mytmpVct.y += 113
            ' A single inner outline runs 28.3 inside the square around both halves. It turns in
            ' at xOrg±28.3 to meet the split strokes, leaving a 56.7-wide bridge between yHi-821
            ' and yHi-1162.
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 1275 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg - 283 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 708 - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 821
            Cad.LineTo(mytmpVct) : mytmpVct.x += 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 708 - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg + 283 - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 1275 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 1162
            Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg
            Cad.LineTo(mytmpVct)
        Else
            '---(2CBY)------------------------------------------------------
            ' 外形
            Dim mytmpVct As New Cad.Vector
            ' This layout turned sideways draws the same 567 outer square as the 縦 branch.
            mytmpVct.x = xOrg - 283 : mytmpVct.y = yHi - 708   '56.7
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 567
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.y += 567
            Cad.LineTo(mytmpVct)
            ' A stroke of 113 runs in from the left edge at mid-height yHi-991. The matching
            ' stroke from the right edge starts the inner path below.
            mytmpVct.x = xOrg - 283 : mytmpVct.y = yHi - 991   '28.3
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct)
            mytmpVct.x = xOrg + 283 : mytmpVct.y = yHi - 991
            ' The path traces two stacked inner outlines, 226.2 tall, around a 56.7 gap at
            ' mid-height. Its steps sum to zero, so it closes back at (xOrg+170, yHi-991).
            Cad.MoveTo(mytmpVct) : mytmpVct.x -= 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x += 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct)
        End If

        ' The shape is 567 wide in both branches, so half of that, 283.5, is returned.
        Return 567 / 2
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（2CC)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSection2CC(xOrg As Single, yHi As Single) As Double
        Dim mytmpVct As New Cad.Vector
        ' The left half starts at xOrg-283 and closes on xOrg. It has an outer rectangle with
        ' 113-tall returns and an inner wall 28.3 inside it.
        mytmpVct.x = xOrg - 283 : mytmpVct.y = yHi - 708 - 113  '56.7
        Cad.MoveTo(mytmpVct) : mytmpVct.y += 113
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg
        Cad.LineTo(mytmpVct) : mytmpVct.y -= 567
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg - 283
        Cad.LineTo(mytmpVct) : mytmpVct.y += 113
        Cad.LineTo(mytmpVct) : mytmpVct.x += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y - 113 + 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg - 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 708 - 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg - 283 + 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 708 - 113
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg - 283
        Cad.LineTo(mytmpVct)

        ' The right half mirrors the left across xOrg, from xOrg to xOrg+283. Together the halves
        ' span 567, which gives the 283.5 returned.
        mytmpVct.x = xOrg : mytmpVct.y = yHi - 708 - 113  '56.7
        Cad.MoveTo(mytmpVct) : mytmpVct.y = yHi - 708
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg + 283
        Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 1275
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg
        Cad.LineTo(mytmpVct) : mytmpVct.y += 113
        Cad.LineTo(mytmpVct) : mytmpVct.x += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y - 113 + 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg + 283 - 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 708 - 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg + 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = yHi - 708 - 113
        Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg
        Cad.LineTo(mytmpVct)

        Return 567 / 2
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（2CW)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <param name="beamType">部品の種類</param>
    ''' <param name="direction">部品の向き</param>
    ''' <param name="charStyle">現在の文字スタイル設定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSection2CW(xOrg As Single,
                                                yHi As Single,
                                                beamType As String,
                                                direction As String,
                                                charStyle As String) As Double
        'C　型部品名称作成
        Dim xpos As Integer, xpos2 As Integer
        ' xpos is the first "x" and xpos2 is the next one after it, so xpos+xpos2 is the second
        ' "x". The character just before it becomes the label. Example: "C-100x50x20" gives 6 and
        ' 3, and character 8 is "0". With no "x" at all, Mid gets start -1 and throws
        ' ArgumentException, in either direction.
        xpos = InStr(beamType, "x")
        xpos2 = InStr(Mid(beamType, xpos + 1), "x")
        Dim mojiC, mojikasu As String
        mojiC = Mid(beamType, xpos + xpos2 - 1, 1)   '厚さ値

        '90度回転用パラメータセット変数
        Dim mytmpVct As New Cad.Vector
        If direction = "縦" Then
            '---(2CWX)--------------------------------------------------------------
            ' 外形
            mytmpVct.x = xOrg + 283 : mytmpVct.y = yHi - 821  '    ~
            ' In the 縦 layout two C outlines, each 240 wide, sit back to back. The right one runs
            ' from xOrg+43 to xOrg+283 and opens to the right. The inner wall is 28.3 in at the
            ' returns and 56.7 overall.
            Cad.MoveTo(mytmpVct) : mytmpVct.y += 113
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 240   '56.7*4/2=113.4  上下のＣ間とその半分
            Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.x += 240
            Cad.LineTo(mytmpVct) : mytmpVct.y += 113
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y - 113 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 240 + 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 240 - 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y - 113 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg + 283
            Cad.LineTo(mytmpVct)                                        '    ∫
            ' The left C mirrors the right one from xOrg-283 to xOrg-43 and opens to the left,
            ' leaving an 86-wide gap centred on xOrg.
            mytmpVct.x = xOrg - 283 : mytmpVct.y = yHi - 821
            Cad.MoveTo(mytmpVct) : mytmpVct.y += 113
            Cad.LineTo(mytmpVct) : mytmpVct.x += 240
            Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 240
            Cad.LineTo(mytmpVct) : mytmpVct.y += 113
            Cad.LineTo(mytmpVct) : mytmpVct.x += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y - 113 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 240 - 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 240 + 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y - 113 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = xOrg - 283
            Cad.LineTo(mytmpVct)

            ' 外線
            mytmpVct.x = xOrg + 283 - 240 : mytmpVct.y = yHi - 821 + 113 - 567
            ' Short ticks of 56.7 drop below the bottom edge (yHi-1275) at the inner sides of the
            ' two Cs, xOrg±43.
            Cad.MoveTo(mytmpVct) : mytmpVct.y -= 56.7 '28.3
            Cad.LineTo(mytmpVct)
            mytmpVct.x = xOrg - 283 + 240 : mytmpVct.y = yHi - 821 + 113 - 567
            Cad.MoveTo(mytmpVct) : mytmpVct.y -= 56.7 '28.3
            Cad.LineTo(mytmpVct)

            ' 文字列型鋼名
            mytmpVct.x = xOrg           '寸法用の点をセット
            ' SetCharStyle changes the session's character style, and that setting stays in place
            ' after this call.
            Cad.DeselectAll() : Cad.SetCharStyle(charStyle)
            mojikasu = "JUSTIFICATION=TC"
            Cad.CreateTextEx(mojiC, mytmpVct, mojikasu)
        Else
            '---(2CWY)-----------------------------------------------------------------
            ' 外形 ◁
            mytmpVct.x = xOrg + 171 : mytmpVct.y = yHi - 708
            ' In the sideways layout the two Cs, each 240 tall, are stacked. The top one runs from
            ' yHi-708 to yHi-948 and opens upward between xOrg-170 and xOrg+171. This branch draws
            ' no label.
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113     '28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 240     '56.7*4/2=113.4
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y += 240
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y += 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3 ' CM(縦)/2=283.5
            Cad.LineTo(mytmpVct) ' 　▷
            ' The bottom C mirrors the top one from yHi-1275 up to yHi-1035 and opens downward,
            ' leaving an 87 gap at mid-height.
            mytmpVct.x = xOrg + 171 : mytmpVct.y = yHi - 1275
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 240
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 240
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct)
        End If

        ' Both layouts span 567 in their longer direction, and 283.5 is returned for either one.
        Return 567 / 2
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（C)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <param name="direction">部品の向き</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSectionC(xOrg As Single, yHi As Single, direction As String) As Double
        Dim mytmpVct As New Cad.Vector
        If direction = "縦" Then
            '---(CX)--------------------------------------------------------------
            ' 外形
            mytmpVct.x = xOrg - 142 : mytmpVct.y = yHi - 821   '    ∫
            ' The 縦 outline is only 283 wide, from xOrg-142 to xOrg+141, and 567 tall. Its
            ' 113-tall returns leave it open on the left between yHi-821 and yHi-1162.
            Cad.MoveTo(mytmpVct) : mytmpVct.y += 113
            Cad.LineTo(mytmpVct) : mytmpVct.x += 283    '56.7*5
            Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 283
            Cad.LineTo(mytmpVct) : mytmpVct.y += 113
            Cad.LineTo(mytmpVct)

            ' The inner outline runs 28.3 inside the outer one and closes back on the starting
            ' point at xOrg-142.
            mytmpVct.x = xOrg - 142 : mytmpVct.y = yHi - 821   '    ～
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + 113 - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 283 - 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y - CM + 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 283 + 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + 113 - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 28.3
            Cad.LineTo(mytmpVct)
            ' This branch returns early with half of its 283 width. The sideways branch below
            ' returns 283.5 because it lies 567 wide.
            Return 567 / 4
        Else
            '---(CY)------------------------------------------------------------
            ' 外形 ←
            mytmpVct.x = xOrg + 171 : mytmpVct.y = yHi - 850
            ' The sideways C spans xOrg-283 to xOrg+284 and yHi-850 to yHi-1133. It opens upward
            ' between xOrg-170 and xOrg+171.
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113     '28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 283      '56.7*5
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y += 283
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct)

            Return 567 / 2
        End If

    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（MC)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSectionMC(xOrg As Single, yHi As Single) As Double
        '---(MC)--------------------------------------------------------------
        ' 外形
        Dim mytmpVct As New Cad.Vector
        ' The outer edge is a 283-wide, 567-tall rectangle. The two inner flange edges are slopes:
        ' each rises 28.3 over about 226 from the 28.3 point at the open side, and the web is 56.7
        ' thick.
        mytmpVct.x = xOrg - 142 : mytmpVct.y = yHi - 708
        Cad.MoveTo(mytmpVct) : mytmpVct.x += 283
        Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
        Cad.LineTo(mytmpVct) : mytmpVct.x -= 283
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        ' The x and y are both changed before the next LineTo, so this segment is drawn
        ' diagonally, giving the sloped inner face of the lower flange.
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 283 - 56.7
        mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7 * 2
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 283 + 56.7
        mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct)
        Return 567 / 4
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（2MC)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <param name="beamType">部品の種類</param>
    ''' <param name="charStyle">現在の文字スタイル設定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSection2MC(xOrg As Single,
                                                yHi As Single,
                                                beamType As String,
                                                charStyle As String) As Double
        'C　型部品名称作成
        Dim xpos As Integer, xpos2 As Integer
        xpos = InStr(beamType, "x")
        xpos2 = InStr(Mid(beamType, xpos + 1), "x")
        Dim mojiC, mojikasu As String
        mojiC = Mid(beamType, xpos + xpos2 - 1, 1)   '厚さ値

        ' 外形
        Dim mytmpVct As New Cad.Vector
        ' The right part spans xOrg+56 to xOrg+296 and opens to the right. It uses the same
        ' sloped-flange steps as MC, but with a 240 width.
        mytmpVct.x = xOrg + 296 : mytmpVct.y = yHi - 708
        Cad.MoveTo(mytmpVct) : mytmpVct.x -= 240   '56.7
        Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
        Cad.LineTo(mytmpVct) : mytmpVct.x += 240
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3   ', (1*6)厚
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 240 + 56.7
        mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7 * 2
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 240 - 56.7
        mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct)

        ' The left part mirrors the right one from xOrg-296 to xOrg-56, leaving a 112 gap centred
        ' on xOrg.
        mytmpVct.x = xOrg - 296 : mytmpVct.y = yHi - 708
        Cad.MoveTo(mytmpVct) : mytmpVct.x += 240   '56.7
        Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
        Cad.LineTo(mytmpVct) : mytmpVct.x -= 240
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 240 - 56.7
        mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7 * 2
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 240 + 56.7
        mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct)

        ' 外線
        mytmpVct.x = xOrg + 296 - 240 : mytmpVct.y = yHi - 821 + 113 - 567
        ' Ticks of 56.7 drop below yHi-1275 at the inner sides, xOrg±56. The label is placed at
        ' the lower end of the last tick.
        Cad.MoveTo(mytmpVct) : mytmpVct.y -= 56.7
        Cad.LineTo(mytmpVct)
        mytmpVct.x = xOrg - 296 + 240 : mytmpVct.y = yHi - 821 + 113 - 567
        Cad.MoveTo(mytmpVct) : mytmpVct.y -= 56.7
        Cad.LineTo(mytmpVct)

        ' 文字列型鋼名
        mytmpVct.x = xOrg
        ' The same label steps as 2CW apply: the session character style is changed, and the
        ' single character is justified top-centre below the ticks.
        Cad.DeselectAll() : Cad.SetCharStyle(charStyle)
        mojikasu = "JUSTIFICATION=TC"
        Cad.CreateTextEx(mojiC, mytmpVct, mojikasu)

        ' The parts reach ±296, but 283.5 is still returned.
        Return 567 / 2
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（KC)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSectionKC(xOrg As Single, yHi As Single) As Double
        '---(KC)--------------------------------------------------------------
        ' 外形
        Dim mytmpVct As New Cad.Vector
        ' This has the MC outline with straight flanges. The inner edge runs 28.3 in from the top,
        ' bottom and web, with no slopes.
        mytmpVct.x = xOrg - 142 : mytmpVct.y = yHi - 708
        Cad.MoveTo(mytmpVct) : mytmpVct.x += 283
        Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
        Cad.LineTo(mytmpVct) : mytmpVct.x -= 283
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 283 - 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 283 + 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct)
        Return 567 / 4
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（2KC)
    ''' </summary>
    ''' <param name="xOrg">基点</param>
    ''' <param name="yHi">基点</param>
    ''' <param name="beamType">部品の種類</param>
    ''' <param name="charStyle">現在の文字スタイル設定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DrawCrossSection2KC(xOrg As Single,
                                                yHi As Single,
                                                beamType As String,
                                                charStyle As String) As Double
        'C　型部品名称作成
        Dim xpos As Integer, xpos2 As Integer
        xpos = InStr(beamType, "x")
        xpos2 = InStr(Mid(beamType, xpos + 1), "x")
        Dim mojiC, mojikasu As String
        mojiC = Mid(beamType, xpos + xpos2 - 1, 1)   '厚さ値

        ' 外形
        Dim mytmpVct As New Cad.Vector
        ' The left part spans xOrg-296 to xOrg-56 and opens to the left. Its flanges and web are
        ' 28.3 thick.
        mytmpVct.x = xOrg - 296 : mytmpVct.y = yHi - 708
        Cad.MoveTo(mytmpVct) : mytmpVct.x += 240   '56.7
        Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
        Cad.LineTo(mytmpVct) : mytmpVct.x -= 240
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3   ', (1*6)厚
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 240 - 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 240 + 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct)

        ' The right part mirrors the left one from xOrg+56 to xOrg+296 and opens to the right.
        mytmpVct.x = xOrg + 296 : mytmpVct.y = yHi - 708
        Cad.MoveTo(mytmpVct) : mytmpVct.x -= 240   '56.7
        Cad.LineTo(mytmpVct) : mytmpVct.y -= CM
        Cad.LineTo(mytmpVct) : mytmpVct.x += 240
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x - 240 + 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y = mytmpVct.y + CM - 56.7
        Cad.LineTo(mytmpVct) : mytmpVct.x = mytmpVct.x + 240 - 28.3
        Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
        Cad.LineTo(mytmpVct)

        ' 外線
        mytmpVct.x = xOrg + 296 - 240 : mytmpVct.y = yHi - 821 + 113 - 567
        Cad.MoveTo(mytmpVct) : mytmpVct.y -= 56.7
        Cad.LineTo(mytmpVct)
        mytmpVct.x = xOrg - 296 + 240 : mytmpVct.y = yHi - 821 + 113 - 567
        Cad.MoveTo(mytmpVct) : mytmpVct.y -= 56.7
        Cad.LineTo(mytmpVct)

        ' 文字列型鋼名
        mytmpVct.x = xOrg
        ' The label is the same character taken from beamType, placed top-centre at xOrg below the
        ' ticks, as in 2MC.
        Cad.DeselectAll() : Cad.SetCharStyle(charStyle)
        mojikasu = "JUSTIFICATION=TC"
        Cad.CreateTextEx(mojiC, mytmpVct, mojikasu)

        Return 567 / 2
    End Function

#End Region

#Region "各部加工 3方向外観図 C型鋼の描画中心線"
    ''' <summary>
    ''' With the defaults the C is centred on the drawing origin. The caller's selection and
    ''' transform then place it.
    ''' </summary>
    Private Shared Sub DrawCrossSectionCChannel(Optional ByVal x As Double = 0, Optional ByVal y As Double = 0)
        ' 描画中心線は下の2本
        ' | C
        '-.-
        '---------
        ' | C
        Dim tmpVct As New Cad.Vector(x - 567 / 4, y - 567 / 2, 0)
        ' This is one closed polyline: a 283.5 by 567 outer box with 141.75-deep returns and a
        ' 28.35 wall (567/20), open on the left. The first and last vertices are the same point.
        HECad.Polyline(New Cad.Vector() {tmpVct, _
                                          New Cad.Vector(tmpVct.x + 567 / 2, tmpVct.y, 0), _
                                          New Cad.Vector(tmpVct.x + 567 / 2, tmpVct.y + CM, 0), _
                                          New Cad.Vector(tmpVct.x, tmpVct.y + CM, 0), _
                                          New Cad.Vector(tmpVct.x, tmpVct.y + CM - 567 / 4, 0), _
                                          New Cad.Vector(tmpVct.x + 567 / 20, tmpVct.y + CM - 567 / 4, 0), _
                                          New Cad.Vector(tmpVct.x + 567 / 20, tmpVct.y + CM - 567 / 20, 0), _
                                          New Cad.Vector(tmpVct.x + 567 / 2 - 567 / 20, tmpVct.y + CM - 567 / 20, 0), _
                                          New Cad.Vector(tmpVct.x + 567 / 2 - 567 / 20, tmpVct.y + 567 / 20, 0), _
                                          New Cad.Vector(tmpVct.x + 567 / 20, tmpVct.y + 567 / 20, 0), _
                                          New Cad.Vector(tmpVct.x + 567 / 20, tmpVct.y + 567 / 4, 0), _
                                          New Cad.Vector(tmpVct.x, tmpVct.y + 567 / 4, 0), _
                                          tmpVct})
    End Sub
#End Region

#Region "各部加工 3方向外観図 角パイプの描画"
    ''' <summary>
    ''' 角パイプの描画。基準は中心。この図では真上から見ているため、どちら向き（左右 前後）であってもこれ。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CenterToBottomLeft(center As Cad.Vector, size As Size) As Cad.Vector
        ' Half of the width and height is subtracted, so a 567 square centred at (0,0) starts at
        ' (-283.5, -283.5). z is carried over unchanged.
        Return New Cad.Vector(center.x - size.Width / 2, center.y - size.Height / 2, center.z)
    End Function

    ''' <summary>
    ''' 角パイプの描画。中心指定。大きさ不問
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSectionKakuPipeAtCenter(center As Cad.Vector, size As Size) As Double
        ' The centre is converted to a corner-based rectangle, so that all pipe sizes go through
        ' the same rectangle drawer.
        Return DrawCrossSectionKakuPipe(New Rectangle(CenterToBottomLeft(center, size), size))
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（角パイプ)
    ''' </summary>
    ''' <param name="center">基点</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSectionKakuPipeAtCenter(center As Cad.Vector) As Double
        ' The default pipe is a CM by CM square, used for the magusa pipe and the unknown-part
        ' fallback.
        Dim size As New Size(CM, CM)
        Return DrawCrossSectionKakuPipeAtCenter(center, size)
    End Function

    ''' <summary>
    ''' 角パイプの描画。大きさ指定。＜タテヨコ比＞はここでは不問
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSectionKakuPipe(rectangle As Rectangle) As Double
        ' The half width is read before the rectangle is shrunk, so the return value describes the
        ' outer edge and not the inner one.
        Dim halfWidth As Double = rectangle.Size.Width / 2

        DrawRectangle(rectangle)

        ' 角パイプの厚みの分内側に縮め、その分を描画する。
        rectangle.Inflate(New Size(-28.35, -28.35))
        ' The second rectangle is the inner wall. No fill or join lines are drawn between the two.
        DrawRectangle(rectangle)

        Return halfWidth
    End Function

    ''' <summary>
    ''' Example: "K-100x50" parses to Width 50 and Height 100, a ratio of 0.5. With 縦 the box
    ''' becomes about 283.5 by 567. With any other direction it becomes 567 by 283.5.
    ''' </summary>
    Public Shared Function DrawCrossSectionKakuPipe(center As Cad.Vector, beamType As String, direction As String) As Double
        Dim cmSize As New Size(CM, CM)
        Dim beamSize = BeamTypeToSize(beamType)
        Dim ratio As Double = beamSize.Width / beamSize.Height

        ' Only the exact string "縦" scales the width. Every other value scales the height by the
        ' same ratio.
        If direction = "縦" Then
            cmSize.Width = cmSize.Width * ratio
        Else
            cmSize.Height = cmSize.Height * ratio
        End If

        Return DrawCrossSectionKakuPipeAtCenter(center, cmSize)
    End Function

    Private Shared Function BeamTypeToSize(beamType As String) As Size
        ' The pattern needs a prefix up to the first "-", then two numbers joined by "x" or "X".
        ' Anything after the second number is ignored.
        Dim m As Match = Regex.Match(beamType, "^[^-]+-(\d+)x(\d+)", RegexOptions.IgnoreCase)

        Try
            ' The second number becomes Width and the first becomes Height. Example: "H-200x100"
            ' gives Width 100 and Height 200.
            Return New Size(m.Groups(2).Value,
                            m.Groups(1).Value)
        Catch ex As InvalidCastException
            ' Only InvalidCastException is caught. When a group value cannot be converted, a 100
            ' by 100 size is used instead, which gives a ratio of 1.
            Return New Size(100, 100)
        End Try
    End Function

#End Region

#Region "各部加工 3方向外観図 ピッチの描画"
    Private Shared Sub DrawPitch(actualPosition As CurrentAndPreviousPosition,
                                 drawingPosition As CurrentAndPreviousPosition,
                                 xPosition As Double,
                                 textOptions As String,
                                 charStyle As String)
        ' A label is drawn only when both positions report IsValid and the actual pitch is below
        ' 100. Otherwise nothing is drawn.
        If actualPosition.IsValid AndAlso
           actualPosition.Pitch < 100 AndAlso
           drawingPosition.IsValid Then
            ' The label sits on the given x, halfway between the current and previous drawn
            ' positions, so it follows the drawing's scale and not the actual one.
            Dim point As New Cad.Vector(xPosition, drawingPosition.MiddleOfCurrentAndPrevious, 0)
            ' The numeric pitch is passed as the text, and the justification string decides which
            ' side of the point the label falls on.
            Cad.CreateTextEx(actualPosition.Pitch, point, textOptions)
            ' The character style is set after the text is created, and it stays as the session
            ' style afterwards.
            Cad.SetCharStyle(charStyle)
            HECad.CurPriSelectionFirst()
            ' The new text is selected and turned -90° about its own anchor point, so the label
            ' runs along the vertical.
            HECad.CurPriRotateFromDegree(-90, point)
        End If
    End Sub

    Public Shared Sub DrawPitchTopSide(actualPosition As CurrentAndPreviousPosition,
                                       drawingPosition As CurrentAndPreviousPosition,
                                       xOrg As Double,
                                       flange As Double,
                                       charStyle As String)
        ' The top side puts the anchor flange to the right of xOrg and justifies bottom-centre.
        ' The bottom side mirrors this with xOrg-flange and top-centre.
        DrawPitch(actualPosition, drawingPosition, xOrg + flange, "JUSTIFICATION=BC", charStyle)
    End Sub

    Public Shared Sub DrawPitchBottomSide(actualPosition As CurrentAndPreviousPosition,
                                          drawingPosition As CurrentAndPreviousPosition,
                                          xOrg As Double,
                                          flange As Double,
                                          charStyle As String)
        DrawPitch(actualPosition, drawingPosition, xOrg - flange, "JUSTIFICATION=TC", charStyle)
    End Sub
#End Region

    Public Shared Function DrawCrossSectionV(center As Cad.Vector) As Double
        ' The circle's radius is a quarter of 567 (141.75) and is returned as the V part's
        ' distance.
        Dim myradius As Double = 567 / 4
        Cad.CreateCircle(center.x, center.y, myradius)
        Return myradius
    End Function

    ''' <summary>
    ''' 断面図の中心線（縦・横）を描画する
    ''' </summary>
    ''' <param name="centerX">中心のX</param>
    ''' <param name="centerY">中心のY</param>
    ''' <remarks></remarks>
    Public Shared Sub DrawCrossSectionCenterLine(Optional ByVal centerX As Double = 0, Optional ByVal centerY As Double = 0)
        ' Each line reaches 1.25 CM (708.75) either side of the centre. That is the same limit
        ' that RealDistanceToMachiningDrawingDistance clamps offsets to.
        HECad.Polyline(New Cad.Vector() {New Cad.Vector(centerX, centerY + CM * 1.25, 0),
                                         New Cad.Vector(centerX, centerY - CM * 1.25, 0)})
        HECad.Polyline(New Cad.Vector() {New Cad.Vector(centerX + CM * 1.25, centerY, 0),
                                         New Cad.Vector(centerX - CM * 1.25, centerY, 0)})
    End Sub

    ''' <summary>
    ''' 各部加工用部品を描画する（H)
    ''' </summary>
    ''' <param name="center">基点</param>
    ''' <param name="beamType">部品の種類</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSectionH(center As Cad.Vector, beamType As String) As Double
        ' The width is fixed at CM and the height scales with the beamType ratio. Example:
        ' "H-200x100" gives height 1134, halfHeight 567 and inner half-height 538.65.
        Dim beamSize As Size = BeamTypeToSize(beamType)
        Dim height As Double = beamSize.Height / beamSize.Width * CM
        Dim width As Double = CM
        ' Both the flanges and the web are 28.35 thick, so the web spans ±14.175 about the centre.
        Dim thickness As Double = 28.35
        Dim flangeThickness As Double = thickness
        Dim halfWidth As Double = width / 2
        Dim halfHeight As Double = height / 2
        Dim innerHalfHeight As Double = halfHeight - flangeThickness
        Dim halfWebThickness As Double = thickness / 2

        ' This closed polyline draws flanges across the top and bottom and a vertical web. It
        ' starts and ends at the upper-right corner.
        HECad.Polyline(New Cad.Vector() {New Cad.Vector(center.x + halfWidth, center.y + halfHeight, center.z),
                                         New Cad.Vector(center.x - halfWidth, center.y + halfHeight, center.z),
                                         New Cad.Vector(center.x - halfWidth, center.y + innerHalfHeight, center.z),
                                         New Cad.Vector(center.x - halfWebThickness, center.y + innerHalfHeight, center.z),
                                         New Cad.Vector(center.x - halfWebThickness, center.y - innerHalfHeight, center.z),
                                         New Cad.Vector(center.x - halfWidth, center.y - innerHalfHeight, center.z),
                                         New Cad.Vector(center.x - halfWidth, center.y - halfHeight, center.z),
                                         New Cad.Vector(center.x + halfWidth, center.y - halfHeight, center.z),
                                         New Cad.Vector(center.x + halfWidth, center.y - innerHalfHeight, center.z),
                                         New Cad.Vector(center.x + halfWebThickness, center.y - innerHalfHeight, center.z),
                                         New Cad.Vector(center.x + halfWebThickness, center.y + innerHalfHeight, center.z),
                                         New Cad.Vector(center.x + halfWidth, center.y + innerHalfHeight, center.z),
                                         New Cad.Vector(center.x + halfWidth, center.y + halfHeight, center.z)})

        ' Half the fixed CM width is returned (283.5), whatever the height.
        Return width / 2
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（L)
    ''' </summary>
    ''' <param name="center">基点</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSectionL(center As Cad.Vector) As Double
        ' The L fits a 283.5 square centred on the point. It has a 28.35-thick leg along the top
        ' and another down the right side.
        HECad.Polyline(New Cad.Vector() {New Cad.Vector(center.x + 141.75, center.y + 141.75, center.z),
                                         New Cad.Vector(center.x - 141.75, center.y + 141.75, center.z),
                                         New Cad.Vector(center.x - 141.75, center.y + 113.4, center.z),
                                         New Cad.Vector(center.x + 113.4, center.y + 113.4, center.z),
                                         New Cad.Vector(center.x + 113.4, center.y - 141.75, center.z),
                                         New Cad.Vector(center.x + 141.75, center.y - 141.75, center.z),
                                         New Cad.Vector(center.x + 141.75, center.y + 141.75, center.z)})
        Return 141.75
    End Function

    ''' <summary>
    ''' 各部加工用部品を描画する（2L)
    ''' </summary>
    ''' <param name="center">基点</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSection2L(center As Cad.Vector) As Double
        ' The two Ls are placed 170.1 below and above the centre, 340.2 apart. Each is 283.5 tall,
        ' leaving a 56.7 gap between them.
        DrawCrossSectionL(New Cad.Vector(center.x, center.y - 170.1, center.z))
        DrawCrossSectionL(New Cad.Vector(center.x, center.y + 170.1, center.z))
        HECad.CurPriSelectionFirst()
        Dim rotationCenter As New Cad.Vector(center.x, center.y + 170.1, center.z)
        ' The current primitive is turned -90° about the upper L's centre after both Ls are drawn.
        HECad.CurPriRotateFromDegree(-90, rotationCenter)
        Return 141.75
    End Function

    ''' <summary>
    ''' 不明部品を描画する（角パイプとして描画）
    ''' </summary>
    ''' <param name="center">基点</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DrawCrossSectionUnknown(center As Cad.Vector) As Double
        ' An unknown part is drawn as the default CM square pipe. Its line style is set by
        ' DrawCrossSection before the call.
        Return DrawCrossSectionKakuPipeAtCenter(center)
    End Function

    ''' <summary>
    ''' This is a second set of drawers that work from xorg and yhi only, with no beam type or
    ''' direction. Each one draws its outline, then dotted centre lines crossing at about (xorg,
    ''' yhi-991).
    ''' </summary>
    Public Class CrossSectionOn3Direction
        Private Sub New()

        End Sub

        ''' <summary>
        ''' The tokens are tested in this order and the first match wins. There are no MC, KC, 2MC,
        ''' 2KC, 2L or V branches, so those names reach DrawUnknown.
        ''' </summary>
        Public Shared Sub DrawSwitchObjName(objname As String,
                                            ylo As Single,
                                            yhi As Single,
                                            xorg As Single,
                                            prt As Printer)
            ' 各部加工3方向外観図のL型、C型のうちC型鋼をレイヤ"JZ"へ描く
            ' ---------------------------------------------------------------
            If InStr(objname, ":2CB:") > 0 Then     '2C材横用
                ' Only DrawC and DrawUnknown receive the printer. The other drawers use the CAD
                ' calls alone.
                Draw2CB(yhi, xorg)
            ElseIf InStr(objname, ":2CC:") > 0 Then   '2C材縦用
                Draw2CC(yhi, xorg)
            ElseIf InStr(objname, ":2CW:") > 0 Then    '2C材Ｘ合わせ用
                Draw2CW(yhi, xorg)
            ElseIf InStr(objname, ":C:") > 0 Then     'C材
                DrawC(yhi, xorg, prt)
            ElseIf InStr(objname, ":K:") > 0 Then
                DrawK(yhi, xorg)
            ElseIf InStr(objname, ":L:") > 0 Then
                DrawL(yhi, xorg)
            ElseIf InStr(objname, ":H:") > 0 Then
                DrawH(yhi, xorg)
            Else
                ' Only the fallback uses ylo. Its square sits from ylo up to ylo+567, while its
                ' centre lines still follow yhi.
                DrawUnknown(ylo, yhi, xorg, prt)
            End If
        End Sub

        Private Shared Sub DrawUnknown(ylo As Single, yhi As Single, xorg As Single, prt As Printer)
            ' The dotted style is set before the outline, so the square and both centre lines are
            ' all dotted.
            Cad.DeselectAll()
            Cad.SetLineStyle("点線01")
            ' 外形
            Dim mytmpVct As New Cad.Vector
            mytmpVct.x = xorg - 283 : mytmpVct.y = ylo + 567
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 567
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.y += 567
            Cad.LineTo(mytmpVct)
            '' 中心線（縦）
            prt.DrawStyle = 3
            ' The printer's DrawStyle is set before the centre lines. The CAD line style is not
            ' changed here.
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            '' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708
            Cad.LineTo(mytmpVct)
        End Sub

        Private Shared Sub DrawH(yhi As Single, xorg As Single)
            Cad.DeselectAll()
            Cad.SetLineStyle("DEFAULT")
            ' H描画　
            ' ---------
            ' 外形
            Dim mytmpVct As New Cad.Vector
            ' The H lies with its flanges vertical at xorg±283, each 28.3 thick, and a horizontal
            ' web 28.4 thick centred on yhi-991.
            mytmpVct.x = xorg - 283 : mytmpVct.y = yhi - 708
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1275
            Cad.LineTo(mytmpVct) : mytmpVct.x = xorg - 283 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yhi - 991 - 14.2
            Cad.LineTo(mytmpVct) : mytmpVct.x = xorg + 283 - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yhi - 1275
            Cad.LineTo(mytmpVct) : mytmpVct.x = xorg + 283
            Cad.LineTo(mytmpVct) : mytmpVct.y = yhi - 708
            Cad.LineTo(mytmpVct) : mytmpVct.x = xorg + 283 - 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yhi - 991 + 14.2
            Cad.LineTo(mytmpVct) : mytmpVct.x = xorg - 283 + 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y = yhi - 708
            Cad.LineTo(mytmpVct) : mytmpVct.x = xorg - 283
            Cad.LineTo(mytmpVct)

            ' The vertical centre line runs from yhi-283 to yhi-1700, and the horizontal one spans
            ' xorg±708 at yhi-991.
            Cad.DeselectAll() : Cad.SetLineStyle("点線01")
            ' 中心線（縦）
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            ' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708
            Cad.LineTo(mytmpVct)
        End Sub


        Private Shared Sub DrawL(yhi As Single, xorg As Single)
            Cad.DeselectAll()
            Cad.SetLineStyle("DEFAULT")
            ' L材描画　↓
            '          ｜
            Dim mytmpVct As New Cad.Vector
            ' The L spans xorg-142 to about xorg+141.5 and yhi-850 down to about yhi-1133.5. It
            ' has a 28.3 leg across the top and down the right side.
            mytmpVct.x = xorg - 142 : mytmpVct.y = yhi - 850
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 567 / 2    '283.5*2
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 567 / 2    '283.5   567*0.5
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.y += 255.2     '567/2-28.3*1
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 255.2     '567/2-28.3*1
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3     '28.3
            Cad.LineTo(mytmpVct)

            Cad.DeselectAll() : Cad.SetLineStyle("点線01")
            ' 中心線（縦）
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            ' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708
            Cad.LineTo(mytmpVct)
        End Sub

        Private Shared Sub DrawK(yhi As Single, xorg As Single)
            Cad.DeselectAll()
            Cad.SetLineStyle("DEFAULT")
            ' K材描画　□
            Dim mytmpVct As New Cad.Vector
            ' The outer square is the same 567 box as 2CB, with an inner square 28.3 inside it,
            ' 510.2 per side.
            mytmpVct.x = xorg - 283 : mytmpVct.y = yhi - 708    '外
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 567              '外
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 567              '外
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 567              '外
            Cad.LineTo(mytmpVct) : mytmpVct.y += 567              '外
            Cad.LineTo(mytmpVct)
            mytmpVct.x = xorg - 283 + 28.3 : mytmpVct.y = yhi - 708 - 28.3      '内
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 510.2            '内
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 510.2            '内
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 510.2            '内
            Cad.LineTo(mytmpVct) : mytmpVct.y += 510.2            '内
            Cad.LineTo(mytmpVct)

            Cad.DeselectAll() : Cad.SetLineStyle("点線01")
            ' 中心線（縦）
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            ' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 990
            ' This horizontal centre line is drawn at yhi-990.
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708
            Cad.LineTo(mytmpVct)
        End Sub

        Private Shared Sub DrawC(yhi As Single, xorg As Single, prt As Printer)
            Cad.DeselectAll()
            Cad.SetLineStyle("DEFAULT")
            Dim mytmpVct As New Cad.Vector
            ' The C spans xorg-283 to xorg+284 and yhi-1133 up to yhi-850. It opens downward
            ' between xorg-170 and xorg+171, with 28.3 returns.
            mytmpVct.x = xorg + 171 : mytmpVct.y = yhi - 1133
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 283
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 283
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct)

            Cad.DeselectAll() : Cad.SetLineStyle("点線01")
            ' 中心線（縦）
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            ' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708
            Cad.LineTo(mytmpVct)
            ' The printer DrawWidth is set after all the CAD drawing, so it does not affect the
            ' lines drawn here.
            prt.DrawWidth = 1
        End Sub

        Private Shared Sub Draw2CW(yhi As Single, xorg As Single)
            Cad.DeselectAll()
            Cad.SetLineStyle("DEFAULT")
            Dim mytmpVct As New Cad.Vector
            ' The geometry matches the sideways layout of DrawCrossSection2CW: a top C opening
            ' upward from yhi-708 to yhi-948 and a bottom C opening downward from yhi-1275 to
            ' yhi-1035. No label is drawn.
            mytmpVct.x = xorg + 171 : mytmpVct.y = yhi - 708
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 240
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y += 240
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y += 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct)

            mytmpVct.x = xorg + 171 : mytmpVct.y = yhi - 1275
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 240
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 240
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 183.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct)

            Cad.DeselectAll() : Cad.SetLineStyle("点線01")
            ' 中心線（縦）
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            ' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708
            Cad.LineTo(mytmpVct)
        End Sub

        Private Shared Sub Draw2CC(yhi As Single, xorg As Single)
            Cad.DeselectAll()
            Cad.SetLineStyle("DEFAULT")


            Dim mytmpVct As New Cad.Vector
            ' Two 283-tall Cs are stacked directly, with no gap: one from yhi-992 to yhi-709 and
            ' one from yhi-1275 to yhi-992. Both open downward.
            mytmpVct.x = xorg + 171 : mytmpVct.y = yhi - 992
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 283
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 283
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct)

            mytmpVct.x = xorg + 171 : mytmpVct.y = yhi - 1275
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 283
            Cad.LineTo(mytmpVct) : mytmpVct.x -= CM
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 283
            Cad.LineTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 28.3
            Cad.LineTo(mytmpVct)

            Cad.DeselectAll() : Cad.SetLineStyle("点線01")
            ' 中心線（縦）
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            ' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708
            Cad.LineTo(mytmpVct)
        End Sub

        Private Shared Sub Draw2CB(yhi As Single, xorg As Single)
            Cad.DeselectAll()
            Cad.SetLineStyle("DEFAULT")
            Dim mytmpVct As New Cad.Vector
            ' The geometry matches the sideways layout of DrawCrossSection2CB: a 567 square split
            ' at mid-height by strokes from each side and two inner outlines.
            mytmpVct.x = xorg - 283 : mytmpVct.y = yhi - 708
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 567
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 567
            Cad.LineTo(mytmpVct) : mytmpVct.y += 567
            Cad.LineTo(mytmpVct)
            ' C
            mytmpVct.x = xorg - 283 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x += 113
            Cad.LineTo(mytmpVct)
            mytmpVct.x = xorg + 283 : mytmpVct.y = yhi - 991
            Cad.MoveTo(mytmpVct) : mytmpVct.x -= 113
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct) : mytmpVct.x += 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 56.7
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y -= 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x += 510.3
            Cad.LineTo(mytmpVct) : mytmpVct.y += 226.2
            Cad.LineTo(mytmpVct) : mytmpVct.x -= 84.6
            Cad.LineTo(mytmpVct) : mytmpVct.y += 28.3
            Cad.LineTo(mytmpVct)

            Cad.DeselectAll() : Cad.SetLineStyle("点線01")
            ' 中心線（縦）
            mytmpVct.x = xorg : mytmpVct.y = yhi - 283
            Cad.MoveTo(mytmpVct) : mytmpVct.y = yhi - 1700
            Cad.LineTo(mytmpVct)
            ' 中心線（横）
            mytmpVct.x = xorg + 708 : mytmpVct.y = yhi - 992
            ' Here the horizontal centre line is drawn at yhi-992.
            Cad.MoveTo(mytmpVct) : mytmpVct.x = xorg - 708 : mytmpVct.y = yhi - 992
            Cad.LineTo(mytmpVct)
        End Sub

    End Class
#End Region

#Region "縦断面図"

    ''' <summary>
    ''' 各加工図の縦断面図を描画する
    ''' </summary>
    ''' <param name="x">中心のX</param>
    ''' <param name="yTop">上端のY</param>
    ''' <param name="yBottom">下端のY</param>
    ''' <remarks></remarks>
    Public Shared Sub DrawElevationV(x As Double,
                                     yTop As Double,
                                     yBottom As Double)
        ' A closed rectangle 283.5 wide (±141.75 about x) is drawn from yTop to yBottom. The order
        ' of the two y values does not change the shape.
        HECad.Polyline(New Cad.Vector() {New Cad.Vector(x + 567 / 4, yTop, 0),
                                         New Cad.Vector(x - 567 / 4, yTop, 0),
                                         New Cad.Vector(x - 567 / 4, yBottom, 0),
                                         New Cad.Vector(x + 567 / 4, yBottom, 0),
                                         New Cad.Vector(x + 567 / 4, yTop, 0)})
    End Sub

#End Region
End Class
