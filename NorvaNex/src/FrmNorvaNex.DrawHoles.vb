' Draws hole marks, division ticks and cut details for a part in the CAD drawing, working through
' the library's current layer, object, primitive and pen position. DrawCenterHole gets the part's
' extent from the two primitives that MyProcessLine picks. It reads spacing from the part's
' attributes and places crosshair-and-circle holes inward from both ends. It then spreads vertical
' ticks evenly between the innermost holes, skipping any tick that already crosses a primitive of
' certain colours. DrawHole draws a cut line plus hole ticks, strips or an outline chosen by
' process type, then snaps nearby horizontal line ends to the cut. Because the CAD calls act on
' whatever is current, the link calls must come before any reset, colour or pen call that depends
' on them.
Option Strict Off
Option Explicit On

Imports System.Math

Imports Dravarel.MGDS
Imports Dravarel.MGDS.Cad
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Devices
Imports System.Windows.Forms
Imports System.Drawing

Imports System.Runtime.InteropServices

Partial Public Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places holenum holes at each end of the part, each holding diam. gage and gage2 are
    ''' fractions of the part height measured down from the top edge, and statholeup chooses which
    ''' row the first hole uses. filler is the target spacing, in attribute units, for the ticks
    ''' between the two groups of holes.
    ''' </summary>
    Private Function DrawCenterHole(ByVal holenum As Integer, ByVal gage As Double, ByVal diam As Integer, ByVal filler As Integer, ByVal gage2 As Double, ByVal statholeup As Boolean) As Integer
        Dim curvertex As Integer
        Dim xs As Integer
        Dim curobj As Integer
        Dim curlay As Integer
        Dim t As Integer, k As Integer
        Dim startdist As Single
        Dim enddist As Single
        Dim endofs As Double
        Dim cutpt(3) As Cad.Vector
        Dim minx As Double
        Dim maxx As Double
        Dim miny As Double
        Dim maxy As Double
        Dim pt0 As Cad.Vector, pt1 As Cad.Vector, pt2 As Cad.Vector
        Dim scale As Double
        Dim snum As Integer
        Dim height As Double
        Dim startpos As Double

        Dim sval As String = ""

        ' Any runtime error jumps to ErrExit and ends the function, leaving whatever was already
        ' drawn.
        On Error GoTo ErrExit

        Call CadOperation.SetMyAngleAndScale()
        ' MyProcessLine fills curvertex and xs with primitive links. On failure the object is
        ' renamed to its name up to and including the first "mm", plus ":NLErr". For example,
        ' "A12mmB" becomes "A12mm:NLErr". If there is no "mm", InStr returns 0 and only the first
        ' character is kept.
        If MyProcessLine(curvertex, xs) = False Then

            sval = HECad.GetCurObjName()

            t = InStr(sval, "mm")
            Call CurObjName(Strings.Left(sval, t + 1) & ":NLErr")
            Exit Function
        End If

        curobj = GetCurObjLink()
        curlay = GetCurLayLink()
        'start point
        Call GetAttVal("RDSL", sval)
        ' Every distance below is divided by scale to convert it to drawing units. A non-numeric
        ' value, or one at or below 0.1 or above 10, falls back to 1. For example, with RDSL 2 a
        ' startdist of 25 becomes 12.5.
        If IsNumeric(sval) = True Then
            scale = Trim(sval)
            If scale <= 0.1 Or scale > 10 Then
                scale = 1
            End If
        Else
            scale = 1
        End If

        ' startdist is the distance from each end of the part to its outermost hole; it defaults
        ' to 25.
        Call GetAttVal("RDHH", sval)
        If IsNumeric(sval) = True Then
            startdist = Val(Trim(sval))
        Else
            startdist = 25
        End If
        Call GetAttVal("RDH2", sval)
        ' enddist is the x step between consecutive holes. The 0 default puts all holes of one end
        ' at the same x.
        Call GetAttVal("RDHP", sval)
        If IsNumeric(sval) = True Then
            enddist = Val(Trim(sval))
        Else
            enddist = 0
        End If

        ' The x extent comes from both end points of the curvertex primitive. The y extent comes
        ' from pt1.y and the first point of the xs primitive.
        Call CurPriLink(curvertex)
        Call GetCurPriPt(1, pt1)
        Call GetCurPriPt(2, pt2)
        If pt1.x < pt2.x Then
            minx = pt1.x
            maxx = pt2.x
        Else
            minx = pt2.x
            maxx = pt1.x
        End If
        Call CurPriLink(xs)
        Call GetCurPriPt(1, pt0)
        If pt1.y < pt0.y Then
            miny = pt1.y
            maxy = pt0.y
        Else
            miny = pt0.y
            maxy = pt1.y
        End If
        ' New geometry is added to the part's object in colour 6 with the default line style.
        Call ResetObject()
        Call SetColour(6)
        Call SetLineStyle("DEFAULT")
        pt1.x = minx + startdist / scale
        height = maxy - miny
        ' The gage row lies below the top edge. For example, with maxy 300, height 200 and gage
        ' 0.25, the row is at y 250.
        pt1.y = maxy - height * gage
        Dim chigh As Double = maxy - height * gage
        Dim clow As Double = maxy - height * gage2


        ' holeflag flips after every hole, so when gage2 > 0 the holes zigzag between chigh and
        ' clow, starting on chigh if statholeup is set. When gage2 <= 0 every hole stays on the
        ' gage row.
        Dim holeflag As Boolean = statholeup

        pt0 = pt1
        If holenum > 0 Then
            For t = 1 To holenum
                If holeflag And gage2 > 0 Then
                    pt0.y = chigh
                ElseIf gage2 > 0 Then
                    pt0.y = clow
                End If
                ' Each hole is a vertical line and a horizontal line, both 1.4 × diam long and
                ' crossing at the centre, plus a circle of radius diam / 2. For example, diam 20
                ' gives 28-long lines and radius 10. The steps return pt0 to the centre before
                ' CreateCircle.
                pt0.y += diam * 1.4 / 2
                Call MoveTo(pt0)
                pt0.y -= diam * 1.4
                Call LineTo(pt0)
                pt0.x -= diam * 1.4 / 2
                pt0.y += diam * 1.4 / 2
                Call MoveTo(pt0)
                pt0.x += diam * 1.4
                Call LineTo(pt0)
                pt0.x -= diam * 1.4 / 2
                Call MoveTo(pt0)
                Call CreateCircle(pt0.x, pt0.y, diam / 2)
                ' The left-end holes advance rightward, away from the edge.
                pt0.x += enddist / scale
                If holeflag Then
                    holeflag = False
                Else
                    holeflag = True
                End If
            Next
        End If
        ' Undoing the last step gives the x of the innermost left hole. With holenum 0 this is the
        ' start position minus one step.
        startpos = pt0.x - enddist / scale

        ' The right end mirrors the left, starting startdist in from maxx and stepping leftward.
        ' holeflag is reset so both ends use the same row sequence.
        pt1.x = maxx - startdist / scale
        pt1.y = maxy - height * gage
        chigh = maxy - height * gage
        clow = maxy - height * gage2
        holeflag = statholeup
        pt0 = pt1
        If holenum > 0 Then
            For t = 1 To holenum
                If holeflag And gage2 > 0 Then
                    pt0.y = chigh
                ElseIf gage2 > 0 Then
                    pt0.y = clow
                End If
                pt0.y += diam * 1.4 / 2
                Call MoveTo(pt0)
                pt0.y -= diam * 1.4
                Call LineTo(pt0)
                pt0.x -= diam * 1.4 / 2
                pt0.y += diam * 1.4 / 2
                Call MoveTo(pt0)
                pt0.x += diam * 1.4
                Call LineTo(pt0)
                pt0.x -= diam * 1.4 / 2
                Call MoveTo(pt0)
                Call CreateCircle(pt0.x, pt0.y, diam / 2)
                pt0.x -= enddist / scale
                If holeflag Then
                    holeflag = False
                Else
                    holeflag = True
                End If
            Next
        End If
        ' endofs is the x of the innermost right hole, found by undoing the last leftward step.
        endofs = pt0.x + enddist / scale

        ' snum is the number of intervals between the two hole groups. For example, with startpos
        ' 100, endofs 700, scale 1 and filler 200, snum is 3. CInt rounds halves to even. A zero
        ' filler makes CInt fail and exit through ErrExit. A negative span gives snum <= 0, so no
        ' ticks are drawn.
        snum = CInt((endofs - startpos) * scale / filler)
        If snum > 0 Then
            ' From here scale holds the exact interval length, (endofs − startpos) / snum. In the
            ' example it is 200, so ticks fall at x 300 and 500.
            scale = (endofs - startpos) / snum
            pt0.x = startpos + scale
            ' Only the snum − 1 interior points get ticks. Their y stays at the pt0.y left by the
            ' last right-end hole.
            For k = 1 To snum - 1
                cutpt(1) = pt0
                cutpt(2) = pt0
                ' The probe is a horizontal line reaching 200 either side of the tick position.
                ' Every primitive it crosses is selected.
                cutpt(1).x = cutpt(1).x - 200
                cutpt(2).x = cutpt(2).x + 200

                'polyselect
                Call SetSelPoly(2, {cutpt(1), cutpt(2)})
                Call Cad.SelectPoly(SelectionPoly.SelOn)
                t = GetNumSelPrim()
                If t > 0 Then
                    ' ReDim discards the previous contents, and the loop below reads indices t - 1
                    ' down to 0.
                    ReDim selprmlist(t)
                    Call GetPriSelections(t, selprmlist)
                    Call DeselectAll()

                    ' The loop walks the selection from last to first and makes each entry current
                    ' to read its colour. It stops at the first primitive of colour 6, 7 or 4,
                    ' leaving t at 1 or more, which suppresses the tick. Hole marks from this call
                    ' are also colour 6, so one within reach suppresses the tick too.
                    Do
                        Call CurLayLink(selprmlist(t - 1).llink)
                        Call CurObjLink(selprmlist(t - 1).vlink)
                        Call CurPriLink(selprmlist(t - 1).plink)
                        Call ResetPrim()
                        xs = GetSetColour()
                        If xs = 6 Or xs = 7 Or xs = 4 Then
                            Exit Do
                        End If
                        t = t - 1
                    Loop While t >= 1
                End If
                ' t is 0 here only when nothing was selected or no selected primitive had one of
                ' those colours.
                If t = 0 Then
                    ' The selection loop moved the current layer, object and primitive, so the
                    ' part's layer and object are made current again before drawing.
                    Call CurLayLink(curlay)
                    Call CurObjLink(curobj)
                    Call ResetObject()
                    Call SetColour(6)
                    Call SetLineStyle("DEFAULT")
                    ' The tick is vertical, 1.4 × diam long and centred on pt0.
                    pt1 = pt0
                    pt1.y -= diam * 1.4 / 2
                    Call MoveTo(pt1)
                    pt1.y += diam * 1.4
                    Call LineTo(pt1)

                End If
                ' pt0 advances by the interval length, not the attribute scale.
                pt0.x += scale
            Next
        End If
