' Sets flag bits on a JointMode value by looking at the CAD drawing around a joint at xpos, whose
' centre line is y3 and whose width is mwide. Most helpers build a short probe polyline from
' offsets relative to the faces at y3 ± mwide/2, select whatever it touches, and make each
' selected primitive current in turn. They OR one flag into mode as soon as a line primitive
' passes that helper's colour, length, slope or owner test, and deselect so the next probe starts
' with an empty selection. leftflag multiplies almost every x offset, so the same probe mirrors to
' the other side of xpos. The ByRef Subs share the form-level selprmlist buffer and the CAD
' current-primitive state. The four Shared Functions only compare y values and return the updated
' mode, which the caller must assign back.
Imports Dravarel.MGDS
Imports Dravarel.MGDS.Cad
Imports Microsoft.VisualBasic.PowerPacks

Partial Public NotInheritable Class FrmNorvaNex
    Inherits Form

    ''' <summary>
    ''' For a plate-only process the flag is set without probing. Otherwise the probe is a vertical
    ''' segment half a plate thickness in from xpos, starting 0.1 above the outer plate surface and
    ''' ending at y3 + mwide/2 + 50, because the 49.9 - plateThickness step cancels the earlier
    ''' offsets. For example, with y3=0, mwide=20 and plateThickness=6, it runs from y=16.1 to y=60.
    ''' </summary>
    Private Shared Sub ModeNoAngleUp(ByRef mode As JointMode, plateThickness As Double, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        If ProcessPieceKind = PieceKind.PlateOnly Then
            mode = mode Or JointMode.NoAngleUp
            Exit Sub
        End If

        ' ＦＳ1らしい部品に入り込んだ？
        Dim s1(1) As Cad.Vector
        s1(0).y = y3 + mwide / 2 + plateThickness + 0.1
        s1(1).y = s1(0).y + 49.9 - plateThickness
        s1(0).x = xpos + plateThickness / 2 * leftflag
        s1(1).x = s1(0).x
        s1.SelectPoly(SelectionPoly.SelOn)
        ' This copy of the selection comes back as an array, so the selection stays active during
        ' the loop and is cleared only afterwards.
        Dim selpri() As Cad.PriTriple = HECad.GetPriSelections()
        For i As Integer = 0 To selpri.Length - 1
            selpri(i).MakeCurrent()
            ResetPrim()
            If HECad.IsCurPriTypeLine() Then
                ' When processUndetFSColor is nonzero, any line sets the flag whatever its colour,
                ' and OrElse skips the colour read entirely.
                If processUndetFSColor <> 0 OrElse GetSetColour() = CadColor.Piece Then
                    mode = mode Or JointMode.NoAngleUp
                    Exit For
                End If
            End If
        Next i
        ' This line is reached after Exit For as well, so the selection is always cleared before
        ' returning.
        DeselectAll()
    End Sub

    ' 上窓か下窓がある?
    Private Sub ModeWindowUp(ByRef mode As JointMode, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        ' The probe is a diagonal segment above the upper face, from (xpos+100·leftflag, face+10)
        ' to (xpos+10·leftflag, face+100).
        Dim s(1) As Cad.Vector
        s(0).x = xpos + 100 * leftflag
        s(0).y = y3 + mwide / 2 + 10
        s(1).x = xpos + 10 * leftflag
        s(1).y = y3 + mwide / 2 + 100
        s.SelectPoly(SelectionPoly.SelOn)
        Dim numpri = GetNumSelPrim()
        If numpri > 0 Then
            ' The buffer gets numpri+1 slots, but only indices numpri-1 down to 0 are read, so the
            ' selection is walked from last to first.
            ReDim selprmlist(numpri)
            Cad.GetPriSelections(numpri, selprmlist)
            ' The selection is copied first, so it can be cleared before the loop, and the early
            ' Exit Sub leaves nothing selected.
            DeselectAll()
            Do
                CurLayLink(selprmlist(numpri - 1).llink)
                CurObjLink(selprmlist(numpri - 1).vlink)
                CurPriLink(selprmlist(numpri - 1).plink)
                ResetPrim()
                Dim pricolor = GetSetColour()

                Dim objname = HECad.GetCurObjName()
                If HECad.IsCurPriTypeLine() Then
                    Dim length = HECad.GetCurPriLen()
                    ' Objects whose name starts with "FS" are never treated as openings.
                    If Strings.Left(objname, 2) <> "FS" Then
                        ' A processGetWindowColor of -1 lets any colour pass. The length must be
                        ' above MIN_WIMDOW_SIZE and at most MAX_WINDOWSIZE. And/Or here do not
                        ' short-circuit, so every operand is evaluated.
                        If ((pricolor = CadColor.Opening) Or (processGetWindowColor = -1)) And ((length <= MAX_WINDOWSIZE) And (length > MIN_WIMDOW_SIZE)) Then
                            Dim p1 = HECad.GetCurPriPt(1)
                            Dim p2 = HECad.GetCurPriPt(2)
                            ' Vertical lines are skipped, which keeps the slope division from
                            ' dividing by zero.
                            If p1.x <> p2.x Then
                                ' The slope is rise over run. For example, p1=(0,0) and p2=(10,-5)
                                ' give (0+5)/(0-10) = -0.5.
                                Dim angle As Double = (p1.y - p2.y) / (p1.x - p2.x)
                                ' With RightDirection set, the slope must fall in (-100, -0.01);
                                ' otherwise it must fall in (0.01, 100). Near-horizontal and
                                ' near-vertical lines are rejected either way. A slope of -0.5
                                ' therefore qualifies only when RightDirection is set.
                                If (mode And (JointMode.RightDirection)) <> 0 Then
                                    If (angle < -0.01) And (angle > -100) Then
                                        mode = mode Or JointMode.WindowUp
                                        Exit Sub
                                    End If
                                Else
                                    If (angle > 0.01) And (angle < 100) Then
                                        mode = mode Or JointMode.WindowUp
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                numpri -= 1
            Loop While numpri >= 1
        End If
    End Sub

    ''' <summary>
    ''' Nothing is probed unless anapitch is positive. The four-point probe starts at the outer
    ''' plate surface 49.5 out from xpos and runs level to the offset clear2+anapitch+45. It then
    ''' drops to 0.1 below the upper face and runs on another processMinLength/2. For example,
    ''' clear2=10 and anapitch=30 put the drop at xpos+85·leftflag.
    ''' </summary>
    Private Sub ModeNoLongPieceUp(myvlink As Integer, ByRef mode As JointMode, anapitch As Single, clear2 As Double, plateThickness As Double, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        If (anapitch > 0) Then
            ' 外面ＦＳがない場合・・・
            Dim s3(3) As Vector
            s3(0).y = y3 + (mwide / 2) + plateThickness
            s3(1).y = s3(0).y
            s3(2).y = y3 + (mwide / 2) - 0.1
            s3(3).y = s3(2).y
            s3(0).x = xpos + 49.5 * leftflag
            s3(1).x = xpos + (clear2 + 25 + anapitch + 20) * leftflag
            s3(2).x = s3(1).x
            s3(3).x = s3(1).x + processMinLength / 2 * leftflag
            s3.SelectPoly(SelectionPoly.SelOn)
            Dim numpri = GetNumSelPrim()
            If numpri > 0 Then
                ReDim selprmlist(numpri)
                Cad.GetPriSelections(numpri, selprmlist)
                DeselectAll()
                Do
                    CurLayLink(selprmlist(numpri - 1).llink)
                    CurObjLink(selprmlist(numpri - 1).vlink)
                    CurPriLink(selprmlist(numpri - 1).plink)
                    ResetPrim()
                    Dim pricolor = GetSetColour()
                    If HECad.IsCurPriTypeLine() Then
                        ' Lines belonging to the object identified by myvlink are ignored, so the
                        ' probe does not detect its own piece.
                        If selprmlist(numpri - 1).vlink <> myvlink Then ' 自身以外で それが色６なら・・・
                            ' When processUndetFSColor is zero, any line of another object counts,
                            ' whatever its colour.
                            If ((pricolor = CadColor.Piece) Or (processUndetFSColor = 0)) Then
                                mode = mode Or JointMode.NoLongPieceUp
                                Exit Sub
                            End If
                        End If
                    End If
                    numpri -= 1
                Loop While numpri >= 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both points at or above y3 set LineUp, and equality counts. mode is passed ByVal, so only
    ''' the returned value carries the flag.
    ''' </summary>
    Private Shared Function ModeLineUp(mode As JointMode, y1 As Double, y2 As Double, y3 As Double) As JointMode
        If (y1 >= y3) And (y2 >= y3) Then
            mode = mode Or JointMode.LineUp
        End If
        ModeLineUp = mode
    End Function

    ''' <summary>
    ''' This is the mirror of ModeLineUp: both points at or below y3, with equality included.
    ''' </summary>
    Private Shared Function ModeLineDown(mode As JointMode, y1 As Double, y2 As Double, y3 As Double) As JointMode
        If (y1 <= y3) And (y2 <= y3) Then
            mode = mode Or JointMode.LineDown
        End If
        ModeLineDown = mode
    End Function

    ''' <summary>
    ''' Both points must lie strictly below the outer plate surface at y3 + mwide/2 +
    ''' plateThickness. With y3=0, mwide=20 and plateThickness=6, that limit is 16, so y1=15 and
    ''' y2=10 set the flag while y1=16 does not. Integer mwide divided with / gives a Double, so odd
    ''' widths keep their half.
    ''' </summary>
    Private Shared Function ModeNoPieceUp(mode As JointMode, plateThickness As Double, y1 As Double, y2 As Double, mwide As Integer, y3 As Double) As JointMode
        If (y1 < (y3 + (mwide / 2) + plateThickness)) And (y2 < (y3 + (mwide / 2) + plateThickness)) Then
            mode = mode Or JointMode.NoPieceUp
        End If
        ModeNoPieceUp = mode
    End Function

    ''' <summary>
    ''' This mirrors ModeNoAngleUp below the lower face. The segment runs from 0.1 beyond the lower
    ''' plate surface to y3 - mwide/2 - 50.
    ''' </summary>
    Private Shared Sub ModeNoAngleDown(ByRef mode As JointMode, plateThickness As Double, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        ' 付加パラメーター（斜め上もしくは下両方描画の場合)
        If ProcessPieceKind = PieceKind.PlateOnly Then
            mode = mode Or JointMode.NoAngleDown
            Exit Sub
        End If

        ' ＦＳ1らしい部品に入り込んだ？
        Dim s1(1) As Cad.Vector
        s1(0).y = y3 - mwide / 2 - plateThickness - 0.1
        s1(1).y = s1(0).y - 49.9 + plateThickness
        s1(0).x = xpos + plateThickness / 2 * leftflag
        s1(1).x = s1(0).x
        s1.SelectPoly(SelectionPoly.SelOn)
        Dim selpri() As Cad.PriTriple = HECad.GetPriSelections()
        For i As Integer = 0 To selpri.Length - 1
            selpri(i).MakeCurrent()
            ResetPrim()
            If HECad.IsCurPriTypeLine() Then
                If processUndetFSColor <> 0 OrElse GetSetColour() = CadColor.Piece Then
                    mode = mode Or JointMode.NoAngleDown
                    Exit For
                End If
            End If
        Next i
        DeselectAll()
    End Sub

    ''' <summary>
    ''' The diagonal probe mirrors ModeWindowUp below the lower face.
    ''' </summary>
    Private Sub ModeWindowDown(ByRef mode As JointMode, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        Dim s(1) As Cad.Vector
        s(0).x = xpos + 100 * leftflag
        s(0).y = y3 - mwide / 2 - 10
        s(1).x = xpos + 10 * leftflag
        s(1).y = y3 - mwide / 2 - 100
        s.SelectPoly(SelectionPoly.SelOn)
        Dim numpri = GetNumSelPrim()
        If numpri > 0 Then
            ReDim selprmlist(numpri)
            Cad.GetPriSelections(numpri, selprmlist)
            DeselectAll()
            Do
                CurLayLink(selprmlist(numpri - 1).llink)
                CurObjLink(selprmlist(numpri - 1).vlink)
                CurPriLink(selprmlist(numpri - 1).plink)
                ResetPrim()
                Dim pricolor = GetSetColour()
                Dim objname = HECad.GetCurObjName()
                If HECad.IsCurPriTypeLine() Then
                    Dim length = HECad.GetCurPriLen()
                    If Strings.Left(objname, 2) <> "FS" Then
                        If ((pricolor = CadColor.Opening) Or (processGetWindowColor = -1)) And ((length <= MAX_WINDOWSIZE) And (length > MIN_WIMDOW_SIZE)) Then
                            Dim p1 = HECad.GetCurPriPt(1)
                            Dim p2 = HECad.GetCurPriPt(2)
                            If p1.x <> p2.x Then
                                Dim angle As Double = (p1.y - p2.y) / (p1.x - p2.x)
                                ' The slope ranges are swapped relative to ModeWindowUp: with
                                ' RightDirection set a positive slope in (0.01, 100) is needed,
                                ' otherwise a negative slope in (-100, -0.01).
                                If (mode And (JointMode.RightDirection)) <> 0 Then
                                    If (angle > 0.01) And (angle < 100) Then
                                        mode = mode Or JointMode.WindowDown
                                        Exit Sub
                                    End If
                                Else
                                    If (angle < -0.01) And (angle > -100) Then
                                        mode = mode Or JointMode.WindowDown
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                numpri -= 1
            Loop While numpri >= 1
        End If
    End Sub

    ''' <summary>
    ''' This mirrors ModeNoLongPieceUp. The probe starts at the lower plate surface and steps up to
    ''' 0.1 inside the lower face before its final run of processMinLength/2.
    ''' </summary>
    Private Sub ModeNoLongPieceDown(myvlink As Integer, ByRef mode As JointMode, anapitch As Single, clear2 As Double, plateThickness As Double, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        If (anapitch > 0) Then
            Dim s3(3) As Vector
            s3(0).y = y3 - (mwide / 2) - plateThickness
            s3(1).y = s3(0).y
            s3(2).y = y3 - (mwide / 2) + 0.1
            s3(3).y = s3(2).y
            s3(0).x = xpos + 49.5 * leftflag
            s3(1).x = xpos + (clear2 + 25 + anapitch + 20) * leftflag
            s3(2).x = s3(1).x
            s3(3).x = s3(1).x + processMinLength / 2 * leftflag
            s3.SelectPoly(SelectionPoly.SelOn)
            Dim numpri = GetNumSelPrim()
            If numpri > 0 Then
                ReDim selprmlist(numpri)
                Cad.GetPriSelections(numpri, selprmlist)
                DeselectAll()
                Do
                    CurLayLink(selprmlist(numpri - 1).llink)
                    CurObjLink(selprmlist(numpri - 1).vlink)
                    CurPriLink(selprmlist(numpri - 1).plink)
                    ResetPrim()
                    Dim pricolor = GetSetColour()
                    If HECad.IsCurPriTypeLine() Then
                        If selprmlist(numpri - 1).vlink <> myvlink Then ' 自身以外で それが色６なら・・・
                            If ((pricolor = CadColor.Piece) Or (processUndetFSColor = 0)) Then
                                mode = mode Or JointMode.NoLongPieceDown
                                Exit Sub
                            End If
                        End If
                    End If
                    numpri -= 1
                Loop While numpri >= 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The probe is a vertical segment covering the middle half of the width, y3 ± mwide/4, at x
    ''' offset clear1+anataka+heriaki-1. For example, 10+20+5-1 puts it 34 out from xpos.
    ''' </summary>
    Private Sub ModeNoPieceCenter(myvlink As Integer, ByRef mode As JointMode, clear1 As Double, anataka As Single, heriaki As Single, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        ' Ｌ部１も２もないよう

        Dim s4(1) As Vector
        s4(0).x = xpos + (clear1 + anataka + heriaki - 1) * leftflag
        s4(1).x = s4(0).x
        s4(0).y = y3 + (mwide / 4)
        s4(1).y = y3 - (mwide / 4)
        s4.SelectPoly(SelectionPoly.SelOn)
        Dim numpri = GetNumSelPrim()
        If numpri > 0 Then
            ReDim selprmlist(numpri)
            Cad.GetPriSelections(numpri, selprmlist)
            DeselectAll()
            Do
                CurLayLink(selprmlist(numpri - 1).llink)
                CurObjLink(selprmlist(numpri - 1).vlink)
                ' The owner test comes before CurPriLink, so primitives of myvlink are never made
                ' current or read.
                If selprmlist(numpri - 1).vlink <> myvlink Then ' 自身以外で それが色６なら・・・
                    CurPriLink(selprmlist(numpri - 1).plink)
                    ResetPrim()
                    Dim pricolor = GetSetColour()
                    If HECad.IsCurPriTypeLine() Then
                        If ((pricolor = CadColor.Piece) Or (processUndetFSColor = 0)) Then
                            mode = mode Or JointMode.NoPieceCenter
                            Exit Sub
                        End If
                    End If
                End If
                numpri -= 1
            Loop While numpri >= 1
        End If
    End Sub

    ''' <summary>
    ''' Both points must lie strictly above the lower plate surface at y3 - mwide/2 -
    ''' plateThickness. With y3=0, mwide=20 and plateThickness=6, the limit is -16.
    ''' </summary>
    Private Shared Function ModeNoPieceDown(mode As JointMode, plateThickness As Double, y1 As Double, y2 As Double, mwide As Integer, y3 As Double) As JointMode

        ' 両方がクリアランス以下に入っている場合はナシ
        If (y1 > (y3 - (mwide / 2) - plateThickness)) And (y2 > (y3 - (mwide / 2) - plateThickness)) Then
            mode = mode Or JointMode.NoPieceDown
        End If

        ModeNoPieceDown = mode
    End Function

    Private Sub ModeNoLongPieceCenter(ByRef mode As JointMode, anapitch As Single, clear2 As Double, objname As String, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)

        ' Only objects named with one of the three seven-character prefixes shown are probed, and
        ' only when anapitch is positive.
        If ((Strings.Left(objname, 7) = "FS:2CW:") Or (Strings.Left(objname, 7) = "FS:2MC:") Or (Strings.Left(objname, 7) = "FS:2KC:")) And (anapitch > 0) Then
            ' The six-point probe runs along the centre line y3 and makes a small vertical jog
            ' spanning ± mwide/4. It then continues for processMinLength. The two 0.1 steps of the
            ' jog are not multiplied by leftflag, so they always point toward +x.
            Dim s3(5) As Vector
            s3(0).y = y3
            s3(1).y = s3(0).y
            s3(2).y = y3 + (mwide / 4)
            s3(3).y = y3 - (mwide / 4)
            s3(4).y = y3
            s3(5).y = y3
            s3(0).x = xpos + 49.5 * leftflag
            s3(1).x = xpos + (clear2 + 25 + anapitch + 20) * leftflag
            s3(2).x = s3(1).x
            s3(3).x = s3(1).x + 0.1
            s3(4).x = s3(3).x + 0.1
            s3(5).x = s3(1).x + processMinLength * leftflag
            s3.SelectPoly(SelectionPoly.SelOn)
            Dim numpri = GetNumSelPrim()
            If numpri > 0 Then
                ReDim selprmlist(numpri)
                Cad.GetPriSelections(numpri, selprmlist)
                DeselectAll()
                Do
                    CurLayLink(selprmlist(numpri - 1).llink)
                    CurObjLink(selprmlist(numpri - 1).vlink)
                    CurPriLink(selprmlist(numpri - 1).plink)
                    ResetPrim()
                    Dim pricolor = GetSetColour()
                    ' No owner test is made here, so lines of any object, including the caller's
                    ' own, can set the flag.
                    If HECad.IsCurPriTypeLine() Then
                        If ((pricolor = CadColor.Piece) Or (processUndetFSColor = 0)) Then
                            mode = mode Or JointMode.NoLongPieceCenter
                            Exit Sub
                        End If
                    End If
                    numpri -= 1
                Loop While numpri >= 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' The probe traces three sides of a band of height 2·plateThickness that starts 0.1 above the
    ''' upper face and spans x offsets 0.1 to 50. The side lying along the face is left open.
    ''' </summary>
    Private Sub ModeNoNormalPieceUp(ByRef mode As JointMode, plateThickness As Double, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        Dim s3(3) As Cad.Vector
        s3(0).x = xpos + 50 * leftflag
        s3(0).y = y3 + mwide / 2 + 0.1
        s3(1).x = s3(0).x
        s3(1).y = s3(0).y + plateThickness * 2
        s3(2).x = xpos + 0.1 * leftflag
        s3(2).y = s3(1).y
        s3(3).x = s3(2).x
        s3(3).y = y3 + mwide / 2 + 0.1
        s3.SelectPoly(SelectionPoly.SelOn)
        Dim numpri = GetNumSelPrim()
        If numpri > 0 Then
            ReDim selprmlist(numpri)
            Cad.GetPriSelections(numpri, selprmlist)
            DeselectAll()
            Do
                CurLayLink(selprmlist(numpri - 1).llink)
                CurObjLink(selprmlist(numpri - 1).vlink)
                CurPriLink(selprmlist(numpri - 1).plink)
                ResetPrim()
                Dim pricolor = GetSetColour()
                If HECad.IsCurPriTypeLine() Then
                    Dim length = HECad.GetCurPriLen()
                    ' Besides the colour test, the line length must lie within MIN_PIECE_LENGTH to
                    ' MAX_PIECE_LENGTH, with both ends inclusive.
                    If ((pricolor = CadColor.Piece) Or (processUndetFSColor = 0)) And ((length >= MIN_PIECE_LENGTH) And (length <= MAX_PIECE_LENGTH)) Then
                        mode = mode Or JointMode.NoNormalPieceUp
                        Exit Sub
                    End If
                End If
                numpri -= 1
            Loop While numpri >= 1
        End If
    End Sub
    ''' <summary>
    ''' The band mirrors ModeNoNormalPieceUp below the lower face, but any line passing the colour
    ''' test sets the flag, with no length limit.
    ''' </summary>
    Private Sub ModeNoNormalPieceDown(ByRef mode As JointMode, plateThickness As Double, mwide As Integer, y3 As Double, xpos As Double, leftflag As Double)
        Dim s3(3) As Cad.Vector
        s3(0).x = xpos + 50 * leftflag
        s3(0).y = y3 - mwide / 2 - 0.1
        s3(1).x = s3(0).x
        s3(1).y = s3(0).y - plateThickness * 2
        s3(2).x = xpos + 0.1 * leftflag
        s3(2).y = s3(1).y
        s3(3).x = s3(2).x
        s3(3).y = s3(0).y
        s3.SelectPoly(SelectionPoly.SelOn)
        Dim numpri = GetNumSelPrim()
        If numpri > 0 Then
            ReDim selprmlist(numpri)
            Cad.GetPriSelections(numpri, selprmlist)
            DeselectAll()
            Do
                CurLayLink(selprmlist(numpri - 1).llink)
                CurObjLink(selprmlist(numpri - 1).vlink)
                CurPriLink(selprmlist(numpri - 1).plink)
                ResetPrim()
                Dim pricolor = GetSetColour()
                If HECad.IsCurPriTypeLine() Then
                    If ((pricolor = CadColor.Piece) Or (processUndetFSColor = 0)) Then
                        mode = mode Or JointMode.NoNormalPieceDown
                        Exit Sub
                    End If
                End If
                numpri -= 1
            Loop While numpri >= 1
        End If
    End Sub

End Class
