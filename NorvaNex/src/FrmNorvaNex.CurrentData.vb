' Classifies the selected straight CAD line as one edge of a steel section and shows the current
' object's data on the form. FindStrings, the longest routine, sets the edit axes from the line's
' direction and scans a short crossing segment at its midpoint for parallel lines of matching
' length. From the scan it takes the lowest and highest edges, their colours and the offsets of
' every inner line. It then matches the section depth against the width table in processLLine to
' build a "FS:code:width:length" material string. The IsAngle helpers are simple predicates, and
' GetCurrentData copies the current layer, object, primitive and attribute values into the form
' controls.
Imports Dravarel.MGDS
Imports Dravarel.MGDS.Cad

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' True only when the angle is exactly 0.0, the type is T3 or T13, and the height is no more
    ''' than STRINGS_C_WIDE6; all three terms are always evaluated.
    ''' </summary>
    Private Shared Function IsAngleK2(pType As ProcessType, a As Double, pieceheight As Integer) As Boolean
        IsAngleK2 = (a = 0.0) And ((pType = ProcessType.T3) Or (pType = ProcessType.T13)) And pieceheight <= STRINGS_C_WIDE6
    End Function
    ''' <summary>
    ''' Same test as IsAngleK2, except the second accepted type is T14 instead of T13.
    ''' </summary>
    Private Shared Function IsAngleK(pType As ProcessType, a As Double, pieceheight As Integer) As Boolean
        IsAngleK = (a = 0.0) And ((pType = ProcessType.T3) Or (pType = ProcessType.T14)) And pieceheight <= STRINGS_C_WIDE6
    End Function
    ''' <summary>
    ''' Same test with the type set T1, T2 or T5.
    ''' </summary>
    Private Shared Function IsAngle(pType As ProcessType, a As Double, pieceheight As Integer) As Boolean
        IsAngle = (a = 0.0) And ((pType = ProcessType.T1) Or (pType = ProcessType.T2) Or (pType = ProcessType.T5)) And pieceheight <= STRINGS_C_WIDE6
    End Function

    ''' <summary>
    ''' Returns True when a section is recognised; materialtype, objorg, decidedmt, worf, hiplink,
    ''' loplink, prilen and the process direction fields are outputs set along the way, and the two
    ''' edge primitives are left selected.
    ''' </summary>
    Private Function FindStrings(ByRef materialtype As String, ByRef objorg As Vector, ByRef prilen As Double, ByRef decidedmt As String, ByRef worf As String, ByRef hiplink As Integer, ByRef loplink As Integer) As Boolean
        ' Any runtime error, including parsing a malformed processLLine entry or an empty offset
        ' list, jumps to trap and returns False.
        On Error GoTo trap
        '-  0.      初期値設定
        Dim axesangle As Vector, pline As Vector()
        Dim prilayno As Integer, priobjno As Integer, prino As Integer
        Dim pripx1 As Double
        Dim popx1 As Double, popx2 As Double, popy1 As Double, popy2 As Double, midx As Double, midy1 As Double, midy2 As Double
        Dim ppos As Integer, pos As Integer, currrentcolor As Integer, plineposy As Integer, oldlinestyle As String
        Dim platelist As String, chanflag As Boolean
        Dim pno1 As Integer

        ' The original current links are kept so the picked primitive can be made current again
        ' after the scan moves the cursor.
        prilayno = Dravarel.MGDS.Cad.GetCurLayLink
        priobjno = Dravarel.MGDS.Cad.GetCurObjLink
        prino = Dravarel.MGDS.Cad.GetCurPriLink
        '-  1.	直線判定
        prilen = HECad.GetCurPriLen
        ' Only two-point primitives with a length inside the allowed range are treated as
        ' candidate section edges.
        If Dravarel.MGDS.Cad.GetCurPriNP <> 2 Or prilen < processMinDBLength Or prilen > MAX_STRINGS_LENGTH Then
            Return False
        End If
        Dravarel.MGDS.Cad.SelectPrim()
        '-  2.	座標系設定
        Dim UnitStr As String
        UnitStr = HECad.GetSetUnits()                                                  '-- 単位
        ' Axes scale follows the object's scale, and the x and y tilt come from Editangle; only
        ' the z rotation is decided below.
        Dravarel.MGDS.Cad.SetAxesScale(HECad.GetCurObjScale())                    '-- 座標系設定
        axesangle = HECad.GetSetAxesAngle()                                        '-- axesangleを現状の座標軸設定値とする
        axesangle.z = 0
        axesangle.x = Editangle.x
        axesangle.y = Editangle.y
        Dravarel.MGDS.Cad.SetAxesAngle(axesangle)
        '-  3.	編集座標系の向きの判定
        '        3.1.	座標系設定
        Dim orgpt As Vector
        Dravarel.MGDS.Cad.GetCurPriPt(1, orgpt)
        Dim aftpt As Vector
        Dravarel.MGDS.Cad.GetCurPriPt(2, aftpt)
        '        3.2.	進行方向が水平なら座標系は０度にする。
        If CInt(orgpt.x - aftpt.x) = 0 Then
            If processDrawingType = DrawingType.Elevation Then
                ' -Math.Atan(1) * 2 is -π/2, a rotation of -90 degrees.
                axesangle.z = -Math.Atan(1) * 2
                slantClear = 0
                processDirection = "上"
                'ワークがEL図のとき、スパイス部材のウエブ方向は本体加工図の右固定とする
                processWebDirecton = "右"
            Else
                If processPlanVerticalDirection = PlanVerticalDirection.Upward Then
                    axesangle.z = -Math.Atan(1) * 2
                    slantClear = 0
                    processDirection = processTopName
                    processWebDirecton = "右"
                Else
                    axesangle.z = -Math.Atan(1) * 2
                    slantClear = 0
                    processDirection = processBtmName
                    processWebDirecton = "右"
                End If
            End If



        ElseIf CInt(orgpt.y - aftpt.y) = 0 Then
            axesangle.z = 0
            slantClear = 0
            processDirection = processYoungDirection
            processWebDirecton = "上"
        Else
            Dim slp As Double
            ' For example, a line rising 100 over 50 gives Atan(2) ≈ 1.107 rad, which lies in
            ' [π/4, π/2) and so becomes about -2.034 rad.
            slp = Math.Atan((orgpt.y - aftpt.y) / (orgpt.x - aftpt.x))
            If slp >= 0.7853981633974483 And slp < 1.5707963267948966 Then
                slp = slp - Math.PI
            End If
            axesangle.z = slp
        End If
        '        3.3.	進行方向が垂直なら座標系は９０度にする。
        If Math.Abs(axesangle.z) >= 0.7853981633974483 And Math.Abs(axesangle.z) <= 2.356194490192345 Then
            If processDrawingType = DrawingType.Elevation Then
                processDirection = "上"
                processWebDirecton = "右"
            Else							                      '＊本体加工図の場合
                If processPlanVerticalDirection = PlanVerticalDirection.Upward Then
                    processDirection = processTopName
                Else
                    processDirection = processBtmName
                End If
                processWebDirecton = "右"
            End If
        Else
            processDirection = processYoungDirection
            processWebDirecton = "上"
        End If
        Dravarel.MGDS.Cad.SetAxesAngle(axesangle)

        '-  4.	調査領域の設定
        Dim pdist As Integer
        ' The endpoints are read again after the axes angle is applied, so the later offsets are
        ' measured under that setting.
        Dravarel.MGDS.Cad.GetCurPriPt(1, orgpt)
        Dravarel.MGDS.Cad.GetCurPriPt(2, aftpt)
        '--座標設定
        ReDim pline(5)
        pline(0) = orgpt
        pline(1) = orgpt
        Dim plinecaption As String
        Dim plinesteel As String
        plinecaption = ""
        plinesteel = ""
        ' Each entry is parsed as width_worf_caption, where the steel code is the caption text
        ' before the first "-"; for example "150_W_2CB-x" gives width 150, worf "W", caption
        ' "2CB-x" and steel "2CB".
        For pdist = 0 To maxLLine - 1
            ppos = InStr(processLLine(pdist), "_")
            pos = InStr(ppos + 1, processLLine(pdist), "_")
            pno1 = InStr(pos + 1, processLLine(pdist), "-")
            processLWidth(pdist) = CInt(Microsoft.VisualBasic.Left(processLLine(pdist), ppos - 1))
            worf = Mid(processLLine(pdist), ppos + 1, pos - ppos - 1)
            plinecaption = Mid(processLLine(pdist), pos + 1)
            plinesteel = Mid(processLLine(pdist), pos + 1, pno1 - pos - 1)
        Next pdist
        ' The scan window is a segment across the line at its midpoint, reaching the last table
        ' width plus 0.5 above and below; with width 200 it spans orgpt.y - 200.5 to orgpt.y +
        ' 200.5.
        pline(0).y = orgpt.y + processLWidth(maxLLine - 1) + 0.5     '0.5ＭＭはマージン
        pline(1).y = orgpt.y - processLWidth(maxLLine - 1) - 0.5

        '-  5.	出力データの設定
        '        5.1.	中心ラインの座標設定
        popx1 = orgpt.x : popx2 = aftpt.x : popy1 = orgpt.y : popy2 = aftpt.y
        ' Both scan points share the midpoint x, so only lines that pass through the middle of the
        ' picked line are found.
        pline(0).x = (popx1 + popx2) / 2
        pline(1).x = (popx1 + popx2) / 2
        midx = (popx1 + popx2) / 2  'オブジェクト中央のx座標取得
        midy1 = orgpt.y
        midy2 = orgpt.y
        '        5.2.	出力データの要素の設定
        '            5.2.1.	ローリンク取得
        hiplink = prino : loplink = prino
        ' The picked primitive is made current again, and its colour and line style become the
        ' starting values for both edges.
        Dravarel.MGDS.Cad.CurPrimitive(prilayno, priobjno, prino)

        Dravarel.MGDS.Cad.ResetPrim()
        currrentcolor = Dravarel.MGDS.Cad.GetSetColour
        ' plineposy holds the top edge's colour, while currrentcolor holds the bottom edge's
        ' colour.
        plineposy = currrentcolor
        oldlinestyle = HECad.GetSetLineStyle()
        '            5.2.3.	SCANPOLY
        platelist = ""  '面取り位置文字列作成
        chanflag = False
        Dravarel.MGDS.Cad.ResetObject()

        Dravarel.MGDS.Cad.SetScanPoly(2, pline)

        Dim plinesteely1 As Integer
        Dim plinesteely2 As Integer
        plinesteely1 = 0 : plinesteely2 = 0
        ' Each primitive crossing the window is visited in turn; the picked line itself is also
        ' found, with offset 0.
        If Dravarel.MGDS.Cad.PrimScanPoly(ScanPoly.On, "E") Then
            Do
                Dim p1link As Integer
                p1link = GetCurPriLink
                If HECad.IsCurPriTypeLine() Then
                    Dim rlen As Double
                    rlen = HECad.GetCurPriLen

                    ' Only lines whose length matches the picked line within processLengthErr
                    ' count as part of the same section.
                    If Math.Abs(prilen - rlen) <= CInt(processLengthErr) Then

                        Dim q1 As Vector, q2 As Vector
                        Dravarel.MGDS.Cad.GetCurPriPt(1, q1) : Dravarel.MGDS.Cad.GetCurPriPt(2, q2)
                        Dim cy1 As Double, cy2 As Double
                        Dim cx1 As Double, cx2 As Double
                        cy1 = q1.y : cx1 = q1.x : cx2 = q2.x : pripx1 = q1.y : cy2 = q2.y
                        ' The x drift of the two ends must cancel to under half the tolerance, and
                        ' both ends must have the same rounded y offset, so only parallel lines of
                        ' equal extent pass.
                        If Math.Abs(popx1 - cx1 + (popx2 - cx2)) < CDbl(processLengthErr) / 2 And CInt(popy1 - pripx1) = CInt(popy2 - cy2) Then
                            Dim p2 As Integer
                            ' The offset is positive when the found line lies below the picked
                            ' line; every offset is appended with a trailing comma, and
                            ' plinesteely1 and plinesteely2 track the largest positive and the
                            ' smallest negative offsets.
                            p2 = popy1 - pripx1
                            platelist = platelist + CStr(p2) + ","

                            'オブジェクトの最大最小の座標取得
                            If p2 > plinesteely1 Then : plinesteely1 = p2 : ElseIf p2 < plinesteely2 Then : plinesteely2 = p2 : End If


                            ' A new lowest line takes over the bottom colour, the line style and
                            ' loplink; a new highest line takes over the top colour and hiplink.
                            If cy1 < midy1 Then
                                midy1 = cy1
                                Dravarel.MGDS.Cad.ResetPrim()
                                currrentcolor = Dravarel.MGDS.Cad.GetSetColour
                                oldlinestyle = HECad.GetSetLineStyle()
                                loplink = p1link
                            ElseIf cy1 > midy2 Then
                                midy2 = cy1
                                Dravarel.MGDS.Cad.ResetPrim()
                                plineposy = Dravarel.MGDS.Cad.GetSetColour
                                HECad.GetSetLineStyle()
                                hiplink = p1link
                            End If
                            ' A line sitting exactly one of the standard widths away from the
                            ' current bottom or top marks chanflag.
                            If CInt(cy1 - midy1) = STRINGS_C_WIDE Or CInt(midy2 - cy1) = STRINGS_C_WIDE Or CInt(cy1 - midy1) = STRINGS_C_WIDE4 Or CInt(midy2 - cy1) = STRINGS_C_WIDE4 Or CInt(cy1 - midy1) = STRINGS_C_WIDE5 Or CInt(midy2 - cy1) = STRINGS_C_WIDE5 Or CInt(cy1 - midy1) = STRINGS_C_WIDE6 Or CInt(midy2 - cy1) = STRINGS_C_WIDE6 Then
                                chanflag = True
                            End If
                        End If
                    End If
                End If
            Loop While PrimNext()
        End If

        '        5.3.	出力
        objorg = orgpt
        ' The returned origin is the midpoint x of the picked line, at the y midway between the
        ' outer edges.
        pripx1 = (midy1 + midy2) / 2
        objorg.y = pripx1
        objorg.x = midx

        '面取り位置追加
        Dim plateymax As Integer
        Dim slash As Integer
        Dim chanfleg As Boolean

        ' plateymax is the section depth; for example, edges at y 0 and 150 give 150.
        plateymax = midy2 - midy1
        Dim plate_val As Integer
        slash = InStr(platelist, ",")
        ' With an empty list, InStr returns 0 and Left gets a length of -1, which raises an error
        ' and returns False through trap.
        plate_val = CInt(Microsoft.VisualBasic.Left(platelist, slash - 1))

        chanfleg = False


        Do

            ' Inner lines are tested against the picked line's position: lines within 15 of an
            ' edge set chanfleg, and lines exactly at mid-depth set chanflag.
            If popy1 = midy2 Then '上
                If plateymax - plate_val <= 15 And plateymax - plate_val > 0 Then
                    chanfleg = True
                ElseIf plate_val = plateymax / 2 Then
                    chanflag = True
                End If
            ElseIf popy1 = midy1 Then '下
                If plate_val >= -15 And plate_val < 0 Then
                    chanfleg = True
                ElseIf plate_val = -plateymax / 2 Then
                    chanflag = True
                End If
            ElseIf CInt(popy1) = CInt(pripx1) Then    'プレート位置=プレート中心として
                ' When the picked line is the centre line, chanflag is set whatever the offset.
                If plateymax / 2 - plate_val <= 15 And plateymax / 2 - plate_val > 0 Then chanfleg = True
                chanflag = True
            ElseIf CInt(popy1) > CInt(pripx1) Then    'プレート位置＞プレート中心として上
                If plate_val <= 15 And plate_val > 0 Then
                    chanfleg = True
                ElseIf plinesteely1 - plate_val = (Math.Abs(plinesteely1) + Math.Abs(plinesteely2)) / 2 Then
                    chanflag = True
                End If
            ElseIf CInt(popy1) < CInt(pripx1) Then    'プレート位置＜プレート中心として下
                If plate_val <= 15 And plate_val > 0 Then
                    chanfleg = True
                ElseIf plinesteely1 + plate_val = (Math.Abs(plinesteely1) + Math.Abs(plinesteely2)) / 2 Then
                    chanflag = True
                End If
            End If

            Dim nextslash As Integer
            ' Every entry ends with a comma, so the loop stops only after the last value has been
            ' tested; "0,-100," is read as 0 and then -100.
            nextslash = InStr(slash + 1, platelist, ",")
            If nextslash = 0 Then Exit Do
            plate_val = CInt(Mid(platelist, slash + 1, nextslash - slash - 1))
            slash = nextslash

        Loop

        ' Colours 0 to 7 map to bits 2^colour, so colour 3 tests bit value 8; if either edge
        ' colour is flagged in undetColor, the line is rejected.
        If currrentcolor < 8 And plineposy < 8 Then
            Dim kar1, kar2 As Integer
            kar1 = 2 ^ currrentcolor
            kar2 = 2 ^ plineposy
            If (Module1.undetColor And (kar1 Or kar2)) Then
                Return False
            End If
        End If
        '            5.3.1.	フラグがOK
        If loplink = hiplink Then
            ' Equal links mean no distinct pair of outer edges was found.
            Return False
        End If
        ' The top edge is made current first, so that the style check runs before anything is
        ' selected.
        DeselectAll()
        CurLayLink(prilayno) : CurObjLink(priobjno) : CurPriLink(hiplink)
        Dim solidline As Boolean
        ' oldlinestyle holds the bottom edge's style, because the top-edge branch discards its
        ' style value.
        solidline = oldlinestyle = "DEFAULT" OrElse oldlinestyle = "実線01"
        If processOnlyConvertSolidLines AndAlso Not solidline Then
            Return False
        End If
        SelectAdd()
        CurLayLink(prilayno) : CurObjLink(priobjno) : CurPriLink(loplink) : SelectAdd()

        Dim matihandou As Integer
        ' The table is walked from the last entry down; worf ends up holding the worf of the entry
        ' being examined when the routine returns.
        For matihandou = maxLLine - 1 To 0 Step -1
            ppos = InStr(processLLine(matihandou), "_")
            pos = InStr(ppos + 1, processLLine(matihandou), "_")
            pno1 = InStr(pos + 1, processLLine(matihandou), "-")
            processLWidth(matihandou) = CInt(Microsoft.VisualBasic.Left(processLLine(matihandou), ppos - 1))
            worf = Mid(processLLine(matihandou), ppos + 1, pos - ppos - 1)
            plinecaption = Mid(processLLine(matihandou), pos + 1)
            plinesteel = Mid(processLLine(matihandou), pos + 1, pno1 - pos - 1)
            ' Only entries whose width equals the measured depth are considered.
            If processLWidth(matihandou) = plateymax Then
                If plinesteel = "2CB" Or plinesteel = "2CC" Or plinesteel = "K" Then
                    If chanflag = True Then
                        ' Equal edge colours select 2CB, and different colours select 2CC; an
                        ' entry with the wrong code is skipped so that a later one can match.
                        If currrentcolor = plineposy Then   'FL

                            If plinesteel <> "2CB" Then
                                Continue For
                            End If

                            ' Str adds a leading space that Trim removes, and the length is
                            ' zero-padded to five digits; depth 150 and length 1234.6 give
                            ' "FS:2CB:150:01235" plus the unit text.
                            materialtype = "FS:2CB:" & Trim(Str(plateymax)) & ":" & Format(prilen, "00000") & UnitStr

                            processWebDirecton = ""
                            FindStrings = True
                            decidedmt = plinecaption
                            Exit Function
                        Else
                            If plinesteel <> "2CC" Then
                                Continue For
                            End If

                            materialtype = "FS:2CC:" & Trim(Str(plateymax)) & ":" & Format(prilen, "00000") & UnitStr

                            ' The web direction is flipped when the top colour number is below the
                            ' bottom one, or when a line lies close to an edge.
                            If plineposy - currrentcolor < 0 Or chanfleg = True Then
                                If processWebDirecton = "上" Then
                                    processWebDirecton = "下"
                                ElseIf processWebDirecton = "右" Then
                                    processWebDirecton = "左"
                                Else
                                    MsgBox("ウェブの方向定義の文字が間違っています。[" + processWebDirecton + "]")
                                End If
                            End If

                            FindStrings = True
                            decidedmt = plinecaption
                            Exit Function
                        End If
                    Else
                        If plinesteel <> "K" Then
                            Continue For
                        End If
                        materialtype = "FS:K:" & Trim(Str(plateymax)) & ":" & Format(prilen, "00000") & UnitStr

                        processWebDirecton = ""
                        FindStrings = True
                        decidedmt = plinecaption
                        Exit Function
                    End If
                ElseIf plinesteel = "H" Then
                    ' H needs no chanflag test and clears the web direction.
                    materialtype = "FS:H:" & Trim(Str(plateymax)) & ":" & Format(prilen, "00000") & UnitStr

                    processWebDirecton = ""

                    FindStrings = True
                    decidedmt = plinecaption
                    Exit Function
                ElseIf plinesteel = "C" Or plinesteel = "L" Or plinesteel = "MC" Or plinesteel = "KC" Then
                    ' C, L, MC and KC keep the web direction, apart from the same flip rule used
                    ' for 2CC.
                    materialtype = "FS:" & plinesteel & ":" & Trim(processLWidth(matihandou)) & ":" & Format(prilen, "00000") & UnitStr
                    If plineposy - currrentcolor < 0 Or chanfleg = True Then
                        If processWebDirecton = "上" Then
                            processWebDirecton = "下"
                        ElseIf processWebDirecton = "右" Then
                            processWebDirecton = "左"
                        Else
                            MsgBox("ウェブの方向定義の文字が間違っています。[" + processWebDirecton + "]")
                        End If
                    End If
                    FindStrings = True
                    decidedmt = plinecaption
                    Exit Function
                Else

                    ' Any other code sets the result but keeps looping, so a lower-index entry
                    ' with the same width can still overwrite it.
                    materialtype = "FS:" & plinesteel & ":" & Trim(processLWidth(matihandou)) & ":" & Format(prilen, "00000") & UnitStr
                    FindStrings = True
                    decidedmt = plinecaption
                    processWebDirecton = ""
                End If
            End If
        Next matihandou
        ' When no branch exits early, the function returns True only if the final catch-all branch
        ' ran for some entry.
        Exit Function

trap:   Return False
    End Function

    '*** (共通)GetCurrentData ************************************************************
    '*                                                                              * */
    '** 機能      : カレントオブジェクトの内容を取り込む
    '*
    '** 関数名    : GetCurrentData
    '*
    '** 引数      : なし
    '****************************************************************************** */
    Private Sub GetCurrentData()

        ' The current layer, object and primitive links and names are shown, with the RDAI
        ' attribute or an empty string.
        LayNum.Text = CStr(GetCurLayLink)
        objnum.Text = CStr(GetCurObjLink)
        prmnum.Text = CStr(GetCurPriLink)
        LayNa.Text = HECad.GetCurLayName
        objna.Text = HECad.GetCurObjName
        Txt_Aiban.Text = HECad.GetAttributeOrDefault("RDAI", "")

        ' The attribute list and prompt combo are filled from Mnem.Items only on the first call,
        ' in matching order, and the first entry is selected.
        If lstAtt.Items.Count <= 0 Then
            For Each item As HECad.Mnemonic In Mnem.Items
                lstAtt.Items.Add(item.Name)
                CmbAttP.Items.Add(item.Prompt)
            Next
            lstAtt.SelectedIndex = 0
        End If
        Dim AttCode As String
        ' The value shown is the current object's value for the selected attribute code, or an
        ' empty string when it is absent.
        AttCode = DirectCast(lstAtt.SelectedItem, String)

        TxtAttVal.Text = HECad.GetAttributeOrDefault(AttCode, "")

    End Sub

End Class
