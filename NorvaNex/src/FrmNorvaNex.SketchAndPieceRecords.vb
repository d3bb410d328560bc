' Draws the plate-list sheets in the CAD document and then writes the piece-record files, reading
' the shared platetype and platecount arrays over indices 1 to maxplate. DrawPlateList opens a
' blank sheet and places one cell for each plate type whose count is positive. Each cell holds the
' plate number, the count, the hole diameter, a label, the plate outline, its holes and
' dimensions, with every length from the type string drawn 17 units long per unit. Sheets take six
' cells in two columns of three, and a new file is opened after each sixth cell. After drawing,
' the working folder is changed, then the default record file and then the named .pcs record file
' are written.
Imports Dravarel.MGDS

Partial Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    Partial Class OutputSketch

        ''' <summary>
        ''' Used with IO.Path.ChangeExtension, so it replaces any extension the base name already
        ''' has rather than being added to it.
        ''' </summary>
        Private Const pieceRecordFileNameExtension As String = ".pcs"


#Region "  プレートリスト図を作成  "

        ''' <summary>
        ''' Besides drawing, the ByRef arguments are outputs. docid2 ends as the id of the last
        ''' sheet opened, kks, kkrad, holep and holeh hold the values parsed for the last plate,
        ''' inip is left at the next free cell position and pagecnt rises by one for each sheet
        ''' opened.
        ''' </summary>
        Private Sub DrawPlateList(ByRef docid2 As String, ByVal constructionName As String,
      ByVal thruName As String, ByVal aiban As String, ByVal dueDate As String,
      ByRef kks As Integer, ByRef kkrad As Integer, ByRef holep As Integer, ByRef holeh As Integer,
      ByVal cv As Cad.Vector, ByRef options As String, ByRef inip As Cad.Vector,
      ByVal leftp As Cad.Vector, ByVal rightp As Cad.Vector,
      ByVal itaatu As String, ByVal holewide As String,
      ByRef pagecnt As Integer)

            ' Nothing is drawn or written when pagecnt is 4 or less. Otherwise the first sheet
            ' made here is numbered pagecnt + 1, so a call with 5 produces Page.006.
            If pagecnt <= 4 Then
                Exit Sub
            End If

            ' Index 0 is for the plate number, 1 for the sheet title, 2 for the counts and
            ' dimensions, and 3 for a half-width value that has a decimal point.
            Dim styleName() As String = {"ゴシック120", "ゴシック70", "ゴシック50", "ゴシック40"}
            ' Set once the third cell of a sheet is placed, so that the next cell starts the
            ' second column instead of moving further down.
            Dim beginpagefc As Boolean

            ' A blank file is opened first, so docid2 receives its id and the colour applies to
            ' everything drawn after it.
            CadOperation.CadCreateBlankManFile()
            Cad.DocGetCurID(docid2)
            Cad.SetColour(39)
            pagecnt += 1

            Cad.NameSetWnd(GetSetWndName(constructionName, thruName, aiban, pagecnt))

            '更新スタイルを適用
            SetXmlStyles()

            ' The first cell's top-right corner is the right point's x and the left point's y.
            ' Cells extend toward smaller x and y from there, and ppos keeps this corner so each
            ' column and sheet can return to it.
            inip.x = rightp.x
            inip.y = leftp.y

            '***** プレート番号---- *****
            Dim ppos As Cad.Vector = inip

            ' Counts the cells placed on the current sheet. 0 means the sheet still needs its
            ' marker circles and title.
            Dim page As Integer = 0

            For p = 1 To maxplate

                ' Plates with a zero or negative count get no cell, but both record files below
                ' still list them.
                If platecount(p) <= 0 Then Continue For

                If page = 0 Then

                    Cad.CreateCircle(leftp.x, leftp.y, 1)  'プレートリスト用
                    Cad.CreateCircle(rightp.x, rightp.y, 1)

                    Cad.DeselectAll()

                    'タイトル書く
                    CadSetAxesAngle_90Degree()
                    Cad.SetCharStyle(styleName(1))
                    options = "JUSTIFICATION=BL"
                    ' Under the 90-degree axes a point (x, y) of the page is given as (-y, x),
                    ' which is why text positions are built from -ppos.y and ppos.x.
                    cv.x = -ppos.y + Cm
                    cv.y = ppos.x + 56.7
                    Dim titlename As String = "  " & constructionName & "  " & thruName & _
                    "通り  プレートリスト" & "   納期=" & dueDate & "   " & "Page." & Format(pagecnt, "000")
                    Cad.CreateTextEx(titlename, cv, options)
                    CadSetAxesAngleReset()

                    page = 1

                End If
                ' Example: "PL H40/P60/W100/X" has H at 4 and "/P" at 7, so holeh = 40 from Mid(5,
                ' 2). kks then becomes 8, and the next "/" at 11 makes kkrad 10, so holep = 60. A
                ' non-numeric piece gives 0.
                Dim ck1 As String = platetype(p)
                kks = InStr(ck1, "H")
                kkrad = InStr(kks, ck1, "/P")
                holeh = CInt(If(IsNumeric(Mid(ck1, kks + 1, (kkrad - kks - 1))), Val(Mid(ck1, kks + 1, (kkrad - kks - 1))), 0))
                kks = kkrad + 1
                kkrad = Len(ck1)
                ' The end of the pitch is cut at the next slash only when more than five
                ' characters follow the P. A shorter tail is read up to the end of the string.
                If (kkrad > kks + 5 And InStr(kks + 1, ck1, "/") > 0) Then
                    kkrad = InStr(kks + 1, ck1, "/") - 1
                End If
                holep = CInt(If(IsNumeric(Mid(ck1, kks + 1, (kkrad - kks))), Val(Mid(ck1, kks + 1, (kkrad - kks))), 0))

                ' This search for W continues from the end of the pitch. kks and kkrad are left at
                ' these values for the caller.
                kks = InStr(kkrad, ck1, "W")
                kkrad = Len(ck1)
                If kkrad > kks + 5 And InStr(kks + 1, ck1, "/") > 0 Then
                    kkrad = InStr(kks + 1, ck1, "/") - 1
                End If

                ' For types beginning with UP, the first hole is always placed at 25, whatever the
                ' string gave.
                If Strings.Left(ck1, 2) = "UP" Then
                    holeh = 25
                End If
                Cad.DeselectAll()
                Cad.SetLineStyle("DEFAULT")
                ' Outer frame of the cell, 5670 wide (10*Cm per the comments) and 5484 high. The
                ' lines after it split off a right strip 850.5 wide, halve it at 2742 and divide
                ' its lower half at 425.25.
                cv.x = inip.x : cv.y = inip.y                                 'プレートリスト------
                Cad.MoveTo(cv)
                cv.x = inip.x - 5670 '10*Cm
                Cad.LineTo(cv)
                cv.y = inip.y - 5484
                Cad.LineTo(cv)
                cv.x += 5670 '10*Cm
                Cad.LineTo(cv)
                cv.y += 5484
                Cad.LineTo(cv)

                cv.x = inip.x - 850.5 '1.5 * Cm        '罫線
                cv.y = inip.y
                Cad.MoveTo(cv)
                cv.y -= 5484
                Cad.LineTo(cv)

                cv.x = inip.x : cv.y = inip.y - 2742             '４列目の後
                Cad.MoveTo(cv)
                cv.x -= 850.5 '1.5 * Cm
                Cad.LineTo(cv)

                cv.x = inip.x - 425.25 '0.75 * Cm     '個数
                cv.y = inip.y - 2742
                Cad.MoveTo(cv)
                cv.y -= 2742
                Cad.LineTo(cv)

                '*******************

                CadSetAxesAngle_90Degree()
                options = "JUSTIFICATION=TL"
                'タイトル書く
                Cad.DeselectAll()
                Cad.SetCharStyle(styleName(0))
                cv.x = -inip.y + Cm
                cv.y = inip.x - 113.4 '0.2 * Cm
                ' Plate number in the top of the right strip, written along the rotated axis.
                Cad.CreateTextEx("P:" & Trim(Str(p)), cv, options)

                ''****タイトル書く 個数

                Cad.DeselectAll()
                Cad.SetCharStyle(styleName(2))
                options = "JUSTIFICATION=TL"
                cv.x = -inip.y + 2742 + 113.4
                cv.y = inip.x - 425.25 - 56.7
                ' Count in the lower half of the strip. Str adds a leading space for non-negative
                ' numbers.
                Cad.CreateTextEx(Str(platecount(p)) & "個", cv, options)

                cv.x = -inip.y + 4113
                cv.y = inip.x - 425.25 ' 0.75*Cm
                Cad.MoveTo(cv)
                cv.y -= 425.25 '0.75 * Cm
                Cad.LineTo(cv)
                ' *****タイトル書く φ穴径
                options = "JUSTIFICATION=TL"
                cv.x = -inip.y + 4113 + 113.4
                cv.y = inip.x - 425.25 - 56.7 '  0.75*Cm -0.1*Cm
                Dim text As String = "φ" & holewide
                Cad.CreateTextEx(text, cv, options)

                '**** プレートを描く
                Dim pl As Integer = holeh + holep + 20
                Dim kk As Integer = InStr(ck1, "W")
                Dim kkw As Integer = InStr(kk + 1, ck1, "/")
                Dim wd As String
                wd = Trim(Mid(ck1, kk + 1, (kkw - kk - 1)))
                Dim pw As Integer
                ' The width text is converted implicitly to an integer, so a width between W and
                ' the next slash that is not numeric raises a conversion exception.
                pw = wd

                ' Angle types get a square label, plus a section view and an end view that are
                ' both pl by pl. 68 is 17 × 4, the 4 of the label's leg thickness at drawing
                ' scale.
                If Strings.Left(ck1, 1) = "L" Then
                    text = "L-" & pl & "x" & pl & "x4"
                    options = "JUSTIFICATION=TL"
                    cv.x = -inip.y + 2742 + 113.4
                    cv.y = inip.x - 56.7 ' 0.1*Cm
                    Cad.CreateTextEx(text, cv, options)

                    cv.x = -inip.y + 1134 '2*Cm
                    cv.y = inip.x - 2268 '4 * Cm
                    Cad.MoveTo(cv)
                    cv.x = -inip.y + 1134 + 68
                    Cad.LineTo(cv)
                    cv.y -= 17 * pw
                    Cad.LineTo(cv)
                    cv.x -= 68
                    Cad.LineTo(cv)
                    cv.y += 17 * pw

                    cv.x = -inip.y + 3969 '7 * Cm
                    cv.y = inip.x - 2268
                    Cad.MoveTo(cv)
                    cv.x += 17 * pl
                    Cad.LineTo(cv)
                    cv.y -= 17 * pw
                    Cad.LineTo(cv)
                    cv.x -= 17 * pl
                    Cad.LineTo(cv)
                    cv.y += 17 * pw
                    Cad.LineTo(cv)

                    cv.x = -inip.y + 3969 + 17 * pl - 68
                    cv.y = inip.x - 2268
                    Cad.MoveTo(cv)
                    cv.y -= 17 * pw
                    Cad.LineTo(cv)

                    cv.x += 113.4 ' 0.2*Cm
                    cv.y = inip.x - 2268 - 17 * pw / 2
                    Cad.MoveTo(cv)
                    cv.x -= 226.8
                    Cad.LineTo(cv)

                    cv.x = -inip.y + 3969
                    cv.y = inip.x - 2268 + 113.4
                    Cad.MoveTo(cv)
                    cv.y += Cm              ' + 1*Cm
                    Cad.LineTo(cv)
                    Cad.CreateCircle(cv.x, cv.y, 30)
                    cv.x += 17 * pl
                    Cad.LineTo(cv)
                    Cad.CreateCircle(cv.x, cv.y, 30)
                    cv.y -= Cm '  1*Cm
                    Cad.LineTo(cv)

                    cv.x = -inip.y + 3969 + 17 * pl / 2
                    cv.y = inip.x - 2268 + 113.4 + Cm + 113.4
                    options = "JUSTIFICATION=BC"
                    text = pl
                    Cad.CreateTextEx(text, cv, options)
                    CadSetAxesAngleReset()
                    '****************
                    cv.x = inip.x - 4536
                    cv.y = inip.y - 1134
                    Cad.MoveTo(cv)
                    cv.x -= 17 * pl
                    Cad.LineTo(cv)
                    cv.y -= 17 * pl
                    Cad.LineTo(cv)
                    cv.x += 68
                    Cad.LineTo(cv)
                    cv.y = cv.y + 17 * pl - 68
                    Cad.LineTo(cv)
                    cv.x = cv.x + 17 * pl - 68
                    Cad.LineTo(cv)
                    cv.y += 68
                    Cad.LineTo(cv)

                    cv.x = inip.x - 4536 - 17 * pl + 113.4
                    ' holeh is used here before the zero default below is applied, so a type
                    ' without a hole distance puts this mark at the plate edge.
                    cv.y = inip.y - 1134 - 17 * holeh
                    Cad.MoveTo(cv)
                    cv.x -= 226.8
                    Cad.LineTo(cv)

                    cv.x = inip.x - 4536
                    cv.y = inip.y - 1134 - 17 * pl - 113.4
                    Cad.MoveTo(cv)
                    cv.y -= Cm   '   -1*Cm
                    Cad.LineTo(cv)
                    Cad.CreateCircle(cv.x, cv.y, 30)
                    cv.x -= 17 * pl
                    Cad.LineTo(cv)
                    Cad.CreateCircle(cv.x, cv.y, 30)
                    cv.y += Cm       '+ 1*Cm
                    Cad.LineTo(cv)

                    cv.x = inip.x - 4536 - 17 * pl / 2
                    cv.y = inip.y - 1134 - 17 * pl - 226.8 - Cm
                    options = "JUSTIFICATION=TC"
                    text = pl
                    Cad.CreateTextEx(text, cv, options)

                ElseIf Strings.Left(ck1, 3) = "RP " Then
                    text = "RP-" & itaatu & "x" & wd
                    options = "JUSTIFICATION=TL"
                    cv.x = -inip.y + 2742 + 113
                    cv.y = inip.x - 56.7 ' 0.1*Cm
                    Cad.CreateTextEx(text, cv, options)
                Else
                    If InStr(ck1, "UP") > 0 Then
                        'UPの場合
                        text = "UP-" & processThickness & "x" & wd
                    ElseIf InStr(ck1, "PL") > 0 Then
                        text = "PL-" & itaatu & "x" & wd
                    End If
                    options = "JUSTIFICATION=TL"
                    cv.x = -inip.y + 2742 + 113
                    cv.y = inip.x - 56.7 ' 0.1*Cm
                    Cad.CreateTextEx(text, cv, options)
                End If

                ' The 25 default applies to the plate view and dimensions below, which every type
                ' draws.
                If holeh = 0 Then holeh = 25
                CadSetAxesAngle_90Degree()
                cv.x = -inip.y + 1134 '2*Cm
                cv.y = inip.x - 2268 '4 * Cm
                Cad.MoveTo(cv)
                cv.x += 17 * pl
                Cad.LineTo(cv)
                cv.y -= 17 * pw
                Cad.LineTo(cv)
                cv.x = -inip.y + 1134 '2*Cm
                Cad.LineTo(cv)
                cv.y += 17 * pw
                Cad.LineTo(cv)

                ' Holes sit on the width centre line at holeh from the left end and, when there is
                ' a pitch, a further holep along. Their radius scales with holewide.
                cv.x = -inip.y + 1134 + 17 * holeh
                cv.y = inip.x - 2268 - 17 * pw / 2
                Cad.CreateCircle(cv.x, cv.y, 5.67 * holewide)
                If holep > 0 Then
                    cv.x += 17 * holep
                    Cad.CreateCircle(cv.x, cv.y, 5.67 * holewide)
                End If
                Cad.DeselectAll()
                ' Centre lines along the length and across each hole use the dotted style, and the
                ' style is set back to DEFAULT afterwards.
                Cad.SetLineStyle("点線01")
                cv.x = -inip.y + 1134 '2*Cm
                cv.y = inip.x - 2268 - 17 * pw / 2
                Cad.MoveTo(cv)
                cv.x += 17 * pl
                Cad.LineTo(cv)
                cv.x = -inip.y + 1134 + 17 * holeh
                cv.y = inip.x - 2268
                Cad.MoveTo(cv)
                cv.y -= 17 * pw
                Cad.LineTo(cv)
                If holep > 0 Then
                    cv.x += 17 * holep
                    cv.y = inip.x - 2268
                    Cad.MoveTo(cv)
                    cv.y -= 17 * pw
                    Cad.LineTo(cv)
                End If

                Cad.DeselectAll()
                Cad.SetLineStyle("DEFAULT")
                Cad.SetCharStyle(styleName(2))
                ' Overall length dimension above the plate, with its value centred at pl.
                cv.x = -inip.y + 1134 '2*Cm
                cv.y = inip.x - 2268 + 113.4 '4*Cm - 0.2*Cm
                Cad.MoveTo(cv)
                cv.y += Cm     '  + 1* Cm
                Cad.LineTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.x += 17 * pl
                Cad.LineTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.y -= Cm     '   - 1* Cm
                Cad.LineTo(cv)


                cv.x = -inip.y + 1134 + 17 * pl / 2
                cv.y = inip.x - 2268 + 113.4 + Cm + 113.4
                options = "JUSTIFICATION=BC"
                text = pl
                Cad.CreateTextEx(text, cv, options)

                '****************

                ''計算寸法
                cv.x = -inip.y + 1134 '2*Cm
                ' The chain dimension row is 340.2 above the plate and shows the first hole
                ' distance, the pitch, and the remainder.
                cv.y = inip.x - 2268 + 340.2
                Cad.MoveTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.x += 17 * pl
                Cad.LineTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.x = -inip.y + 1134 + 17 * holeh
                cv.y = inip.x - 2268 + 340.2
                Cad.MoveTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.y -= 226.8
                Cad.LineTo(cv)
                If holep > 0 Then
                    cv.x += 17 * holep
                    cv.y = inip.x - 2268 + 340.2
                    Cad.MoveTo(cv)
                    Cad.CreateCircle(cv.x, cv.y, 30)
                    cv.y -= 226.8
                    Cad.LineTo(cv)

                    cv.x -= 17 * holep / 2
                    cv.y = inip.x - 2268 + 340.2
                    Cad.MoveTo(cv)
                    options = "JUSTIFICATION=BC"
                    text = holep
                    Cad.CreateTextEx(text, cv, options)
                End If

                cv.x = -inip.y + 1134 - 113.4 ''2*Cm - 0.2*Cm
                cv.y = inip.x - 2268 + 340.2
                options = "JUSTIFICATION=CR"
                text = holeh
                Cad.CreateTextEx(text, cv, options)
                cv.x = -inip.y + 1134 + 17 * pl + 113.4
                options = "JUSTIFICATION=CL"
                ' Remaining end distance. With the example, 120 - 40 - 60 = 20. It differs from 20
                ' only when holeh was replaced by 25.
                text = pl - holeh - holep
                Cad.CreateTextEx(text, cv, options)

                CadSetAxesAngleReset()

                '***********罫線-----
                cv.x = inip.x - 2268
                ' Width dimension, drawn in page coordinates under the plate view, with the
                ' half-widths placed on the row above it.
                cv.y = inip.y - 1134 - 17 * pl - 113.4         ' - 0.2*Cm
                Cad.MoveTo(cv)
                cv.y -= Cm ' 1*Cm
                Cad.LineTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.x -= 17 * pw
                Cad.LineTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.y += Cm '               + 1*Cm
                Cad.LineTo(cv)
                cv.x = inip.x - 2268 - 17 * pw / 2
                cv.y = cv.y - Cm - 113.4   ' - 1*Cm - 0.2*Cm
                options = "JUSTIFICATION=TC"
                text = wd
                Cad.CreateTextEx(text, cv, options)
                cv.x = inip.x - 2268 ' 4*Cm
                cv.y += 340.2
                Cad.MoveTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.x -= 17 * pw
                Cad.LineTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                cv.x = inip.x - 2268 - 113.4 ' 4*Cm - 0.2*Cm
                cv.y += 113.4 ' + 0.2*Cm

                options = "JUSTIFICATION=BR"
                ' The half-width is a Double, so an odd width such as 75 gives "37.5". The decimal
                ' point switches to the smallest text style, which then stays in force until the
                ' next cell sets a style.
                text = pw / 2
                If InStr(text, ".") > 0 Then
                    Cad.DeselectAll()
                    Cad.SetCharStyle(styleName(3))
                End If

                Cad.CreateTextEx(text, cv, options)

                cv.x = inip.x - 2268 - 17 * pw + 113.4
                options = "JUSTIFICATION=BL"
                text = pw / 2
                Cad.CreateTextEx(text, cv, options)
                cv.x = inip.x - 2268 - 17 * pw / 2
                cv.y = inip.y - 1134 - 17 * pl - 113.4
                Cad.MoveTo(cv)
                cv.y -= 340.2
                Cad.LineTo(cv)
                Cad.CreateCircle(cv.x, cv.y, 30)
                ' Trace of page: cells 1 and 2 move down, cell 3 starts column two at ppos.x -
                ' 5670, cells 4 and 5 move down, and after cell 6 (page 6) a new sheet opens and
                ' page returns to 0.
                If page = 3 Then beginpagefc = True

                If page >= 6 Then
                    CadOperation.CadCreateBlankManFile()
                    Cad.DocGetCurID(docid2)
                    Cad.SetColour(39)
                    pagecnt += 1

                    '更新スタイルを適用
                    SetXmlStyles()

                    '図面名称記憶
                    Cad.NameSetWnd(GetSetWndName(constructionName, thruName, aiban, pagecnt))

                    inip = ppos
                    page = 0
                ElseIf beginpagefc = False Then
                    inip.y -= 5484
                    page = page + 1
                ElseIf beginpagefc Then
                    page = page + 1
                    inip.x = ppos.x - 5670 '10*Cm
                    inip.y = ppos.y
                    beginpagefc = False
                End If

                ' The view is fitted and saved after every cell, so each sheet is left showing all
                ' its cells.
                Cad.DrawExtent()
                Cad.SaveView()


            Next

            'パーツリストを書く-----
            If Dir(workPath) = "" Then
                ' The user's Documents folder is used when Dir returns an empty string for
                ' workPath.
                workPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If

            ' Relative names used by the two writers below resolve against this folder.
            ChDir(workPath)

            ' The default list holds only the types. The named file that follows also holds the
            ' counts.
            WriteDefaultPieceRecordFile()
            WritePieceRecordFile(constructionName, thruName)
        End Sub

        ''' <summary>
        ''' Uses the open file's name if it has an extension, otherwise the construction name joined
        ''' to the thru name. The extension is then made .pcs, and OpenMode.Output replaces any
        ''' existing file.
        ''' </summary>
        Private Sub WritePieceRecordFile(ByVal constructionName As String, ByVal thruName As String)
            Dim pcsFileNum As Integer

            Try
                Dim pieceRecordFileName As String
                '今開いているファイル名があればその名で，そうでなければ新規保存ファイル名
                pieceRecordFileName = If(IO.Path.HasExtension(currentFileName), currentFileName, constructionName & thruName)
                '拡張子を書き換える．同じ拡張子などは書き加えられない．
                pieceRecordFileName = IO.Path.ChangeExtension(pieceRecordFileName, pieceRecordFileNameExtension)

                ' pcsFileNum stays 0 if FreeFile fails, so Finally closes a file number only when
                ' one was obtained.
                pcsFileNum = FreeFile()
                FileOpen(pcsFileNum, pieceRecordFileName, OpenMode.Output)
                For p As Integer = 1 To maxplate
                    ' Print adds no line end itself, so vbCrLf ends each line. An example line is
                    ' "PL H40/P60/W100/X, 3", and every index is written, including those with
                    ' zero counts.
                    Print(pcsFileNum, platetype(p) & "," & Str(platecount(p)) & vbCrLf)
                Next
            Finally
                If pcsFileNum <> 0 Then
                    FileClose(pcsFileNum)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Writes one type per line for every index to defaultPieceRecordFileName, overwriting the
        ''' file.
        ''' </summary>
        Private Sub WriteDefaultPieceRecordFile()
            Dim pcsFileNum As Integer

            Try
                pcsFileNum = FreeFile()
                FileOpen(pcsFileNum, defaultPieceRecordFileName, OpenMode.Output)
                For p As Integer = 1 To maxplate
                    Print(pcsFileNum, platetype(p) & vbCrLf)
                Next
            Finally
                If pcsFileNum <> 0 Then
                    FileClose(pcsFileNum)
                End If
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Holds character style names as constants whose values equal their names.
        ''' </summary>
        Public Class CharStyleName
            Public Const Header1 As String = "Header1"
            Public Const Header2 As String = "Header2"
            Public Const Measurement As String = "Measurement"
            Public Const Offset As String = "Offset"
            Public Const Magusa As String = "Magusa"
            Public Const CCSpace As String = "CCSpace"
            Public Const Slant As String = "Slant"
            Public Const Welding As String = "Welding"
            Public Const Piece As String = "Piece"
            Public Const PieceCount As String = "PieceCount"
            Public Const Pitch As String = "Pitch"
            Public Const FromBottom As String = "FromBottom"
            Public Const Footer As String = "Footer"
        End Class

    End Class


End Class
