' Draws parts of the output sketch through the CAD module's MoveTo, LineTo and CreateTextEx calls:
' dimension leader lines with labels, sets of three short diagonal strokes, and the page and row
' headers. It also registers the character and line styles that those calls select by name, and
' counts materials from comma-separated link strings. The Draw helpers write into a Vector that
' the caller owns and passes ByRef, so the caller sees the last point set. PrintHeader runs only
' while linenum is 0, turns the drawing axes by -π/2 around its header text, then resets them.
' PrintHeader2 lays out its row from the same -yhi based x coordinate.
Imports Dravarel.MGDS
Imports Dravarel.MGDS.Cad
Imports DSDrawObjData = Dravarel.MGDS.DrawObjData

Imports NorvaNex.NorvaNexDB
Imports NorvaNex.NikkenDB
Imports NorvaNex.TenkaichiDB

Partial Public Class FrmNorvaNex
    Inherits Form

    Partial Public Class OutputSketch

        ''' <summary>
        ''' X offset from xorg where DrawSunpou and DrawSunpou2 place the label text: plus on the
        ''' right side, minus on the left.
        ''' </summary>
        Private Const C900p5 As Double = 1467.5


        ''' <summary>
        ''' Builds the rejection text shown when a 合番 has more plate kinds than limitOfPlateCount;
        ''' vbCrLf puts the file to delete on its own line.
        ''' </summary>
        Public Shared Function PlatesOverErrorMessage(ByVal thruName As String, ByVal aiban As String) As String
            Return String.Format("合番{0}-{1}のプレートの種類が{2}種類を越えたため、登録できません。{3}{4} を削除してください。", thruName, aiban, limitOfPlateCount, vbCrLf, defaultPieceRecordFileName)
        End Function

        ''' <summary>
        ''' Right-side leader line at y = xpos - 850, running out to xorg + flange + C1400, with
        ''' tmppos written at xorg + C900p5. textStr is overwritten with tmppos, and cv keeps the
        ''' text position for the caller.
        ''' </summary>
        Private Shared Sub DrawSunpou2(ByRef cv As Vector, ByVal options As String, ByVal xorg As Single, ByVal xpos As Single, ByVal tmppos As String, ByVal tmpprc As String, ByVal objname As String, ByRef textStr As String, ByVal flange As Double)
            ' For process codes "0" and "1" the line starts 100 short of its usual start. When
            ' objname contains ":H:" it starts from xorg instead of from the flange edge.
            If tmpprc = "0" Or tmpprc = "1" Then
                If InStr(objname, ":H:") > 0 Then
                    cv.x = xorg - 100
                Else
                    cv.x = xorg + flange - 100
                End If
                cv.y = xpos - 850
                MoveTo(cv)
                cv.x = xorg + flange + C1400
                LineTo(cv)

                cv.x = xorg + C900p5
                textStr = tmppos
                CreateTextEx(textStr, cv, options)
            Else
                cv.x = xorg + flange
                cv.y = xpos - 850
                MoveTo(cv)
                cv.x += C1400
                LineTo(cv)
                cv.x = xorg + C900p5
                textStr = tmppos
                CreateTextEx(textStr, cv, options)
            End If
        End Sub

        ''' <summary>
        ''' Mirror of DrawSunpou2 on the left side: every x offset is subtracted from xorg, and the
        ''' ":H:" and process-code rules are the same.
        ''' </summary>
        Private Shared Sub DrawSunpou(ByRef cv As Vector, ByVal options As String, ByVal xorg As Single, ByVal xpos As Single, ByVal tmppos As String, ByVal tmpprc As String, ByVal objname As String, ByRef textStr As String, ByVal flange As Double)
            If tmpprc = "0" Or tmpprc = "1" Then
                If InStr(objname, ":H:") > 0 Then
                    cv.x = xorg + 100
                Else
                    cv.x = xorg - flange + 100
                End If
                cv.y = xpos - 850
                MoveTo(cv)
                cv.x = xorg - flange - C1400
                LineTo(cv)

                cv.x = xorg - C900p5
                textStr = tmppos
                CreateTextEx(textStr, cv, options)
            Else
                cv.x = xorg - flange
                cv.y = xpos - 850
                MoveTo(cv)
                cv.x -= C1400
                LineTo(cv)
                cv.x = xorg - C900p5
                textStr = tmppos
                CreateTextEx(textStr, cv, options)
            End If
        End Sub

        ''' <summary>
        ''' Mirror of DrawNige2 on the left side, strokes drawn upward.
        ''' </summary>
        Private Shared Sub DrawNige4(ByVal holep As Integer, ByRef cv As Vector, ByVal xorg As Single, ByVal xpos As Single, ByRef movept As Integer, ByVal flange As Double)
            ' movept is ByRef, so a positive holep also leaves 737 in the caller's variable;
            ' otherwise the caller's value is kept and still shifts the strokes.
            If holep > 0 Then movept = 737
            cv.x = xorg - flange - C350 - movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x -= 70
            cv.y += 140
            LineTo(cv)
            cv.x = xorg - flange - C430 - movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x -= 70
            cv.y += 140
            LineTo(cv)
            cv.x = xorg - flange - C510 - movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x -= 70
            cv.y += 140
            LineTo(cv)
        End Sub

        ''' <summary>
        ''' Mirror of DrawNige on the left side, strokes drawn downward.
        ''' </summary>
        Private Shared Sub DrawNige3(ByVal holep As Integer, ByRef cv As Vector, ByVal xorg As Single, ByVal xpos As Single, ByRef movept As Integer, ByVal flange As Double)
            ' Same start points as DrawNige4, but each stroke ends 140 lower in y instead of
            ' higher.
            If holep > 0 Then movept = 737
            cv.x = xorg - flange - C350 - movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x -= 70
            cv.y -= 140
            LineTo(cv)
            cv.x = xorg - flange - C430 - movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x -= 70
            cv.y -= 140
            LineTo(cv)
            cv.x = xorg - flange - C510 - movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x -= 70
            cv.y -= 140
            LineTo(cv)
        End Sub


        ''' <summary>
        ''' Three parallel strokes to the right of the flange, starting at offsets C350, C430 and
        ''' C510 plus movept. Each runs +70 in x and +140 in y from the line y = xpos - 850.
        ''' </summary>
        Private Shared Sub DrawNige2(ByVal holep As Integer, ByRef cv As Vector, ByVal xorg As Single, ByVal xpos As Single, ByRef movept As Integer, ByVal flange As Double)
            If holep > 0 Then movept = 737
            cv.x = xorg + flange + C350 + movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x += 70
            cv.y += 140
            LineTo(cv)
            cv.x = xorg + flange + C430 + movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x += 70
            cv.y += 140
            LineTo(cv)
            cv.x = xorg + flange + C510 + movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x += 70
            cv.y += 140
            LineTo(cv)
        End Sub

        ''' <summary>
        ''' Same as DrawNige2 except each stroke ends 140 lower in y. cv is left at the end of the
        ''' third stroke.
        ''' </summary>
        Private Shared Sub DrawNige(ByVal holep As Integer, ByRef cv As Vector, ByVal xorg As Single, ByVal xpos As Single, ByRef movept As Integer, ByVal flange As Double)
            If holep > 0 Then movept = 737
            cv.x = xorg + flange + C350 + movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x += 70
            cv.y -= 140
            LineTo(cv)
            cv.x = xorg + flange + C430 + movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x += 70
            cv.y -= 140
            LineTo(cv)
            cv.x = xorg + flange + C510 + movept
            cv.y = xpos - 850
            MoveTo(cv)
            cv.x += 70
            cv.y -= 140
            LineTo(cv)
        End Sub

        ''' <summary>
        ''' Writes one header row at y = xhi - 300: label and value pairs spaced by fixed x steps
        ''' from -yhi. Length is right-justified from -ylo, and the optional arrow goes on its own
        ''' line.
        ''' </summary>
        Private Shared Sub PrintHeader2(ByVal thruName As String, ByVal aiban As String, _
                                        ByVal holewide As String, _
                                        ByVal ylo As Single, ByVal yhi As Single, ByVal beamType As String, _
                                        ByVal packing As String, ByVal compono As String, ByVal number As String, _
                                        ByVal length As String, ByVal materialsCount As Integer, _
                                        ByVal arrowDirection As String, ByVal processType As String, _
                                        ByVal xhi As Single)
            Dim cv As Vector
            Dim options As String
            DeselectAll()
            SetCharStyle("Header2")
            options = "JUSTIFICATION=BL"
            cv.x = -yhi + Cm / 10
            cv.y = xhi - 300
            CreateTextEx("合番", cv, options)
            cv.x = cv.x + Cm
            CreateTextEx(thruName & "-" & aiban, cv, options)
            cv.x = cv.x + 1130
            CreateTextEx("数量", cv, options)
            ' Paired-member beams and rows with a component number show total pieces with sets.
            ' The step after the value (283) differs from the other branch's lead (850), so both
            ' branches reach 型鋼名 at about the same place.
            If Is2Materials(beamType) OrElse compono <> " " Then
                cv.x = cv.x + Cm
                CreateTextEx(GetHonDaiString(CInt(number), materialsCount), cv, options)
                cv.x = cv.x + 283
            Else
                cv.x = cv.x + 850
                CreateTextEx(String.Format("{0,6:#,##0}", number) & "本", cv, options)
            End If
            cv.x = cv.x + 1130
            CreateTextEx("型鋼名", cv, options)
            cv.x = cv.x + 850
            CreateTextEx(beamType, cv, options)
            cv.x = cv.x + 2269
            CreateTextEx("加工種別", cv, options)
            cv.x = cv.x + Cm * 2
            CreateTextEx(processType, cv, options)
            cv.x = cv.x + 2552
            CreateTextEx("梱包", cv, options)
            cv.x = cv.x + Cm
            CreateTextEx(packing, cv, options)
            cv.x = cv.x + 1413
            CreateTextEx("孔径", cv, options)
            cv.x = cv.x + Cm
            CreateTextEx(String.Format("{0,7}", "φ" & holewide), cv, options)
            cv.x = cv.x + 1130
            CreateTextEx("長さ", cv, options)
            options = "JUSTIFICATION=BR"
            cv.x = -ylo - 340
            ' The length is rounded half away from zero, so "1234.5" prints as "   1235mm".
            CreateTextEx(String.Format("{0,7}", Math.Round(Val(length), MidpointRounding.AwayFromZero)) & "mm", cv, options)
            options = "JUSTIFICATION=BL"
            ' A single space means no arrow direction, so nothing is drawn.
            If arrowDirection <> " " Then
                cv.x = -yhi + 1275
                cv.y = xhi - 756
                CreateTextEx("←" & arrowDirection, cv, options)
            End If
        End Sub

        ''' <summary>
        ''' Total pieces is number times materialsCount. For example, 3 and 2 give "  6本(3台)".
        ''' </summary>
        Public Shared Function GetHonDaiString(ByVal number As Integer, ByVal materialsCount As Integer) As String
            Return String.Format("{0,3:#,##0}本({1:#,##0}台)", number * materialsCount, number)
        End Function

        ''' <summary>
        ''' Window name used to identify each page, e.g. ("A","X1","3",7) gives "A X1-3 007page".
        ''' </summary>
        Private Shared Function GetSetWndName(ByVal constructionName As String, ByVal thruName As String, ByVal aiban As String, ByVal page As Integer) As String
            Return String.Format("{0} {1}-{2} {3:000}page", constructionName, thruName, aiban, page)
        End Function

        '**********************************************************************************
        '*            ヘッダーの出力
        '**********************************************************************************
        Private Shared Sub PrintHeader(ByRef yhi As Single, ByVal constructionName As String, ByVal thruName As String, ByVal aiban As String, ByVal dueDate As String, ByVal paint As String, ByRef linenum As Integer, ByVal prt As Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer, ByRef cv As Vector, ByRef options As String, ByVal pagecnt As Integer, ByRef inip As Vector)
            ' Draws the page title once per page; setting linenum to 1 makes later calls do
            ' nothing until the caller resets it to 0.
            Dim w1 As Single
            Dim Pwhdot As Single
            If linenum = 0 Then
                DeselectAll()
                SetColour(CadColor.Black)
                NameSetWnd(GetSetWndName(constructionName, thruName, aiban, pagecnt))

                Pwhdot = prt.ScaleWidth / 5100
                ' linenum is 0 in this branch, so w1 reduces to ScaleLeft + ScaleWidth - 567.
                w1 = prt.ScaleLeft + (Pwhdot - linenum) * 5100 - 567

                ' yhi and inip are ByRef outputs; inip records the half-width, top-of-page start
                ' point for the caller.
                yhi = prt.ScaleTop + prt.ScaleHeight - 100
                cv.x = w1 / 2
                cv.y = yhi
                inip.x = cv.x
                inip.y = cv.y

                '**********************************************************************************
                '* ＣＡＤの図面軸を９０度回転
                '**********************************************************************************
                CadSetAxesAngle_90Degree()
                ' Coordinates are swapped for the turned axes: -yhi becomes x and w1 becomes y.
                cv.x = -yhi
                cv.y = w1
                DeselectAll()
                SetCharStyle("Header1")
                options = "JUSTIFICATION=BL"
                CreateTextEx("  " & String.Format("{0,-15}", constructionName) & Space(4) & String.Format("{0,5}", thruName) & "通り" & Space(4) & "納期=" & dueDate & Space(4) & "塗装=" & paint & Space(4) & "Page." & Format(pagecnt, "000"), cv, options)
                linenum = 1

                ' The axes are reset after the text is placed, so later drawing is back in
                ' unrotated coordinates; cv.y still holds w1.
                cv.x = 0
                CadSetAxesAngleReset()
            End If
        End Sub

        ''' <summary>
        ''' A zero z angle puts the drawing axes back to their default.
        ''' </summary>
        Private Shared Sub CadSetAxesAngleReset()
            Dim tcv As Vector
            tcv.x = 0
            tcv.y = 0
            tcv.z = 0
            SetAxesAngle(tcv)
        End Sub

        ''' <summary>
        ''' Turns the drawing axes by -π/2 radians about z, used while the page title is written.
        ''' </summary>
        Private Shared Sub CadSetAxesAngle_90Degree()
            Dim tcv As Vector
            tcv.x = 0
            tcv.y = 0
            tcv.z = -Math.PI / 2
            SetAxesAngle(tcv)
        End Sub

        ''' <summary>
        ''' Registers character styles first, then the dotted line style.
        ''' </summary>
        Private Shared Sub SetXmlStyles()
            SetXmlCharStyle()
            SetXmlLineStyle()
        End Sub

        Private Shared Sub SetXmlCharStyle()
            ' Each name group gets one font size from Module1 and the printer font. The six fixed
            ' Gothic styles keep their own sizes, from 3.0 to 12.5.
            Dim foildl() As String = {"Header1", "Header2"}
            Dim foildb() As String = {"Measurement", "Offset", "Magusa", "CCSpace"}
            Dim folds() As String = {"Slant", "Welding", "Piece", "PieceCount", "Pitch", "FromBottom", "Footer"}
            Dim hbf() As CharStyle = {New CharStyle("ゴシック25", 3.0R, "ＭＳ ゴシック"), _
                                      New CharStyle("ゴシック35", 4.0R, "ＭＳ ゴシック"), _
                                      New CharStyle("ゴシック40", 4.5R, "ＭＳ ゴシック"), _
                                      New CharStyle("ゴシック50", 5.5R, "ＭＳ ゴシック"), _
                                      New CharStyle("ゴシック70", 7.5R, "ＭＳ ゴシック"), _
                                      New CharStyle("ゴシック120", 12.5R, "ＭＳ ゴシック")}
            Dim charStyles = New IEnumerable(Of CharStyle)() {foildl.Select(Function(name) New CharStyle(name, Module1.mdFontSize1, Module1.printerFontName)), _
                                                             foildb.Select(Function(name) New CharStyle(name, Module1.mdFontSize2, Module1.printerFontName)), _
                                                             folds.Select(Function(name) New CharStyle(name, Module1.mdFontSize3, Module1.printerFontName)), _
                                                             hbf}
            ' Flattens the four groups in order. Each style's string form is appended to the
            ' TTCharstyle document type and sent as one registration.
            Dim allStyles = charStyles.SelectMany(Function(s) s)
            Dim xmlDocType = HECad.GetXmlDocType("TTCharstyle")
            For Each style In allStyles
                Cad.SetXMLCharstyle(xmlDocType & style.ToString())
            Next
        End Sub

        Private Shared Sub SetXmlLineStyle()
            ' The pattern alternates a gap and a line, each 1 unit (0.1E1) long in drawing
            ' coordinates.
            Cad.SetXMLLinestyle(HECad.GetXmlDocType("Linestyle") + "<Linestyle Name='点線01'>" + vbCrLf + _
                                  "<PatternStroke CoordinateSpace='Drawing' Phasing='Angle'>" + vbCrLf + _
                                  "<EndOfStart/>" + vbCrLf + _
                                  "<VariableGap Length='0.1E1'/>" + vbCrLf + _
                                  "<VariableLine Length='0.1E1'/>" + vbCrLf + _
                                  "<StartOfEnd/>" + vbCrLf + _
                                  "</PatternStroke>" + vbCrLf + _
                                  "</Linestyle>")
        End Sub

        ''' <summary>
        ''' Adds counts from a string of comma-terminated pairs. It starts at minus one; then for
        ''' each pair it links a layer and object, reads that object's ROBJ attribute into cname and
        ''' adds one. The pairs in the last cname read are then added too.
        ''' </summary>
        Private Shared Sub AddMaterialsCountFor3D(ByVal compo2no As String, ByRef materialsCount As Integer)
            Dim cname As String = ""
            Dim c As Integer

            '後は戻さなくてよい
            If Len(compo2no) > 1 Then
                materialsCount -= 1
                Dim x As Double, y As Double
                c = InStr(compo2no, ",")
                Dim ptr = InStr(c + 1, compo2no, ",")
                Do While c
                    x = Val(Trim(Strings.Left(compo2no, c - 1)))
                    y = Val(Trim(Mid(compo2no, c + 1, ptr - c - 1)))
                    CurLayLink(CInt(x))
                    CurObjLink(CInt(y))
                    GetAttVal("ROBJ", cname)
                    materialsCount += 1
                    c = InStr(ptr + 1, compo2no, ",")
                    ptr = InStr(c + 1, compo2no, ",")
                Loop
            End If
            ' cname holds only the last ROBJ value read; each pair of its commas adds one more
            ' material.
            If Len(cname) > 1 Then
                c = InStr(cname, ",")
                Dim ptr = InStr(c + 1, cname, ",")
                Do While c
                    materialsCount += 1
                    c = InStr(ptr + 1, cname, ",")
                    ptr = InStr(c + 1, cname, ",")
                Loop
            End If
        End Sub

        ''' <summary>
        ''' Adds one per pair of commas: c is the first comma and ptr the second, and both jump past
        ''' ptr each pass. For example, "1,2,3,4," adds 2.
        ''' </summary>
        Private Shared Sub AddMaterialsCountForMagusa(ByVal compono As String, ByRef materialsCount As Integer)
            Dim c = InStr(compono, ",")
            Dim ptr = InStr(c + 1, compono, ",")
            Do While c
                materialsCount += 1
                c = InStr(ptr + 1, compono, ",")
                ptr = InStr(c + 1, compono, ",")
            Loop
        End Sub

        Public Shared Function GetMaterialsCount(ByVal beamType As String) As Integer
            If Is2Materials(beamType) Then Return 2
            Return 1
        End Function

        ''' <summary>
        ''' Plain substring match, so any beam type containing one of these codes, e.g. "2CB150",
        ''' counts as two materials.
        ''' </summary>
        Public Shared Function Is2Materials(ByVal beamType As String) As Boolean
            Return {"2CB", "2CW", "2CC", "2L"}.Any(Function(x) beamType.Contains(x))
        End Function

        ''' <summary>
        ''' A count of "C" after trimming, or a length whose Val is zero, negative or non-numeric,
        ''' is rejected.
        ''' </summary>
        Private Shared Function IsValidNumberAndLength(ByVal number As String, ByVal length As String) As Boolean
            Return Trim(number) <> "C" And Val(length) > 0
        End Function

        ''' <summary>
        ''' Prepends a release stamp with the current time to the RDPR attribute. Once the stored
        ''' history reaches 50 characters it is cleared first, so the value stays short.
        ''' </summary>
        Private Shared Sub UpdateRdpr()
            Dim rdpr As String = Nothing
            GetAttVal("RDPR", rdpr)
            If Len(rdpr) >= 50 Then
                rdpr = ""
            End If
            rdpr = "出図" & Now & "," & rdpr
            AttVal("RDPR", rdpr)
        End Sub

        ''' <summary>
        ''' Reads the third comma-separated field into myllink and everything after the third comma
        ''' into myvlink. For example, "1,2,30,40" gives 30 and 40; Val stops at the trailing comma.
        ''' </summary>
        Private Shared Sub GetMyLLinkVLink(ByVal s As String, ByRef myllink As Integer, ByRef myvlink As Integer)
            Dim ptr As Integer
            ptr = InStr(InStr(s, ",") + 1, s, ",")
            myllink = CInt(Val(Trim(Mid(s, ptr + 1, InStr(ptr + 1, s, ",") - ptr))))
            myvlink = CInt(Val(Trim(Mid(s, InStr(ptr + 1, s, ",") + 1))))
        End Sub
    End Class
End Class
