' Draws a detail of each member named by the layer and object link pairs in compono. Each member's
' attributes, outline and hook are read from document docid, and its rotated outline, name,
' length, offsets, section mark, opening marks and plate labels are drawn into docid2. Two
' position lists from its RDWL and RDHL attributes are drawn right and left of a base column, and
' each bracketed code is counted as a plate type through PlateTypeName and CountPlate. The plate
' tables, plop and maxplate carry over between members and calls, while tmpplatecount is zeroed by
' each list's summary. Every stretch of reads or drawing is preceded by DocFind and DocResynch to
' select the right document.
Imports Dravarel.MGDS.Cad
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    Partial Public Class OutputSketch

        ''' <summary>
        ''' yhi and ylo bound the band the view is drawn in, and xorg is the x that source offsets
        ''' are measured from. compono holds "layer,link," pairs with a comma after every link:
        ''' without a final comma q stays 0 and Mid gets a negative length, which throws. The plate
        ''' arrays, plop and maxplate are shared with CountPlate. aw, bw and cw return the first
        ''' three colon positions of the last member's name, and pt1 and pt2 the ends of the last
        ''' outline line found.
        ''' </summary>
        Private Shared Sub CompoOutputLoop(ByVal yhi As Double, ByVal ylo As Double, ByVal myscale As Single, ByVal xorg As Single, ByVal compono As String, ByVal prt As Printer, ByVal tmpc As String, ByVal docid As String, ByVal docid2 As String, ByVal sectionY As Integer, ByRef maxplate As Integer, ByVal platetype() As String, ByVal platecount() As Integer, ByVal tmpplatecount() As Integer, ByVal plop As Integer, ByVal mainobjorg As Vector, ByRef aw As Integer, ByRef bw As Integer, ByRef cw As Integer, ByRef pt1 As Vector, ByRef pt2 As Vector, ByVal mainxlo As Single, ByVal mwidth As Single, ByVal mainobjwd As String) ' 主材の計上ループ(ミニ) 2014//10/11追加

            ' **********************************
            '           SUB機能の記述
            ' **********************************
            Dim pt As Vector
            Dim rad As Single
            Dim ypos As Single
            Dim smpshut As Single
            Dim direct As Integer
            Dim sp1, ep1 As Vector
            Dim ht, wd As Vector

            Dim pos As Vector
            Dim shtr As Vector
            Dim hang As Integer
            Dim dx, dy As Single
            ' cmp holds primitive link numbers, while smp and len1 are the two lengths parsed from
            ' each plate code (after "H" and after "P"); both are reset for every list entry.
            Dim cmp, smp, len1 As Integer
            Dim rdsn As String = ""                             '図面記号
            Dim rdwd As String = ""                             '開口方向
            Dim rdai As String = ""                             '組合記号
            Dim rdmn As String = ""                             '部材名称
            Dim oname As String = ""
            Dim rdhl As String = ""                             '枠長
            Dim rdwl As String = ""                             '幅長

            Dim oldlayer, oldobjlink As Integer
            ' s is the read position in compono. It starts at 0 and after each pair moves to the
            ' comma that ends the link, so the next search begins just past it.
            Dim s, q, ss, ii As Integer                        '文字列の始点・終点(カンマ)
            Dim smpstr As Integer
            Dim platep As String = ""
            Dim platep1, smppos As Integer
            Dim shwd As String
            Dim shwl As String = ""
            Dim rdwidth As Single

            Dim buf As String = ""                             'データ列の始点・終点
            Dim olb As String = ""                             'データ列の始点・終点
            ' Starting justification string. Later branches overwrite it, and the right-hand
            ' opening labels reuse whatever value the outline labelling left behind.
            Dim just As String = "JUSTIFICATION=BL "
            ' jusl keeps the last bracketed opening code so that a later bare code 4 to 9 or A can
            ' borrow its bracket part. It is cleared only before the left-hand list.
            Dim jusl As String = ""
            Dim pbuf As Integer
            ' mpf is True when a bare code borrowed jusl's bracket part. It suppresses the "p:"
            ' label, so a repeated plate is counted but not labelled again.
            Dim mpf As Boolean = False
            Dim q1, pa As Integer
            Dim mp As Integer
            Dim opa As Integer
            Dim cx, cy As Integer
            ' yshi is the running label row of an opening list. It starts at yhi, drops to the
            ' lowest position met, and falls 250 after each drawn entry.
            Dim yshi As Single
            Dim basex As Single = 0
            Dim ybase As Single
            Dim yw As Single
            Dim lp As Integer
            ' Extents of the member's outline relative to its hook, rebuilt for every member.
            Dim minx, maxx, miny, maxy As Single

            ' One pass per layer/link pair in compono. The loop ends only when no comma is found
            ' past s.
            Do  ' Main Loop
                ' Each pass starts in the source document, because the previous pass ended while
                ' drawing in docid2 and the reads below must come from docid.
                DocFind(False, docid)
                DocResynch()

                ' Worked parse of "3,12,3,15,". With s = 0 the searches give ss = 2 and q = 5, so
                ' layer 3 and link 12 are read and s becomes 5. The next pass gives ss = 7 and q =
                ' 10 (layer 3, link 15). The third finds no comma past 10 and leaves the loop.
                ss = InStr(s + 1, compono, ",")
                q = InStr(ss + 1, compono, ",")

                If ss = 0 Then Exit Do

                ' The slice includes the comma that ends it. Val stops reading at that comma, so
                ' it never changes the number.
                oldlayer = Val(Trim(Mid(compono, s + 1, ss - s)))        '対図面行No
                oldobjlink = Val(Trim(Mid(compono, ss + 1, q - ss)))  '円弧番号

                s = q

                ' A failed layer or object selection is rethrown as InvalidObjectLinkException
                ' carrying the pair, which ends the whole loop.
                Try
                    CurLayLink(oldlayer)         'レイヤ選択
                    CurObjLink(oldobjlink)
                Catch ex As Dravarel.MGDS.ApiException
                    Throw New InvalidObjectLinkException(New ObjPair(oldlayer, oldobjlink))
                End Try
                ' These reads describe the member being drawn. rdhl is filled from RDYD here, but
                ' it is read again from RDWL or RDHL before the left-hand list uses it.
                GetAttVal("RDAI", rdai)             '部材属性検索
                GetAttVal("RDMN", rdmn)             '部材名称検索
                GetAttVal("RDWD", rdwd)             '開口方向検索
                GetAttVal("RDYD", rdhl)             '枠長検索
                Dim rdlg As Integer = HECad.GetAttributeOrDefault("RDLG", "")

                oname = HECad.GetCurObjName()
                ' aw, bw and cw are the first three colon positions in the object name and are
                ' returned ByRef. For "FS:2CW:150:X" they are 3, 7 and 11, so the field "150"
                ' gives rdwidth 75. A name with fewer than three colons leaves cw at 0, and the
                ' negative length then given to Mid throws.
                aw = InStr(oname, ":")
                bw = InStr(aw + 1, oname, ":")
                cw = InStr(bw + 1, oname, ":")
                rdwidth = CInt(Mid(oname, bw + 1, cw - bw - 1)) / 2

                ' yw is the centre row of the band moved down 850; for yhi 10000 and ylo 6000 it
                ' is 7150. All outline rows are measured down from it.
                yw = (yhi + ylo) / 2 - 850

                ' dx and dy are the main member's origin minus this member's hook, so the offsets
                ' below are taken relative to the main member.
                pos = HECad.GetCurObjHook()
                dx = mainobjorg.x - pos.x
                dy = mainobjorg.y - pos.y
                ' mp takes xorg - 5.67 * dy, rounded because mp is an Integer; for xorg 1000 and
                ' dy 200 it is -134. So xorg > mp, tested throughout, holds when dy is positive
                ' and large enough that rounding does not cancel the shift. It picks the side that
                ' labels and leaders are drawn on.
                mp = xorg - (567 * (dy / 100))

                ' The first scan walks the element primitives of the selected object and stores
                ' the ends of the line primitives linked 1 and 2.
                SelectPrim()       '最初の要素をセレクト
                If PrimScan("E") Then

                    Do
                        '最初の要素がライン又は円弧の時
                        If HECad.IsCurPriTypeLine() Then
                            '選択されている要素の行番号を取得
                            cmp = GetCurPriLink()
                            If cmp = 1 Then
                                Call GetCurPriPt(1, sp1)
                                Call GetCurPriPt(2, ep1)
                            End If
                            If cmp = 2 Then
                                Call GetCurPriPt(1, ht)
                                Call GetCurPriPt(2, wd)
                            End If
                        End If
                    Loop While PrimNext()
                End If
                ' The box starts at 0,0, the hook itself, so it always contains the hook even when
                ' every line lies to one side of it.
                minx = 0
                maxx = 0
                miny = 0
                maxy = 0

                '図面対象開口部線分(PRM/E)に拡張フラグ付セット
                If PrimScan("E") Then

                    Do
                        ' Only lines linked 1 or 2 that pass IsCurPriLineNP(2) widen the box. pt1
                        ' and pt2 are ByRef, so the caller receives the ends of the last such
                        ' line.
                        If HECad.IsCurPriLineNP(2) Then
                            cmp = GetCurPriLink()
                            If cmp = 1 Or cmp = 2 Then
                                Call GetCurPriPt(1, pt1)
                                Call GetCurPriPt(2, pt2)

                                ' Both ends are taken relative to the hook. The smaller end can
                                ' only lower the minimum and the larger can only raise the
                                ' maximum. For ends at x 50 and 800 from the hook, minx stays 0
                                ' and maxx becomes 800.
                                If (pt1.x - pos.x < pt2.x - pos.x) Then
                                    If pt1.x - pos.x < minx Then minx = pt1.x - pos.x
                                    If pt2.x - pos.x > maxx Then maxx = pt2.x - pos.x
                                Else
                                    If pt2.x - pos.x < minx Then minx = pt2.x - pos.x
                                    If pt1.x - pos.x > maxx Then maxx = pt1.x - pos.x
                                End If

                                If pt1.y - pos.y < pt2.y - pos.y Then
                                    If pt1.y - pos.y < miny Then miny = pt1.y - pos.y
                                    If pt2.y - pos.y > maxy Then maxy = pt2.y - pos.y
                                Else
                                    If pt2.y - pos.y < miny Then miny = pt2.y - pos.y
                                    If pt1.y - pos.y > maxy Then maxy = pt1.y - pos.y
                                End If
                            End If
                        End If
                    Loop While PrimNext()


                    DocFind(False, docid2)
                    DocResynch()

                    DeselectAll()
                    SetLineStyle("DEFAULT")
                    SetColour(39)
                    ' The layout follows whichever source axis is longer. |maxx| > |maxy| gives
                    ' the horizontal layout with rotated text and offset dimensions (direct 1);
                    ' otherwise the vertical layout with upright labels is used (direct 2).
                    If Math.Abs(maxx) > Math.Abs(maxy) Then 'maxxが長手 上下の取り合い

                        ' The outline is drawn rotated. Source y offsets become x, scaled by 5.67
                        ' (567 / 100) from xorg, and source x offsets become rows going down from
                        ' yw, scaled by myscale. With miny 0, maxy 100 and dy -50, the x sides are
                        ' xorg + 283.5 and xorg + 850.5. The five points close the rectangle back
                        ' at its first corner.
                        pt.x = xorg + (567 * ((miny - dy) / 100))
                        pt.y = yw - (myscale * (minx - dx))
                        MoveTo(pt)  ' 3.01.取り合い位置に一次の開口位置へ移動を指定します。
                        pt.y = yw - (myscale * (maxx - dx))
                        LineTo(pt) ' 4.01.取り合い位置から二次の開口位置へラインを描画を指定します。
                        pt.x = xorg + (567 * ((maxy - dy) / 100))
                        LineTo(pt)

                        pt.y = yw - (myscale * (minx - dx))
                        LineTo(pt)

                        pt.x = xorg + (567 * ((miny - dy) / 100))
                        LineTo(pt)

                        ' Text is written with the axes turned by -π/2. Each position below is
                        ' therefore given with x and y swapped and x negated relative to the
                        ' drawing.
                        shtr.x = 0
                        shtr.y = 0
                        shtr.z = -Math.PI / 2
                        SetAxesAngle(shtr)
                        DeselectAll()
                        SetCharStyle("Magusa")

                        ' When xorg > mp, the name and length go 900 outside the miny side,
                        ' TC-justified, with the length 283 under the name. Otherwise they go 900
                        ' outside the maxy side, BC-justified, with the length first and the name
                        ' 283 above it.
                        If xorg > mp Then
                            just = "JUSTIFICATION=TC"
                            ' pt.x is the negated row of the hook (offset 0), and pt.y is the x of
                            ' the miny side less 900.
                            pt.x = -(yw - (myscale * (0 - dx)))
                            pt.y = xorg + (567 * ((miny - dy) / 100)) - 50 - 850
                            CreateTextEx(rdmn, pt, just)
                            pt.y -= 283

                            ' rdlg is declared Integer, so Math.Round leaves its value unchanged.
                            CreateTextEx("L = " & CStr(Math.Round(rdlg)), pt, just)
                        Else
                            just = "JUSTIFICATION=BC"

                            pt.x = -(yw - (myscale * (0 - dx)))
                            pt.y = xorg + (567 * ((maxy - dy) / 100)) + 50 + 850
                            CreateTextEx("L = " & CStr(Math.Round(rdlg)), pt, just)
                            pt.y += 283
                            CreateTextEx(rdmn, pt, just)

                        End If


                        ' The axes are set back to 0 so the offset marks and all later drawing use
                        ' unrotated coordinates.
                        shtr.x = 0
                        shtr.y = 0
                        shtr.z = 0
                        SetAxesAngle(shtr)

                        ' For "シャッターボックス" members the offset marks and the gap dimension are left
                        ' out.
                        If tmpc <> "シャッターボックス" Then
                            DeselectAll()
                            SetLineStyle("DEFAULT")
                            If xorg > mp Then
                                ' Two ticks, 1134 long, are drawn: one at the minx row and one at
                                ' the maxx row. They run leftward from xorg + smpshut when xorg >
                                ' mp and rightward otherwise. Each carries its offset as text 283
                                ' in from the tick's far end and 50 above it.
                                pt.x = xorg + smpshut
                                pt.y = yw - (myscale * (minx - dx))
                                MoveTo(pt)
                                pt.x -= 1134
                                LineTo(pt)
                                just = "JUSTIFICATION=BL"
                                pt.x += 283
                                pt.y += 50

                                ' The label measures the box edge from mainxlo instead of the
                                ' hook: minx - (mainxlo - pos.x). With minx 0, mainxlo 500 and
                                ' pos.x 700 it reads 200. CInt rounds to the nearest integer,
                                ' taking halves to even.
                                CreateTextEx(CStr(CInt(minx - (mainxlo - CSng(pos.x)))), pt, just)

                                pt.x = xorg + smpshut
                                pt.y = yw - (myscale * (maxx - dx))
                                MoveTo(pt)
                                pt.x -= 1134
                                LineTo(pt)
                                just = "JUSTIFICATION=BL"
                                pt.x += 283
                                pt.y += 50

                                CreateTextEx(CStr(CInt(maxx - (mainxlo - CSng(pos.x)))), pt, just)
                            Else

                                pt.x = xorg + smpshut
                                pt.y = yw - (myscale * (minx - dx))
                                MoveTo(pt)
                                pt.x += 1134
                                LineTo(pt)
                                just = "JUSTIFICATION=BR"
                                pt.x -= 283
                                pt.y += 50

                                CreateTextEx(CStr(CInt(minx - (mainxlo - CSng(pos.x)))), pt, just)

                                pt.x = xorg + smpshut
                                pt.y = yw - (myscale * (maxx - dx))
                                MoveTo(pt)
                                pt.x += 1134
                                LineTo(pt)
                                just = "JUSTIFICATION=BR"
                                pt.x -= 283
                                pt.y += 50

                                CreateTextEx(CStr(CInt(maxx - (mainxlo - CSng(pos.x)))), pt, just)
                            End If
                            ' smpstr is the hook distance along y less mwidth and rdwidth, rounded
                            ' into an Integer. For dy -300, mwidth 100 and rdwidth 75 it is 125. A
                            ' value of zero or less draws no gap dimension.
                            smpstr = Math.Abs(dy) - mwidth - rdwidth

                            ' Both widths are turned into drawing units with the same 5.67 factor
                            ' and rounded to Integer: mwidth 100 gives 567, and rdwidth 75 gives
                            ' 425 (from 425.25).
                            smppos = 567 * (mwidth / 100)
                            platep1 = 567 * (rdwidth / 100)
                            If smpstr > 0 Then
                                ' Two leaders start 113 below the minx row, each ending in a
                                ' circle of radius 15. One is at the main member's side (xorg
                                ' minus or plus smppos) and one at this member's side (mp plus or
                                ' minus platep1). A 1134 line a further 567 out carries the smpstr
                                ' value.
                                If xorg > mp Then
                                    pt.x = xorg - smppos
                                    pt.y = yw - (myscale * (minx - dx)) - 113
                                    MoveTo(pt)
                                    pt.x -= Cm
                                    pt.y += Cm
                                    LineTo(pt)
                                    CreateCircle(pt.x, pt.y, 15)
                                    pt.x = mp + platep1
                                    pt.y = yw - (myscale * (minx - dx)) - 113
                                    MoveTo(pt)
                                    pt.x -= Cm
                                    pt.y += Cm
                                    LineTo(pt)
                                    CreateCircle(pt.x, pt.y, 15)
                                    pt.x = xorg - smppos - 567
                                    pt.y = yw - (myscale * (minx - dx)) + 567 - 113
                                    MoveTo(pt)
                                    pt.x -= 1134
                                    LineTo(pt)
                                    pt.x += Cm
                                    CreateTextEx(smpstr, pt, just)
                                Else
                                    pt.x = xorg + smppos
                                    pt.y = yw - (myscale * (minx - dx)) - 113
                                    MoveTo(pt)
                                    pt.x += Cm
                                    pt.y += Cm
                                    LineTo(pt)
                                    CreateCircle(pt.x, pt.y, 15)
                                    pt.x = mp - platep1
                                    pt.y = yw - (myscale * (minx - dx)) - 113
                                    MoveTo(pt)
                                    pt.x += Cm
                                    pt.y += Cm
                                    LineTo(pt)
                                    CreateCircle(pt.x, pt.y, 15)
                                    pt.x = xorg + smppos + 567
                                    pt.y = yw - (myscale * (minx - dx)) + 567 - 113
                                    MoveTo(pt)
                                    pt.x += 1134
                                    LineTo(pt)
                                    pt.x -= Cm
                                    CreateTextEx(smpstr, pt, just)
                                End If

                            End If
                        End If
                        ' direct records the layout, so the section mark below matches it.
                        direct = 1
                    Else
                        ' Same rectangle as the horizontal case; only the labels differ.
                        pt.x = xorg + (567 * ((miny - dy) / 100))
                        pt.y = yw - (myscale * (minx - dx))
                        MoveTo(pt)  ' 3.01.取り合い位置に一次の開口位置へ移動を指定します。
                        pt.y = yw - (myscale * (maxx - dx))
                        LineTo(pt) ' 4.01.取り合い位置から二次の開口位置へラインを描画を指定します。
                        pt.x = xorg + (567 * ((maxy - dy) / 100))
                        LineTo(pt)

                        pt.y = yw - (myscale * (minx - dx))
                        LineTo(pt)

                        pt.x = xorg + (567 * ((miny - dy) / 100))
                        LineTo(pt)

                        DeselectAll()
                        SetCharStyle("Magusa")

                        ' Both sides put the name and then the length, TC-justified and 283 apart,
                        ' at x = mp. The name row is 992 below the maxx row when xorg > mp and 708
                        ' above it otherwise.
                        If xorg > mp Then
                            just = "JUSTIFICATION=TC"
                            pt.x = mp
                            pt.y = yw - (myscale * (maxx - dx)) - 142 - 850
                            CreateTextEx(rdmn, pt, just)
                            pt.y -= 283

                            CreateTextEx("L = " & CStr(Math.Round(rdlg)), pt, just)
                        Else

                            just = "JUSTIFICATION=TC"

                            pt.x = mp
                            pt.y = yw - (myscale * (maxx - dx)) - 142 + 850

                            CreateTextEx(rdmn, pt, just)
                            pt.y -= 283
                            CreateTextEx("L = " & CStr(Math.Round(rdlg)), pt, just)

                        End If
                        direct = 2
                    End If

                    ' Dashed guide lines in line style "点線01" are added only for members whose
                    ' name starts with "C".
                    DeselectAll()
                    SetLineStyle("点線01")

                    If Microsoft.VisualBasic.Left(rdmn, 1) = "C" Then
                        ' And binds tighter than Or, so each line of the test is one pair of main
                        ' direction and member direction. Equal directions, or no main direction
                        ' with 右 or 上, put the guide 56.7 inside the maxy side. The guide runs
                        ' from the minx row to the maxx row.
                        If mainobjwd = "右" And rdwd = "右" Or _
                           mainobjwd = "左" And rdwd = "左" Or _
                           mainobjwd = "上" And rdwd = "上" Or _
                           mainobjwd = "下" And rdwd = "下" Or _
                           String.IsNullOrEmpty(mainobjwd) And rdwd = "右" Or _
                           String.IsNullOrEmpty(mainobjwd) And rdwd = "上" Then
                            pt.x = xorg + (567 * ((maxy - dy) / 100)) - 56.7
                            pt.y = yw - (myscale * (minx - dx))
                            MoveTo(pt)
                            pt.y = yw - (myscale * (maxx - dx))
                            LineTo(pt)
                        ElseIf mainobjwd = "右" And rdwd = "左" Or _
                           mainobjwd = "左" And rdwd = "右" Or _
                           mainobjwd = "上" And rdwd = "下" Or _
                           mainobjwd = "下" And rdwd = "上" Or _
                           String.IsNullOrEmpty(mainobjwd) And rdwd = "左" Or _
                           String.IsNullOrEmpty(mainobjwd) And rdwd = "下" Then
                            ' Opposite directions, or no main direction with 左 or 下, put the same
                            ' guide 56.7 inside the miny side.
                            pt.x = xorg + (567 * ((miny - dy) / 100)) + 56.7
                            pt.y = yw - (myscale * (minx - dx))
                            MoveTo(pt)
                            pt.y = yw - (myscale * (maxx - dx))
                            LineTo(pt)
                        ElseIf mainobjwd = "右" And rdwd = "上" Or _
                          mainobjwd = "左" And rdwd = "上" Or _
                          mainobjwd = "上" And rdwd = "右" Or _
                          mainobjwd = "下" And rdwd = "左" Then
                            ' These crossing pairs draw a horizontal guide across the full width,
                            ' 56.7 below the minx row.
                            pt.x = xorg + (567 * ((miny - dy) / 100))
                            pt.y = yw - (myscale * (minx - dx)) - 56.7
                            MoveTo(pt)
                            pt.x = xorg + (567 * ((maxy - dy) / 100))
                            LineTo(pt)
                        ElseIf mainobjwd = "右" And rdwd = "下" Or _
                          mainobjwd = "左" And rdwd = "下" Or _
                          mainobjwd = "上" And rdwd = "左" Or _
                          mainobjwd = "下" And rdwd = "右" Then
                            ' The remaining crossing pairs put the horizontal guide 56.7 above the
                            ' maxx row. Any pair not listed in these four tests draws no guide.
                            pt.x = xorg + (567 * ((miny - dy) / 100))
                            pt.y = yw - (myscale * (maxx - dx)) + 56.7
                            MoveTo(pt)
                            pt.x = xorg + (567 * ((maxy - dy) / 100))
                            LineTo(pt)
                        End If
                    End If
                End If

                ' The section mark is drawn in the default line style at the row sectionY - 708.
                ' Its shape is set by direct and by the first letter of rdmn.
                DeselectAll()
                SetLineStyle("DEFAULT")

                If direct = 1 Then
                    If Microsoft.VisualBasic.Left(rdmn, 1) = "C" Then
                        ' For C members in the horizontal layout, an empty mainobjwd matches only
                        ' 右 here and 左 in the next test. So 上 and 下 with no main direction draw no
                        ' section mark.
                        If mainobjwd = "右" And rdwd = "右" Or _
                           mainobjwd = "左" And rdwd = "左" Or _
                           mainobjwd = "上" And rdwd = "上" Or _
                           mainobjwd = "下" And rdwd = "下" Or _
                           String.IsNullOrEmpty(mainobjwd) And rdwd = "右" Then
                            ' Traces a closed channel from the miny side: an outer 283 by Cm box
                            ' whose start side is open between 113 from the top and 113 from the
                            ' bottom, plus an inner wall 28.3 thick. The steps are relative and
                            ' end back at the start point, so changing one length shifts all later
                            ' points.
                            pt.x = xorg + (567 * ((miny - dy) / 100))
                            pt.y = sectionY - 708
                            MoveTo(pt)
                            pt.x += 283
                            LineTo(pt)
                            pt.y -= Cm
                            LineTo(pt)
                            pt.x -= 283
                            LineTo(pt)
                            pt.y += 113
                            LineTo(pt)
                            pt.x += 28.3
                            LineTo(pt)
                            pt.y = pt.y - 113 + 28.3
                            LineTo(pt)
                            pt.x = pt.x + 283 - 56.7
                            LineTo(pt)
                            pt.y = pt.y + Cm - 56.7
                            LineTo(pt)
                            pt.x = pt.x - 283 + 56.7
                            LineTo(pt)
                            pt.y = pt.y - 113 + 28.3
                            LineTo(pt)
                            pt.x -= 28.3
                            LineTo(pt)
                            pt.y += 113
                            LineTo(pt)
                        ElseIf mainobjwd = "右" And rdwd = "左" Or _
                          mainobjwd = "左" And rdwd = "右" Or _
                          mainobjwd = "上" And rdwd = "下" Or _
                          mainobjwd = "下" And rdwd = "上" Or _
                          String.IsNullOrEmpty(mainobjwd) And rdwd = "左" Then
                            ' Mirror image of the channel, started from the maxy side with its
                            ' open side there.
                            pt.x = xorg + (567 * ((maxy - dy) / 100))
                            pt.y = sectionY - 708
                            MoveTo(pt)
                            pt.x -= 283
                            LineTo(pt)
                            pt.y -= Cm
                            LineTo(pt)
                            pt.x += 283
                            LineTo(pt)
                            pt.y += 113
                            LineTo(pt)
                            pt.x -= 28.3
                            LineTo(pt)
                            pt.y = pt.y - 113 + 28.3
                            LineTo(pt)
                            pt.x = pt.x - 283 + 56.7
                            LineTo(pt)
                            pt.y = pt.y + Cm - 56.7
                            LineTo(pt)
                            pt.x = pt.x + 283 - 56.7
                            LineTo(pt)
                            pt.y = pt.y - 113 + 28.3
                            LineTo(pt)
                            pt.x += 28.3
                            LineTo(pt)
                            pt.y += 113
                            LineTo(pt)
                        End If
                    ElseIf Microsoft.VisualBasic.Left(rdmn, 1) = "K" Then
                        ' K members get a square of side Cm at the miny side, with a second square
                        ' 28.3 inside it.
                        pt.x = xorg + (567 * ((miny - dy) / 100))
                        pt.y = sectionY - 708
                        MoveTo(pt)
                        pt.x += Cm
                        LineTo(pt)
                        pt.y -= Cm
                        LineTo(pt)
                        pt.x -= Cm
                        LineTo(pt)
                        pt.y += Cm
                        LineTo(pt)

                        pt.x = xorg + (567 * ((miny - dy) / 100)) + 28.3
                        pt.y = (sectionY - 708) - 28.3
                        MoveTo(pt)
                        pt.x = pt.x + Cm - 56.7
                        LineTo(pt)
                        pt.y = pt.y - Cm + 56.7
                        LineTo(pt)
                        pt.x = pt.x - Cm + 56.7
                        LineTo(pt)
                        pt.y = pt.y + Cm - 56.7
                        LineTo(pt)
                    End If

                ElseIf direct = 2 Then
                    ' In the vertical layout the mark is a rectangle from miny to maxy, Cm deep,
                    ' with an inner outline 28.3 in from its top and bottom.
                    pt.x = xorg + (567 * ((miny - dy) / 100))
                    pt.y = sectionY - 708
                    MoveTo(pt)
                    pt.y -= Cm
                    LineTo(pt)
                    pt.x = xorg + (567 * ((maxy - dy) / 100))
                    LineTo(pt)
                    pt.y += Cm
                    LineTo(pt)
                    pt.x = xorg + (567 * ((miny - dy) / 100))
                    LineTo(pt)

                    pt.x = xorg + (567 * ((miny - dy) / 100))
                    pt.y = (sectionY - 708) - 28.3
                    MoveTo(pt)

                    pt.y = pt.y - Cm + 56.7
                    LineTo(pt)

                    pt.x = xorg + (567 * ((maxy - dy) / 100))
                    LineTo(pt)

                    pt.y = pt.y + Cm - 56.7
                    LineTo(pt)

                    pt.x = xorg + (567 * ((miny - dy) / 100))
                    LineTo(pt)

                End If

                ' The attributes are read again from docid for the opening lists and symbols of
                ' the same member.
                DocFind(False, docid)
                DocResynch()

                GetAttVal("RDWD", rdwd)             '開口方向検索
                GetAttVal("RDSN", rdsn)             '図面記号検索
                GetAttVal("RDAI", rdai)             '組合記号検索
                GetAttVal("RDMN", rdmn)             '部材名称検索

                ' For 左 or 下 members the two lists are read crossed: RDWL goes into rdhl and RDHL
                ' into rdwl. The right-hand list below then comes from RDHL.
                If rdwd = "左" Or rdwd = "下" Then
                    GetAttVal("RDWL", rdhl)
                    GetAttVal("RDHL", rdwl)

                Else
                    GetAttVal("RDWL", rdwl)
                    GetAttVal("RDHL", rdhl)
                End If
                ' smpshut, the offset added to basex for most marks, is 141.75 for names
                ' containing ":C:", ":MC:" or ":KC:" and 283.5 otherwise.
                smpshut = If(InStr(oname, ":C:") > 0 Or InStr(oname, ":MC:") > 0 Or InStr(oname, ":KC:") > 0, 283.5 / 2, 283.5)
                ' ii ends at the second "#" of rdwl, where the value/code pairs begin. With no
                ' "#", or only one, the second search returns 0 and reading starts at the first
                ' character.
                ii = InStr(rdwl, "#")
                ii = InStr(ii + 1, rdwl, "#")

                ' basex is the miny side of the outline plus smpshut. ybase is the minx row raised
                ' 850, so once the usual 850 is subtracted, a list value v lands v * myscale below
                ' the minx row.
                yshi = yhi
                basex = xorg + smpshut + 567 * ((miny - dy) / 100)
                ybase = yw - myscale * (minx - dx) + 850

                DocFind(False, docid2)
                DocResynch()

                ' Each pass reads one "value,code" pair. For rdwl "a#b#1200,0,2400.4,1", ii starts
                ' at 4. The first pass reads "1200" and code "0" and leaves ii at 11. The second
                ' reads "2400.4" and code "1", setting ii to 20, past the end. The third finds no
                ' comma and stops.
                Do
                    smp = 0
                    len1 = 0
                    hang = InStr(ii + 1, rdwl, ",")
                    If hang = 0 Then Exit Do

                    buf = Mid(rdwl, ii + 1, hang - ii - 1)

                    ' ypos is where the value falls on the drawing. The label is the value rounded
                    ' with halves away from zero, so "2400.5" shows as 2401.
                    If IsNumeric(buf) Then
                        ypos = ybase - CDbl(buf) * myscale
                        buf = CStr(Math.Round(Val(buf), MidpointRounding.AwayFromZero))
                    Else
                        ' A value that is not numeric is reported with the object name, link and
                        ' whole list. Drawing goes on with ypos unchanged.
                        oldobjlink = GetCurObjLink()
                        MsgBox(oname & Str(oldobjlink) & ":数値に変換されない文字があります。" & vbCrLf & rdwl)
                    End If

                    ' The label row never rises. It takes the value's row only when that is lower
                    ' than the running row, which was already lowered 250 after the previous
                    ' entry.
                    If ypos < yshi Then yshi = ypos


                    DeselectAll()

                    ' The code runs to the next comma, or to the end of the list when there is
                    ' none.
                    ii = InStr(hang + 1, rdwl, ",")
                    If ii = 0 Then ii = Len(rdwl) + 1

                    olb = Mid(rdwl, hang + 1, ii - hang - 1)

                    ' Codes 0 and 1 get a 1134 leader starting 100 left of xorg for ":H:" names,
                    ' or 100 left of basex + smpshut otherwise. Other codes get a line from basex
                    ' + smpshut to basex + 1400. The value text starts at basex + smpshut + 1134
                    ' in both cases.
                    If (olb = "0" Or olb = "1") Then
                        If InStr(oname, ":H:") > 0 Then
                            pt.x = xorg - 100
                        Else
                            pt.x = basex + smpshut - 100
                        End If
                        pt.y = yshi - 850

                        MoveTo(pt)
                        pt.x += 1134
                        LineTo(pt)
                        pt.x = basex + smpshut + 1134
                        CreateTextEx(buf, pt, just)
                    Else
                        pt.x = basex + smpshut
                        pt.y = yshi - 850
                        MoveTo(pt)
                        pt.x = pt.x + 1400 - smpshut
                        LineTo(pt)
                        pt.x = basex + smpshut + 1134
                        CreateTextEx(buf, pt, just)
                    End If

                    ' A bare code 4 to 9 or A reuses the bracket part of the last bracketed code.
                    ' With jusl "5(H40/P100)", code "7" becomes "7(H40/P100)", and mpf marks it as
                    ' a repeat. A jusl of two characters or fewer is not borrowed.
                    If olb = "4" Or olb = "5" Or olb = "6" Or olb = "7" Or olb = "8" Or olb = "9" Or olb = "A" Then
                        If Len(jusl) > 2 Then
                            olb &= Microsoft.VisualBasic.Right(jusl, Len(jusl) - 1)
                            mpf = True
                        Else
                            mpf = False
                        End If
                    Else
                        mpf = False
                    End If

                    ' OL70942:横カラー記号の取得 SK100845 8.13.7
                    q1 = InStr(olb, "(")
                    pa = InStr(q1 + 1, olb, ")")

                    ' Only codes with a "(" and a later ")" are parsed as a plate. Others get just
                    ' their leader and the mark chosen below.
                    If 0 < q1 And 0 < pa Then
                        '部材記号の最終位置取得
                        jusl = olb

                        'MC角度取得
                        opa = InStr(olb, "S")
                        ' An angle is read between the first "S" and "rad" and kept as an absolute
                        ' value. Above 0.1, the angle part and the character before "S" are cut
                        ' from the code, and a small circle is drawn; "5(W/S0.3rad)" becomes
                        ' "5(W)" with rad 0.3. An angle of 0.1 or less stays in the code but still
                        ' sets rad.
                        pbuf = InStr(olb, "rad")

                        If 0 < opa And 0 < pbuf Then
                            'ラジアン取得
                            rad = Val(Mid(olb, opa + 1, pbuf - opa - 1))
                            rad = Math.Abs(rad)
                            If Math.Abs(rad) > 0.1 Then
                                olb = Mid(olb, 1, opa - 2) & ")"
                                CreateCircle(xorg + smpshut, yshi - 1700, 28.35)
                            End If
                        Else
                            rad = 0
                        End If

                        ' smp is the number between "H" and the next "/"; "H40/" gives 40. Without
                        ' an "H", opa 1 and pbuf 2 select an empty slice, which is not numeric, so
                        ' smp is 0.
                        opa = InStr(olb, "H")
                        If opa > 0 Then
                            pbuf = InStr(opa, olb, "/")

                        Else
                            opa = 1
                            pbuf = 2
                        End If
                        smp = If(IsNumeric(Mid(olb, opa + 1, pbuf - opa - 1)), Val(Mid(olb, opa + 1, pbuf - opa - 1)), 0)

                        '2020.06.09
                        opa = InStr(opa, olb, "P")
                        ' len1 is the number after the first "P" at or past the "H" (or from the
                        ' start). It ends at ")", or at "/" when ")" lies more than five
                        ' characters past "P". For "5(H40/P100)", smp is 40 and len1 is 100; a
                        ' code without "P" leaves len1 at 0.
                        If opa > 0 Then
                            pbuf = InStr(opa, olb, ")")
                            If pbuf > opa + 5 And InStr(opa, olb, "/") > 0 Then
                                pbuf = InStr(opa, olb, "/")
                            End If
                        Else
                            opa = 1
                            pbuf = 2
                        End If


                        len1 = If(opa > 0 And pbuf > opa And IsNumeric(Mid(olb, opa + 1, pbuf - opa - 1)), Val(Mid(olb, opa + 1, pbuf - opa - 1)), 0)

                        'MC計上
                        q1 = InStr(olb, "(")
                        pa = InStr(q1 + 1, olb, ")")
                        ' The bracket text, normalised by PlateTypeName, is the plate type that
                        ' CountPlate counts; CountPlate leaves the type's number in plop.
                        platep = PlateTypeName(Mid(olb, q1 + 1, pa - q1 - 1), oname, len1)

                        q1 = InStr(shwl, "-")
                        pa = InStr(q1 + 1, shwl, "x")
                        If pa > q1 And q1 > 0 Then
                            shwd = Mid(shwl, q1 + 1, pa - q1 - 1)
                            If shwd <> "100" Then
                                platep &= "/W " & shwd
                            End If
                        End If

                        CountPlate(platep, plop, maxplate, platetype, platecount, tmpplatecount, rdsn, rdai)

                        pt.x = basex + smpshut + 567
                        ' MCカラー記号書き込み（仮）
                        If mpf = False And tmpc <> "シャッターボックス" Then
                            pt.y = yshi - 850
                            DeselectAll()
                            SetCharStyle("Piece")
                            CreateTextEx("p:" & plop, pt, just)
                        End If
                    End If

                    DeselectAll()
                    SetCharStyle("Measurement")

                    '開口書き込み
                    If tmpc <> "シャッターボックス" Or (Microsoft.VisualBasic.Left(olb, 3) = "0") Or (Microsoft.VisualBasic.Left(olb, 3) = "1") Then
                        ' The mark shape is chosen by the first three characters: the digit and
                        ' the first letter inside the bracket.
                        Select Case Microsoft.VisualBasic.Left(olb, 3)

                            Case "5(L", "7(L"
                                ' Unangled 5(L and 7(L draw an L, 28.3 thick. Its horizontal leg
                                ' ends at basex + smpshut and is (len1 + smp + 10) * 5.67 long
                                ' (850.5 for smp 40 and len1 100); its 170 leg goes down.
                                If rad = 0 Then
                                    pt.x = basex + (len1 + smp + 10) * 5.67 + smpshut

                                    pt.y = yshi - 850
                                    MoveTo(pt)
                                    pt.x -= (len1 + smp + 10) * 5.67
                                    LineTo(pt)
                                    pt.y -= 170
                                    LineTo(pt)
                                    pt.x += 28.3
                                    LineTo(pt)
                                    pt.y = pt.y + 170 - 28.3
                                    LineTo(pt)
                                    pt.x = pt.x + (len1 + smp + 10) * 5.67 - 28.3
                                    LineTo(pt)
                                    pt.y += 28.3
                                    LineTo(pt)
                                Else
                                    ' With an angle the L is drawn upright, its long leg rising
                                    ' from the entry's row. A 189 horizontal tick is drawn smp *
                                    ' 5.67 above the row.
                                    pt.x = basex + smpshut
                                    pt.y = yshi - 850
                                    MoveTo(pt)
                                    pt.x += 170
                                    LineTo(pt)
                                    pt.y += (len1 + smp + 10) * 5.67
                                    LineTo(pt)
                                    pt.x -= 28.3
                                    LineTo(pt)
                                    pt.y = pt.y - (len1 + smp + 10) * 5.67 + 28.3
                                    LineTo(pt)
                                    pt.x = pt.x - 170 + 56.7
                                    LineTo(pt)
                                    pt.y -= 28.3
                                    LineTo(pt)

                                    pt.x = basex + (len1 + smp + 10) * 5.67 + smpshut - 94.5
                                    pt.y = yshi - 850 + smp * 5.67
                                    MoveTo(pt)
                                    pt.x += 189
                                    LineTo(pt)

                                End If

                            ' 6(L and 8(L mirror 5(L and 7(L about the entry's row: the short leg
                            ' goes up, and the angled long leg goes down.
                            Case "6(L", "8(L"
                                If rad = 0 Then
                                    pt.x = basex + (len1 + smp + 10) * 5.67 + smpshut
                                    pt.y = yshi - 850

                                    MoveTo(pt)
                                    pt.x -= (len1 + smp + 10) * 5.67
                                    LineTo(pt)
                                    pt.y += 170
                                    LineTo(pt)
                                    pt.x += 28.3
                                    LineTo(pt)
                                    pt.y = pt.y - 170 + 28.3
                                    LineTo(pt)
                                    pt.x = pt.x + (len1 + smp + 10) * 5.67 - 28.3
                                    LineTo(pt)
                                    pt.y -= 28.3
                                    LineTo(pt)
                                Else
                                    pt.x = basex + smpshut
                                    pt.y = yshi - 850

                                    MoveTo(pt)
                                    pt.x += 170
                                    LineTo(pt)
                                    pt.y -= (len1 + smp + 10) * 5.67
                                    LineTo(pt)
                                    pt.x -= 28.3
                                    LineTo(pt)
                                    pt.y = pt.y + (len1 + smp + 10) * 5.67 - 28.3
                                    LineTo(pt)
                                    pt.x = pt.x - 170 + 56.7
                                    LineTo(pt)
                                    pt.y += 28.3
                                    LineTo(pt)

                                    pt.x = basex + (len1 + smp + 10) * 5.67 + smpshut - 94.5
                                    pt.y = yshi - 850 - smp * 5.67
                                    MoveTo(pt)
                                    pt.x += 189
                                    LineTo(pt)
                                End If

                            Case "5(P", "5(W", "7(P", "7(W"
                                ' With an angle, 5/7 P and W codes draw a 56.7 wide strip, (len1 +
                                ' smp + 20) * 5.67 long, leaning by rad from vertical. 113.4 ticks
                                ' cross it at smp and, when len1 > 0, at smp + len1. Without an
                                ' angle the strip lies flat, 56.7 deep below the row.
                                If rad <> 0 Then
                                    pt.x = basex + smpshut
                                    pt.y = yshi - 850

                                    MoveTo(pt)
                                    pt.x += 56.7 * Math.Cos(rad)
                                    pt.y -= 56.7 * Math.Sin(rad)
                                    LineTo(pt)
                                    pt.x += (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                    pt.y += (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                    LineTo(pt)
                                    pt.x -= 56.7 * Math.Cos(rad)
                                    pt.y += 56.7 * Math.Sin(rad)
                                    LineTo(pt)
                                    pt.x -= (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                    pt.y -= (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                    LineTo(pt)

                                    pt.x = basex + smpshut + smp * 5.67 * Math.Sin(rad)
                                    pt.y = yshi + smp * 5.67 * Math.Cos(rad) - 850
                                    MoveTo(pt)
                                    pt.x += 113.4 * Math.Cos(rad)
                                    pt.y -= 113.4 * Math.Sin(rad)
                                    LineTo(pt)

                                    If len1 > 0 Then
                                        pt.x = basex + smpshut + (smp + len1) * 5.67 * Math.Sin(rad)
                                        pt.y = yshi + (smp + len1) * 5.67 * Math.Cos(rad) - 850
                                        MoveTo(pt)
                                        pt.x += 113.4 * Math.Cos(rad)
                                        pt.y -= 113.4 * Math.Sin(rad)
                                        LineTo(pt)
                                    End If
                                Else
                                    pt.x = basex + smpshut
                                    pt.y = yshi - 850

                                    MoveTo(pt)
                                    pt.x += (len1 + smp + 20) * 5.67
                                    LineTo(pt)
                                    pt.y -= 56.7
                                    LineTo(pt)
                                    pt.x = basex + smpshut
                                    LineTo(pt)
                                    pt.y = yshi - 850
                                    LineTo(pt)

                                End If

                            Case "6(P", "6(W", "8(P", "8(W"
                                ' 6/8 P and W codes mirror the 5/7 shapes about the row. The
                                ' angled strip runs downward, and the flat strip sits 56.7 above
                                ' the row.
                                If rad <> 0 Then
                                    pt.x = basex + smpshut
                                    pt.y = yshi - 850
                                    MoveTo(pt)

                                    pt.x += (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                    pt.y -= (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                    LineTo(pt)
                                    pt.x += 56.7 * Math.Cos(rad)
                                    pt.y += 56.7 * Math.Sin(rad)
                                    LineTo(pt)

                                    pt.x -= (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                    pt.y += (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                    LineTo(pt)
                                    pt.x -= 56.7 * Math.Cos(rad)
                                    pt.y -= 56.7 * Math.Sin(rad)
                                    LineTo(pt)

                                    pt.x = basex + smpshut + smp * 5.67 * Math.Sin(rad)
                                    pt.y = yshi - smp * 5.67 * Math.Cos(rad) - 850
                                    MoveTo(pt)
                                    pt.x += 113.4 * Math.Cos(rad)
                                    pt.y += 113.4 * Math.Sin(rad)
                                    LineTo(pt)

                                    If len1 > 0 Then
                                        pt.x = basex + smpshut + (smp + len1) * 5.67 * Math.Sin(rad)
                                        pt.y = yshi - (smp + len1) * 5.67 * Math.Cos(rad) - 850
                                        MoveTo(pt)
                                        pt.x += 113.4 * Math.Cos(rad)
                                        pt.y += 113.4 * Math.Sin(rad)
                                        LineTo(pt)
                                    End If
                                Else
                                    pt.x = basex + smpshut
                                    pt.y = yshi - 850
                                    MoveTo(pt)
                                    pt.x += (len1 + smp + 20) * 5.67
                                    LineTo(pt)
                                    pt.y += 56.7
                                    LineTo(pt)
                                    pt.x = basex + smpshut
                                    LineTo(pt)
                                    pt.y = yshi - 850
                                    LineTo(pt)
                                End If

                            ' 9(W and A(W draw a flat strip from 28.3 above to 28.3 below the row,
                            ' whatever rad is.
                            Case "9(W", "A(W"

                                pt.x = basex + smpshut
                                pt.y = yshi + 28.3 - 850
                                MoveTo(pt)

                                pt.x += (len1 + smp + 20) * 5.67
                                LineTo(pt)
                                pt.y -= 56.7
                                LineTo(pt)
                                pt.x = basex + smpshut
                                LineTo(pt)
                                pt.y = yshi + 28.3 - 850
                                LineTo(pt)

                            ' 4(U draws a circle of radius 50 at basex + 453.6 and a 56.7 wide bar
                            ' whose right edge is smp * 18.9 past basex + smpshut. The bar reaches
                            ' from 25 * myscale above the row to len1 * 5.67 + 25 * myscale below
                            ' it; a negative len1 makes it reach upward.
                            Case "4(U"
                                prt.DrawWidth = 1
                                DeselectAll()

                                CreateCircle(basex + 453.6, yshi - 850, 50)
                                DeselectAll()
                                If len1 >= 0 Then
                                    pt.x = basex + smpshut + smp * 18.9
                                    pt.y = yshi + 25 * myscale - 850

                                    MoveTo(pt)
                                    pt.x -= 56.7
                                    LineTo(pt)
                                    pt.y = pt.y - len1 * 5.67 - 50 * myscale
                                    LineTo(pt)
                                    pt.x = basex + smpshut + smp * 18.9
                                    LineTo(pt)
                                    pt.y = yshi + 25 * myscale - 850
                                    LineTo(pt)
                                Else
                                    pt.x = basex + smpshut + smp * 18.9

                                    pt.y = yshi - 25 * myscale - 850

                                    MoveTo(pt)

                                    pt.x -= 56.7
                                    LineTo(pt)
                                    pt.y = pt.y - len1 * 5.67 + 50 * myscale
                                    LineTo(pt)
                                    pt.x = basex + smpshut + smp * 18.9
                                    LineTo(pt)
                                    pt.y = yshi - 25 * myscale - 850
                                    LineTo(pt)

                                End If

                                ' Clearing smp keeps the tick marks after the Select from being
                                ' drawn for this shape.
                                smp = 0
                            Case Else
                                DeselectAll()

                                ' Codes not matched above are told apart by their first character.
                                ' Each case clears smp, so none gets tick marks.
                                Select Case Microsoft.VisualBasic.Left(olb, 1)
                                    Case "0"
                                        If tmpc = "胴縁合成" Then
                                            ' For "胴縁合成", the circle's x is the list value less
                                            ' the rounded rdlg, taken relative to dy and scaled by
                                            ' 5.67 from xorg; its row is yw - myscale * (miny -
                                            ' dx). With value 1200, rdlg 1000 and dy 0, x is xorg
                                            ' + 1134.
                                            pt.x = xorg + 567 * ((CInt(buf) - Math.Round(rdlg) - dy) / 100)
                                            pt.y = yw - (myscale * (miny - dx))
                                            CreateCircle(pt.x, pt.y, 15)
                                            smp = 0
                                        Else
                                            CreateCircle(basex + 453.6, yshi - 850, 50)
                                            smp = 0
                                        End If
                                    Case "1"
                                        If Microsoft.VisualBasic.Left(oname, 6) = "FS:2CW" Then
                                            CreateCircle(basex + 453.6, yshi - 850, 50)
                                            smp = 0
                                        Else
                                            CreateCircle(basex, yshi - 850, 50)
                                            smp = 0
                                        End If
                                    Case Else
                                        ' The printer's current position is set and copied into
                                        ' pt, so "Wd" is written 567 right of basex on the row.
                                        ' The character style is set after the text.
                                        prt.CurrentX = basex + 567
                                        pt.x = prt.CurrentX
                                        prt.CurrentY = yshi - 850
                                        pt.y = prt.CurrentY
                                        CreateTextEx("Wd", pt, just)
                                        SetCharStyle("Welding")
                                        smp = 0

                                End Select
                        End Select

                        ' Unangled plates get tick marks at smp, and at smp + len1 when len1 > 0.
                        ' platep is the type last counted, which may come from an earlier entry
                        ' when this code had no bracket.
                        If smp > 0 And rad = 0 And platep <> "シャッターボックス" Then
                            ' For "胴縁合成", a single 283 line hangs down from the same point as the
                            ' circle above instead.
                            If tmpc = "胴縁合成" Then
                                pt.x = xorg + 567 * ((CInt(buf) - Math.Round(rdlg) - dy) / 100)
                                pt.y = yw - (myscale * (miny - dx))
                                MoveTo(pt)
                                pt.y -= 283
                                LineTo(pt)
                            Else
                                DeselectAll()
                                pt.x = basex + smpshut + smp * 5.67
                                pt.y = yshi + 94.5 - 850
                                MoveTo(pt)
                                pt.y -= 189
                                LineTo(pt)

                                If len1 > 0 Then
                                    pt.x = basex + smpshut + (smp + len1) * 5.67
                                    pt.y = yshi + 94.5 - 850
                                    MoveTo(pt)
                                    pt.y -= 189
                                    LineTo(pt)
                                End If
                            End If


                        End If


                        ' Each drawn entry lowers the row by 250, so the next label sits at least
                        ' 250 under this one.
                        yshi -= 250

                    End If
                Loop

                yshi = yhi

                cx = 0

                ' Types are numbered from 1, as in CountPlate. A type is listed only if it was
                ' counted since the last summary.
                For lp = 1 To maxplate
                    If tmpplatecount(lp) > 0 Then

                        ' Each listed type raises the printer's current row and yshi by 850, and
                        ' its label sits 200 + 100 * cx below that row, with cx growing by 2 per
                        ' type. With yhi 5000, the first label is at 5450 and the second at 6100.
                        prt.CurrentY = yshi + 850
                        prt.CurrentX = basex + 1000
                        pt.y = prt.CurrentY - 200
                        pt.x = prt.CurrentX
                        DeselectAll()
                        If tmpc <> "シャッターボックス" Then
                            If lp > 4 Then
                                cx += 2
                                pt.y -= 100 * cx
                                CreateTextEx("p:" & Format(lp, "##") & "=" & Format(tmpplatecount(lp), "##") & "個", pt, just)
                                SetCharStyle("PieceCount")
                            Else
                                cx += 2
                                pt.y -= 100 * cx
                                CreateTextEx("p:" & Format(lp, "##") & "=" & Format(tmpplatecount(lp), "##") & "個", pt, just)
                                SetCharStyle("PieceCount")
                            End If
                        End If
                        yshi = prt.CurrentY
                        ' Zeroing the count here limits the next summary to plates counted after
                        ' this one. So the left-hand summary lists only the left-hand list's
                        ' plates.
                        tmpplatecount(lp) = 0
                        platep = platetype(lp)
                        ' smp and len1 are read back from the stored type. For "H40/P100", "H" at
                        ' 1 and "/P" at 4 give smp 40; then q1 5 and pa 8 give len1 100. A "/"
                        ' more than five characters past "P" ends len1 before it. Without an "H",
                        ' smp is 0 and len1 is read from the fourth character on.
                        q1 = InStr(platep, "H")
                        If q1 > 0 Then
                            pa = InStr(q1, platep, "/P")
                        Else
                            q1 = 1
                            pa = 2
                        End If
                        smp = If(IsNumeric(Mid(platep, q1 + 1, pa - q1 - 1)), Val(Mid(platep, q1 + 1, pa - q1 - 1)), 0)
                        q1 = pa + 1
                        pa = Len(platep)
                        If pa > q1 + 5 And InStr(q1, platep, "/") > 0 Then
                            pa = InStr(q1, platep, "/") - 1
                        End If
                        len1 = If(IsNumeric(Mid(platep, q1 + 1, pa - q1)), Val(Mid(platep, q1 + 1, pa - q1)), 0)

                        DeselectAll()
                        SetLineStyle("DEFAULT")
                        If tmpc <> "シャッターボックス" Then
                            ' A "UP" type is drawn as a 56.7 wide, 453.6 tall bar whose right edge
                            ' is smp * 18.9 past xorg + smpshut and whose top is 369.8 above yhi.
                            If Microsoft.VisualBasic.Left(platep, 2) = "UP" Then
                                prt.DrawWidth = 4
                                pt.x = xorg + smpshut + smp * 18.9
                                pt.y = yhi - 480.2 + 850
                                MoveTo(pt)
                                pt.x -= 56.7
                                LineTo(pt)
                                pt.y -= 453.6
                                LineTo(pt)
                                pt.x = xorg + smpshut + smp * 18.9
                                LineTo(pt)

                                pt.y = yhi - 480.2 + 850

                                LineTo(pt)

                            ElseIf rad = 0 Or Microsoft.VisualBasic.Left(platep, 1) <> "L" Then
                                prt.CurrentX = basex + smpshut + smp * 5.67
                                prt.CurrentY = yhi - 707 + 850
                                pt.x = prt.CurrentX
                                pt.y = prt.CurrentY
                                CreateCircle(pt.x, pt.y, 50)
                                If len1 > 0 Then
                                    CreateCircle(pt.x + len1 * 5.67, pt.y, 50)
                                End If

                                pt.x = basex + smpshut
                                pt.y = yhi + 540
                                MoveTo(pt)

                                pt.y = yhi - 254
                                LineTo(pt)

                                pt.x = basex + smpshut + smp * 5.67
                                pt.y = yhi + 540
                                MoveTo(pt)
                                pt.y = yhi - 254
                                LineTo(pt)

                                If len1 > 0 Then
                                    pt.x = basex + smpshut + (smp + len1) * 5.67
                                    pt.y = yhi + 540
                                    MoveTo(pt)
                                    pt.y = yhi - 254
                                    LineTo(pt)
                                End If

                                ' An "RP" type gets three sides starting at basex + 50 and yhi +
                                ' 370, 283 + (smp + len1 + 20) * 5.67 long and going up 510. Other
                                ' types get three sides from basex + smpshut going down 454.
                                If Microsoft.VisualBasic.Left(platep, 2) = "RP" Then
                                    pt.x = basex + 50
                                    pt.y = yhi + 370
                                    MoveTo(pt)
                                    pt.x = pt.x + 283 + (smp + len1 + 20) * 5.67
                                    LineTo(pt)

                                    pt.y += 510
                                    LineTo(pt)
                                    pt.x = pt.x - 283 - (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                Else
                                    pt.x = basex + smpshut
                                    pt.y = yhi + 370

                                    MoveTo(pt)
                                    pt.x += (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                    pt.y -= 454
                                    LineTo(pt)
                                    pt.x -= (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                End If
                            Else
                                ' Angled "L" types show only the start line and a 340.2 stub at
                                ' yhi + 143 before their outline.
                                pt.x = basex + smpshut
                                pt.y = yhi + 540
                                MoveTo(pt)

                                pt.y = yhi - 254
                                LineTo(pt)
                                pt.x = basex + smpshut + 113.4
                                pt.y = yhi + 143
                                MoveTo(pt)

                                pt.x += 340.2
                                LineTo(pt)

                                If Microsoft.VisualBasic.Left(platep, 2) = "RP" Then
                                    pt.x = basex + 50
                                    pt.y = yhi + 370
                                    MoveTo(pt)
                                    pt.x = pt.x + 283 + (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                    pt.y += 510
                                    LineTo(pt)
                                    pt.x = pt.x - 283 - (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                Else

                                    pt.x = basex + smpshut
                                    pt.y = yhi + 370
                                    MoveTo(pt)
                                    pt.x += (smp + len1 + 20) * 5.67
                                    LineTo(pt)

                                    ' Printer DrawWidth is 10 for the far side and set to 2
                                    ' afterwards.
                                    prt.DrawWidth = 10
                                    pt.y += 396.4
                                    LineTo(pt)
                                    prt.DrawWidth = 2
                                    pt.x -= (smp + len1 + 20) * 5.67
                                    LineTo(pt)

                                End If
                            End If

                        End If
                    End If

                Next

                '''開口書き込み終了

                ii = InStr(rdhl, "#")
                ' The left-hand list is parsed from rdhl the same way, starting after its second
                ' "#".
                ii = InStr(ii + 1, rdhl, "#")

                yshi = yhi
                ' Clearing jusl stops bare codes in this list from borrowing a bracket from the
                ' right-hand list.
                jusl = ""
                '開口long space 分割値書き込み
                Do
                    ' Each pass mirrors the right-hand loop to the left of basex, with x measured
                    ' leftward. Every entry lowers the row by 250, with no "シャッターボックス" exception.
                    smp = 0
                    len1 = 0
                    hang = InStr(ii + 1, rdhl, ",")
                    If hang = 0 Then Exit Do

                    buf = Mid(rdhl, ii + 1, hang - ii - 1)

                    If IsNumeric(buf) Then
                        ypos = ybase - CDbl(buf) * myscale
                        buf = CStr(Math.Round(Val(buf), MidpointRounding.AwayFromZero))
                    Else
                        oldobjlink = GetCurObjLink()
                        MsgBox(oname & Str(oldobjlink) & ":数値に変換されない文字があります。" & vbCrLf & rdhl)
                    End If

                    If ypos < yshi Then yshi = ypos

                    DeselectAll()
                    SetCharStyle("Measurement")
                    ' The leader runs 1400 leftward from basex - smpshut, and its value is
                    ' right-justified at basex - 900.5. The justification is then set back to BL
                    ' for later labels.
                    pt.x = basex - smpshut
                    pt.y = yshi - 850
                    MoveTo(pt)
                    pt.x -= 1400
                    LineTo(pt)

                    just = "JUSTIFICATION=BR"
                    pt.x = basex - 900.5
                    CreateTextEx(buf, pt, just)

                    just = "JUSTIFICATION=BL"


                    ii = InStr(hang + 1, rdhl, ",")
                    If ii = 0 Then ii = Len(rdhl) + 1


                    olb = Mid(rdhl, hang + 1, ii - hang - 1)

                    '座板書き
                    If olb = "4" Or olb = "5" Or olb = "6" Or olb = "7" Or olb = "8" Or olb = "9" Or olb = "A" Then
                        If Len(jusl) > 2 Then
                            olb &= Microsoft.VisualBasic.Right(jusl, Len(jusl) - 1)
                            mpf = True
                        Else
                            mpf = False
                        End If
                    Else
                        mpf = False
                    End If

                    ' OL70942:横カラー記号の取得 SK100845 8.13.7
                    q1 = InStr(olb, "(")
                    pa = InStr(q1 + 1, olb, ")")

                    If 0 < q1 And 0 < pa Then
                        '部材記号の最終位置取得
                        jusl = olb

                        'MC角度取得
                        opa = InStr(olb, "S")
                        pbuf = InStr(olb, "rad")

                        If 0 < opa And 0 < pbuf Then
                            'ラジアン取得
                            rad = Val(Mid(olb, opa + 1, pbuf - opa - 1))
                            rad = Math.Abs(rad)
                            If Math.Abs(rad) > 0.1 Then
                                olb = Mid(olb, 1, opa - 2) & ")"
                                ' Here the angle circle is drawn at yshi - 850; the right-hand
                                ' list uses yshi - 1700.
                                CreateCircle(xorg + smpshut, yshi - 850, 28.35)
                            End If
                        Else
                            rad = 0
                        End If

                        opa = InStr(olb, "H")
                        If opa > 0 Then
                            pbuf = InStr(opa, olb, "/")

                        Else
                            opa = 1
                            pbuf = 2

                        End If
                        smp = If(IsNumeric(Mid(olb, opa + 1, pbuf - opa - 1)), Val(Mid(olb, opa + 1, pbuf - opa - 1)), 0)
                        '2020.06.09
                        opa = InStr(opa, olb, "P")
                        If opa > 0 Then
                            pbuf = InStr(opa, olb, ")")
                            If pbuf > opa + 5 And InStr(opa, olb, "/") > 0 Then
                                pbuf = InStr(opa, olb, "/")
                            End If
                        Else
                            opa = 1
                            pbuf = 2
                        End If


                        len1 = If(opa > 0 And pbuf > opa And IsNumeric(Mid(olb, opa + 1, pbuf - opa - 1)), Val(Mid(olb, opa + 1, pbuf - opa - 1)), 0)

                        q1 = InStr(olb, "(")
                        pa = InStr(q1 + 1, olb, ")")
                        platep = PlateTypeName(Mid(olb, q1 + 1, pa - q1 - 1), oname, len1)

                        q1 = InStr(shwl, "-")
                        pa = InStr(q1 + 1, shwl, "x")
                        If pa > q1 And q1 > 0 Then
                            shwd = Mid(shwl, q1 + 1, pa - q1 - 1)
                            If shwd <> "100" Then
                                platep &= "/W " & shwd
                            End If
                        End If


                        CountPlate(platep, plop, maxplate, platetype, platecount, tmpplatecount, rdsn, rdai)

                        ' The "p:" label goes at basex - 680.5 and is written for "シャッターボックス"
                        ' members too. The "PieceCount" style is set after the text.
                        pt.x = basex - 680.5
                        DeselectAll()

                        If mpf = False Then
                            pt.y = yshi - 850
                            CreateTextEx("p:" & plop, pt, just)
                            SetCharStyle("PieceCount")
                        End If
                    End If
                    DeselectAll()
                    ' Same shapes as the right-hand list, mirrored: lengths run leftward from
                    ' basex - smpshut, and angled L shapes start a further 28 left.
                    Select Case Microsoft.VisualBasic.Left(olb, 3)
                        Case "5(L", "7(L"
                            If rad = 0 Then
                                pt.x = basex - (len1 + smp + 10) * 5.67 - smpshut
                                pt.y = yshi - 850
                                MoveTo(pt)
                                pt.x += (len1 + smp + 10) * 5.67
                                LineTo(pt)
                                pt.y -= 170
                                LineTo(pt)
                                pt.x -= 28.3
                                LineTo(pt)
                                pt.y = pt.y + 170 - 28.3
                                LineTo(pt)
                                pt.x = pt.x - (len1 + smp + 10) * 5.67 + 28.3
                                LineTo(pt)
                                pt.y += 28.3
                                LineTo(pt)
                            Else
                                pt.x = basex - smpshut - 28
                                pt.y = yshi - 850

                                MoveTo(pt)
                                pt.x -= 170
                                LineTo(pt)
                                pt.y += (len1 + smp + 10) * 5.67
                                LineTo(pt)
                                pt.x += 28.3
                                LineTo(pt)
                                pt.y = pt.y - (len1 + smp + 10) * 5.67 + 28.3
                                LineTo(pt)
                                pt.x = pt.x + 170 - 56.7
                                LineTo(pt)
                                pt.y -= 28.3
                                LineTo(pt)

                                pt.x = basex - (len1 + smp + 10) * 5.67 - smpshut + 94.5
                                pt.y = yshi - 850 + smp * 5.67
                                MoveTo(pt)

                                pt.x -= 189

                                LineTo(pt)
                            End If


                        Case "6(L", "8(L"
                            If rad = 0 Then
                                pt.x = basex - (len1 + smp + 10) * 5.67 - smpshut
                                pt.y = yshi - 850
                                MoveTo(pt)
                                pt.x += (len1 + smp + 10) * 5.67
                                LineTo(pt)
                                pt.y += 170
                                LineTo(pt)
                                pt.x -= 28.3
                                LineTo(pt)
                                pt.y = pt.y - 170 + 28.3
                                LineTo(pt)
                                pt.x = pt.x - (len1 + smp + 10) * 5.67 + 28.3
                                LineTo(pt)
                                pt.y -= 28.3
                                LineTo(pt)
                            Else
                                pt.x = basex - smpshut - 28
                                pt.y = yshi - 850
                                MoveTo(pt)

                                pt.x -= 170
                                LineTo(pt)
                                pt.y -= (len1 + smp + 10) * 5.67
                                LineTo(pt)
                                pt.x += 28.3
                                LineTo(pt)
                                pt.y = pt.y + (len1 + smp + 10) * 5.67 - 28.3
                                LineTo(pt)

                                pt.x = pt.x + 170 - 56.7
                                LineTo(pt)
                                pt.y += 28.3
                                LineTo(pt)

                                pt.x = basex - (len1 + smp + 10) * 5.67 - smpshut + 94.5
                                pt.y = yshi - 850 - smp * 5.67
                                MoveTo(pt)
                                pt.x -= 189
                                LineTo(pt)
                            End If


                        Case "5(P", "5(W", "7(P", "7(W"
                            If rad <> 0 Then
                                pt.x = basex - smpshut
                                pt.y = yshi - 850
                                MoveTo(pt)
                                pt.x -= (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                pt.y += (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                LineTo(pt)
                                pt.x -= 56.7 * Math.Cos(rad)
                                pt.y -= 56.7 * Math.Sin(rad)
                                LineTo(pt)
                                pt.x += (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                pt.y -= (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                LineTo(pt)
                                pt.x += 56.7 * Math.Cos(rad)
                                pt.y += 56.7 * Math.Sin(rad)
                                LineTo(pt)

                                pt.x = basex - smpshut - smp * 5.67 * Math.Sin(rad)
                                pt.y = yshi + smp * 5.67 * Math.Cos(rad) - 850
                                MoveTo(pt)
                                pt.x -= 113.4 * Math.Cos(rad)
                                pt.y -= 113.4 * Math.Sin(rad)
                                LineTo(pt)

                                If len1 > 0 Then
                                    pt.x = basex - smpshut - (smp + len1) * 5.67 * Math.Sin(rad)
                                    pt.y = yshi + (smp + len1) * 5.67 * Math.Cos(rad) - 850
                                    MoveTo(pt)
                                    pt.x -= 113.4 * Math.Cos(rad)
                                    pt.y -= 113.4 * Math.Sin(rad)
                                    LineTo(pt)
                                End If
                            Else
                                pt.x = basex - smpshut
                                pt.y = yshi - 850

                                MoveTo(pt)
                                pt.x -= (len1 + smp + 20) * 5.67
                                LineTo(pt)
                                pt.y -= 56.7
                                LineTo(pt)
                                pt.x = basex - smpshut
                                LineTo(pt)
                                pt.y = yshi - 850
                                LineTo(pt)
                            End If
                        Case "6(P", "6(W", "8(P", "8(W"
                            If rad <> 0 Then

                                pt.x = basex - smpshut
                                pt.y = yshi - 850
                                MoveTo(pt)

                                pt.x -= (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                pt.y -= (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                LineTo(pt)
                                pt.x -= 56.7 * Math.Cos(rad)
                                pt.y += 56.7 * Math.Sin(rad)
                                LineTo(pt)

                                pt.x += (len1 + smp + 20) * 5.67 * Math.Sin(rad)
                                pt.y += (len1 + smp + 20) * 5.67 * Math.Cos(rad)
                                LineTo(pt)
                                pt.x += 56.7 * Math.Cos(rad)
                                pt.y -= 56.7 * Math.Sin(rad)
                                LineTo(pt)

                                pt.x = basex - smpshut - smp * 5.67 * Math.Sin(rad)
                                pt.y = yshi - smp * 5.67 * Math.Cos(rad) - 850
                                MoveTo(pt)
                                pt.x -= 113.4 * Math.Cos(rad)
                                pt.y += 113.4 * Math.Sin(rad)
                                LineTo(pt)

                                If len1 > 0 Then
                                    pt.x = basex - smpshut - (smp + len1) * 5.67 * Math.Sin(rad)
                                    pt.y = yshi - (smp + len1) * 5.67 * Math.Cos(rad) - 850
                                    MoveTo(pt)
                                    pt.x -= 113.4 * Math.Cos(rad)
                                    pt.y += 113.4 * Math.Sin(rad)
                                    LineTo(pt)
                                End If
                            Else
                                pt.x = basex - smpshut
                                pt.y = yshi - 850
                                MoveTo(pt)

                                pt.x -= (len1 + smp + 20) * 5.67
                                LineTo(pt)
                                pt.y += 56.7
                                LineTo(pt)
                                pt.x = basex - smpshut
                                LineTo(pt)
                                pt.y = yshi - 850
                                LineTo(pt)

                            End If
                        Case "9(W", "A(W"

                            pt.x = basex - smpshut
                            pt.y = yshi + 28.3 - 850
                            MoveTo(pt)
                            pt.x -= (len1 + smp + 20) * 5.67
                            LineTo(pt)
                            pt.y -= 56.7
                            LineTo(pt)
                            pt.x = basex - smpshut
                            LineTo(pt)
                            pt.y = yshi + 28.3 - 850
                            LineTo(pt)

                        ' 4(U mirrors the right-hand bar. Its circle is at basex - 453.6, and the
                        ' bar extends 56.7 right from basex - smpshut - smp * 18.9.
                        Case "4(U"
                            prt.DrawWidth = 1
                            DeselectAll()
                            CreateCircle(basex - 453.6, yshi - 850, 50)
                            DeselectAll()
                            If len1 >= 0 Then

                                pt.x = basex - smpshut - smp * 18.9
                                pt.y = yshi + 25 * myscale - 850

                                MoveTo(pt)
                                pt.x += 56.7
                                LineTo(pt)
                                pt.y = pt.y - len1 * 5.67 - 50 * myscale
                                LineTo(pt)
                                pt.x = basex - smpshut - smp * 18.9
                                LineTo(pt)
                                pt.y = yshi + 25 * myscale - 850
                                LineTo(pt)
                            Else
                                pt.x = basex - smpshut - smp * 18.9

                                pt.y = yshi - 25 * myscale - 850

                                MoveTo(pt)
                                pt.x += 56.7
                                LineTo(pt)
                                pt.y = pt.y - len1 * 5.67 + 50 * myscale
                                LineTo(pt)
                                pt.x = basex - smpshut - smp * 18.9
                                LineTo(pt)
                                pt.y = yshi - 25 * myscale - 850
                                LineTo(pt)
                            End If

                            smp = 0

                        Case Else
                            DeselectAll()

                            ' Fallback marks chosen by the first character. Unlike the right-hand
                            ' list, code "4" writes "UP" here and some name prefixes move the code
                            ' 1 circle.
                            Select Case Microsoft.VisualBasic.Left(olb, 1)

                                Case "0"

                                    prt.DrawWidth = 1
                                    CreateCircle(basex - 453.6, yshi - 850, 50)
                                    smp = 0
                                Case "1"

                                    If Microsoft.VisualBasic.Left(oname, 6) = "FS:2CW" Then
                                        prt.DrawWidth = 1

                                        CreateCircle(basex - 453.6, yshi - 850, 50)
                                        smp = 0

                                    ElseIf Microsoft.VisualBasic.Left(oname, 6) = "GP:L:1" Or Microsoft.VisualBasic.Left(oname, 5) = "FS:L:" Or Microsoft.VisualBasic.Left(oname, 6) = "GP:2L:" Or Microsoft.VisualBasic.Left(oname, 6) = "FS:2L:" Then
                                        DeselectAll()
                                        CreateCircle(basex - 56.7, yshi - 850, 50)
                                        smp = 0

                                    Else

                                        CreateCircle(basex, yshi - 850, 50)
                                        smp = 0
                                    End If
                                Case "4"
                                    DeselectAll()

                                    CreateCircle(basex - 453.6, yshi - 850, 50)
                                    prt.CurrentY = yshi - 850
                                    prt.CurrentX = basex - 1000
                                    pt.y = prt.CurrentY
                                    pt.x = prt.CurrentX
                                    CreateTextEx("UP", pt, just)
                                    SetCharStyle("Welding")
                                    smp = 0

                                Case Else
                                    DeselectAll()
                                    prt.CurrentX = basex - 1000
                                    pt.x = prt.CurrentX
                                    prt.CurrentY = yshi - 850
                                    pt.y = prt.CurrentY
                                    CreateTextEx("Wd", pt, just)
                                    SetCharStyle("Welding")
                                    smp = 0


                            End Select

                    End Select

                    ' Unangled entries with smp > 0 get 189 ticks at smp and smp + len1, measured
                    ' leftward. There is no "シャッターボックス" or "胴縁合成" case here.
                    If smp > 0 And rad = 0 Then
                        DeselectAll()

                        SetLineStyle("DEFAULT")

                        pt.x = basex - smpshut - smp * 5.67
                        pt.y = yshi + 94.5 - 850
                        MoveTo(pt)
                        pt.y -= 189
                        LineTo(pt)

                        If len1 > 0 Then
                            pt.x = basex - smpshut - (smp + len1) * 5.67

                            pt.y = yshi + 94.5 - 850
                            MoveTo(pt)
                            pt.y -= 189
                            LineTo(pt)

                        End If
                    End If

                    yshi -= 250
                Loop

                ' The left-hand summary stacks its labels the same way as the right-hand one. They
                ' sit 1500 left of basex for "シャッターボックス" members and 1500 left of xorg otherwise,
                ' and are written for every member type.
                yshi = yhi
                cy = 0
                For lp = 1 To maxplate
                    If tmpplatecount(lp) > 0 Then
                        DeselectAll()
                        prt.CurrentY = yshi + 850

                        pt.y = prt.CurrentY - 200
                        pt.x = If(tmpc = "シャッターボックス", basex - 1500, xorg - 1500)


                        If lp > 4 Then
                            cy += 2
                            pt.y -= 100 * cy
                            CreateTextEx("p:" & Format(lp, "##") & "=" & Format(tmpplatecount(lp), "##") & "個", pt, just)
                            SetCharStyle("PieceCount")
                        Else
                            cy += 2
                            pt.y -= 100 * cy
                            CreateTextEx("p:" & Format(lp, "##") & "=" & Format(tmpplatecount(lp), "##") & "個", pt, just)
                            SetCharStyle("PieceCount")
                        End If


                        yshi = prt.CurrentY
                        ' The counts are zeroed again, so the next member's summaries start from
                        ' nothing.
                        tmpplatecount(lp) = 0

                        platep = platetype(lp)
                        q1 = InStr(platep, "H")
                        If q1 > 0 Then
                            pa = InStr(q1, platep, "/P")
                        Else
                            q1 = 1
                            pa = 2
                        End If
                        smp = If(IsNumeric(Mid(platep, q1 + 1, pa - q1 - 1)), Val(Mid(platep, q1 + 1, pa - q1 - 1)), 0)
                        q1 = pa + 1
                        pa = Len(platep)
                        If pa > q1 + 5 And InStr(q1, platep, "/") > 0 Then
                            pa = InStr(q1, platep, "/") - 1
                        End If

                        len1 = If(IsNumeric(Mid(platep, q1 + 1, pa - q1)), Val(Mid(platep, q1 + 1, pa - q1)), 0)

                        ' Sample marks mirror the right-hand ones leftward. "UP" is tested inside
                        ' the first branch, which every type not starting with "L" enters.
                        If rad = 0 Or Microsoft.VisualBasic.Left(platep, 1) <> "L" Then

                            If Microsoft.VisualBasic.Left(platep, 2) = "UP" Then
                                pt.x = basex - smpshut - smp * 18.9
                                pt.y = yhi + 370

                                MoveTo(pt)
                                pt.x += 56.7

                                LineTo(pt)
                                pt.y -= 453.6

                                LineTo(pt)
                                pt.x = basex - smpshut - smp * 18.9

                                LineTo(pt)
                                pt.y = yhi + 370

                                LineTo(pt)

                            Else

                                DeselectAll()
                                prt.CurrentX = basex - smpshut - smp * 5.67
                                prt.CurrentY = yhi + 143

                                pt.x = prt.CurrentX
                                pt.y = prt.CurrentY
                                CreateCircle(pt.x, pt.y, 50)
                                If len1 > 0 Then
                                    CreateCircle(pt.x - len1 * 5.67, pt.y, 50)

                                End If

                                pt.x = basex - smpshut
                                pt.y = yhi + 540
                                MoveTo(pt)

                                pt.x = basex - smpshut
                                pt.y = yhi - 254
                                LineTo(pt)

                                pt.x = basex - smpshut - smp * 5.67
                                pt.y = yhi + 540
                                MoveTo(pt)
                                pt.y = yhi - 254
                                LineTo(pt)


                                If len1 > 0 Then
                                    pt.x = basex - smpshut - (smp + len1) * 5.67
                                    pt.y = yhi + 540
                                    MoveTo(pt)
                                    pt.y = yhi - 254
                                    LineTo(pt)
                                End If
                                DeselectAll()
                                SetLineStyle("DEFAULT")

                                ' An "RP" type on an "FS:2CW" member is outlined from basex - 50,
                                ' leftward and up 510. Other "RP" types start at basex + smpshut,
                                ' reach 2 * smpshut further left, and go down 340.2.
                                If Microsoft.VisualBasic.Left(platep, 2) = "RP" And Microsoft.VisualBasic.Left(oname, 6) = "FS:2CW" Then
                                    pt.x = basex - 50
                                    pt.y = yhi + 370
                                    MoveTo(pt)
                                    pt.x = pt.x - 283 - (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                    pt.y += 510
                                    LineTo(pt)
                                    pt.x = pt.x + 283 + (smp + len1 + 20) * 5.67
                                    LineTo(pt)

                                ElseIf Microsoft.VisualBasic.Left(platep, 2) = "RP" Then
                                    pt.x = basex + smpshut
                                    pt.y = yhi + 370
                                    MoveTo(pt)
                                    pt.x = pt.x - smpshut * 2 - (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                    pt.y -= 340.2
                                    LineTo(pt)
                                    pt.x = pt.x + smpshut * 2 + (smp + len1 + 20) * 5.67
                                    LineTo(pt)

                                Else
                                    pt.x = basex - smpshut
                                    pt.y = yhi + 370
                                    MoveTo(pt)
                                    pt.x -= (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                    pt.y -= 453.6
                                    LineTo(pt)
                                    pt.x += (smp + len1 + 20) * 5.67
                                    LineTo(pt)
                                End If
                            End If
                        Else
                            ' Angled "L" types get the start line, a 340.2 stub at yhi + 143, and
                            ' their outline with the far side drawn at DrawWidth 10.
                            DeselectAll()
                            SetLineStyle("DEFAULT")

                            pt.x = basex - smpshut
                            pt.y = yhi + 540
                            MoveTo(pt)
                            pt.y = yhi - 254
                            LineTo(pt)
                            pt.x = basex - smpshut - 113.4
                            pt.y = yhi + 143
                            MoveTo(pt)
                            pt.x -= 340.2
                            LineTo(pt)

                            If Microsoft.VisualBasic.Left(platep, 2) = "RP" And Microsoft.VisualBasic.Left(oname, 6) = "FS:2CW" Then
                                pt.x = basex - 50
                                pt.y = yhi + 370
                                MoveTo(pt)
                                pt.x = pt.x - 283 - (smp + len1 + 20) * 5.67
                                LineTo(pt)
                                prt.DrawWidth = 10
                                pt.y += 510
                                LineTo(pt)
                                prt.DrawWidth = 2
                                pt.x = pt.x + 283 + (smp + len1 + 20) * 5.67
                                LineTo(pt)

                            ElseIf Microsoft.VisualBasic.Left(platep, 2) = "RP" Then
                                pt.x = basex + smpshut
                                pt.y = yhi + 370
                                MoveTo(pt)
                                pt.x = pt.x - smpshut * 2 - (smp + len1 + 20) * 5.67
                                LineTo(pt)
                                prt.DrawWidth = 10
                                pt.y += 510
                                LineTo(pt)
                                prt.DrawWidth = 2
                                pt.x = pt.x + smpshut * 2 + (smp + len1 + 20) * 5.67
                                LineTo(pt)
                            Else
                                pt.x = basex - smpshut
                                pt.y = yhi + 370
                                MoveTo(pt)
                                pt.x -= (smp + len1 + 20) * 5.67
                                LineTo(pt)
                                prt.DrawWidth = 10
                                pt.y -= 453.6
                                LineTo(pt)
                                prt.DrawWidth = 2
                                pt.x += (smp + len1 + 20) * 5.67
                                LineTo(pt)
                            End If

                        End If
                    End If
                Next

            Loop

        End Sub

        ''' <summary>
        ''' The type a plate is counted under: platep, the text inside the brackets of its code,
        ''' with "WPL" written "PL", "/P-" written "/P " and, on a 2CW member (oname) whose plate
        ''' has a pitch (len1), "PL" written "RP".
        ''' </summary>
        Private Shared Function PlateTypeName(ByVal platep As String, ByVal oname As String, ByVal len1 As Integer) As String
            ' Each Mid statement overwrites characters in place, keeps the string's length, and
            ' changes only the first match. "WPL6" becomes " PL6", and Trim removes the space; a
            ' "WPL" later in the string keeps its space inside, as in "2 PL".
            If InStr(platep, "WPL") > 0 Then
                Mid(platep, InStr(platep, "WPL"), 3) = " PL"
                platep = Trim(platep)

            End If

            ' Only the first "/P-" is rewritten, so "H40/P-100" becomes "H40/P 100".
            If InStr(platep, "/P-") > 0 Then
                Mid(platep, InStr(platep, "/P-"), 3) = "/P "
            End If
            ' Three characters are written at the first "PL", so the character after "PL" becomes
            ' a space: "PL6" turns into "RP ".
            If InStr(oname, ":2CW:") > 0 And InStr(platep, "PL") > 0 And len1 > 0 Then
                Mid(platep, InStr(platep, "PL"), 3) = "RP "
            End If
            Return platep
        End Function

        ''' <summary>
        ''' Counts one plate of type platep into the plate table and leaves its number in plop.
        ''' maxplate, platetype and platecount carry the table across calls; tmpplatecount counts
        ''' since the last plate summary. Past limitOfPlateCount types the plate is reported with
        ''' rdsn and rdai, not counted, and plop is 0.
        ''' </summary>
        Private Shared Sub CountPlate(ByVal platep As String, ByRef plop As Integer, ByRef maxplate As Integer, ByVal platetype() As String, ByVal platecount() As Integer, ByVal tmpplatecount() As Integer, ByVal rdsn As String, ByVal rdai As String)
            ' msgexit is reset for each candidate and set only on a match, so after the loop it
            ' tells whether the type was found.
            Dim msgexit As Boolean = False
            ' plop keeps the index of the last type matched, so a run of identical plates is
            ' counted without searching. The tables are used from index 1; index 0 is never
            ' searched.
            If platetype(plop) = platep Then
                platecount(plop) += 1
                tmpplatecount(plop) += 1
            Else

                ' The For statement reuses plop. With no match it ends at maxplate + 1, which
                ' after the increment below is the index of the new type, so plop names the new
                ' slot without being set again. With maxplate 3 and no match, plop ends at 4, and
                ' the new type is stored at 4.
                For plop = 1 To maxplate
                    msgexit = False
                    If platep = platetype(plop) Then
                        platecount(plop) += 1
                        tmpplatecount(plop) += 1
                        msgexit = True
                        Exit For
                    End If
                Next

                If msgexit = False Then
                    ' New types are stored only up to index 100, the arrays' upper bound
                    ' (limitOfPlateCount). Past that limit the type is reported with rdsn and
                    ' rdai and is not counted.
                    If maxplate < limitOfPlateCount Then

                        maxplate += 1

                        platetype(maxplate) = platep
                        platecount(maxplate) = 1
                        tmpplatecount(maxplate) = 1
                    Else
                        MsgBox(PlatesOverErrorMessage(rdsn, rdai))
                        ' plop has run past the tables, where the next plate would look it up.
                        plop = 0
                    End If

                End If

            End If
        End Sub

    End Class
End Class
