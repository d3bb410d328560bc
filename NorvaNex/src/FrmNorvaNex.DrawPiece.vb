' Draws one part outline beside a steel member in the current CAD drawing, as a shared function of
' the form. The member's direction comes from the first two points and the first bulge of the
' current primitive. Those points give a line y = k1*x + anglesakiYt, which is solved at the
' work-line heights to place the part origin, the clearance X and cxpos. These positions and the
' drawing direction are written back through ByRef parameters. The drawing step then picks an
' outline shape by ProcessType and traces it with MoveTo and LineTo calls. The class-level
' processSlantAngle decides whether a sloped member is drawn as sloped or flattened to k1 = 0, and
' the drawing's RDYD attribute sets the side for alternating placement.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Dravarel.MGDS
Imports Dravarel.MGDS.Cad
Imports Dravarel.MGDS.Application
Imports Dravarel.MGDS.Dml
Imports System
Imports system.diagnostics
Imports System.Environment

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    '
    ' 部品を描画する
    '
    ' 引数:
    '       pType:          工作種類
    '       kousakuline_y:  工作線のY座標（工作位置）
    '       kousakuline_y2: 工作線のY座標（工作位置２）真ん中の工作線
    '       objorg:         オブジェクト点のベース点(10,10)
    '       kuria:          クリアランス＋切り代
    '       anataka:        穴高＋部品板厚
    '       anapitch:       穴ピッチ
    '       heriaki:        部品の幅＋部品穴高－穴ピッチ
    '       clrXpos:        クリアランスのX座標。
    '       plateThickness: 板厚
    '       angleThickness: アングル厚さ
    '       dirflag:        １なら右方向に描く、－１なら左方向に描く
    '       ptorg:          原点座標
    '       cxpos:          鋼材フランジセンターラインのX座標。
    '       up:             鋼材上面にて鋼材幅より上に隠れる場合、１を返す
    '       myobjname:      部品のまわりの線にセットするオブジェクト名。
    ' 戻り値:
    '   部品が存在する場合trueを返す。（このアングルに１個以上部品が存在する）
    '       cxpos           鋼材フランジセンターラインのX座標。
    '
    '
    Private Shared Function DrawPiece(pType As ProcessType,
                                      ByRef kousakuline_y As Double,
                                      kousakuline_y2 As Double,
                                      ByRef objorg As Vector,
                                      kuria As Double, anataka As Double,
                                      anapitch As Double,
                                      heriaki As Double,
                                      ByRef clrXpos As Double,
                                      plateThickness As Double,
                                      angleThickness As Double,
                                      ByRef dirflag As Integer,
                                      ByRef ptorg As Vector,
                                      ByRef cxpos As Double,
                                      ByRef up As Integer,
                                      ByRef pieceflag As Boolean,
                                      myobjname As String,
                                      holeDiameter As Double) As Boolean

        ' 標題の位置により開き方向を調整
        ' 右開きの場合、-1を乗じる
        Dim ner As Integer
        ' ner is read from the drawing attribute "RDYD" with an empty default, so any value other
        ' than "右", including a missing attribute, gives 1; only the T32 branch uses it, to pick
        ' which side of the work line the outline sits on.
        If HECad.GetAttributeOrDefault("RDYD", "") = "右" Then
            ner = -1
        Else
            ner = 1
        End If

        ' rettemp and rettemp2 receive points 1 and 2 of the current primitive through
        ' GetCurPriPt; the member line y = k1*x + anglesakiYt is built from them, and every X
        ' derived below comes from solving that line for a given Y.
        Dim rettemp As Vector
        GetCurPriPt(1, rettemp)
        Dim slashhasiXt As Double
        slashhasiXt = rettemp.X
        Dim slashsakiXt As Double
        Dim slashsakiYt As Double
        Dim i As Integer
        Dim k1 As Double
        Dim anglesakiYt As Double
        Dim rettemp2 As Vector
        GetCurPriPt(2, rettemp2)
        slashsakiXt = rettemp2.X
        slashsakiYt = rettemp2.Y
        DeselectAll()
        Call SetLineStyle("実線01")  ' やぐら構造図などの直線を殺すため
        k1 = 0
        anglesakiYt = 0
        ' The slope is computed only when the X span rounds through CInt to a nonzero integer, so
        ' a span of half a unit or less leaves k1 and anglesakiYt at 0 and a near-vertical
        ' primitive takes the same k1 = 0 path as a horizontal one. Example: points (100,40) and
        ' (50,15) give k1 = 25/50 = 0.5 and anglesakiYt = 40 - 100*0.5 = -10.
        If CInt(slashhasiXt - slashsakiXt) <> 0 Then
            k1 = (rettemp.Y - slashsakiYt) / (slashhasiXt - slashsakiXt)
            anglesakiYt = rettemp.Y - slashhasiXt * k1
        End If

        Dim tVect1 As Vector
        Dim bulge As Double
        ' bulge and tVect1 come from vertex 1 of the current primitive through GetCurPriBulge; a
        ' nonzero bulge rescales the three crossing X values further down.
        GetCurPriBulge(1, tVect1, bulge)

        ' ptorg takes Z from the primitive and Y from objorg, so ptorg.Y + kousakuline_y later
        ' equals the work line's Y; its X is chosen by the slope branches below.
        ptorg.Z = rettemp.Z
        ptorg.Y = objorg.Y
        Dim kuria_Xt As Double
        Dim anataka_Xt As Double
        Dim heriaki_Xt As Double

        ' With no usable slope, every X is the primitive's first point, the clearance lies kuria
        ' beyond it in dirflag's direction, and dirflag is left as the caller passed it.
        If k1 = 0 Then
            clrXpos = rettemp.X + (kuria * dirflag)
            ptorg.X = rettemp.X
            kuria_Xt = rettemp.X
            anataka_Xt = rettemp.X
            heriaki_Xt = rettemp.X
        Else
            ' Each value solves the member line for one Y: kuria_Xt at the second work line,
            ' anataka_Xt at its mirror below objorg, heriaki_Xt at the first work line. Example
            ' with k1 = 0.5, anglesakiYt = -10, objorg.Y = 10 and kousakuline_y2 = 30: kuria_Xt =
            ' (10 + 30 + 10)/0.5 = 100 and anataka_Xt = (10 - 30 + 10)/0.5 = -20.
            kuria_Xt = (objorg.Y + kousakuline_y2 - anglesakiYt) / k1
            anataka_Xt = (objorg.Y - kousakuline_y2 - anglesakiYt) / k1
            heriaki_Xt = (objorg.Y + kousakuline_y - anglesakiYt) / k1
            Dim kouozure As Double
            If bulge <> 0 Then
                ' kouozure is the X span (point 2 minus point 1) scaled by (1 + bulge*tVect1.Z);
                ' each crossing is replaced by its fraction of the span, measured from point 1,
                ' multiplied by kouozure.
                kouozure = (slashsakiXt - slashhasiXt) + (bulge * (slashsakiXt - slashhasiXt) * tVect1.Z)
                kuria_Xt = kouozure * (kuria_Xt - slashhasiXt) / (slashsakiXt - slashhasiXt)
                anataka_Xt = kouozure * (anataka_Xt - slashhasiXt) / (slashsakiXt - slashhasiXt)
                heriaki_Xt = kouozure * (heriaki_Xt - slashhasiXt) / (slashsakiXt - slashhasiXt)
            End If
            ' dirflag is overwritten here and returned ByRef: if either crossing lies at or left
            ' of objorg.X the part is drawn to the right (1), otherwise to the left (-1).
            If (kuria_Xt <= objorg.X) Or (anataka_Xt <= objorg.X) Then
                dirflag = 1 '表示されている鋼材に対して右側に描く
            Else
                dirflag = -1 '表示されている鋼材に対して左側に描く
            End If

            Dim angle As Double
            ' 1.47 rad is about 84 degrees, a little under a right angle, so the first branch
            ' covers slopes up to roughly |k1| = 9.9 and the second branch handles steeper
            ' members.
            angle = Math.Abs(Math.Atan(k1)) ' 鋼材とガス管の傾きをアークタンジェントに　　　単位ラジアン
            If angle < 1.47 Then
                ' The clearance starts from whichever crossing is nearer objorg.X and adds kuria
                ' divided by sin(angle), so shallow members get a wider X offset; with k1 = 1
                ' (angle 0.785, sin 0.707) and kuria = 10 the offset is about 14.1 in dirflag's
                ' direction.
                If Math.Abs(kuria_Xt - objorg.X) < Math.Abs(anataka_Xt - objorg.X) Then
                    clrXpos = kuria_Xt + (kuria * dirflag / Math.Sin(angle))
                Else
                    clrXpos = anataka_Xt + (kuria * dirflag / Math.Sin(angle))
                End If
            Else
                Dim anasakiykt As Double
                ' For steep members cxpos is where the member line reaches one plate thickness
                ' beyond the work line, but only when k1*dirflag has the same sign as the work
                ' line; otherwise the nearer crossing is used. Example: k1 = 10, dirflag = 1,
                ' kousakuline_y = 40, plateThickness = 9, objorg.Y = 10, anglesakiYt = -10 give
                ' anasakiykt = 59 and cxpos = 6.9.
                If (k1 * dirflag > 0 And kousakuline_y > 0) Then
                    anasakiykt = objorg.Y + kousakuline_y + plateThickness
                    cxpos = (anasakiykt - anglesakiYt) / k1
                ElseIf (k1 * dirflag < 0 And kousakuline_y < 0) Then
                    anasakiykt = objorg.Y + kousakuline_y - plateThickness
                    cxpos = (anasakiykt - anglesakiYt) / k1
                Else
                    If Math.Abs(kuria_Xt - objorg.X) < Math.Abs(anataka_Xt - objorg.X) Then
                        cxpos = kuria_Xt
                    Else
                        cxpos = anataka_Xt
                    End If
                End If
                ' Object names starting "FS:C:" or "FS:2CW:" swap the roles: ptorg.X goes to cxpos
                ' and the clearance is measured from heriaki_Xt, while every other name starts the
                ' outline at heriaki_Xt and measures clearance from cxpos.
                If (VB.Left(myobjname, 5) = "FS:C:") Or (VB.Left(myobjname, 7) = "FS:2CW:") Then
                    clrXpos = heriaki_Xt + (kuria * dirflag)
                    ptorg.X = cxpos
                Else
                    clrXpos = cxpos + (kuria * dirflag)
                    ptorg.X = heriaki_Xt
                End If
            End If

            ' Non-steep members get their ptorg.X here, at the crossing with the first work line.
            If angle < 1.47 Then ptorg.X = heriaki_Xt
        End If
        ' 　２７＿斜面に対する斜めの直線を殺すため
        If processSlantAngle = 0 Then
            ' 加工機能なし
            k1 = 0
        Else
            ' k1 is zeroed after the positions are computed, so clrXpos, ptorg and cxpos keep
            ' their slope-based values while the drawing below treats the member as straight; with
            ' processSlantAngle = 50 any |k1| of 2 or more is zeroed.
            If Math.Abs(k1) >= (100 / processSlantAngle) Then k1 = 0  ' ２９・７・１　フランジ上部も殺す
        End If

        ' anasakiYtemp holds the Y at which the member line is solved for the drawing start point;
        ' T4 also reuses it as an end-point Y.
        Dim anasakiYtemp As Double
        ' 座標を取る
        ' 加工機能かどうかに関わらず線を描く元を取得
        pieceflag = True

        ' For a pType not listed below nothing is drawn, but the ByRef outputs computed above
        ' still reach the caller.
        Select Case pType
            Case ProcessType.T1, ProcessType.T2, ProcessType.T5, ProcessType.T11, ProcessType.T12, ProcessType.T16, ProcessType.T17  ' 片面加工
                ' The start X moves onto the member line only when k1*dirflag and the work line
                ' share a sign; because k1 may have been zeroed above, a straight member always
                ' falls to ptorg.X and the division by k1 is never reached with k1 = 0.
                rettemp = ptorg
                If (k1 * dirflag > 0 And kousakuline_y > 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y + plateThickness
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                ElseIf (k1 * dirflag < 0 And kousakuline_y < 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y - plateThickness
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                Else
                    rettemp = ptorg
                    cxpos = rettemp.X
                End If
                rettemp.Y = objorg.Y + kousakuline_y
                MoveTo(rettemp)
                ' i is the whole-unit length from the start X to the far end of the part and is
                ' passed to IsAngle to choose angleThickness or plateThickness at each step.
                ' Example: clrXpos = 200, anataka = 30, anapitch = 0, heriaki = 20 and dirflag = 1
                ' put the far end at 250, so a start at 120 gives i = 130.
                i = Math.Abs(CInt(rettemp.X - (clrXpos + ((anataka + anapitch + heriaki) * dirflag))))
                rettemp.X = clrXpos + (anataka + anapitch + heriaki) * dirflag
                pieceflag = True
                LineTo(rettemp)
                ' The thickness step always points away from objorg: downward for a work line
                ' below it, upward otherwise.
                If kousakuline_y < 0 Then
                    rettemp.Y -= If(IsAngle(pType, k1, i), angleThickness, plateThickness)
                Else
                    rettemp.Y += If(IsAngle(pType, k1, i), angleThickness, plateThickness)
                End If
                ' Colour 6 and DEFAULT are set after the work-line segment, so that first segment
                ' keeps the style chosen at the top and only the outline uses these settings.
                SetColour(6)
                SetLineStyle("DEFAULT")
                LineTo(rettemp)
                ' The return edge ends on the member line when the start was placed there, one
                ' angle thickness past ptorg.X for an angle, or at ptorg.X for a plate.
                If (k1 * dirflag > 0 And kousakuline_y > 0) Or (k1 * dirflag < 0 And kousakuline_y < 0) Then
                    rettemp.X = cxpos
                ElseIf IsAngle(pType, k1, i) Then
                    rettemp.X = ptorg.X + (angleThickness * dirflag)
                Else
                    rettemp.X = ptorg.X
                End If
                LineTo(rettemp)
                Dim anatemp As Double
                anatemp = holeDiameter / 2
                If kousakuline_y < 0 Then
                    If IsAngle(pType, k1, i) Then
                        ' For an angle the leg runs 50 - angleThickness further and so ends 50
                        ' beyond the work line; with kousakuline_y = -80 and angleThickness = 6, Y
                        ' goes -80, -86, then -130 relative to objorg.
                        rettemp.Y -= 50 - angleThickness
                        LineTo(rettemp)
                        rettemp.X = ptorg.X
                        LineTo(rettemp)
                        ' The outline returns to ptorg.X, runs to half the hole diameter past the
                        ' work line on the leg side, steps back onto the line, and moves out two
                        ' angle thicknesses in dirflag's direction.
                        rettemp.Y = ptorg.Y + kousakuline_y - anatemp
                        LineTo(rettemp)
                        rettemp.Y += anatemp
                        rettemp.X += (dirflag * angleThickness)
                        LineTo(rettemp)
                        rettemp.X += (dirflag * angleThickness)
                        LineTo(rettemp)
                    Else
                        ' For a plate the edge crosses the work line by half the hole diameter and
                        ' returns onto it one plate thickness over; with a work line at -80,
                        ' plateThickness 9 and holeDiameter 22, Y goes -89, -69, -80.
                        rettemp.Y += (plateThickness + anatemp)
                        LineTo(rettemp)
                        rettemp.X += (dirflag * plateThickness)
                        rettemp.Y -= anatemp
                        LineTo(rettemp)
                    End If
                Else
                    If IsAngle(pType, k1, i) Then
                        rettemp.Y += 50 - angleThickness
                        LineTo(rettemp)
                        rettemp.X = ptorg.X
                        LineTo(rettemp)
                        rettemp.Y = ptorg.Y + kousakuline_y + anatemp
                        LineTo(rettemp)
                        rettemp.X += (dirflag * angleThickness)
                        rettemp.Y -= anatemp
                        LineTo(rettemp)
                        rettemp.X += (dirflag * angleThickness)
                        LineTo(rettemp)
                    Else
                        rettemp.Y -= (plateThickness + anatemp)
                        LineTo(rettemp)
                        rettemp.X += (dirflag * plateThickness)
                        rettemp.Y += anatemp
                        LineTo(rettemp)
                    End If
                End If
                ' From the hole side the outline runs to clrXpos plus anataka and steps out by the
                ' thickness again; a positive anapitch adds a further anapitch along X and a step
                ' back, and otherwise that step is skipped.
                rettemp.X = clrXpos + (anataka * dirflag)
                LineTo(rettemp)
                If kousakuline_y < 0 Then
                    rettemp.Y -= If(IsAngle(pType, k1, i), angleThickness, plateThickness)
                Else
                    rettemp.Y += If(IsAngle(pType, k1, i), angleThickness, plateThickness)
                End If
                LineTo(rettemp)
                If anapitch > 0 Then
                    rettemp.X += (anapitch * dirflag)
                    LineTo(rettemp)
                    If kousakuline_y < 0 Then
                        rettemp.Y += If(IsAngle(pType, k1, i), angleThickness, plateThickness)
                    Else
                        rettemp.Y -= If(IsAngle(pType, k1, i), angleThickness, plateThickness)
                    End If
                    LineTo(rettemp)
                End If
            ' 面開先　２３・９・２９
            Case ProcessType.T3, ProcessType.T13, ProcessType.T14, ProcessType.T15
                ' Start point and outline order match the single-side case, but the thickness
                ' choice goes through IsAngleK and the hole notch uses thickness offsets instead
                ' of holeDiameter.
                rettemp = ptorg
                If (k1 * dirflag > 0 And kousakuline_y > 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y + plateThickness
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                ElseIf (k1 * dirflag < 0 And kousakuline_y < 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y - plateThickness
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                Else
                    rettemp = ptorg
                    cxpos = rettemp.X
                End If
                rettemp.Y = objorg.Y + kousakuline_y
                Call MoveTo(rettemp)
                i = Math.Abs(CInt(rettemp.X - (clrXpos + ((anataka + anapitch + heriaki) * dirflag))))
                rettemp.X = clrXpos + (anataka + anapitch + heriaki) * dirflag
                LineTo(rettemp)
                If kousakuline_y < 0 Then
                    rettemp.Y -= If(IsAngleK(pType, k1, i), angleThickness, plateThickness)
                Else
                    rettemp.Y += If(IsAngleK(pType, k1, i), angleThickness, plateThickness)
                End If
                SetColour(6)
                SetLineStyle("DEFAULT")
                LineTo(rettemp)
                If (k1 * dirflag > 0 And kousakuline_y > 0) Or (k1 * dirflag < 0 And kousakuline_y < 0) Then
                    rettemp.X = cxpos
                ElseIf IsAngleK(pType, k1, i) Then
                    rettemp.X = ptorg.X + (angleThickness * dirflag)
                Else
                    rettemp.X = ptorg.X
                End If
                LineTo(rettemp)
                If kousakuline_y < 0 Then
                    If IsAngleK(pType, k1, i) Then
                        rettemp.Y -= 50 - angleThickness
                        LineTo(rettemp)
                        rettemp.X = ptorg.X
                        LineTo(rettemp)
                        ' For an angle the notch reaches one angleThickness past the work line
                        ' instead of half the hole diameter.
                        rettemp.Y = ptorg.Y + kousakuline_y - angleThickness
                        LineTo(rettemp)
                        rettemp.Y += angleThickness
                        rettemp.X += (dirflag * angleThickness)
                        LineTo(rettemp)
                        rettemp.X += (dirflag * angleThickness)
                        LineTo(rettemp)
                    Else
                        ' For a plate the edge moves 2*plateThickness back from the outer face,
                        ' ending one thickness across the work line, and returns onto the line one
                        ' thickness over.
                        rettemp.Y += (plateThickness * 2)
                        LineTo(rettemp)
                        rettemp.Y -= plateThickness
                        rettemp.X += (dirflag * plateThickness)
                        LineTo(rettemp)
                    End If
                Else
                    If IsAngleK(pType, k1, i) Then
                        rettemp.Y += 50 - angleThickness
                        LineTo(rettemp)
                        rettemp.X = ptorg.X
                        LineTo(rettemp)
                        rettemp.Y = ptorg.Y + kousakuline_y + angleThickness
                        LineTo(rettemp)
                        rettemp.Y -= angleThickness
                        rettemp.X += (dirflag * angleThickness)
                        LineTo(rettemp)
                        rettemp.X += (dirflag * angleThickness)
                        LineTo(rettemp)
                    Else
                        rettemp.Y -= (plateThickness * 2)
                        LineTo(rettemp)
                        rettemp.Y += plateThickness
                        rettemp.X += (dirflag * plateThickness)
                        LineTo(rettemp)
                    End If
                End If
                rettemp.X = clrXpos + (anataka * dirflag)
                LineTo(rettemp)
                If kousakuline_y < 0 Then
                    rettemp.Y -= If(IsAngleK(pType, k1, i), angleThickness, plateThickness)
                Else
                    rettemp.Y += If(IsAngleK(pType, k1, i), angleThickness, plateThickness)
                End If
                LineTo(rettemp)
                If anapitch > 0 Then
                    rettemp.X += (anapitch * dirflag)
                    LineTo(rettemp)
                    If kousakuline_y < 0 Then
                        rettemp.Y += If(IsAngleK(pType, k1, i), angleThickness, plateThickness)
                    Else
                        rettemp.Y -= If(IsAngleK(pType, k1, i), angleThickness, plateThickness)
                    End If
                    LineTo(rettemp)
                End If
                ' A second outline is drawn at kousakuline_y2 only when it differs from
                ' kousakuline_y; when they are equal, the outline above is all this case draws.
                If kousakuline_y <> kousakuline_y2 Then
                    rettemp = ptorg
                    ' i still holds the length from the first work line when IsAngleK2 chooses the
                    ' start offset; it is recomputed after the MoveTo below. On this pass a sloped
                    ' member that fails the sign test starts at kuria_Xt rather than ptorg.X.
                    If (k1 * dirflag > 0 And kousakuline_y2 > 0) Then
                        anasakiYtemp = objorg.Y + kousakuline_y2 + If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                        cxpos = (anasakiYtemp - anglesakiYt) / k1
                        rettemp.X = cxpos
                    ElseIf (k1 * dirflag < 0 And kousakuline_y2 < 0) Then
                        anasakiYtemp = objorg.Y + kousakuline_y2 - If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                        cxpos = (anasakiYtemp - anglesakiYt) / k1
                        rettemp.X = cxpos
                    ElseIf k1 = 0 Then
                        rettemp = ptorg
                        cxpos = rettemp.X
                    Else
                        rettemp.X = kuria_Xt
                        cxpos = rettemp.X
                    End If
                    rettemp.Y = objorg.Y + kousakuline_y2
                    Call MoveTo(rettemp)
                    i = Math.Abs(CInt(rettemp.X - (clrXpos + ((anataka + anapitch + heriaki) * dirflag))))
                    rettemp.X = clrXpos + (anataka + anapitch + heriaki) * dirflag
                    LineTo(rettemp)
                    If kousakuline_y2 < 0 Then
                        rettemp.Y -= If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                    Else
                        rettemp.Y += If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                    End If
                    LineTo(rettemp)
                    If (k1 * dirflag > 0 And kousakuline_y2 > 0) Or (k1 * dirflag < 0 And kousakuline_y2 < 0) Then
                        rettemp.X = cxpos
                    ElseIf IsAngleK2(pType, k1, i) Then
                        rettemp.X = ptorg.X + (angleThickness * dirflag)
                    Else
                        ' On this pass a plate's return edge ends at cxpos rather than ptorg.X.
                        rettemp.X = cxpos
                    End If
                    LineTo(rettemp)
                    If kousakuline_y2 < 0 Then
                        If IsAngleK2(pType, k1, i) Then
                            rettemp.Y -= 50 - angleThickness
                            LineTo(rettemp)
                            rettemp.X = ptorg.X
                            LineTo(rettemp)
                            rettemp.Y = ptorg.Y + kousakuline_y2 - angleThickness
                            LineTo(rettemp)
                            rettemp.Y += angleThickness
                            rettemp.X += (dirflag * angleThickness)
                            LineTo(rettemp)
                            rettemp.X += (dirflag * angleThickness)
                            LineTo(rettemp)
                        Else
                            rettemp.Y += (plateThickness * 2)
                            LineTo(rettemp)
                            rettemp.Y -= plateThickness
                            rettemp.X += (dirflag * plateThickness)
                            LineTo(rettemp)
                        End If
                    Else
                        If IsAngleK2(pType, k1, i) Then
                            rettemp.Y += 50 - angleThickness
                            LineTo(rettemp)
                            rettemp.X = ptorg.X
                            LineTo(rettemp)
                            rettemp.Y = ptorg.Y + kousakuline_y2 + angleThickness
                            LineTo(rettemp)
                            rettemp.Y -= angleThickness
                            rettemp.X += (dirflag * angleThickness)
                            LineTo(rettemp)
                            rettemp.X += (dirflag * angleThickness)
                            LineTo(rettemp)
                        Else
                            rettemp.Y -= (plateThickness * 2)
                            LineTo(rettemp)
                            rettemp.Y += plateThickness
                            rettemp.X += (dirflag * plateThickness)
                            LineTo(rettemp)
                        End If
                    End If
                    rettemp.X = clrXpos + (anataka * dirflag)
                    LineTo(rettemp)
                    If kousakuline_y2 < 0 Then
                        rettemp.Y -= If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                    Else
                        rettemp.Y += If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                    End If
                    LineTo(rettemp)
                    If anapitch > 0 Then
                        rettemp.X += (anapitch * dirflag)
                        LineTo(rettemp)
                        If kousakuline_y2 < 0 Then
                            rettemp.Y += If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                        Else
                            rettemp.Y -= If(IsAngleK2(pType, k1, i), angleThickness, plateThickness)
                        End If
                        LineTo(rettemp)
                    End If
                End If
            ' 片面加工対応　３４・６・３０
            Case ProcessType.T4
                ' The start on a sloped member is solved at half a plate thickness off the work
                ' line, and only the sign of k1*dirflag matters here. With k1 = 0, cxpos becomes
                ' ptorg.X and anasakiYtemp becomes ptorg.Y, which the closing segment uses below.
                rettemp = ptorg
                If (k1 * dirflag > 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y + (plateThickness / 2)
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                ElseIf (k1 * dirflag < 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y - (plateThickness / 2)
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                Else
                    cxpos = ptorg.X
                    anasakiYtemp = ptorg.Y
                End If
                rettemp.Y = objorg.Y + kousakuline_y
                MoveTo(rettemp)
                rettemp.X = clrXpos + ((anataka + anapitch + heriaki) * dirflag)
                LineTo(rettemp)
                SetColour(6)
                SetLineStyle("DEFAULT")
                ' The band is taken about ptorg.Y: it runs from ptorg.Y + t/2 to ptorg.Y - t/2 (t
                ' being plateThickness), steps back to ptorg.Y at the far end, then forms the
                ' notch at clrXpos + anataka.
                rettemp.Y = ptorg.Y + (plateThickness / 2)
                LineTo(rettemp)
                If k1 = 0 Then
                    rettemp.X = ptorg.X
                Else
                    rettemp.X = cxpos
                End If
                LineTo(rettemp)
                rettemp.Y -= plateThickness
                LineTo(rettemp)
                rettemp.X = clrXpos + ((anataka + anapitch + heriaki) * dirflag)
                LineTo(rettemp)
                rettemp.Y += (plateThickness / 2)
                LineTo(rettemp)
                rettemp.X = clrXpos + (anataka * dirflag)
                LineTo(rettemp)
                rettemp.Y += plateThickness / 2
                LineTo(rettemp)
                rettemp.Y -= plateThickness
                LineTo(rettemp)
                If anapitch > 0 Then
                    rettemp.X += anapitch * dirflag
                    LineTo(rettemp)
                    rettemp.Y += plateThickness
                    LineTo(rettemp)
                End If
                ' The closing segment drops to anasakiYtemp when the member is straight, or runs
                ' heriaki further along X otherwise, then ends half the hole diameter from cxpos
                ' in dirflag's direction.
                If k1 = 0 Then
                    rettemp.Y = anasakiYtemp
                Else
                    rettemp.X += heriaki * dirflag
                End If
                LineTo(rettemp)
                rettemp.X = cxpos + (dirflag * holeDiameter / 2)
                LineTo(rettemp)
            '鉄筋ブラケット　３６・３・６
            Case ProcessType.T22
                ' Only a 20-unit mark centred on ptorg.X is drawn, at kousakuline_y2 less (anataka
                ' + kuria) from ptorg.Y; no line style is set, so it keeps the one chosen at the
                ' top. Example: ptorg.X = 100 and dirflag = 1 draw from 90 to 110.
                rettemp = ptorg
                rettemp.Y += (kousakuline_y2 - (anataka + kuria))
                rettemp.X -= 10 * dirflag
                MoveTo(rettemp)
                SetColour(6)
                rettemp.X += 20 * dirflag
                LineTo(rettemp)
            '２７＿工作線とは無関係な情報の出力時
            Case ProcessType.T25, ProcessType.T33, ProcessType.T36
                ' The first mark sits anataka + kuria beyond kousakuline_y2, on the side given by
                ' its sign.
                rettemp = ptorg
                rettemp.Y = If(kousakuline_y2 > 0,
                                        rettemp.Y + kousakuline_y2 + (anataka + kuria),
                                        rettemp.Y + kousakuline_y2 - (anataka + kuria))
                rettemp.X -= 10 * dirflag
                MoveTo(rettemp)
                SetColour(6)
                rettemp.X += 20 * dirflag
                LineTo(rettemp)
                Dim fakeLineEx As String
                ' The offset for the second mark is the text between the second and third colons
                ' of the current object name; a name with fewer than three colons gives 0, as does
                ' non-numeric text, through Val. Example: "A:B:35:C" has colons at 2, 4 and 7, so
                ' Mid takes 2 characters from position 5 and parameter is 35.
                fakeLineEx = HECad.GetCurObjName()
                Dim fakeLinePosition01 As Integer
                Dim faleLinePosition02 As Integer
                Dim fakeLinePosition03 As Integer
                fakeLinePosition01 = InStr(fakeLineEx, ":")
                faleLinePosition02 = InStr(fakeLinePosition01 + 1, fakeLineEx, ":")
                fakeLinePosition03 = InStr(faleLinePosition02 + 1, fakeLineEx, ":")
                Dim parameter As Double
                If fakeLinePosition03 > faleLinePosition02 And faleLinePosition02 > fakeLinePosition01 And fakeLinePosition01 > 0 Then
                    parameter = Val(Mid(fakeLineEx, faleLinePosition02 + 1, fakeLinePosition03 - faleLinePosition02 - 1))
                Else
                    parameter = 0
                End If
                ' These moves centre the second mark at ptorg.X - parameter*dirflag: with ptorg.X
                ' = 100, dirflag = 1 and parameter = 35 it runs from 55 to 75, and with parameter
                ' 0 it overlays the first mark.
                rettemp.X -= (10 * dirflag)
                rettemp.X -= (parameter + 10) * dirflag
                MoveTo(rettemp)
                rettemp.X += 20 * dirflag
                LineTo(rettemp)
            ' 上側アキ　　４３・３・８工作物
            Case ProcessType.T31
                rettemp = ptorg
                ' When k1*dirflag is negative, up becomes 1 and the caller's kousakuline_y is
                ' replaced by kousakuline_y2 through ByRef; otherwise up is 0.
                If k1 * dirflag < 0 Then
                    up = 1
                    kousakuline_y = kousakuline_y2  ' ２７＿
                Else
                    up = 0
                End If
                ' The start point sits 50 beyond the work line on its own side, on the member
                ' line; when the signs disagree it falls back to ptorg, which lies at objorg.Y.
                If (k1 * dirflag > 0 And kousakuline_y > 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y + (50)
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                    rettemp.Y = objorg.Y + (50 + kousakuline_y)
                ElseIf (k1 * dirflag < 0 And kousakuline_y < 0) Then
                    anasakiYtemp = objorg.Y + kousakuline_y - (50)
                    cxpos = (anasakiYtemp - anglesakiYt) / k1
                    rettemp.X = cxpos
                    rettemp.Y = objorg.Y - (50 - kousakuline_y)
                Else
                    rettemp = ptorg
                    cxpos = rettemp.X
                End If
                MoveTo(rettemp)
                i = Math.Abs(CInt(rettemp.X - (clrXpos + ((anataka + anapitch + heriaki) * dirflag))))
                ' The first outline edge keeps the start X and goes to one angle thickness beyond
                ' the work line on its side; this case uses angleThickness for every step.
                rettemp.Y = If(kousakuline_y < 0,
                                        objorg.Y + kousakuline_y - angleThickness,
                                        objorg.Y + kousakuline_y + angleThickness)
                SetColour(6)
                SetLineStyle("DEFAULT")
                LineTo(rettemp)
                ' Here the outline extends against dirflag from cxpos + angleThickness*dirflag:
                ' with cxpos = 300, angleThickness = 6, dirflag = 1, anataka = 30, kuria = 10,
                ' anapitch = 40 and heriaki = 20, the far X is 206 and the inner corner 266.
                rettemp.X = cxpos + angleThickness * dirflag - ((anataka + anapitch + kuria + heriaki) * dirflag)  ' ２９・７・１　５１にする　その時は穴ピッチがゼロでも穴ピッチ分の波が付くように
                LineTo(rettemp)
                rettemp.X = cxpos + angleThickness * dirflag - ((anataka + kuria) * dirflag)
                LineTo(rettemp)
                rettemp.Y += If(kousakuline_y < 0, angleThickness, -angleThickness)
                LineTo(rettemp)
                rettemp.X = cxpos + angleThickness * dirflag - ((anataka + anapitch + kuria + heriaki) * dirflag)
                LineTo(rettemp)   ' ２９・７・１
                ' The remaining edges trace the section around cxpos, one angleThickness either
                ' side of it, then run out to the start Y 50 beyond the work line and back in by
                ' one angleThickness.
                If kousakuline_y < 0 Then
                    rettemp.Y -= angleThickness
                    LineTo(rettemp)
                    rettemp.X = cxpos + angleThickness * dirflag - ((anataka + kuria) * dirflag)
                    LineTo(rettemp)
                    rettemp.Y += angleThickness
                    LineTo(rettemp)
                    rettemp.X = cxpos - angleThickness * dirflag
                    LineTo(rettemp)
                    rettemp.X = cxpos + angleThickness * dirflag
                    LineTo(rettemp)
                    rettemp.X = cxpos
                    LineTo(rettemp)
                    rettemp.Y -= angleThickness
                    rettemp.X += dirflag * angleThickness
                    LineTo(rettemp)
                    rettemp.Y = objorg.Y - (50 - kousakuline_y)
                    LineTo(rettemp)
                    rettemp.X -= dirflag * angleThickness
                    LineTo(rettemp)
                Else
                    rettemp.Y += angleThickness
                    LineTo(rettemp)
                    rettemp.X = cxpos + angleThickness * dirflag - ((anataka + kuria) * dirflag)
                    LineTo(rettemp)
                    rettemp.Y -= angleThickness
                    LineTo(rettemp)
                    rettemp.X = cxpos - angleThickness * dirflag
                    LineTo(rettemp)
                    rettemp.X = cxpos + angleThickness * dirflag
                    LineTo(rettemp)
                    rettemp.X = cxpos
                    LineTo(rettemp)
                    rettemp.Y += angleThickness
                    rettemp.X += dirflag * angleThickness
                    LineTo(rettemp)
                    rettemp.Y = objorg.Y + (50 + kousakuline_y)
                    LineTo(rettemp)
                    rettemp.X -= dirflag * angleThickness
                    LineTo(rettemp)
                End If
                ' A positive anapitch adds a last step of anapitch along X and one angleThickness
                ' back toward the work line.
                If anapitch > 0 Then
                    rettemp.X += anapitch * dirflag
                    LineTo(rettemp)
                    If kousakuline_y < 0 Then
                        rettemp.Y += angleThickness
                    Else
                        rettemp.Y -= angleThickness
                    End If
                    LineTo(rettemp)
                End If
            ' 　交互加工
            Case ProcessType.T32
                ' The side follows ner instead of the work line's sign, and the angle is centred
                ' on the work line: it starts half an angleThickness to one side and steps a full
                ' thickness across. Example: ner = 1, kousakuline_y = 40, angleThickness = 6 and
                ' objorg.Y = 10 give a start Y of 53, and the step brings it to 47.
                rettemp = ptorg
                cxpos = rettemp.X
                rettemp.Y = kousakuline_y + objorg.Y + (angleThickness / 2 * ner)
                MoveTo(rettemp)
                i = Math.Abs(CInt(rettemp.X - (clrXpos + ((anataka + anapitch + heriaki) * ner))))
                rettemp.X = clrXpos + ((anataka + anapitch + heriaki) * dirflag)
                pieceflag = True
                LineTo(rettemp)
                If ner = 1 Then
                    rettemp.Y -= angleThickness
                Else
                    rettemp.Y += angleThickness
                End If
                SetColour(6)
                SetLineStyle("DEFAULT")
                LineTo(rettemp)
                rettemp.X = ptorg.X + angleThickness * dirflag
                LineTo(rettemp)
                Dim anatemp2 As Double
                anatemp2 = holeDiameter / 2
                ' The leg runs 50 - angleThickness further on ner's side and returns to ptorg.X.
                ' The notch reaches half the hole diameter short of the start edge's Y, returns
                ' onto it, and steps two angle thicknesses in dirflag's direction.
                If ner = 1 Then
                    rettemp.Y -= 50 - angleThickness
                    LineTo(rettemp)
                    rettemp.X = ptorg.X
                    LineTo(rettemp)
                    rettemp.Y = ptorg.Y + kousakuline_y + (angleThickness / 2) - anatemp2
                    LineTo(rettemp)
                    rettemp.X += dirflag * angleThickness
                    rettemp.Y += anatemp2
                    LineTo(rettemp)
                    rettemp.X += dirflag * angleThickness
                    LineTo(rettemp)
                Else
                    rettemp.Y += 50 - angleThickness
                    LineTo(rettemp)
                    rettemp.X = ptorg.X
                    LineTo(rettemp)
                    rettemp.Y = ptorg.Y + kousakuline_y - (angleThickness / 2) + anatemp2
                    LineTo(rettemp)
                    rettemp.X += dirflag * angleThickness
                    rettemp.Y -= anatemp2
                    LineTo(rettemp)
                    rettemp.X += dirflag * angleThickness
                    LineTo(rettemp)
                End If
                ' The outline ends at clrXpos + anataka and steps the thickness toward ner's side;
                ' an anapitch return is added only when anapitch is positive.
                rettemp.X = clrXpos + (anataka * dirflag)
                LineTo(rettemp)
                If ner = 1 Then
                    rettemp.Y -= angleThickness
                Else
                    rettemp.Y += angleThickness
                End If
                LineTo(rettemp)
                If anapitch > 0 Then
                    rettemp.X += anapitch * dirflag
                    LineTo(rettemp)
                    If ner = 1 Then
                        rettemp.Y += angleThickness
                    Else
                        rettemp.Y -= angleThickness
                    End If
                    LineTo(rettemp)
                End If
        End Select
        ' Every path reaches this single Return, so the result is True for any pType; pieceflag is
        ' likewise set True before the Select on every path.
        Return True
    End Function


End Class
