' Counts and classifies the processing lines drawn inside the currently selected CAD element.
' CountPiece takes the element's horizontal extent from the primitive MyProcessLine returns in
' myFS, and its vertical range from the first points of that primitive and of myline. It reads the
' thickness, scale, width and direction attributes, then scans every primitive and passes each
' line of two or more points to a CountPieceP* routine chosen by its point count. Those routines
' fill a process code and an AssortingProcess, and CountPieceP2 and CountPieceP8_10 can move the
' caller's y1 or x1 by reference before CountPiece turns that point into a width and height
' relative to the hook. Each classified line goes both into SelList and into the returned list.
Option Explicit On

Imports Dravarel.MGDS

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

#Region "<要素確定 指定レイヤ　方向で処理 カウントのみ>"

    ''' <summary>
    ''' Returns one AssortingFS per counted line. The list is empty whenever the method stops early:
    ''' MyProcessLine fails, the name lacks an FS: or GP: prefix, the x extent rounds to zero, or
    ''' RDMN has no usable width.
    ''' </summary>
    Private Function CountPiece() As List(Of Assorting.AssortingFS)
        Dim accumedPieces = New List(Of Assorting.AssortingFS)

        Dim myLayName As String
        Dim myLayLink As Integer
        Dim myObjLink As Integer
        Dim myObjName As String

        Dim objHookY As Double
        Dim att As String

        Dim kensakuNuki, kensakuMuki As Double

        Dim myline, myFS As Integer

        Dim myxlo, myxhi, myylo, myyhi As Double
        Dim mmPos As Integer

        Dim mydp As Integer
        Dim x1, y1 As Double
        ' Never assigned in this method; it is only passed to CountPieceP11_13 and then used as
        ' the optional third size in each row.
        Dim x1x2y1y2 As Double


        '////////////////////////////////////////////////////////////////////////////////'
        CadOperation.SetMyAngleAndScale()
        '   指定レイヤの線　頂点データ収集


        If Not MyProcessLine(myFS, myline) Then
            '失敗
            '   処理を中止
            myObjLink = Cad.GetCurObjLink
            myObjName = HECad.GetCurObjName

            ' Keeps the name up to and including "mm" before adding the suffix, e.g. "ABC12mm.dat"
            ' gives mmPos 6, Left(…,7) = "ABC12mm", so the element becomes "ABC12mm:NLErr".
            mmPos = InStr(myObjName, "mm")
            myObjName = Strings.Left(myObjName, mmPos + 1)  '   D:\や拡張子を削限
            myObjName = myObjName + ":NLErr"

            Cad.CurObjName(myObjName)

            Return accumedPieces
        End If

        '   選択レイヤ　カウント
        myLayLink = Cad.GetCurLayLink()   '   選択要素の現在レイヤ
        '選択要素
        myObjLink = Cad.GetCurObjLink()
        myObjName = HECad.GetCurObjName()

        '   管理情報と場所情報をセット（要素確定）
        If (Strings.Left(myObjName, 3) <> "FS:") AndAlso (Strings.Left(myObjName, 3) <> "GP:") Then
            ' Other elements are skipped without being renamed or reported.
            Return accumedPieces
        End If

        '   天井深さを取得
        objHookY = HECad.GetCurObjHook.y

        '////////////////////////////////////////////////////////////////////////////////'
        '   "RDHT"高さ
        '         ↓

        att = vbNullString
        '   属性値 取得
        Cad.GetAttVal("RDHT", att)  '   取得値は文字列
        ' The numeric text is converted implicitly into the Double; when RDHT is missing or not
        ' numeric, the thickness defaults to 6.
        If Microsoft.VisualBasic.IsNumeric(att) Then
            kensakuNuki = Trim(att)
        Else
            kensakuNuki = 6 'mm
        End If
        '////////////////////////////////////////////////////////////////////////////////'
        '   "RDSL"スケール
        '        ↓

        '   属性値 取得
        Cad.GetAttVal("RDSL", att)  '   取得値は文字列
        If Microsoft.VisualBasic.IsNumeric(att) Then
            kensakuMuki = Trim(att)
            ' The scale must lie above 0.1 and at most 10; anything else, e.g. 20 or 0.05, falls
            ' back to 1, so widths are never multiplied by an extreme factor.
            If kensakuMuki <= 0.1 OrElse kensakuMuki > 10 Then
                kensakuMuki = 1
            End If
        Else
            kensakuMuki = 1
        End If

        '   "RDMN"見附  
        '   "RDLC"裏状態

        '///////////////////////////////////////////////////////
        Cad.CurPriLink(myFS)       '   選択図形を含むプリミティブの要素リンク番号を設定	 
        Dim pt As Cad.Vector 'テンポラリ
        Dim pt2 As Cad.Vector 'テンポラリ

        ' Points 1 and 2 of the myFS primitive give the horizontal extent, ordered so that it does
        ' not depend on the direction the line was drawn.
        Cad.GetCurPriPt(1, pt)
        Cad.GetCurPriPt(2, pt2)
        If pt.x < pt2.x Then
            myxlo = pt.x
            myxhi = pt2.x
        Else
            myxlo = pt2.x
            myxhi = pt.x
        End If
        Dim ptype As Integer
        ' Assigning to an Integer rounds the difference, so any extent narrower than about half a
        ' unit counts as zero and aborts with the message below.
        ptype = myxlo - myxhi
        If ptype = 0 Then
            'マウスクリックのミスの場合の処理
            'となりの頂点をクリックしてしまった場合
            myObjLink = Cad.GetCurObjLink()   '   選択要素の要素リンク番号を取得
            myObjName = HECad.GetCurObjName() '   選択図形が含まれる要素の要素名を取得
            MsgBox(myObjName + Str(myObjLink) + ":線の頂点の右と左が同じです。" + vbCrLf + "線番号" + Str(myFS) + "," + Str(myline) + "システム開発者に問合わせください")
            Return accumedPieces
        End If
        Cad.CurPriLink(myline)       '   選択図形を含むプリミティブの要素リンク番号を設定	 
        ' pt still holds point 1 of the myFS primitive, so the vertical range spans that point and
        ' point 1 of the myline primitive.
        Cad.GetCurPriPt(1, pt2)
        If pt.y < pt2.y Then
            myylo = pt.y
            myyhi = pt2.y
        Else
            myylo = pt2.y
            myyhi = pt.y
        End If

        '   属性値 取得
        Cad.GetAttVal("RDMN", att)  '   取得値は文字列

        Dim p1, p2, midati As Integer
        p1 = InStr(att, "-")
        p2 = InStr(att, "x")
        ' RDMN must hold "-" and later "x"; the text between becomes the width, e.g. "A-150x30"
        ' gives 150. Otherwise, or if that text is not a number, no pieces are counted.
        If p1 = 0 OrElse p2 <= p1 OrElse Not Microsoft.VisualBasic.IsNumeric(Mid(att, p1 + 1, p2 - p1 - 1)) Then
            Return accumedPieces
        End If
        ' Only the digits between "-" and "x" are kept, converted to an Integer (e.g. "150" gives
        ' 150); the routines below subtract 25 or 10 from it.
        midati = Mid(att, p1 + 1, p2 - p1 - 1)

        Dim rip As Boolean
        ' The rip flag only affects the two-point classification in CountPieceP2.
        rip = HasRip(myObjName, HECad.GetAttributeOrDefault("RDLC", ""))

        '////////////////////////////////////////////////////////////////////////////////'
        '////////////////////////////////////////////////////////////////////////////////'
        If Cad.PrimScan("E") Then
            '   捜査開始
            Do
                ' Only line primitives are examined; other primitive types are skipped and never
                ' listed.
                If HECad.IsCurPriTypeLine Then

                    '//////////////////////////////////////////////////////////////////////////////////////////////////'
                    '   FS:131 : Polyline, NL, 3mm, 3PointsWarning  182.5x284.99999999999997 (128,1634) (831.0000000000001,1796)  up
                    '//////////////////////////////////////////////////////////////////////////////////////////////////'
                    mydp = Cad.GetCurPriNP
                    ' Lines with a single point are skipped. Point 1 is the reference point that
                    ' later gives the row's width and height.
                    If mydp > 1 Then
                        '   startからnext(1)に進む
                        Cad.GetCurPriPt(1, pt)
                        x1 = pt.x
                        y1 = pt.y
                        ' A new process string and AssortingProcess are made for each line, so
                        ' nothing carries over from the previous primitive.
                        Dim process As String = Nothing
                        Dim ap As New Assorting.AssortingProcess

                        Select Case mydp
                            Case 2
                                ' y1 is passed by reference and may come back as the upper end,
                                ' lower end or midpoint of the line.
                                CountPieceP2(objHookY, myxlo, myxhi, myylo, myyhi, midati, x1, y1, HECad.GetCurPriPt(2), rip, process, ap)
                            Case 5
                                CountPieceP5_6_9(objHookY, myylo, myyhi, midati, 5, x1, y1, process, ap)
                            Case 6
                                CountPieceP5_6_9(objHookY, myylo, myyhi, midati, 6, x1, y1, process, ap)
                            Case 9
                                CountPieceP5_6_9(objHookY, myylo, myyhi, midati, 9, x1, y1, process, ap)
                            Case 8
                                ' x1 is passed by reference and may come back as point 4's x;
                                ' kensakuNuki is passed as the plate thickness.
                                CountPieceP8_10(objHookY, kensakuNuki, midati, 8, x1, y1, process, ap)
                            Case 10
                                CountPieceP8_10(objHookY, kensakuNuki, midati, 10, x1, y1, process, ap)
                            Case 12
                                CountPieceP12_14(objHookY, kensakuNuki, midati, 12, x1, y1, process, ap)
                            Case 14
                                CountPieceP12_14(objHookY, kensakuNuki, midati, 14, x1, y1, process, ap)
                            Case 11
                                CountPieceP11_13(objHookY, midati, 11, x1, y1, x1x2y1y2, process, ap)
                            Case 13
                                CountPieceP11_13(objHookY, midati, 13, x1, y1, x1x2y1y2, process, ap)
                            Case 15
                                CountPieceP15(objHookY, kensakuNuki, midati, x1, y1, process, ap)
                            Case Else
                                ' Lines with any other point count are still listed and returned,
                                ' marked "UN".
                                process = "UN"
                                ap.Type = "UN"
                        End Select
                        ' Width is measured from the left edge and scaled, e.g. x1 150, myxlo 128,
                        ' scale 1 gives 22, shown as " 00022.00". Height is measured from the
                        ' hook, so points below it give negative values.
                        Dim width As Double = (x1 - myxlo) * kensakuMuki
                        Dim w As String = Format(width, " 00000.00; -00000.00")
                        Dim height As Double = y1 - objHookY
                        Dim h As String = Format(height, " 00000.00;-00000.00")
                        Dim u = x1x2y1y2
                        Dim us As String
                        If u = 0 Then
                            us = String.Empty
                        Else
                            ' The third size is shown only when it is nonzero, as "/" followed by
                            ' the same format as the height.
                            us = $"/{Format(u, " 00000.00;-00000.00")}"
                        End If
                        ' Each row shows the name, link, sizes, point count, process code, layer
                        ' link and object link; the returned AssortingFS carries the same values.
                        SelList.Items.Add($"{myObjName} {myObjLink}({w}/{h}{us})Pt= {mydp},{process}, {myLayLink}, {myObjLink}")
                        accumedPieces.Add(New Assorting.AssortingFS(myLayLink, myObjLink, myObjName, width, height, x1x2y1y2, mydp, ap))
                    End If
                End If
            Loop While Cad.PrimNext()
        End If
        ' The label shows the total item count of SelList, including any items that were already
        ' in it before this call.
        lblselno.Text = Str(SelList.Items.Count)

        ' When nothing at all is listed, the element is renamed with ":Error", RDWL receives a
        ' marker text, and a zero-size "NL" row is added so the element still appears in the list.
        If SelList.Items.Count = 0 Then
            myObjName = HECad.GetCurObjName
            myObjName += ":Error"
            Cad.CurObjName(myObjName)
            Cad.AttVal("RDWL", "#加工用の線がない#")
            Me.TxtAttVal.Text = "！" + myObjName + Str(myObjLink) + ":加工用の線がありません"
            SelList.Items.Add(myObjName + Str(myObjLink) + "(" & Format(0.0, " 00000.00; -00000.00") & "/" & Format(0.0, " 00000.00;-00000.00") & ")Pt=" & Str(0) + ",NL," + Str(myLayLink) + "," + Str(myObjLink))
        End If
        Return accumedPieces
    End Function


    ''' <summary>
    ''' Splits an element name at each colon, e.g. "FS:2CC:X" gives {"FS","2CC","X"}; a name without
    ''' a colon gives a single facet. A null name throws ArgumentNullException.
    ''' </summary>
    Public Shared Function GetFacets(ByVal objectName As String) As String()
        If objectName Is Nothing Then
            Throw New ArgumentNullException(NameOf(objectName))
        End If

        Return objectName.Split(":"c)
    End Function

    ''' <summary>
    ''' True only when the direction is "縦" and the second facet of the name contains "C" or "2CC";
    ''' e.g. "FS:2CC:X" with "縦" gives True, and the same name with any other direction gives False.
    ''' </summary>
    Private Shared Function HasRip(ByVal objectName As String, ByVal direction As String) As Boolean
        If direction = "縦" Then
            Dim facets = GetFacets(objectName)

            If facets.Length > 1 Then
                Dim rip = facets(1)

                Return {"C", "2CC"}.Any(Function(mark) rip.Contains(mark))
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Classifies a two-point line against the horizontal extent, the vertical range and the hook.
    ''' It starts as "UN" and returns at the first matching rule, so the order of the checks below
    ''' decides the result. y1 may be moved to one end or to the midpoint of the line.
    ''' </summary>
    Private Shared Sub CountPieceP2(objHookY As Double, myxlo As Double, myxhi As Double, myylo As Double, myyhi As Double, width As Integer, x1 As Double, ByRef y1 As Double, pt2 As Cad.Vector, hasRip As Boolean, ByRef process As String, ByRef ap As Assorting.AssortingProcess)
        Dim x2 As Double
        Dim y2 As Double


        process = "UN"
        ap.Type = "UN"
        x2 = pt2.x
        y2 = pt2.y

        ' Only near-vertical lines are classified: if the two ends differ by more than 1 in x, the
        ' line stays "UN".
        If Math.Abs(x1 - x2) > 1 Then
            Exit Sub
        End If
        Dim myy As Double
        Dim myys As Double
        Dim myyu As Integer
        myy = Math.Abs(y1 - y2)
        myys = myyhi - myylo
        ' myyu is how much longer the line is than the vertical range, rounded to an integer.
        myyu = myy - myys

        Dim myh As Boolean

        ' myh is true when the line is centred on the hook and exceeds the range by 0 to 2. It is
        ' also true when one end rounds onto the top edge and the other lies less than 16 above
        ' the hook, or when one end rounds onto the bottom edge and the other lies less than 16
        ' below the hook.
        If CInt((y1 + y2) / 2 - objHookY) = 0 AndAlso myyu >= 0 AndAlso myyu <= 2 Then
            myh = True
        ElseIf CInt(y1 - myyhi) = 0 AndAlso CInt(y2 - objHookY) < 16 Then
            myh = True
        ElseIf CInt(y2 - myyhi) = 0 AndAlso CInt(y1 - objHookY) < 16 Then
            myh = True
        ElseIf CInt(y1 - myylo) = 0 AndAlso CInt(objHookY - y2) < 16 Then
            myh = True
        ElseIf CInt(y2 - myylo) = 0 AndAlso CInt(objHookY - y1) < 16 Then
            myh = True
        Else
            myh = False
        End If


        ' A line that meets one of those conditions is "C" within 20 of the left edge or "E"
        ' within 20 of the right edge; the left test is checked first.
        If Math.Abs(x1 - myxlo) < 20 AndAlso myh Then   'do 符号なし
            process = "C"
            ap.Type = "C"
            Exit Sub
        End If
        If Math.Abs(myxhi - x1) < 20 AndAlso myh Then   'do 符号なし
            process = "E"
            ap.Type = "E"
            Exit Sub
        End If
        ' AndAlso binds tighter than OrElse: one end lies strictly inside the range with a 1-unit
        ' margin and the other above the top. E.g. range 1634–1796 with ends 1650 and 1850 gives
        ' "0" and y1 = 1850.
        If (myylo + 1 < y2 AndAlso y2 < myyhi - 1) AndAlso myyhi + 1 < y1 OrElse (myylo + 1 < y1 AndAlso y1 < myyhi - 1) AndAlso myyhi + 1 < y2 Then
            '実線がある単独か上下  'my 符号なし
            process = "0"
            ap.Type = "0"
            If y1 < y2 Then
                y1 = y2
            End If
            Exit Sub
        End If
        ' One end lies below the bottom and the other inside the range. The rip flag picks the
        ' default process from SetDefaultUraPieceThicknessToProcess instead of "0"; y1 becomes the
        ' lower end.
        If (y2 < myylo - 1 AndAlso myylo + 1 < y1 AndAlso y1 < myyhi - 1) OrElse (y1 < myylo - 1 AndAlso myylo + 1 < y2 AndAlso y2 < myyhi - 1) Then
            'myy0:実線の間に隙間左の余白
            '左か右 　myyを０にする
            If hasRip Then
                SetDefaultUraPieceThicknessToProcess(width, process, ap)
            Else
                process = "0"
                ap.Type = "0"
            End If
            If y2 < y1 Then
                y1 = y2
            End If
            Exit Sub
        End If
        ' Both ends inside the range, one on each side of the hook, give "1" without moving y1.
        If (myylo + 1 < y2 AndAlso y2 < objHookY AndAlso objHookY < y1 AndAlso y1 < myyhi - 1) OrElse (myylo + 1 < y1 AndAlso y1 < objHookY AndAlso objHookY < y2 AndAlso y2 < myyhi - 1) Then
            process = "1"
            ap.Type = "1"
            Exit Sub
        End If

        ' These crossing tests apply only when x1 is at least 19 from both edges and, unlike the
        ' earlier ones, do not require the other end to be inside the range.
        If (x1 >= myxlo + 19 AndAlso x1 <= myxhi - 19) Then
            If (y2 < myyhi - 1 AndAlso myyhi + 1 < y1) OrElse (y1 < myyhi - 1 AndAlso myyhi + 1 < y2) Then
                '実線がある単独か上下  'my 符号なし
                process = "0"
                ap.Type = "0"
                If y1 < y2 Then
                    y1 = y2
                End If
                Exit Sub
            End If
            If (y2 < myylo - 1 AndAlso myylo + 1 < y1) OrElse (y1 < myylo - 1 AndAlso myylo + 1 < y2) Then
                '天井線しかない
                '実線の間に隙間 2か3	         	'左右の余白
                '1/25               左の隙間があるか調査 
                If hasRip Then
                    SetDefaultUraPieceThicknessToProcess(width, process, ap)
                Else
                    process = "0"
                    ap.Type = "0"
                End If
                If y2 < y1 Then
                    y1 = y2
                End If
                Exit Sub
            End If
        End If
        ' Near the right edge, a short line straddling the hook by at least 7 on each side, or one
        ' shorter than 40 lying wholly inside the range, gives "1" with y1 at the midpoint.
        If (x1 - myxlo >= 20 AndAlso myxhi - x1 <= 20) AndAlso ((myy < (myyhi - myylo) / 2 AndAlso y1 - objHookY >= 7 AndAlso y2 - objHookY <= -7) OrElse (myy < (myyhi - myylo) / 2 AndAlso y2 - objHookY >= 7 AndAlso y1 - objHookY <= -7) OrElse (myy < 40 AndAlso myylo < y1 AndAlso y1 < myyhi AndAlso myylo < y2 AndAlso y2 < myyhi)) Then
            process = "1"
            ap.Type = "1"
            y1 = (y1 + y2) / 2
            Exit Sub
        End If
        ' Anything else at least 5 long becomes "PW" at its midpoint; shorter lines stay "UN" with
        ' y1 unchanged.
        If myy >= 5 Then
            process = "PW"
            ap.Type = "PW"
            y1 = (y1 + y2) / 2
        End If
    End Sub

    ''' <summary>
    ''' Builds an "UP" process with type "4" for the 5-, 6- and 9-point lines. W is width minus 25.
    ''' For 9 points, P is the x offset of point 4 from x1 and H comes from point 7; for the other
    ''' counts P is 0 and H comes from point 4.
    ''' </summary>
    Private Shared Sub CountPieceP5_6_9(objHookY As Double, myylo As Double, myyhi As Double, width As Integer, pp As Integer, x1 As Double, y1 As Double, ByRef process As String, ap As Assorting.AssortingProcess)
        Dim myxw As Integer
        Dim myyh As Integer
        Dim pt8 As Cad.Vector 'テンポラリ
        Dim pt7 As Double
        ' Below the hook, H is measured down from the bottom of the range; at or above it, H is
        ' measured up from the top of the range.
        If y1 - objHookY < 0 Then 'do 符号なし
            If pp = 9 Then
                pt8 = HECad.GetCurPriPt(4)
                myxw = pt8.x - x1
                Cad.GetCurPriPt(7, pt8)

                myyh = myylo - pt8.y
            Else
                myxw = 0
                pt7 = HECad.GetCurPriPt(4).y
                myyh = myylo - pt7
            End If
            ' Str puts a leading space before positive numbers, e.g. width 150 gives "4(UP/W
            ' 125/H…/P…)".
            process = "4(UP/W" & Str(width - 25) & "/H" & Str(myyh) & "/P" & Str(myxw) & ")"
            ap.UP("4", width - 25, myyh, myxw)
            Exit Sub
        End If

        Dim mylx As Integer
        Dim mylz As Integer
        If pp = 9 Then
            '→別ブロック： 
            pt8 = HECad.GetCurPriPt(4)
            mylx = pt8.x - x1
            Cad.GetCurPriPt(7, pt8)
            mylz = pt8.y - myyhi
        Else
            mylx = 0
            pt7 = HECad.GetCurPriPt(4).y
            mylz = pt7 - myyhi
        End If
        process = "4(UP/W" & Str(width - 25) & "/H" & Str(mylz) & "/P" & Str(mylx) & ")"
        ap.UP("4", width - 25, mylz, mylx)
    End Sub

    ''' <summary>
    ''' Builds a plate ("PL") process for the 8- and 10-point lines, with the given thickness, width
    ''' minus 10 (e.g. 150 gives 140), H and P. The code "5" to "8" is chosen from the slope of the
    ''' first segment, the side of the hook and the direction.
    ''' </summary>
    Private Shared Sub CountPieceP8_10(objHookY As Double, itaatu As Double, width As Integer, pp As Integer, ByRef x1 As Double, y1 As Double, ByRef process As String, ap As Assorting.AssortingProcess)
        Dim s As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim y0 As Double
        Dim x0 As Double
        Dim pt As Cad.Vector 'テンポラリ

        pt = HECad.GetCurPriPt(2)
        x2 = pt.x
        y2 = pt.y
        ' The slope is the angle of the segment from point 1 to point 2; it is set to 0 when their
        ' x difference rounds to zero, which also keeps the division from being by zero.
        s = If(CInt(x2 - x1) <> 0, Math.Atan((y2 - y1) / (x2 - x1)), 0)

        Cad.GetCurPriPt(4, pt)
        x2 = pt.x
        y2 = pt.y

        Dim myx1, myx2 As Integer

        ' When the line is sloped and point 4 is nearer the hook than point 1, point 4 becomes the
        ' reference: x1 is replaced by reference, H is the distance from point 4 to point 8, and
        ' for 10 points P is the distance to point 9 minus H.
        If (Math.Abs(y2 - objHookY) < Math.Abs(y1 - objHookY)) AndAlso s <> 0 Then
            x1 = x2

            '   8の高さ　と　9の高さ
            Cad.GetCurPriPt(8, pt)
            y0 = pt.y
            x0 = pt.x

            If s <> 0 Then
                ' The Integer assignment rounds the Euclidean distance.
                myx1 = Math.Pow((y2 - y0) ^ 2 + (x2 - x0) ^ 2, 0.5)
                If pp = 10 Then
                    Cad.GetCurPriPt(9, pt)
                    y0 = pt.y
                    x0 = pt.x
                    myx2 = CInt(Math.Pow((y2 - y0) ^ 2 + (x2 - x0) ^ 2, 0.5)) - myx1
                Else
                    myx2 = 0
                End If
            Else
                myx1 = Math.Abs(y1 - y0)
                If pp = 10 Then
                    Cad.GetCurPriPt(9, pt)
                    y0 = pt.y
                    myx2 = CInt(Math.Abs(y1 - y0)) - myx1
                Else
                    myx2 = 0
                End If
            End If

        Else
            ' Otherwise point 7 is the reference. When the line is level, only vertical
            ' differences from point 1 are used; when sloped, straight distances are used. For 10
            ' points, P is the measure to point 10 minus H.
            Cad.GetCurPriPt(7, pt)
            y0 = pt.y
            x0 = pt.x

            If s = 0 Then
                myx1 = Math.Abs(y1 - y0)
                If pp = 10 Then
                    Cad.GetCurPriPt(10, pt)
                    y0 = pt.y
                    myx2 = CInt(Math.Abs(y1 - y0)) - myx1
                Else
                    myx2 = 0
                End If
            Else
                myx1 = Math.Pow((y1 - y0) ^ 2 + (x1 - x0) ^ 2, 0.5)
                If pp = 10 Then
                    Cad.GetCurPriPt(10, pt)
                    y0 = pt.y
                    x0 = pt.x
                    myx2 = CInt(Math.Pow((y1 - y0) ^ 2 + (x1 - x0) ^ 2, 0.5)) - myx1
                Else
                    myx2 = 0
                End If
            End If

        End If
        '////////////////////////////////////////////////////////////////////////
        If s = 0 Then  'do 符号なし
            ' Level lines: above the hook, "5" when point 4 lies to the right of x1, else "6"; at
            ' or below, "7" to the right, else "8".
            If y1 > objHookY Then  'do 符号なし
                If x1 < x2 Then 'do 符号なし
                    ' pt is the last point read, which is point 7, 8, 9 or 10 depending on the
                    ' branch; its z is added as "/Z" only when nonzero.
                    If pt.z = 0 Then
                        process = "5(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                        ap.PL("5", itaatu, width - 10, myx1, myx2, 0.0)
                    Else
                        process = "5(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                        ap.PL("5", itaatu, width - 10, myx1, myx2, pt.z)
                    End If
                Else
                    If pt.z = 0 Then
                        process = "6(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                        ap.PL("6", itaatu, width - 10, myx1, myx2, 0.0)
                    Else
                        process = "6(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                        ap.PL("6", itaatu, width - 10, myx1, myx2, pt.z)
                    End If
                End If
                Return
            End If
            If x1 < x2 Then 'do 符号なし
                If pt.z = 0 Then
                    process = "7(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                    ap.PL("7", itaatu, width - 10, myx1, myx2, 0.0)
                Else
                    process = "7(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                    ap.PL("7", itaatu, width - 10, myx1, myx2, pt.z)
                End If
            Else
                If pt.z = 0 Then
                    process = "8(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                    ap.PL("8", itaatu, width - 10, myx1, myx2, 0.0)
                Else
                    process = "8(PL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                    ap.PL("8", itaatu, width - 10, myx1, myx2, pt.z)
                End If
            End If
            Return
        End If
        ' Falling slopes give "5" above the hook and "8" otherwise. The angle is added as "/S"
        ' with three decimals, e.g. points (0,0) and (100,-50) give "/S-0.464".
        If s < 0 Then 'do 符号なし
            If y1 > objHookY Then 'do 符号なし
                If pt.z = 0 Then
                    process = "5(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                    ap.PL("5", itaatu, s, width - 10, myx1, myx2, 0)
                Else
                    process = "5(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                    ap.PL("5", itaatu, s, width - 10, myx1, myx2, pt.z)
                End If
            Else
                If pt.z = 0 Then
                    process = "8(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                    ap.PL("8", itaatu, s, width - 10, myx1, myx2, 0)
                Else
                    process = "8(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                    ap.PL("8", itaatu, s, width - 10, myx1, myx2, pt.z)
                End If
            End If
            Return
        End If
        ' Rising slopes give "6" above the hook and "7" otherwise, with the same /S and /Z parts
        ' as above.
        If 0 < s Then 'do 符号なし
            If y1 > objHookY Then 'do 符号なし
                If pt.z = 0 Then
                    process = "6(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                    ap.PL("6", itaatu, s, width - 10, myx1, myx2, 0)
                Else
                    process = "6(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                    ap.PL("6", itaatu, s, width - 10, myx1, myx2, pt.z)
                End If
            Else
                If pt.z = 0 Then
                    process = "7(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & ")"
                    ap.PL("7", itaatu, s, width - 10, myx1, myx2, 0)
                Else
                    process = "7(PL" & Str(itaatu) & "/S" & Format(s, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(myx1) & "/P" & Str(myx2) & "/Z" & Str(pt.z) & ")"
                    ap.PL("7", itaatu, s, width - 10, myx1, myx2, pt.z)
                End If
            End If
        End If

    End Sub


#End Region
End Class
