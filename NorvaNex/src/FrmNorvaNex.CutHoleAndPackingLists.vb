' Both menu handlers print shop reports for the CAD objects that are currently selected. Each one
' first rebuilds SelList from the selection. A list entry holds the layer name, a text key, the
' layer link and the object link, separated by commas. The handler then walks SelList, makes each
' object current again through the stored links, reads its attributes and prints through a
' per-call VB6.Printer. The cut-and-hole list prints lengths, counts and hole positions with
' subtotals and grand totals, and stamps each printed part's RDPR attribute. The packing list
' folds consecutive identical pieces into one counted line and prints a subtotal per package.
' SelList must already hold entries when a handler starts, or it stops before touching the
' selection.
Option Strict Off
Option Explicit On
Imports Dravarel.MGDS
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility

Partial Public Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    Private Sub MnuCutAndHoleList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCutAndHolelist.Click
        Dim spos, eposs, eposm As Integer
        Dim chkpname As String = "" '箱No
        Dim kbnname As String = "" '工事区分名
        Dim shcode As String = "" '棟記号
        Dim strno As String = "" '通り記号
        Dim hinban As String = "" '品番
        Dim hcomment2 As String = "" 'コメント２
        Dim hcomment3 As String = "" 'コメント３
        Dim hcomment4 As String = "" 'コメント４
        Dim hcomment5 As String = "" 'コメント５
        Dim hcomment6 As String = "" 'コメント６
        Dim hcomment9 As String = "" 'コメント９
        Dim hcomment10 As String = "" 'コメント10
        Dim hcomment11 As String = ""
        Dim hcomment12 As String = ""
        Dim hcomment13 As String = ""
        Dim hcomment14 As String = ""
        Dim hcomment15 As String = ""
        Dim naki As String = ""
        Dim wariate As String = "" '割り当て用
        ' Counts the lines on the current page. It is reset to 0 by every page break. A value of
        ' exactly 3 means only the page header has been printed so far.
        Dim pagecnt As Integer '印刷行数
        ' swskg, cnt and sumlen accumulate the current group and are zeroed each time a subtotal
        ' line prints. tsum and tsumlen take each subtotal before the zeroing, so the grand totals
        ' lose nothing.
        Dim swskg As Single '重量小計
        Dim wskg As Single '重量
        Dim memcode As String '前部材
        Dim cnt As Integer '本数
        Dim sjmhcnt As Integer
        Dim sumlen As Single '長小計
        Dim tsum As Single '重量計
        Dim tsumlen As Single '長合計
        Dim ssum As String '小計記録
        Dim holepos As String '孔位置
        Dim sdhw As String = "" '裁断後孔Hole位置
        ' Holds the previous part's package number (RDPA) so the next part can detect a package
        ' change.
        Dim sk As String '梱包記録
        Dim llen As Integer
        Dim llink, vlink As Integer
        Dim i As Integer
        Dim Printer As New VB6.Printer
        Dim printDate As DateTime = DateTime.Now

        On Error GoTo Err_MnuCutAndHoleList_Click

        If (SelList.Items.Count = 0) Then
            MsgBox("選択リストに印刷したい胴縁を入れてください。")
            Exit Sub
        End If
        loopfinish = False

        Using cnv As New Conversation
            cnv.Start()
            Printer.FontName = printerFontName
            ' Approximate characters per line, measured with "W". Everything past column 70 is the
            ' room for hole positions: a width of 100 leaves 30 columns.
            llen = Printer.ScaleWidth / Printer.TextWidth("W")

            ' SelList is refilled from the live CAD selection, so its earlier contents only serve
            ' as the entry check above.
            SelList.Items.Clear()

            '選択リストに格納
            Dim nsel As Integer = Cad.GetNumSelObj
            If nsel = 0 Then
                MsgBox("印刷する胴縁を選択状態にしてください")
                cnv.Stop()
                Exit Sub
            End If
            ' ReDim with nsel gives indices 0 to nsel, so the nsel selections fit.
            ' GetObjSelections fills them in.
            ReDim selobjlist(nsel)
            Cad.GetObjSelections(nsel, selobjlist)
            For i = 0 To nsel - 1
                ' Each selection is made current so GetAttVal reads its attributes. The links are
                ' read back so they can be stored in the list text and restored in the print pass.
                Cad.CurLayLink(selobjlist(i).llink)
                Cad.CurObjLink(selobjlist(i).vlink)
                llink = Cad.GetCurLayLink
                vlink = Cad.GetCurObjLink
                Dim lname As String = HECad.GetCurLayName
                Dim vname As String = HECad.GetCurObjName
                If Strings.Left(vname, 4) = "FS:2" Then Mid$(vname, 4, 1) = "C"  ' 加工後図形
                Cad.GetAttVal("RDPA", chkpname)
                Cad.GetAttVal("RDSL", hinban)
                Cad.GetAttVal("RDMN", hcomment2)
                Cad.GetAttVal("RDSN", hcomment3)
                Cad.GetAttVal("RDAI", hcomment4)
                Cad.GetAttVal("RDNU", hcomment5)
                Cad.GetAttVal("RDWN", wariate)
                ' Parts whose RDNU is "C", or that carry a nonzero RDWN, are left out of the list
                ' entirely.
                If hcomment5 <> "C" And Val(wariate) = 0 Then
                    ' Str puts a leading space before non-negative numbers, which is why the print
                    ' pass trims before Val. For example, layer "L1", RDSN "A" and RDAI "12" with
                    ' links 5 and 7 give "L1,A/0012, 5, 7".
                    SelList.Items.Add(lname & "," &
                              Trim(hcomment3) & "/" & Format(Val(Trim(hcomment4)), "0000") & "," &
                              Str(llink) & "," &
                              Str(vlink))
                End If
            Next
            ' Lets the form process pending messages so the refilled list and count show before
            ' printing starts.
            System.Windows.Forms.Application.DoEvents()

            lblselno.Text = Str(SelList.Items.Count)

            '印刷部
            i = 0
            pagecnt = 0 '印刷行数
            swskg = 0 '重量小計
            memcode = "" '前部材
            cnt = 0
            sjmhcnt = 0
            sumlen = 0
            tsum = 0
            tsumlen = 0 '長集計
            sk = ""
            Do While i < SelList.Items.Count
                Dim strin As String = SelList.Items.Item(i)
                spos = InStr(strin, ",")
                eposs = InStr(spos + 1, strin, ",")
                eposm = InStr(eposs + 1, strin, ",")
                ' spos, eposs and eposm are the first three comma positions. For "L1,A/0012, 5, 7"
                ' they are 3, 10 and 13, so the Mid yields " 5,". Val stops at the comma, so the
                ' included separator does no harm.
                Cad.CurLayLink(Val(Trim(Mid$(strin, eposs + 1, eposm - eposs))))
                Cad.CurObjLink(Val(Trim(Mid(strin, eposm + 1))))
                ' The package name for the header now comes from RCN4, while RDPA becomes
                ' hcomment9 and drives package page breaks.
                Cad.GetAttVal("RCN4", chkpname)
                Cad.GetAttVal("RDMN", kbnname)
                Cad.GetAttVal("RDDR", shcode)
                Cad.GetAttVal("RDSN", strno)
                Cad.GetAttVal("RDAI", hinban)
                Cad.GetAttVal("RDNU", hcomment2)
                Cad.GetAttVal("RDWD", hcomment3)
                Cad.GetAttVal("RDWL", hcomment4)
                Cad.GetAttVal("RDHL", hcomment5)
                Cad.GetAttVal("RDSL", hcomment6)
                Cad.GetAttVal("RDPA", hcomment9)
                Cad.GetAttVal("RDPR", hcomment10)
                Cad.GetAttVal("RDPT", hcomment11)
                Cad.GetAttVal("RDLG", hcomment12)  '長手寸法
                Cad.GetAttVal("RDUW", hcomment13)
                Cad.GetAttVal("RDLD", hcomment14)  '納期
                Cad.GetAttVal("RDSM", hcomment15)
                Cad.GetAttVal("RDPI", naki)
                Cad.GetAttVal("RDWN", wariate)
                Cad.GetAttVal("RDOD", sdhw)       '裁断後孔Hole位置（１）
                ' When the package number changes between two non-blank values, once something is
                ' on the page, the pending subtotal closes the page and this part starts a new page
                ' with a fresh header.
                If hcomment9 <> sk And Trim(hcomment9) <> "" And Trim(sk) <> "" And pagecnt > 0 Then
                    ' The subtotal here omits the trailing blank line and leaves pagecnt alone,
                    ' because the page is ended right after.
                    If swskg > 0 Then
                        Printer.FontSize = printerFontSize(1)
                        Printer.Print("  -------------------------------------------------------------------------------")
                        Printer.Print("  小計", Format(sumlen, "######.0mm"), Str(cnt) & "本", Format(swskg, "#####.0Kg"))
                        tsum = tsum + swskg '重量累計
                        tsumlen = tsumlen + sumlen '長累計
                        swskg = 0 : cnt = 0 : sjmhcnt = 0 : sumlen = 0
                    End If
                    pagecnt = 0
                    Printer.NewPage()
                End If
                ' The header shows the values of the first part printed on the page and is counted
                ' as 3 lines.
                If pagecnt = 0 Then
                    Printer.FontSize = printerFontSize(0)
                    Printer.Print("  " & String.Format("{0,-15}", chkpname) & "  " & String.Format("{0,5}", strno) & "通り  納期=" & hcomment14 & "  塗装=" & naki & "  梱包=" & String.Format("{0,-5}", hcomment9) & "       Page." & Str(Printer.Page))
                    Printer.Print("    ＊＊＊加工データ　切断、孔あけのみ＊＊＊")
                    Printer.Print()
                    pagecnt = pagecnt + 3
                End If
                '部材が変わった場合
                If memcode <> kbnname Or pagecnt = 3 Then

                    '重量小計
                    If swskg > 0 Then
                        ' This group block runs when RDMN changes or when only the header is on
                        ' the page, so every page restates its group name. A pending subtotal
                        ' closes the old group first, counted as 3 lines including the blank one.
                        Printer.FontSize = printerFontSize(1)
                        Printer.Print("  -------------------------------------------------------------------------------")
                        Printer.Print("  小計", Format(sumlen, "######.0mm"), Str(cnt) & "本", Format(swskg, "#####.0Kg"))
                        Printer.Print()
                        tsum = tsum + swskg '重量累計
                        tsumlen = tsumlen + sumlen '長累計
                        swskg = 0 : cnt = 0 : sjmhcnt = 0 : sumlen = 0
                        pagecnt = pagecnt + 3
                    End If
                    Printer.FontSize = printerFontSize(0)
                    Printer.Print("    " & kbnname)
                    pagecnt = pagecnt + 1
                End If
                memcode = kbnname

                ' Only parts that are not "C" and have no RDWN value are printed and summed.
                ' Skipped parts can still trigger headings, subtotals and page breaks.
                If Trim(hcomment2) <> "C" And Val(wariate) = 0 Then
                    '重量＋本数＋長
                    If i > 0 And memcode <> kbnname Or pagecnt = 3 Then
                        Printer.FontSize = printerFontSize(0)
                        Printer.Print("    " & kbnname)
                        pagecnt = pagecnt + 1
                    End If

                    Printer.FontSize = printerFontSize(1)
                    ' Weight is the unit weight (RDSM) times the count (RDNU). For example, 2.5
                    ' and 4 give 10 Kg, add 4 to cnt, and with RDLG 3000 add 12000 to sumlen.
                    wskg = Val(Trim(hcomment15)) * Val(Trim(hcomment2))
                    swskg = swskg + wskg   '重量積算
                    cnt = cnt + Val(Trim(hcomment2)) '本数カウント
                    sumlen = sumlen + Val(hcomment12) * Val(Trim(hcomment2))  '長カウント
                    '累計
                    sjmhcnt = sjmhcnt + Val(Trim(wariate))
                    ssum = Format(wskg, "Fixed") & "Kg"
                    ssum = String.Format("{0,8}", ssum)
                    holepos = ""
                    spos = 1
                    ' Only when the RDWL text contains "#" does the scan start at a later "#",
                    ' found by searching from position 2.
                    If InStr(spos, hcomment4, "#", CompareMethod.Binary) > 0 Then
                        spos = InStr(spos + 1, hcomment4, "#", CompareMethod.Binary)
                    End If

                    Do While True
                        ' Each piece of text up to and including the comma before a ",0" is one
                        ' hole, right-aligned in 7 columns, and the scan then skips the 3 marker
                        ' characters. For "100,0,200,0" this gives "   100,   200,". Any text
                        ' after the last ",0" is dropped.
                        eposs = InStr(spos + 1, hcomment4, ",0", CompareMethod.Binary)
                        If eposs > 0 Then
                            holepos = holepos & String.Format("{0,7}", Mid(hcomment4, spos, eposs - spos + 1))
                        Else
                            Exit Do
                        End If
                        spos = eposs + 3
                    Loop
                    spos = 1
                    Do While True
                        ' This pass restarts at position 1 and splits on ",1," instead. Once at
                        ' least one marker was found, the leftover tail is kept too, so
                        ' "150,1,250" yields "   150," followed by "    250". Without a marker,
                        ' nothing is added.
                        eposs = InStr(spos + 1, hcomment4, ",1,", CompareMethod.Binary)
                        If eposs > 0 Then
                            holepos = holepos & String.Format("{0,7}", Mid(hcomment4, spos, eposs - spos + 1))
                        Else
                            If spos > 1 Then
                                holepos = holepos & String.Format("{0,7}", Mid(hcomment4, spos, Len(hcomment4) + 1 - spos))
                            End If
                            Exit Do
                        End If
                        spos = eposs + 3
                    Loop
                    spos = 1
                    Do While True
                        ' The same two passes repeat for RDHL, whose holes are appended after
                        ' those from RDWL.
                        eposs = InStr(spos + 1, hcomment5, ",0", CompareMethod.Binary)
                        If eposs > 0 Then
                            holepos = holepos & String.Format("{0,7}", Mid(hcomment5, spos, eposs - spos + 1))
                        Else
                            Exit Do
                        End If
                        spos = eposs + 3
                    Loop
                    spos = 1
                    Do While True
                        eposs = InStr(spos + 1, hcomment5, ",1,", CompareMethod.Binary)
                        If eposs > 0 Then
                            holepos = holepos & String.Format("{0,7}", Mid(hcomment5, spos, eposs - spos + 1))
                        Else
                            If spos > 1 Then
                                holepos = holepos & String.Format("{0,7}", Mid(hcomment5, spos, Len(hcomment5) + 1 - spos))
                            End If
                            Exit Do
                        End If
                        spos = eposs + 3
                    Loop
                    ' Hole text that fits is padded to exactly llen - 70 columns so the RDOD value
                    ' after "->" always starts in the same column.
                    If Len(holepos) < llen - 70 Then
                        '1行
                        holepos = Strings.Left(holepos & Space(llen - 70), llen - 70)
                        Printer.Print("<-" & shcode & "  " & strno & "-" & hinban, TAB(15), String.Format("{0,7}", hcomment12) & "mm" & String.Format("{0,3}", hcomment2) & "本 孔" & Strings.Left(holepos, llen - 70) & "->" & sdhw)
                        pagecnt = pagecnt + 1
                    Else
                        ' Longer hole text is cut at llen - 70 columns. The rest goes on a
                        ' continuation line at column 15, followed by a blank line, so this part
                        ' uses 3 lines.
                        Printer.Print("<-" & shcode & "  " & strno & "-" & hinban, TAB(15), String.Format("{0,7}", hcomment12) & "mm" & String.Format("{0,3}", hcomment2) & "本 孔" & Strings.Left(holepos, llen - 70) & "->" & sdhw)
                        pagecnt = pagecnt + 1
                        Printer.Print(TAB(15), Strings.Right(holepos, Len(holepos) - (llen - 70)))
                        pagecnt = pagecnt + 1
                        Printer.Print()
                        pagecnt = pagecnt + 1
                    End If
                    ' RDPR keeps a history of cut stamps. Once it reaches 50 characters it is
                    ' cleared, so each print adds "切断", the current time and a comma in front of
                    ' at most a short previous value.
                    If Len(hcomment10) >= 50 Then hcomment10 = ""
                    hcomment10 = "切断" & Now & "," & hcomment10
                    ' Written to the object made current at the top of this iteration, so only
                    ' parts that were actually printed get the stamp.
                    Cad.AttVal("RDPR", hcomment10)
                End If

                ' On the last part, and whenever the page is full, the pending subtotal is
                ' printed and added to the totals.
                If (i = SelList.Items.Count - 1 Or pagecnt > Printer.ScaleHeight / Printer.TextHeight("0") - 10) AndAlso swskg > 0 Then
                    Printer.FontSize = printerFontSize(1)
                    Printer.Print("  -------------------------------------------------------------------------------")
                    Printer.Print("  小計", Format(sumlen, "######.0mm"), Str(cnt) & "本", Format(swskg, "#####.0Kg"))
                    pagecnt = pagecnt + 2
                    tsum = tsum + swskg '重量累計
                    tsumlen = tsumlen + sumlen '長累計
                    swskg = 0 : cnt = 0 : sjmhcnt = 0 : sumlen = 0
                    pagecnt = pagecnt + 3
                End If

                ' Lines per page are estimated as the page height over the height of "0" in the
                ' current font, minus 10 lines of margin. A 600/10 page breaks once more than 50
                ' lines are counted.
                If pagecnt > Printer.ScaleHeight / Printer.TextHeight("0") - 10 Then
                    pagecnt = 0
                    Printer.NewPage()
                End If
                ' The page header reads the package from the part printed first, while this
                ' comparison uses the one printed last.
                sk = hcomment9
                i = i + 1
            Loop
        End Using
        ' Totals are printed after the Using block ends. Printer.Page then gives the number of the
        ' last page, shown as the page count.
        Printer.FontSize = printerFontSize(0)
        Printer.Print()
        Printer.Print("    合計    " & Format(tsumlen, "総延長= ###,###.0mm") & "    " & Format(tsum, "総重量= ##,###.00Kg"))
        Printer.Print()
        Printer.Print("  全" & Str(Printer.Page) & "Page" & "   出図：" & printDate & "  " & userName)
        ' Nothing reaches the printer as a finished job until EndDoc runs here.
        Printer.EndDoc()

        Exit Sub