ErrExit:
    End Function

    ''' <summary>
    ''' Draws at cut position kiriXpos, relative to objorg, or to ptorg for the outline types.
    ''' anadir is used as a sign (±1) for every x offset. anataka is the offset from the cut to the
    ''' first hole, and anapitch adds a second hole when positive. kousakuline_y sets the y of hole
    ''' ticks and strips; kousakuline_y2 sets the cut line's half-length and the outline's start.
    ''' Only when pieceflag is already True on entry does the sub draw anything.
    ''' </summary>
    Private Shared Sub DrawHole( _
                 ByVal pType As NorvaNex.ProcessType, _
                 ByVal kousakuline_y As Double, _
                 ByVal kousakuline_y2 As Double, _
                 ByVal anataka As Double, _
                 ByVal anapitch As Double, _
                 ByVal kiriXpos As Double, _
                 ByVal anadir As Integer, _
                 ByRef objorg As Cad.Vector, _
                 ByVal plateThickness As Double, _
                 ByVal angleThickness As Double, _
                 ByVal kuria As Double, _
                 ByRef ptorg As Cad.Vector, _
                 ByVal cxpos As Double, _
                 ByVal up As Integer, _
                 ByRef pieceflag As Boolean, _
                 ByVal uritaatu As Double)

        ' When pieceflag is False the sub only sets it True (see the Else branch), so a first call
        ' with a False flag draws nothing.
        If pieceflag = True Then

            Dim po1 As New Cad.Vector

            ' The cut line is vertical at kiriXpos and spans ±kousakuline_y2 around objorg.y. It
            ' uses the current colour, because colour 6 is set only afterwards.
            po1 = objorg
            po1.x = kiriXpos
            po1.y = objorg.y + kousakuline_y2
            Call MoveTo(po1)
            po1.y = objorg.y - kousakuline_y2
            Call LineTo(po1)
            po1 = objorg

            Call SetColour(6)
            Dim po2 As Cad.Vector
            Select Case pType
                Case ProcessType.T1, ProcessType.T11, ProcessType.T17
                    If pieceflag = True Then
                        ' Each tick is 24 long and centred on objorg.y + kousakuline_y. The second
                        ' tick is drawn upward, so the pen ends at its top before returning to
                        ' objorg.
                        po1.x = kiriXpos + anataka * anadir
                        po1.y = objorg.y + kousakuline_y + 12
                        Call MoveTo(po1)
                        po1.y -= 24
                        Call LineTo(po1)
                        If anapitch > 0 Then
                            po1.x += anapitch * anadir
                            Call MoveTo(po1)
                            po1.y += 24
                            Call LineTo(po1)
                        End If
                        Call Cad.MoveTo(objorg)
                    End If

                Case ProcessType.T2, ProcessType.T12
                    '正面図仮想線
                    po1.x = kiriXpos + anataka * anadir
                    ' po1 is still a copy of objorg, so po1.y here equals objorg.y. The tick runs
                    ' from 1.5 × kousakuline_y down to kousakuline_y. When anapitch > 0 a joined
                    ' line reaches the second hole and rises and falls there.
                    po1.y = po1.y + kousakuline_y + kousakuline_y / 2
                    Call MoveTo(po1)
                    po1.y -= kousakuline_y / 2       '/4 M230515
                    LineTo(po1)                         '/4 M230515
                    If anapitch > 0 Then
                        po1.x += anapitch * anadir
                        Call LineTo(po1)
                        po1.y += kousakuline_y / 2      '/4 M230515
                        Call LineTo(po1)
                        po1.y -= kousakuline_y / 2      '/4 M230515
                        Call LineTo(po1)
                    End If
                    ' The strip extends 20 beyond the last hole, returns to the cut, and shifts a3
                    ' toward objorg.y. It then extends again. For example, with kiriXpos 0, anadir
                    ' 1, anataka 40, anapitch 60 and kousakuline_y 100, the strip runs along y 100
                    ' out to x 120 and back, then along y 100 − a3 out to x 120.
                    po1.x = kiriXpos + (anataka + anapitch + 20) * anadir      'kiri 50 -> 20
                    Call LineTo(po1)
                    po1.x = kiriXpos
                    Call LineTo(po1)
                    Dim a3 As Double
                    ' A zero uritaatu falls back to half the plate thickness.
                    If uritaatu = 0 Then
                        a3 = plateThickness / 2
                    Else
                        a3 = uritaatu
                    End If
                    If kousakuline_y < 0 Then
                        po1.y += a3
                    Else
                        po1.y -= a3
                    End If
                    Call LineTo(po1)

                    po1.x = kiriXpos + (anataka + anapitch + 20) * anadir      'kiri 50 -> 20
                    Call LineTo(po1)

                Case ProcessType.T3, ProcessType.T13, ProcessType.T14, ProcessType.T15
                    '正面図仮想線
                    po1.x = kiriXpos + anataka * anadir
                    ' The tick spans from 1.5 × kousakuline_y to 0.5 × kousakuline_y above
                    ' objorg.y. The second tick is drawn back upward.
                    po1.y = objorg.y + kousakuline_y + kousakuline_y / 2
                    Call MoveTo(po1)
                    po1.y -= kousakuline_y
                    Call LineTo(po1)
                    If anapitch > 0 Then
                        po1.x += anapitch * anadir
                        Call MoveTo(po1)
                        po1.y += kousakuline_y
                        Call LineTo(po1)
                    End If
                    Call Cad.MoveTo(objorg)

                    '2018/06/26 追加開始
                    If kousakuline_y <> kousakuline_y2 Then
                        '正面図仮想線
                        po1.x = kiriXpos + anataka * anadir
                        ' When the two offsets differ, the same tick pair is repeated at the
                        ' kousakuline_y2 level.
                        po1.y = objorg.y + kousakuline_y2 + kousakuline_y2 / 2
                        Call MoveTo(po1)
                        po1.y -= kousakuline_y2
                        Call LineTo(po1)
                        If anapitch > 0 Then
                            po1.x += anapitch * anadir
                            Call MoveTo(po1)
                            po1.y += kousakuline_y2
                            Call LineTo(po1)
                        End If
                        Call Cad.MoveTo(objorg)
                    End If
                    '2018/06/26 追加終了


                Case ProcessType.T4, ProcessType.T32
                    '正面図仮想線
                    po1.x = kiriXpos + anataka * anadir
                    ' These ticks have a fixed length of 40, centred on objorg.y + kousakuline_y,
                    ' whatever the offset.
                    po1.y = objorg.y + kousakuline_y + 20
                    Call MoveTo(po1)
                    po1.y -= 40
                    Call LineTo(po1)
                    If anapitch > 0 Then
                        po1.x += anapitch * anadir
                        Call MoveTo(po1)
                        po1.y += 40
                        Call LineTo(po1)
                    End If
                    Call Cad.MoveTo(objorg)

                Case ProcessType.T5, ProcessType.T16
                    '正面図仮想線
                    po1.x = kiriXpos + anataka * anadir
                    ' This branch follows the same path as the T2/T12 branch, but the inner shift
                    ' is always half the plate thickness.
                    po1.y = objorg.y + kousakuline_y + kousakuline_y / 2
                    Call MoveTo(po1)
                    po1.y -= kousakuline_y / 2
                    Call LineTo(po1)
                    If anapitch > 0 Then
                        po1.x += anapitch * anadir
                        Call LineTo(po1)
                        po1.y += kousakuline_y / 2
                        Call LineTo(po1)
                        po1.y -= kousakuline_y / 2
                        Call LineTo(po1)

                    End If

                    po1.x = kiriXpos + (anataka + anapitch + 20) * anadir
                    Call LineTo(po1)

                    po1.x = kiriXpos
                    Call LineTo(po1)
                    If kousakuline_y < 0 Then
                        po1.y += plateThickness / 2
                    Else
                        po1.y -= plateThickness / 2
                    End If
                    Call LineTo(po1)
                    po1.x += (anataka + anapitch + 20) * anadir
                    Call LineTo(po1)

                Case ProcessType.T22
                    ' Draws an L-shaped outline with legs of 50 and wall width angleThickness,
                    ' then a line down to the depth anataka + kuria and a stub. For example, with
                    ' angleThickness 6, anadir 1 and a start at (0,0), the points are (0,−50),
                    ' (6,−50), (6,−6), (50,−6), (50,0), (6,0), (0,−6), (0,−12). The outline then
                    ' drops to y −(anataka + kuria) and steps right by 6.
                    po1 = ptorg
                    po1.y += kousakuline_y2
                    Call Cad.MoveTo(po1)
                    po1.y -= 50
                    Call Cad.LineTo(po1)
                    po1.x += angleThickness * anadir
                    Call Cad.LineTo(po1)
                    po1.y += 50 - angleThickness
                    Call Cad.LineTo(po1)
                    po1.x += (50 - angleThickness) * anadir
                    Call Cad.LineTo(po1)
                    po1.y += angleThickness
                    Call Cad.LineTo(po1)
                    po1.x -= (50 - angleThickness) * anadir
                    Call Cad.LineTo(po1)
                    po1.x -= angleThickness * anadir
                    po1.y -= angleThickness
                    Call Cad.LineTo(po1)
                    po1.y -= angleThickness
                    Call Cad.LineTo(po1)
                    po1.y = ptorg.y - (anataka + kuria) + kousakuline_y2
                    Call Cad.LineTo(po1)
                    po1.x += angleThickness * anadir
                    Call Cad.LineTo(po1)

                Case ProcessType.T25, ProcessType.T33, ProcessType.T36 '2018/07/12 追加　新幹線工区
                    '正面図仮想線

                    If kousakuline_y2 > 0 Then '@240630発注は常にY0点側数量（立てて検査できる方向）
                        ' A positive kousakuline_y2 mirrors the T22 outline in y, so the legs open
                        ' upward and the final drop goes to ptorg.y + anataka + kuria.
                        po1 = ptorg
                        po1.y += kousakuline_y2
                        Call Cad.MoveTo(po1)
                        po1.y += 50
                        Call Cad.LineTo(po1)
                        po1.x += angleThickness * anadir
                        Call Cad.LineTo(po1)
                        po1.y -= 50 - angleThickness
                        Call Cad.LineTo(po1)
                        po1.x += (50 - angleThickness) * anadir
                        Call Cad.LineTo(po1)
                        po1.y -= angleThickness
                        Call Cad.LineTo(po1)
                        po1.x -= (50 - angleThickness) * anadir
                        Call Cad.LineTo(po1)
                        po1.x -= angleThickness * anadir
                        po1.y += angleThickness
                        Call Cad.LineTo(po1)
                        po1.y += angleThickness
                        Call Cad.LineTo(po1)
                        po1.y = ptorg.y + (anataka + kuria) + kousakuline_y2
                        Call Cad.LineTo(po1)
                        po1.x += angleThickness * anadir
                        Call Cad.LineTo(po1)

                    Else  '@240816　絶対値でなく考え方変更　@240620発注は発注時に中間点←→最端点の変換がない場合あり
                        ' This branch draws the same downward outline as T22.
                        po1 = ptorg
                        po1.y += kousakuline_y2
                        Call Cad.MoveTo(po1)
                        po1.y -= 50
                        Call Cad.LineTo(po1)
                        po1.x += angleThickness * anadir
                        Call Cad.LineTo(po1)
                        po1.y += 50 - angleThickness
                        Call Cad.LineTo(po1)
                        po1.x += (50 - angleThickness) * anadir
                        Call Cad.LineTo(po1)
                        po1.y += angleThickness
                        Call Cad.LineTo(po1)
                        po1.x -= (50 - angleThickness) * anadir
                        Call Cad.LineTo(po1)
                        po1.x -= angleThickness * anadir
                        po1.y -= angleThickness
                        Call Cad.LineTo(po1)
                        po1.y -= angleThickness
                        Call Cad.LineTo(po1)
                        po1.y = ptorg.y - (anataka + kuria) + kousakuline_y2
                        Call Cad.LineTo(po1)
                        po1.x += angleThickness * anadir
                        Call Cad.LineTo(po1)
                    End If


                Case ProcessType.T31
                    ' With up = 0, ticks like those of T1 are drawn at cxpos + (plateThickness −
                    ' anataka − kuria) × anadir. Otherwise the T5-style strip starts from cxpos
                    ' and extends against anadir.
                    If up = 0 Then
                        po1.x = cxpos + plateThickness * anadir - (anataka + kuria) * anadir
                        po1.y = objorg.y + kousakuline_y + 12
                        Call Cad.MoveTo(po1)
                        po1.y -= 24
                        Call Cad.LineTo(po1)
                        If anapitch > 0 Then
                            po1.x += anapitch * anadir
                            Call Cad.MoveTo(po1)
                            po1.y += 24
                            Call Cad.LineTo(po1)
                        End If
                        Call Cad.MoveTo(objorg)

                    Else
                        po1.x = cxpos + plateThickness * anadir - (anataka + kuria) * anadir
                        po1.y = po1.y + kousakuline_y + kousakuline_y / 2
                        Call Cad.MoveTo(po1)
                        po1.y -= kousakuline_y / 2
                        Call Cad.LineTo(po1)
                        If anapitch > 0 Then
                            po1.x += anapitch * anadir
                            Call Cad.LineTo(po1)
                            po1.y += kousakuline_y / 2
                            Call Cad.LineTo(po1)
                            po1.y -= kousakuline_y / 2
                            Call Cad.LineTo(po1)
                        End If

                        po1.x = cxpos - (anataka + anapitch + 20) * anadir    'kiri 50 -> 20
                        Call Cad.LineTo(po1)

                        po1.x = cxpos
                        Call Cad.LineTo(po1)
                        If kousakuline_y < 0 Then
                            po1.y += plateThickness / 2
                        Else
                            po1.y -= plateThickness / 2
                        End If
                        Call Cad.LineTo(po1)
                        po1.x -= (anataka + anapitch + 20) * anadir    'kiri 50 -> 20
                        Call Cad.LineTo(po1)
                    End If

            End Select
            ' Afterwards the sub visits the primitives found by PrimScan("E"). For a horizontal
            ' line, the start point is moved onto kiriXpos if it lies before objorg.x along anadir
            ' and within 50 of the cut. Otherwise the end point is moved if it is within 50 of the
            ' cut. For example, with kiriXpos 1000, anadir 1 and objorg.x 1200, a start at 980
            ' moves to 1000.
            If PrimScan("E") = True Then
                'process_line

                Do
                    If HECad.IsCurPriTypeLine() = True Then
                        Call GetCurPriPt(1, po1)
                        Call GetCurPriPt(2, po2)
                        ' CInt rounding treats any y difference up to ±0.5 as horizontal. For
                        ' example, 0.4 counts as horizontal and 0.6 does not.
                        If CInt(po1.y - po2.y) = 0 Then    '誤差を考慮
                            If (objorg.x - po1.x) * anadir > 0 And Abs(po1.x - kiriXpos) <= 50 Then 'ローカットで削除された工事を迅速に処理
                                po1.x = kiriXpos
                                Call VertexMove(0, po1, False)
                            ElseIf Abs(po2.x - kiriXpos) <= 50 Then
                                po2.x = kiriXpos
                                Call VertexMove(1, po2, False)
                            End If
                        End If
                    End If
                Loop While PrimNext() = True
            End If
        Else
            ' pieceflag is passed ByRef, so the caller's next call with this flag will draw.
            pieceflag = True
        End If
    End Sub

End Class
