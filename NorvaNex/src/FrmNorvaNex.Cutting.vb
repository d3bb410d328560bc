' Generates cutting geometry and attributes for the current piece object in the drawing.
' GetOyaPiecePosition finds the object's two reference lines and selects line primitives around
' them with a polygon. It moves qualifying lines into the object, decides whether each end is
' "軸ピース" or "猫ピース", and draws cut lines in colour 6 with style "実線01". GiveAttribute writes the
' RD* attributes from the shared process* settings, including RDHP, RDHH/RDH2, RDCR/RDC2 and RDHA,
' which GetOyaPiecePosition later reads back to size its end bands. GiveExactDirection sets the
' object's x and y axis rotations from the drawing type and direction settings. All three methods
' act on whichever object is current, so that object must be selected before they are called.
Imports Dravarel.MGDS

Partial Public NotInheritable Class FrmNorvaNex
    Inherits Form

    ''' <summary>
    ''' includeOtherLayers lets primitives on any layer count, includeOnlyPieceColor limits captured
    ''' vertical lines to CadColor.Piece, margin is the tolerance around the reference lines, and
    ''' jikuPieceLength bounds the accepted line lengths. enableThroughHole adds lines that run
    ''' through both reference heights.
    ''' </summary>
    Private Sub GetOyaPiecePosition(includeOtherLayers As Boolean, includeOnlyPieceColor As Boolean, margin As Double, jikuPieceLength As ClosedRange, enableThroughHole As Boolean)
        ' When RDHP is above zero, RDH2 and RDC2 are read instead of RDHH and RDCR. These four
        ' values together with RDHA give the width of the end bands used when drawing.
        Dim antenna2 As Integer = CInt(HECad.GetAttributeOrDefault("RDHP", ""))
        Dim wide2 As Integer = CInt(HECad.GetAttributeOrDefault(If((antenna2 > 0), "RDH2", "RDHH"), ""))
        Dim clear2 As Integer = CInt(HECad.GetAttributeOrDefault(If((antenna2 > 0), "RDC2", "RDCR"), ""))
        Dim anataka As Integer = CInt(HECad.GetAttributeOrDefault("RDHA", ""))

        Dim nbk1 As String = Nothing
        Cad.GetAttVal("RDMN", nbk1)

        ' The object and layer links are saved so the method can return to this object after it
        ' visits primitives of other objects.
        Dim defVObjLink As Integer = Cad.GetCurObjLink

        Dim defVObjLayLink As Integer = Cad.GetCurLayLink

        '本来の図面中心  以降の場合はROBJの座標を使わないといけない場合があるので
        Call CadOperation.SetMyAngleAndScale()
        Dim defVPrimLink As Integer, oryoPrimLink As Integer
        ' MyProcessLine returns two primitive links. The ends of the first give the x span, and
        ' the first point of the second, together with the first line's first point, gives the y
        ' span.
        Dim lineFound As Boolean = MyProcessLine(defVPrimLink, oryoPrimLink)
        Dim defVObjAxes As Cad.Vector = HECad.GetCurObjAxes
        Dim defVObjName As String = HECad.GetCurObjName
        ' Without reference lines, the name is cut just after "mm" and ":NLErr" is appended, so
        ' "L100mmX" becomes "L100mm:NLErr". If "mm" is absent, InStr gives 0 and only the first
        ' character is kept.
        If Not lineFound Then
            Dim sss As Integer = InStr(defVObjName, "mm")
            defVObjName = Strings.Left(defVObjName, sss + 1)
            defVObjName = defVObjName & ":NLErr"
            Cad.CurObjName(defVObjName)
            Exit Sub
        End If
        Dim defVObjStartPos As Cad.Vector = HECad.GetCurObjHook
        Dim defPoint1 As Cad.Vector, defPoint2 As Cad.Vector
        Cad.SelectPrim()
        Cad.CurPriLink(defVPrimLink)
        Cad.GetCurPriPt(1, defPoint1)
        Cad.GetCurPriPt(2, defPoint2)
        Dim cxp1 As Double, cxp2 As Double
        ' The x ends are sorted so that cxp1 <= cxp2.
        If defPoint1.x < defPoint2.x Then
            cxp1 = defPoint1.x
            cxp2 = defPoint2.x
        Else
            cxp1 = defPoint2.x
            cxp2 = defPoint1.x
        End If
        ' defPoint1 still holds the first point of the first line, so the y span is taken from
        ' that point and from the second line's first point.
        Cad.CurPriLink(oryoPrimLink)
        Cad.GetCurPriPt(1, defPoint2)
        Dim yp1 As Double, yp2 As Double
        If defPoint1.y < defPoint2.y Then
            yp1 = defPoint1.y
            yp2 = defPoint2.y
        Else
            yp1 = defPoint2.y
            yp2 = defPoint1.y
        End If

        Cad.SelectPrim()
        Cad.CurObjLink(defVObjLink)
        Cad.ResetObject()
        ' The closed seven-point polygon starts and ends on the midline jym. It reaches 34 past
        ' each x end and 2*margin past each y end. Example: cxp1=100, cxp2=500, yp1=0, yp2=200,
        ' margin=5 gives x 66..534, y -10..210 and jym=100.
        Dim polyPoint(0 To 6) As Cad.Vector
        Dim left1 As Double, right1 As Double, addclear As Double
        left1 = cxp1 - 34
        right1 = cxp2 + 34
        addclear = margin * 2
        Dim jy1 As Double, jym As Double, jy2 As Double
        jy1 = yp1 - addclear
        jym = (yp1 + yp2) / 2
        jy2 = yp2 + addclear
        polyPoint(0) = New Cad.Vector(left1, jym, defVObjStartPos.z)
        polyPoint(1) = New Cad.Vector(left1, jy2, defVObjStartPos.z)
        polyPoint(2) = New Cad.Vector(right1, jy2, defVObjStartPos.z)
        polyPoint(3) = New Cad.Vector(right1, jym, defVObjStartPos.z)
        polyPoint(4) = New Cad.Vector(right1, jy1, defVObjStartPos.z)
        polyPoint(5) = New Cad.Vector(left1, jy1, defVObjStartPos.z)
        polyPoint(6) = New Cad.Vector(left1, jym, defVObjStartPos.z)
        Cad.SetSelPoly(polyPoint.Length, polyPoint)
        Cad.SelectPoly(SelectionPoly.SelIn)
        Dim MaebariPrimCount As Integer = Cad.GetNumSelPrim
        ' Each captured line stores two endpoints, so the array has room for two entries per
        ' selected primitive.
        Dim accumLines(0 To MaebariPrimCount * 2) As Cad.Vector
        Dim MaebariProPrimCnt As Integer = 0
        Dim MaebariProPrim() As Cad.Vector
        Dim vlink As Integer

        If MaebariPrimCount > 0 Then
            ReDim selprmlist(0 To MaebariPrimCount)
            ReDim MaebariProPrim(0 To MaebariPrimCount * 2)
            Call Cad.GetPriSelections(MaebariPrimCount, selprmlist)
            Call Cad.DeselectAll()
            Call Cad.SetColour(defCOLOR_0)
            ' The width of the last processLLine entry is the number before its first "_", so
            ' "150_x" gives 150. It is used later as a length limit.
            Dim knp As Integer = InStr(processLLine(maxLLine - 1), "_")
            processLWidth(maxLLine - 1) = CInt(Strings.Left(processLLine(maxLLine - 1), knp - 1))
            Dim LineCount As Integer = 0
            For vlink = 0 To MaebariPrimCount - 1
                ' With includeOtherLayers False, only primitives on the object's own layer pass;
                ' with it True, all of them do.
                If (selprmlist(vlink).llink = defVObjLayLink AndAlso includeOtherLayers = False) OrElse includeOtherLayers Then
                    If selprmlist(vlink).vlink <> defVObjLink Then
                        Cad.CurLayLink(selprmlist(vlink).llink)
                        Cad.CurObjLink(selprmlist(vlink).vlink)

                        Dim obName As String = HECad.GetCurObjName
                        Cad.CurPriLink(selprmlist(vlink).plink)
                        ' Only two-point lines whose object name does not start with "FS:" are
                        ' examined in this pass.
                        If HECad.IsCurPriLineNP(2) AndAlso Strings.Left(obName, 3) <> "FS:" Then
                            Dim pethole1 As Double = HECad.GetCurPriLen
                            'カレントプリムの始点、終点座標を求める
                            Cad.GetCurPriPt(1, defPoint1)
                            Cad.GetCurPriPt(2, defPoint2)
                            Dim onex1 As Double, oney2 As Double, oney1 As Double, onex2 As Double
                            onex1 = defPoint1.x
                            onex2 = defPoint2.x
                            oney1 = defPoint1.y
                            oney2 = defPoint2.y
                            ' CInt rounds the x difference, so a line counts as vertical when its
                            ' ends differ by less than about 0.5.
                            If CInt(onex1 - onex2) = 0 Then
                                Call Cad.ResetPrim()
                                If (includeOnlyPieceColor = False OrElse Cad.GetSetColour() = CadColor.Piece) AndAlso (onex1 <= cxp2 + margin And onex1 >= cxp1 - margin And pethole1 > ProcessPlateThickness.Value) Then
                                    ' A vertical line with an end within margin of either
                                    ' reference y, and not shorter than the minimum, is selected
                                    ' to be moved. Otherwise, if its midpoint is within 4 plate
                                    ' thicknesses of y=0 and its length is in range, its ends are
                                    ' kept in accumLines to be redrawn.
                                    If ((Math.Abs(oney1 - yp2) <= margin Or Math.Abs(oney2 - yp2) <= margin Or Math.Abs(oney1 - yp1) <= margin Or Math.Abs(oney2 - yp1) <= margin) And pethole1 >= jikuPieceLength.Min) Then
                                        Cad.SelectAdd()
                                    ElseIf Math.Abs((oney1 + oney2) / 2) <= ProcessPlateThickness.Value * 4 AndAlso jikuPieceLength.InRange(pethole1) Then
                                        accumLines(MaebariProPrimCnt) = defPoint1
                                        accumLines(MaebariProPrimCnt + 1) = defPoint2
                                        MaebariProPrimCnt = MaebariProPrimCnt + 2
                                    End If
                                End If
                            Else
                                ' Horizontal lines are selected when their length matches the x
                                ' span within processLengthErr and is at least processMinDBLength.
                                If (oney1 = oney2) AndAlso (Math.Abs(cxp2 - cxp1 - pethole1) <= processLengthErr And pethole1 >= processMinDBLength) Then
                                    Call Cad.SelectAdd()
                                End If
                            End If
                        End If
                    End If
                End If
            Next vlink
            ' Cut followed by paste into the reset current object moves every selected primitive
            ' into the reference object.
            MaebariPrimCount = Cad.GetNumSelPrim
            If MaebariPrimCount > 0 Then
                Cad.CutSelection()
                Cad.CurLayLink(defVObjLayLink)
                Cad.CurObjLink(defVObjLink)
                Cad.ResetObject()
                Cad.Paste()
            End If
        End If

        Cad.SelectPrim()
        Cad.CurLayLink(defVObjLayLink)
        Cad.CurObjLink(defVObjLink)
        Cad.ResetObject()
        ' The polygon set earlier is reused; SelOn now picks the primitives lying on its boundary.
        Cad.SelectPoly(SelectionPoly.SelOn)
        MaebariPrimCount = Cad.GetNumSelPrim
        Dim maeBariOkikae As Boolean = False
        ' Both sides start as "軸ピース", and the loop below can switch either side to "猫ピース".
        Dim rightString As String = "軸ピース"
        Dim leftString As String = "軸ピース"
        Dim limit1 As Double

        If MaebariPrimCount > 0 Then
            ReDim selprmlist(0 To MaebariPrimCount)
            Call Cad.GetPriSelections(MaebariPrimCount, selprmlist)
            Call Cad.DeselectAll()
            Call Cad.SetColour(defCOLOR_0)
            ' The array is resized to hold the boundary endpoints plus the accumLines entries
            ' appended later.
            ReDim MaebariProPrim(0 To MaebariPrimCount * 2 + MaebariProPrimCnt)
            Dim accumPri(0 To MaebariPrimCount * 2 + MaebariProPrimCnt) As Integer
            Dim LineCount As Integer = 0
            Dim ourPrimCount As Integer
            ' This loop only inspects "FS:" objects other than the current one. It compares their
            ' z rotation with the current object's rotation.
            For vlink = 0 To MaebariPrimCount - 1
                If (selprmlist(vlink).llink = defVObjLayLink AndAlso includeOtherLayers = False) OrElse includeOtherLayers Then
                    Cad.CurLayLink(selprmlist(vlink).llink)
                    Cad.CurObjLink(selprmlist(vlink).vlink)
                    If selprmlist(vlink).vlink <> defVObjLink Then
                        Dim vObjAxes As Cad.Vector = HECad.GetCurObjAxes
                        Dim obName As String = HECad.GetCurObjName
                        Cad.CurPriLink(selprmlist(vlink).plink)
                        If HECad.IsCurPriLineNP(2) Then
                            'カレントプリムの始点、終点座標を求める
                            Cad.GetCurPriPt(1, defPoint1)
                            Cad.GetCurPriPt(2, defPoint2)
                            Dim onex1 As Double, oney2 As Double, oney1 As Double, onex2 As Double
                            onex1 = defPoint1.x
                            onex2 = defPoint2.x
                            oney1 = defPoint1.y
                            oney2 = defPoint2.y
                            If Strings.Left(obName, 3) = "FS:" Then
                                If Math.Abs(defVObjAxes.z - vObjAxes.z) < 0.001 Then 'FSの向きが同じ
                                    If Math.Abs(onex1 - onex2) < 1 Then 'X座標が同じ
                                        ' Each single-line If/Else If tests the left end first, so
                                        ' the right end is checked only when the line is not near
                                        ' the left.
                                        If onex1 < cxp1 + 5 Then leftString = "軸ピース" Else If onex1 > cxp2 - 5 Then rightString = "軸ピース"
                                    ElseIf Math.Abs(oney1 - oney2) < 1 Then 'Y座標が同じ
                                        limit1 = onex1
                                        If limit1 < cxp1 + 5 Then leftString = "軸ピース" Else If limit1 > cxp2 - 5 Then rightString = "軸ピース"
                                    End If
                                Else
                                    ' With a different rotation, a vertical or sloped edge within
                                    ' 5 of either end turns that side into "猫ピース".
                                    If Math.Abs(onex1 - onex2) <= 1 Then
                                        If onex1 <= cxp1 + 5 Then leftString = "猫ピース" Else If onex1 >= cxp2 - 5 Then rightString = "猫ピース"
                                    Else
                                        Dim kk1 As Double, bb1 As Double
                                        ' For a sloped line, limit1 is the x where the line
                                        ' reaches the hook's y. Example: points (0,0) and (10,20)
                                        ' give kk1=2 and bb1=0, and a hook y of 40 gives
                                        ' limit1=20. A slope of zero uses onex1 instead.
                                        kk1 = (oney1 - oney2) / (onex1 - onex2)
                                        bb1 = oney1 - onex1 * kk1
                                        limit1 = If(kk1 = 0, onex1, (defVObjStartPos.y - bb1) / kk1)

                                        If limit1 <= cxp1 + 5 Then leftString = "猫ピース" Else If limit1 >= cxp2 - 5 Then rightString = "猫ピース"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next vlink

            LineCount = 0
            Dim pcount As Integer = 0
            ourPrimCount = 0
            ' This loop collects vertical lines inside the x span, with length in range, that
            ' cross yp1 or yp2 by more than 1. The through-hole case below adds lines spanning
            ' both heights.
            For vlink = 0 To MaebariPrimCount - 1
                If (selprmlist(vlink).llink = defVObjLayLink AndAlso includeOtherLayers = False) OrElse includeOtherLayers Then
                    Cad.CurLayLink(selprmlist(vlink).llink)
                    Cad.CurObjLink(selprmlist(vlink).vlink)
                    Cad.CurPriLink(selprmlist(vlink).plink)
                    If HECad.IsCurPriLineNP(2) Then
                        Dim pethole1 As Double = HECad.GetCurPriLen
                        'カレントプリムの始点、終点座標を求める
                        Call Cad.ResetPrim()
                        Cad.GetCurPriPt(1, defPoint1)
                        Cad.GetCurPriPt(2, defPoint2)
                        Dim onex1 As Double, oney2 As Double, oney1 As Double, onex2 As Double
                        onex1 = defPoint1.x
                        onex2 = defPoint2.x
                        oney1 = defPoint1.y
                        oney2 = defPoint2.y
                        If Math.Abs(onex1 - onex2) < 1 AndAlso jikuPieceLength.InRange(pethole1) AndAlso onex1 > cxp1 AndAlso onex1 < cxp2 Then	'X座標が同じ
                            ' The four tests cover crossing yp2 or yp1 in either endpoint order.
                            If (oney1 > yp2 + 1 And oney2 < yp2 - 1) Or
                                (oney1 < yp1 - 1 And oney2 > yp1 + 1) Or
                                (oney1 < yp2 - 1 And oney2 > yp2 + 1) Or
                                (oney1 > yp1 + 1 And oney2 < yp1 - 1) Then	'Y座標が違う
                                MaebariProPrim(pcount) = defPoint1
                                MaebariProPrim(pcount + 1) = defPoint2
                                pcount = pcount + 2
                            End If
                        Else
                            If enableThroughHole Then
                                If (yp2 + 5 < oney1 AndAlso yp1 - 5 > oney2) OrElse (yp1 - 5 > oney1 AndAlso yp2 + 5 < oney2) Then '端の重なりが5mm以上
                                    If Math.Abs(onex1 - onex2) < 1 Then 'X座標が同じ
                                        If pethole1 <= processLWidth(maxLLine - 1) + jikuPieceLength.Max * 2 Then '2クランプ長を引けば端に飛んでることがなくなる
                                            ' Lines kept here have their pcount index stored in
                                            ' accumPri, and maeBariOkikae is set. The drawing loop
                                            ' uses these to draw short ticks instead of the full
                                            ' line.
                                            If Strings.Left(defVObjName, 5) = "FS:2C" OrElse Strings.Left(defVObjName, 5) = "FS:K:" Then
                                                MaebariProPrim(pcount) = defPoint1
                                                MaebariProPrim(pcount + 1) = defPoint2
                                                accumPri(ourPrimCount) = pcount
                                                ourPrimCount = ourPrimCount + 2
                                                maeBariOkikae = True
                                                pcount = pcount + 2
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next vlink
            Call Cad.DeselectAll()
            Call Cad.SetColour(defCOLOR_0)
            Call Cad.CurLayLink(defVObjLayLink)
            Cad.CurObjLink(defVObjLink)
            Cad.ResetObject()
            ' Colour and line style are set after switching back to the current object, so the new
            ' lines go into it. The loop sets them again after each line.
            Call Cad.SetColour(6)
            Call Cad.SetLineStyle("実線01")
            ' Lines stored in accumLines during the first pass are appended after the pcount
            ' entries.
            If MaebariProPrimCnt > 0 Then
                For vlink = 0 To MaebariProPrimCnt - 2 Step 2
                    MaebariProPrim(pcount + vlink) = accumLines(vlink)
                    MaebariProPrim(pcount + vlink + 1) = accumLines(vlink + 1)
                Next vlink
                pcount = pcount + MaebariProPrimCnt
            End If
            If pcount > 0 Then
                ourPrimCount = 0
                For vlink = 0 To pcount - 2 Step 2
                    ' An entry marked in accumPri is drawn as two 30-long ticks, one centred on
                    ' yp2 at the first endpoint's x and one centred on yp1 at the second
                    ' endpoint's x.
                    If vlink = accumPri(ourPrimCount) And maeBariOkikae Then
                        defPoint1 = MaebariProPrim(vlink)
                        defPoint2 = MaebariProPrim(vlink + 1)

                        Dim onex1 As Double, oney2 As Double, oney1 As Double, onex2 As Double
                        onex1 = defPoint1.x
                        onex2 = defPoint2.x
                        oney1 = defPoint1.y
                        oney2 = defPoint2.y

                        ' The band width is anataka+wide2+antenna2+clear2. With cxp2=500 and a
                        ' width of 80, x values in [420,500) form the right band and are drawn
                        ' only while rightString is "軸ピース". The left band is (cxp1, cxp1+80].
                        If cxp2 - (anataka + wide2 + antenna2 + clear2) <= onex1 AndAlso onex1 < cxp2 Then   '表ピース(原板から遠い)
                            If rightString = "軸ピース" Then
                                defPoint1.y = yp2 + 15
                                Cad.MoveTo(defPoint1)
                                defPoint1.y = yp2 - 15
                                Cad.LineTo(defPoint1)
                                defPoint2.y = yp1 + 15
                                Cad.MoveTo(defPoint2)
                                defPoint2.y = yp1 - 15
                                Cad.LineTo(defPoint2)
                            End If
                        ElseIf cxp1 + (anataka + wide2 + antenna2 + clear2) >= onex1 AndAlso onex1 > cxp1 Then '裏ピース(原板から遠い)
                            If leftString = "軸ピース" Then
                                defPoint1.y = yp2 + 15
                                Cad.MoveTo(defPoint1)
                                defPoint1.y = yp2 - 15
                                Cad.LineTo(defPoint1)
                                defPoint2.y = yp1 + 15
                                Cad.MoveTo(defPoint2)
                                defPoint2.y = yp1 - 15
                                Cad.LineTo(defPoint2)
                            End If
                        Else '細い所は軸ピースで切る
                            ' In the middle, a marked line is drawn only when it lies strictly
                            ' between the two bands.
                            If (cxp1 + (anataka + wide2 + antenna2 + clear2) < onex1) AndAlso (cxp2 - (anataka + wide2 + antenna2 + clear2) > onex1) Then
                                defPoint1.y = yp2 + 15
                                Cad.MoveTo(defPoint1)
                                defPoint1.y = yp2 - 15
                                Cad.LineTo(defPoint1)
                                defPoint2.y = yp1 + 15
                                Cad.MoveTo(defPoint2)
                                defPoint2.y = yp1 - 15
                                Cad.LineTo(defPoint2)
                            End If
                        End If
                        ' Advances to the next accumPri slot, matching the step of 2 used when the
                        ' slots were filled.
                        ourPrimCount = ourPrimCount + 2
                    Else
                        ' An unmarked line is drawn full length unless it falls in a band whose
                        ' side has become "猫ピース".
                        defPoint1 = MaebariProPrim(vlink)
                        defPoint2 = MaebariProPrim(vlink + 1)

                        Dim onex1 As Double, oney2 As Double, oney1 As Double, onex2 As Double
                        onex1 = defPoint1.x
                        onex2 = defPoint2.x
                        oney1 = defPoint1.y
                        oney2 = defPoint2.y

                        If cxp2 - (anataka + wide2 + antenna2 + clear2) <= onex1 AndAlso onex1 < cxp2 Then   '表ピース(原板から遠い)
                            If rightString = "軸ピース" Then
                                Cad.MoveTo(defPoint1)
                                Cad.LineTo(defPoint2)
                            End If
                        ElseIf cxp1 + (anataka + wide2 + antenna2 + clear2) >= onex1 AndAlso onex1 > cxp1 Then '裏ピース(原板から遠い)
                            If leftString = "軸ピース" Then
                                Cad.MoveTo(defPoint1)
                                Cad.LineTo(defPoint2)
                            End If
                        Else
                            Cad.MoveTo(defPoint1)
                            Cad.LineTo(defPoint2)
                        End If
                    End If
                    Call Cad.SetColour(6)
                    Call Cad.SetLineStyle("実線01")
                Next vlink
            End If
        End If
        ' Clears the selection so that no primitive is left selected.
        Call Cad.DeselectAll()

    End Sub

    ''' <summary>
    ''' Writes every attribute to the current object. worf is stored as RDLC and is not changed
    ''' here.
    ''' </summary>
    Private Sub GiveAttribute(lx As Double, decidedmt As String, ByRef worf As String, position As BackPlatePosition, useDualPieceClearance As Boolean)
        Dim sm1 As Integer
        Dim hsklear1 As String = ""
        Dim sm5 As String = ""
        Dim mizokiAngle As String = ""

        'For更に５枚なのだから
        Call Cad.AttVal("RDAI", " ")

        ' Str puts a leading space before a non-negative number, so RDCR and RDC2 are stored with
        ' that space.
        Call Cad.AttVal("RDCR", Str(slantClear + processClearance))
        Call Cad.AttVal("RDC2", Str(slantClear + process2HoleClearance))
        ' RDHP gets the pitch only for two-hole pieces whose rounded length exceeds
        ' processMinLength. Otherwise it is "0", which makes GetOyaPiecePosition read RDHH and
        ' RDCR.
        If (processPieceHole = HoleType.TwoHole) AndAlso (CInt(lx) > processMinLength) Then
            Call Cad.AttVal("RDHP", process2HolePitch)
        Else
            Call Cad.AttVal("RDHP", "0")
        End If
        Call Cad.AttVal("RDDR", processDirection)
        ' RDOD is "下" when an old street is set and the direction is "上". It is the old street
        ' itself for other directions, and a single space when there is none.
        If Not String.IsNullOrEmpty(processOldStreet) Then
            If processDirection = "上" Then
                Call Cad.AttVal("RDOD", "下")
            Else
                Call Cad.AttVal("RDOD", processOldStreet)
            End If
        Else
            Call Cad.AttVal("RDOD", " ")
        End If
        Call Cad.AttVal("RDPR", "未")
        Call Cad.AttVal("RDSL", "1.00000")
        Call Cad.AttVal("RDNU", "1")
        Call Cad.AttVal("RDSN", processStreetName)
        Call Cad.AttVal("RDPA", PackingNum)
        Call Cad.AttVal("RDWD", processWebDirecton)
        Call Cad.AttVal("RDWL", "")
        Call Cad.AttVal("RDHL", "")
        Call Cad.AttVal("RDPT", "通常")
        Call Cad.AttVal("RDHH", processAnataka)
        Call Cad.AttVal("RDH2", processAnataka2)
        Call Cad.AttVal("RDHA", "20")
        Call Cad.AttVal("RDHT", ProcessPlateThickness.ToString)
        Call Cad.AttVal("RDAnglePieceThickness", ProcessAngleThickness.ToString)
        Call Cad.AttVal("RCN4", processProject)
        Call Cad.AttVal("RDLC", worf)
        Call Cad.AttVal("R3DL", "")
        Call Cad.AttVal("R3DN", "")

        ' The part of decidedmt before the first "-" chooses the clearance, so "2CW-100" gives
        ' "2CW". decidedmt must contain "-" for Left to receive a valid length.
        sm1 = InStr(decidedmt, "-") ' "-"を検索して、その位置を知らせる
        Select Case Strings.Left(decidedmt, sm1 - 1)
            ' "C" and "2CC" fill only mizokiAngle (RURT) and leave hsklear1 empty. The other cases
            ' leave mizokiAngle empty.
            Case "C"
                If position = BackPlatePosition.Inside Then
                    mizokiAngle = "0"
                Else
                    mizokiAngle = processThickness
                End If
            Case "2CC"
                If position = BackPlatePosition.Inside Then
                    mizokiAngle = "0"
                Else
                    mizokiAngle = processThickness
                End If
            Case "2CB"
                If useDualPieceClearance Then
                    hsklear1 = processDualPieceClearance
                Else
                    hsklear1 = "0"
                End If
            Case "2CW"
                If useDualPieceClearance Then
                    If position = BackPlatePosition.Inside Then
                        ' The "###" format rounds to a whole number and gives an empty string for
                        ' zero. A clearance of 3 gives 1.5 and "2".
                        hsklear1 = Format(processDualPieceClearance / 2, "###")
                    Else
                        ' With thickness "9" and clearance 3, the value is 10.5, which is written
                        ' as "11".
                        hsklear1 = Format(Val(processThickness) + processDualPieceClearance / 2, "###")
                    End If
                Else
                    If position = BackPlatePosition.Inside Then
                        hsklear1 = "0"
                    Else
                        hsklear1 = processThickness
                    End If
                End If
            Case "K"
                If useDualPieceClearance Then
                    hsklear1 = processDualPieceClearance
                Else
                    hsklear1 = "0"
                End If
            Case "H"
                If useDualPieceClearance Then
                    hsklear1 = processDualPieceClearance
                Else
                    hsklear1 = "0"
                End If
            Case Else
                hsklear1 = "0"
        End Select
        Call Cad.AttVal("RDMN", decidedmt)
        Call Cad.AttVal("RDHR", hsklear1)
        Call Cad.AttVal("RURT", mizokiAngle)
        Call Cad.AttVal("RDLD", processLimitDate)
        Call Cad.AttVal("RDPI", processPaint)
        Call Cad.AttVal("RDLG", Format(lx, "#0.0")) 'ピースの長さ
        ' Length and decidedmt are passed on so the RDUW/RDSM attributes can be set.
        AttValRduwRdsm(decidedmt, lx)

        Call Cad.AttVal("RDWN", "0")
        Call Cad.AttVal("RDHN", "0")
        Call Cad.AttVal("RDST", "-1")
        Call Cad.AttVal("RDSt", "-1")
        Call Cad.AttVal("RDHW", processHd)
        Call Cad.AttVal("RDWI", " ")
        Call Cad.AttVal("RDHI", " ")
        Call Cad.AttVal("ROBJ", " ") '切り方においては入っている部材の内容まで要らない

        ' RDYD holds two parts in plan drawings, such as "左,上", and only the horizontal part in
        ' elevation drawings.
        If processDrawingType = DrawingType.Plan Then
            If processPlanHorizontalDirection = PlanHorizontalDirection.Leftward Then
                sm5 = "左"
            Else
                sm5 = "右"
            End If
            If processPlanVerticalDirection = PlanVerticalDirection.Upward Then
                sm5 = sm5 & ",上"
            Else
                sm5 = sm5 & ",下"
            End If
        Else
            If processLowerNumberedDirection = ElevationHorizontalDirection.Leftward Then
                sm5 = "左"
            Else
                sm5 = "右"
            End If
        End If
        Call Cad.AttVal("RDYD", sm5)

    End Sub

    ''' <summary>
    ''' Rewrites only the x and y rotations of the current object's axes and keeps z. In elevation,
    ''' y is π when the lower-numbered direction is leftward and the direction is not "上". In both
    ''' drawing types, x is π when the web direction is "左" or "下".
    ''' </summary>
    Private Shared Sub GiveExactDirection()
        Dim defVObjAxes As Cad.Vector = HECad.GetCurObjAxes
        If processDrawingType = DrawingType.Elevation Then
            If processLowerNumberedDirection = ElevationHorizontalDirection.Leftward AndAlso processDirection <> "上" Then
                defVObjAxes.y = Math.PI
            Else
                defVObjAxes.y = 0
            End If
            If processWebDirecton = "左" Or processWebDirecton = "下" Then
                defVObjAxes.x = Math.PI
            Else
                defVObjAxes.x = 0
            End If
        Else
            ' A z rotation between π/4 and 3π/4 in either sign counts as vertical and uses the
            ' vertical plan direction. For example, z=π/2 takes this branch, while z=0 uses the
            ' horizontal direction.
            If (defVObjAxes.z >= -Math.PI * 0.75 And defVObjAxes.z <= -Math.PI * 0.25) OrElse
                (defVObjAxes.z >= Math.PI * 0.25 And defVObjAxes.z <= Math.PI * 0.75) Then
                If processPlanVerticalDirection = PlanVerticalDirection.Upward Then
                    defVObjAxes.y = 0
                Else
                    defVObjAxes.y = Math.PI
                End If
            Else
                If processPlanHorizontalDirection = PlanHorizontalDirection.Leftward Then
                    defVObjAxes.y = 0
                Else
                    defVObjAxes.y = Math.PI
                End If
            End If
            defVObjAxes.x = If(processWebDirecton = "左" Or processWebDirecton = "下", Math.PI, 0)
        End If
        ' The modified axes are written back to the current object.
        Cad.CurObjAxes(defVObjAxes)
    End Sub
End Class