Err_MnuCutAndHoleList_Click:
        ' Any runtime error in the method lands here. EndDoc is skipped, and the error text is
        ' shown under the title "通知".
        MsgBox(Err.Description, , "通知")
        Exit Sub

    End Sub
    ''' <summary>
    ''' Prints a packing list for the selected pieces. Consecutive pieces with the same RDSN and
    ''' RDAI share one line that ends with their count. Pieces are grouped under package headings,
    ''' each package closed by a subtotal of pieces.
    ''' </summary>
    Private Sub MnuPackingList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackingList.Click
        Dim cpos As Integer
        Dim spos, eposs As Integer
        Dim chkpname As String = "" '箱No
        Dim kbnname As String = "" '工事区分名
        Dim shcode As String = "" '棟記号
        Dim strno As String = "" '通り記号
        Dim hinban As String = "" '品番
        Dim hcomment2 As String = "" 'コメント２
        Dim hcomment3 As String = "" 'コメント３
        Dim hcomment4 As String = "" 'コメント４
        Dim naki As String = ""
        Dim hcomment11 As String = "" '梱包
        Dim hcomment12 As String = ""
        Dim hcomment14 As String = ""
        Dim hcomment15 As String = ""
        Dim pagecnt As Integer '印刷行数
        ' Counts the pieces of the current package. A group adds its count here only when the
        ' group is flushed.
        Dim sjmhcnt As Integer '梱包本数小計
        Dim memjmh As String '前梱包
        Dim llink, vlink As Integer
        Dim sutable(50) As String '梱包（小数）
        Dim swtable(50) As Single  '重量（小数）
        Dim sltable(50) As Single '長寸法（小数）
        Dim shtable(50) As Integer '本数（小数）
        ' Counts the pieces in the pending group. It starts at 1 because the piece that opens a
        ' group is already counted.
        Dim sumKabb As Integer '梱包単位小計
        Dim maezz As String
        ' Holds the pending group's printed line. An empty string means the next piece starts a
        ' new group.
        Dim sumKaba As String '段重畳
        Dim i As Integer
        Dim Printer As New VB6.Printer

        On Error GoTo Err_MnuPackingList_Click

        If (SelList.Items.Count = 0) Then
            MsgBox("選択リストに印刷したい胴縁を入れてください。")
            Exit Sub
        End If
        loopfinish = False

        Using cnv As New Conversation
            cnv.Start()
            '初期設定
            Dim userPath As String = HECad.GetSetData()
            Printer.FontName = printerFontName
            ' Only index 1 of the four tables is set, and nothing below reads them.
            sutable(1) = "" : swtable(1) = 0 : sltable(1) = 0 : shtable(1) = 0

            SelList.Items.Clear()

            '選択リストに格納
            Dim nsel As Integer = Cad.GetNumSelObj
            If nsel = 0 Then
                MsgBox("印刷する胴縁を選択状態にしてください")
                cnv.Stop()
                Exit Sub
            End If
            ReDim selobjlist(nsel)
            Cad.GetObjSelections(nsel, selobjlist)
            For i = 0 To nsel - 1
                Cad.CurLayLink(selobjlist(i).llink)
                Cad.CurObjLink(selobjlist(i).vlink)
                llink = Cad.GetCurLayLink
                vlink = Cad.GetCurObjLink
                Dim layname As String = HECad.GetCurLayName
                Cad.GetAttVal("RDPA", chkpname)
                Cad.GetAttVal("RDSL", hinban)
                Cad.GetAttVal("RDMN", hcomment2)
                Cad.GetAttVal("RDSN", hcomment3)
                Cad.GetAttVal("RDAI", hcomment4)
                Cad.GetAttVal("RDNU", naki)
                Cad.GetAttVal("RDLG", hcomment12)
                ' Unlike the cut list, every selected object is listed here. The key ends with
                ' 12000 minus RDLG in 5 digits, so a length of 3000 gives "09000" and longer
                ' pieces give smaller values. A non-numeric RDLG makes CInt fail and jumps to the
                ' error handler.
                SelList.Items.Add(layname & "," &
                                  Trim(hcomment3) & chkpname & "/" & String.Format("{0,5}", hcomment4) & Trim(hcomment2) & "/" & Format(12000 - CInt(hcomment12), "00000") & "," &
                                  Str(llink) & "," &
                                  Str(vlink))
            Next
            System.Windows.Forms.Application.DoEvents()

            lblselno.Text = Str(SelList.Items.Count)

            '印刷部
            i = 0
            pagecnt = 0 '印刷行数
            sumKabb = 1
            memjmh = ""
            maezz = ""
            sumKaba = ""
            sjmhcnt = 0 '梱包小計
            sumKaba = ""
            Do While i < SelList.Items.Count
                Dim strin As String = SelList.Items.Item(i)
                ' The key itself contains no comma, so spos is the second comma and eposs the
                ' third. The layer link lies between them and the object link follows the third.
                spos = InStr(InStr(strin, ",") + 1, strin, ",")
                eposs = InStr(spos + 1, strin, ",")
                Cad.CurLayLink(Val(Trim(Mid$(strin, spos + 1, eposs - spos))))
                Cad.CurObjLink(Val(Trim(Mid(strin, eposs + 1))))
                Cad.GetAttVal("RCN4", chkpname)
                Cad.GetAttVal("RDMN", kbnname)
                Cad.GetAttVal("RDDR", shcode)
                Cad.GetAttVal("RDSN", strno)
                Cad.GetAttVal("RDAI", hinban)
                Cad.GetAttVal("RDNU", hcomment2)
                Cad.GetAttVal("RDPA", hcomment11)
                Cad.GetAttVal("RDLG", hcomment12)  '長手寸法
                Cad.GetAttVal("RDLD", hcomment14)  '納期
                Cad.GetAttVal("RDPI", hcomment15)  '塗装

                ' The page header uses the first piece on the page and is counted as 4 lines.
                If pagecnt = 0 Then
                    Printer.FontSize = printerFontSize(0)
                    Printer.Print()
                    Printer.Print("  " & String.Format("{0,-15}", chkpname) & "  " & String.Format("{0,5}", strno) & "通り  納期=" & hcomment14 & "  塗装=" & hcomment15 & "  梱包=" & String.Format("{0,-5}", hcomment11) & "       Page." & Str(Printer.Page))
                    Printer.FontSize = printerFontSize(1)
                    Printer.Print()
                    Printer.Print("    ファイル名：" & userPath & "  ＊＊＊梱包リスト＊＊＊")
                    Printer.Print()
                    pagecnt = pagecnt + 4
                End If

                '前部材と現在の部材が異なれば
                If maezz <> strno & hinban And maezz <> "" Then
                    ' When strno and hinban differ from the previous piece, the pending group line
                    ' prints with its count and the count joins the package subtotal. Three equal
                    ' pieces followed by a different one therefore print one line ending in " 3本".
                    ' The maezz <> "" check keeps the very first piece from flushing an empty
                    ' group.
                    Printer.FontSize = printerFontSize(1)
                    Printer.Print(sumKaba & Space(cpos) & String.Format("{0,2}", Trim(sumKabb)) & "本")
                    pagecnt = pagecnt + 1
                    sjmhcnt = sjmhcnt + sumKabb
                    sumKabb = 1 : sumKaba = ""
                ElseIf maezz = strno & hinban Then  '段数＋１
                    sumKabb = sumKabb + 1
                End If
                If sumKaba = "" Then
                    ' The group line takes its fields from the group's first piece. The group name
                    ' is padded to 20 columns before the street and piece columns.
                    sumKaba = "      " & kbnname & Space(20 - Len(kbnname)) & String.Format("{0,5}", strno) & "-" & String.Format("{0,-3}", Trim(hinban)) & "    " & String.Format("{0,8}", hcomment12) & "mm"
                End If
                ' A numeric RDNU adds its "(全 n本)" total to the line and narrows the gap before
                ' the count to 4 spaces. Without any total, the gap is 12 spaces so the count
                ' column stays aligned.
                If IsNumeric(hcomment2) Then
                    sumKaba = sumKaba & "(全" & String.Format("{0,2}", Trim(hcomment2)) & "本)"
                    cpos = 4
                ElseIf InStr(sumKaba, "(全") = 0 Then
                    cpos = 12
                End If
                '同じ梱包でない場合小計印刷
                If memjmh <> hcomment11 Or memjmh = "" Then
                    If sjmhcnt > 0 Then
                        Printer.FontSize = printerFontSize(1)
                        Printer.Print("    ------梱包" & memjmh, "  小計", String.Format("{0,5}", sjmhcnt) & "本")
                        Printer.Print()
                        sjmhcnt = 0
                        pagecnt = pagecnt + 2
                    End If

                    ' A package number of a single space gets no heading, but its pieces still
                    ' count toward the next subtotal.
                    If hcomment11 <> " " Then
                        Printer.FontSize = printerFontSize(0)
                        Printer.Print("  梱包番号:" & hcomment11)
                        pagecnt = pagecnt + 2
                    End If
                End If

                ' Uses the same page-full estimate as the cut list. Because the header is deferred
                ' to the next piece, a group line can print on the new page before its header.
                If pagecnt > (Printer.ScaleHeight / Printer.TextHeight("0") - 10) Then
                    pagecnt = 0
                    Printer.NewPage()
                End If
                ' These two remember the package and piece identity that the next piece is
                ' compared against.
                memjmh = hcomment11
                maezz = strno & hinban

                i = i + 1
            Loop
            ' The last group and the last package subtotal are printed here because no change
            ' follows them.
            Printer.FontSize = printerFontSize(1)
            ' The last group is flushed here, and its count is added before the final package
            ' subtotal prints.
            Printer.Print(sumKaba & Space(cpos) & String.Format("{0,2}", Trim(sumKabb)) & "本")
            sjmhcnt = sjmhcnt + sumKabb
            If sjmhcnt > 0 Then
                Printer.FontSize = printerFontSize(1)
                Printer.Print("    ------梱包" & memjmh, "  小計", String.Format("{0,5}", sjmhcnt) & "本")
            End If
        End Using
        ' EndDoc runs after the Using block ends and sends the finished job.
        Printer.EndDoc()

        Exit Sub

Err_MnuPackingList_Click:
        ' Any runtime error, including a failed CInt on RDLG, ends here with its message shown
        ' under "通知".
        MsgBox(Err.Description, , "通知")
        Exit Sub

    End Sub

End Class
