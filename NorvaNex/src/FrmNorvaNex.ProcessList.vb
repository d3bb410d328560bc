' Prints a parts list for the objects selected in the CAD drawing and writes per-material totals
' to a .sum file beside the drawing. The click handler first copies each selected object into
' SelList as a comma-separated entry that carries its layer and object links. It then walks
' SelList, makes each object current again by those links, reads its attributes and prints one
' row. Rows are grouped by material: when the material, the package or the page changes, the
' running subtotal is printed and added into parallel per-material arrays. Those arrays feed the
' closing totals lines, the .sum rows and the grand total, while a line counter drives page breaks
' and headers.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Dravarel.MGDS
Partial Public NotInheritable Class FrmNorvaNex
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs the whole print job in one pass. Any exception ends it with a message box, and Finally
	''' closes the .sum file and restores the form title.
	''' </summary>
	Private Sub MnuProcessList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProcessList.Click
		' -1 means no .sum file is open; the totals loop and Finally test this before touching the
		' file.
		Dim fnum As Integer = -1
		Try
			Dim ii As Integer
			Dim strName As String = ""
			Dim strPrevMatl As String = ""
			Dim strPrevDwg As String = ""
			Dim strSheetNo As String = ""
			Dim strGekuri As String = ""
			Dim strPrevUnit As String = ""
			Dim strKubanNo As String = ""
			Dim strKaidouNo As String = ""
			Dim strUnitNo As String = ""
			Dim strpieces As String = ""
			Dim strKonpou As String = ""
			Dim strSelAttr As String = ""
			Dim strTotalLength As String = ""
			Dim strNouki As String = ""
			Dim strStanchon As String = ""
			Dim strToso As String = ""
			Dim strHole As String = ""
			' Counts the lines used on the current page. 0 means the next row must print a page
			' header first, which sets it to 3.
			Dim i As Integer
			' fTotalWeight, iLineLength, iLeftRight, iLeftBolts, iRightBolts and fTotalLength hold
			' the open material run and are zeroed each time a subtotal is printed.
			Dim fTotalWeight As Single
			Dim Uso As Single
			Dim stMatName As String
			Dim iLineLength As Integer
			Dim iLeftRight As Integer
			Dim fTotalLength As Single
			' Program-wide sums, added to at every subtotal and printed on the final total line.
			Dim fPgmTotalWeight As Single
			Dim fPgmTotalLength As Single
			Dim stGhno2 As String
			Dim strChuuban As String = ""
			Dim iLeftBolts As Integer
			Dim iRightBolts As Integer
			Dim strTyuuhan As String

			' Parallel arrays indexed by material slot 1 to iTypeCounter, with slot 0 unused. A
			' slot is opened the first time its material heading is printed.
			Dim strPgmUnitList(50) As String
			Dim fPgmSumLength(50) As Single
			Dim fPgmSumWeight(50) As Single
			Dim iSumLeftBolts(50) As Integer
			Dim iSumRightBolts(50) As Integer
			Dim iSumLbolts(50) As Integer
			Dim strpmNouki(50) As String
			Dim strpmToso(50) As String
			Dim strpmKaidou(50) As String
			Dim iSumPieces(50) As Integer
			Dim iSumYouset(50) As Integer

			Dim iTypeCounter As Integer
			Dim iType As Integer
			Dim iLoopcnt As Integer

			Dim piPrinter As New Printer
			' Taken before printing starts, so the footer shows when the job began.
			Dim dtPrint As Date = Now
			Dim strCon As String = ""

			loopfinish = False
			' This only gates the command: the list is cleared and rebuilt from the current CAD
			' selection below.
			If SelList.Items.Count = 0 Then
				MsgBox("選択リストに印刷したい胴縁を入れてください。")
				Exit Sub
			End If

			Dim strFilePath As String
			Using conv As New Conversation
				Dim objSelectNum As Integer
				Dim littotalweight As String
				Dim jj As Integer
				Dim strHasu As String
				Dim athandle As String

				conv.Start()
				' The returned path is printed in every page header and decides where the .sum
				' file goes.
				strFilePath = HECad.GetSetData() ' さぁ、ファイル名を呼び出すでぇ！へへへ。

				SelList.Items.Clear()

				Application.DoEvents()
				'***************************************************
				'処理対象を下部の選択リストボックスに移す
				'***************************************************
				objSelectNum = Cad.GetNumSelObj()

				' With nothing selected, the conversation is stopped explicitly before leaving.
				If objSelectNum = 0 Then
					MsgBox("印刷する胴縁を選択状態にしてください")
					conv.Stop()
					Exit Sub
				End If

				' Shows progress in the title bar; Finally restores the title.
				Me.Text = "部材リストの印刷 実行中"

				' ReDim to the count gives one spare slot; only indices 0 to objSelectNum - 1 are
				' read.
				ReDim selobjlist(objSelectNum)
				Call Cad.GetObjSelections(objSelectNum, selobjlist)

				For ii = 0 To objSelectNum - 1
					' An object's attributes can be read only after its layer and object links are
					' made current.
					Call Cad.CurLayLink(selobjlist(ii).llink) 'アクティブ・レイヤーをセットする。
					Call Cad.CurObjLink(selobjlist(ii).vlink) 'アクティブ・オブジェクトをセットする
					Dim currentLayLink As Integer = Cad.GetCurLayLink
					Dim currentObjLink As Integer = Cad.GetCurObjLink
					Dim layname As String = HECad.GetCurLayName()

					Call Cad.GetAttVal("RDPA", strName)
					Call Cad.GetAttVal("RDSL", strSelAttr)
					Call Cad.GetAttVal("RDMN", strPrevUnit)
					Call Cad.GetAttVal("RDSN", strKubanNo)
					Call Cad.GetAttVal("RDAI", strKaidouNo)
					Call Cad.GetAttVal("RDNU", strUnitNo)
					Call Cad.GetAttVal("RDLG", strTotalLength)
					' Objects whose RDNU is "C" are left out of the list, so they are never
					' printed or totalled.
					If strUnitNo <> "C" Then
						' Fields are the layer name, then a key built from RDSN, RDPA, RDAI padded
						' to five, RDMN and 12000 minus RDLG in five digits (RDLG 3500 gives
						' 08500), then the layer and object links. Str gives the links a leading
						' space.
						SelList.Items.Add(layname & "," & Trim(strKubanNo) & strName & "/" & Trim(strGekuri) & "/" & String.Format("{0,5}", strKaidouNo) & Trim(strPrevUnit) & "/" & Format(12000 - CInt(strTotalLength), "00000") & "," & Str(currentLayLink) & "," & Str(currentObjLink))
					End If
				Next ii

				'****************************************
				'選択リストよりデータを呼び出し、印刷準備
				'****************************************
				piPrinter.FontName = printerFontName
				iTypeCounter = 0
				strPgmUnitList(1) = ""
				fPgmSumLength(1) = 0
				fPgmSumWeight(1) = 0
				iSumLeftBolts(1) = 0
				iSumRightBolts(1) = 0
				Application.DoEvents()
				LblSelNo.Text = Str(SelList.Items.Count)
				
				ii = 0
				i = 0
				fTotalWeight = 0
				stMatName = ""
				iLineLength = 0
				iLeftRight = 0
				iLeftBolts = 0
				iRightBolts = 0
				fTotalLength = 0
				fPgmTotalWeight = 0
				fPgmTotalLength = 0
				stGhno2 = ""
				iType = 1
				
				' Second pass: each entry is made current again by its stored links, its
				' attributes are read afresh, and one row is printed in list order.
				Do While ii < SelList.Items.Count
					Dim strLine As String = SelList.Items.Item(ii)
					' n1 is the second comma and n2 the third. Mid takes the layer link up to and
					' including the third comma, and Val stops at that comma. For "A,key, 12, 34",
					' n1 is 6 and n2 is 10, which gives links 12 and 34.
					Dim n1 As Integer = InStr(InStr(strLine, ",") + 1, strLine, ",")
					Dim n2 As Integer = InStr(n1 + 1, strLine, ",")
					Call Cad.CurLayLink(CInt(Val(Trim(Mid(strLine, n1 + 1, n2 - n1)))))
					Call Cad.CurObjLink(CInt(Val(Trim(Mid(strLine, n2 + 1)))))

					Call Cad.GetAttVal("RCN4", strName)
					Call Cad.GetAttVal("RDMN", strPrevMatl) '部材名
					Call Cad.GetAttVal("RDDR", strPrevDwg)
					Call Cad.GetAttVal("RDSN", strSheetNo)
					Call Cad.GetAttVal("RDAI", strGekuri)
					Call Cad.GetAttVal("RDNU", strPrevUnit)
					Call Cad.GetAttVal("RDPA", strKonpou) '梱包
					Call Cad.GetAttVal("RDLG", strTotalLength) '延長
					Call Cad.GetAttVal("RDLD", strNouki) '納期
					Call Cad.GetAttVal("RDSM", strStanchon)
					Call Cad.GetAttVal("RDPI", strToso) '塗装
					Call Cad.GetAttVal("RDWN", strHole)
					Call Cad.GetAttVal("RDUW", strpieces)
					Call Cad.GetAttVal("RDHN", strChuuban)
					' A non-numeric quantity, length, unit weight or piece count falls back to
					' zero, so the conversions below can run.
					If Not IsNumeric(strPrevUnit) Then strPrevUnit = "0"
					If Not IsNumeric(strTotalLength) Then strTotalLength = "0.0"
					If Not IsNumeric(strStanchon) Then strStanchon = "0"
					If Not IsNumeric(strHole) Then strHole = "0"

					' RDHN may hold two counts as "left,right". For example, "4,2" leaves 4 in
					' strChuuban and puts 2 in strTyuuhan. Without a comma, the whole value is the
					' left count and the right count is 0.
					If InStr(strChuuban, ",") > 0 Then
						Dim iComma As Integer = InStr(strChuuban, ",")
						If iComma > 0 Then
							strTyuuhan = Mid(strChuuban, iComma + 1, Len(strChuuban) - iComma)
							strChuuban = Microsoft.VisualBasic.Left(strChuuban, iComma - 1)
						Else
							strChuuban = "0"
							strTyuuhan = "0"
						End If
					Else
						strTyuuhan = "0"
					End If

					' When the package (RDPA) changes between two non-blank consecutive rows, and
					' the page already has content, the open subtotal is flushed and a new page is
					' forced. Each package therefore starts on its own page.
					If strKonpou <> stGhno2 And Trim(strKonpou) <> "" And Trim(stGhno2) <> "" And i > 0 Then
						i = CInt(piPrinter.ScaleHeight / piPrinter.TextHeight("0") - 10 + 1)
						If (fTotalLength > 0) Then

							piPrinter.FontSize = printerFontSize(1)
							piPrinter.Print("  -------------------------------------------------------------------------------")
							If Microsoft.VisualBasic.Left(stMatName, 3) = "2CB" Or Microsoft.VisualBasic.Left(stMatName, 1) = "K" Then
								piPrinter.Print(Space(13) & "  小計", String.Format("{0,11}", Format(fTotalLength, "######.0mm")), String.Format("{0,6}", Str(iLineLength)) & strCon, "ﾋﾟｰｽ=" & String.Format("{0,-3}", Trim(Str(iLeftRight))) & Space(5) & String.Format("{0,8}", Format(fTotalWeight, "#####.00Kg")) & " ﾎﾞﾙﾄ=" & iLeftBolts & "/" & iRightBolts)
							Else
								piPrinter.Print(Space(13) & "  小計", String.Format("{0,11}", Format(fTotalLength, "######.0mm")), String.Format("{0,6}", Str(iLineLength)) & strCon, "ﾋﾟｰｽ=" & String.Format("{0,-3}", Trim(Str(iLeftRight))) & Space(5) & String.Format("{0,8}", Format(fTotalWeight, "#####.00Kg")) & " ﾎﾞﾙﾄ=" & iLeftBolts)
							End If
							fPgmTotalWeight = fPgmTotalWeight + fTotalWeight
							fPgmTotalLength = fPgmTotalLength + fTotalLength
							' Picks the unit word for the incoming material: "台" for the 2CW, 2CC,
							' 2MC, 2KC and 2L prefixes, "本" otherwise. The per-type totals check
							' the same prefixes.
							strCon = If(Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CW" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2MC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2KC" Or Microsoft.VisualBasic.Left(strPrevMatl, 2) = "2L", "台", "本")
							' iType still points at the slot of the material just finished,
							' because the lookup for the incoming material runs later.
							fPgmSumLength(iType) = fPgmSumLength(iType) + fTotalLength
							fPgmSumWeight(iType) = fPgmSumWeight(iType) + fTotalWeight
							iSumLeftBolts(iType) = iSumLeftBolts(iType) + iLeftBolts
							iSumRightBolts(iType) = iSumRightBolts(iType) + iRightBolts
							iSumLbolts(iType) = iSumLbolts(iType) + iLeftRight
							iSumPieces(iType) = iSumPieces(iType) + iLineLength

							fTotalWeight = 0
							iLineLength = 0
							iLeftRight = 0
							iLeftBolts = 0
							fTotalLength = 0
							iRightBolts = 0
							i = i + 3
						End If
						piPrinter.NewPage()
						i = 0
					End If

					' Top of page. The header uses the current row's values, so it describes the
					' first row on that page.
					If i = 0 Then
						piPrinter.FontSize = printerFontSize(1)
						piPrinter.Print()
						piPrinter.Print("  " & String.Format("{0,-15}", strName) & "  " & String.Format("{0,5}", strSheetNo) & "通り" & "  納期=" & strNouki & "  塗装=" & strToso & "  梱包=" & String.Format("{0,-5}", strKonpou) & "       Page." & Str(piPrinter.Page))
						piPrinter.FontSize = printerFontSize(1)
						piPrinter.Print("    ファイル名：" & strFilePath)
						i = i + 3
						strCon = If(Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CW" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2MC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2KC" Or Microsoft.VisualBasic.Left(strPrevMatl, 2) = "2L", "台", "本")
					End If

					' Runs on a material change and also right after a header (i = 3). The
					' material heading is therefore repeated at the top of each page, and iType is
					' looked up again.
					If stMatName <> strPrevMatl Or i = 3 Then
						' Only a real material change with something accumulated prints a subtotal
						' here. A heading repeated on a new page keeps the run open.
						If fTotalLength > 0 And stMatName <> strPrevMatl Then
							piPrinter.FontSize = printerFontSize(1)
							piPrinter.Print("  -----------------------------------------------------------------------------------------")
							If Microsoft.VisualBasic.Left(stMatName, 3) = "2CB" Or Microsoft.VisualBasic.Left(stMatName, 1) = "K" Then
								piPrinter.Print(Space(13) & "  小計", String.Format("{0,11}", Format(fTotalLength, "######.0mm")), String.Format("{0,6}", Str(iLineLength)) & strCon, "ﾋﾟｰｽ=" & String.Format("{0,-3}", Trim(Str(iLeftRight))) & Space(5) & String.Format("{0,8}", Format(fTotalWeight, "#####.00Kg")) & " ﾎﾞﾙﾄ=" & iLeftBolts & "/" & iRightBolts)
							Else
								piPrinter.Print(Space(13) & "  小計", String.Format("{0,11}", Format(fTotalLength, "######.0mm")), String.Format("{0,6}", Str(iLineLength)) & strCon, "ﾋﾟｰｽ=" & String.Format("{0,-3}", Trim(Str(iLeftRight))) & Space(5) & String.Format("{0,8}", Format(fTotalWeight, "#####.00Kg")) & " ﾎﾞﾙﾄ=" & iLeftBolts)
							End If
							fPgmTotalWeight = fPgmTotalWeight + fTotalWeight
							fPgmTotalLength = fPgmTotalLength + fTotalLength
							strCon = If(Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CW" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2MC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2KC" Or Microsoft.VisualBasic.Left(strPrevMatl, 2) = "2L", "台", "本")
							fPgmSumLength(iType) = fPgmSumLength(iType) + fTotalLength
							fPgmSumWeight(iType) = fPgmSumWeight(iType) + fTotalWeight
							iSumLeftBolts(iType) = iSumLeftBolts(iType) + iLeftBolts
							iSumRightBolts(iType) = iSumRightBolts(iType) + iRightBolts
							iSumLbolts(iType) = iSumLbolts(iType) + iLeftRight
							iSumPieces(iType) = iSumPieces(iType) + iLineLength

							fTotalWeight = 0
							iLineLength = 0
							iLeftRight = 0
							iLeftBolts = 0
							iRightBolts = 0
							fTotalLength = 0
							'**********************************************
							'集計用の変数に代入する。
							'新型名の場合は新しく登録する
							'**********************************************
							i = i + 3
						End If

						piPrinter.FontSize = printerFontSize(0)
						piPrinter.Print(vbCrLf & "    " & strPrevMatl)
						i = i + 1
						Dim findFlag As Boolean = False
						' Linear search. If the name is not found, the loop leaves iType at
						' iTypeCounter + 1, and the block below opens a new slot and sets iType to
						' it.
						For iType = 1 To iTypeCounter
							If strPgmUnitList(iType) = strPrevMatl Then
								findFlag = True
								Exit For
							End If
						Next iType
						If findFlag = False Then
							' Once 50 slots are used, each further new material shows the message
							' and takes over slot 50, resetting its totals.
							If iTypeCounter < 50 Then
								iTypeCounter += 1
							Else
								MsgBox("５０種類以上の素材は集計できません。")
							End If
							strPgmUnitList(iTypeCounter) = strPrevMatl
							fPgmSumLength(iTypeCounter) = 0
							fPgmSumWeight(iTypeCounter) = 0
							iSumPieces(iTypeCounter) = 0
							iSumYouset(iTypeCounter) = 0
							iSumLbolts(iTypeCounter) = 0
							' Due date, paint and sheet number are kept from the first row of each
							' material, for the .sum file.
							strpmNouki(iTypeCounter) = strNouki
							strpmToso(iTypeCounter) = strToso
							strpmKaidou(iTypeCounter) = strSheetNo
							iSumLeftBolts(iTypeCounter) = 0
							iSumRightBolts(iTypeCounter) = 0
							iType = iTypeCounter
						End If
					End If
					' Kept as the previous row's material, both for the next comparison and for
					' choosing the subtotal layout.
					stMatName = strPrevMatl

					' #### フォントサイズ変更 ####
					If Trim(strPrevUnit) <> "C" Then
						iLoopcnt = CInt(strPrevUnit)
						piPrinter.FontSize = printerFontSize(1)
						If iLoopcnt = 0 Then
							Uso = 0
						Else
							' Row weight is unit weight (RDSM) times quantity, plus 0.005 before
							' two-decimal formatting. For example, 1.231 × 2 = 2.462 becomes 2.467
							' and prints as 2.47.
							Uso = CSng(strStanchon) * iLoopcnt + 0.005
						End If

						iLineLength = iLineLength + iLoopcnt
						' Length and counts are per unit, so each is scaled by the quantity: RDLG
						' 3500 with quantity 4 adds 14000 mm.
						fTotalLength = fTotalLength + CDbl(strTotalLength) * CSng(iLoopcnt)
						iLeftRight = iLeftRight + CInt(Trim(strHole)) * iLoopcnt
						iLeftBolts = iLeftBolts + CInt(Trim(strChuuban)) * iLoopcnt
						iRightBolts = iRightBolts + CInt(strTyuuhan) * iLoopcnt

						'***************************************
						'部品の重量計算と通過重量への加算を行なう
						'***************************************
						littotalweight = Format(Uso, "Fixed") & "Kg"
						' The rounded text is added, not the raw product, so subtotals equal the
						' sum of the printed row weights.
						fTotalWeight = fTotalWeight + CDbl(Format(Uso, "Fixed"))
						' The direction text is cut to four characters and padded with jj spaces
						' to keep the next column aligned. jj is 4 minus its length, or a fixed 2
						' when it starts with 上.
						If Len(strPrevDwg) > 4 Then strPrevDwg = Microsoft.VisualBasic.Left(strPrevDwg, 4)
						jj = 2
						If Microsoft.VisualBasic.Left(strPrevDwg, 1) <> "上" Then jj = 4 - Len(strPrevDwg)

						' GK1008100016  2012/09/12  MOD
						strHasu = If(strHole = " 0", String.Format("{0,-6}", Format(CInt(strHole), "ﾋﾟｰｽ=####;ﾋﾟｰｽ=####;切孔")), String.Format("{0,-8}", Format(CInt(strHole), "ﾋﾟｰｽ=####;ﾋﾟｰｽ=####;切孔")))
						' END
						'***************************************
						'部品の印刷をする。
						'***************************************

						'---  2012/12/20 追加した ---
						athandle = String.Format("{0,-3}", strGekuri)
						' Row columns are direction, sheet and RDAI, length in mm, quantity with
						' its unit word, the piece text and the row weight. In the piece text, a
						' zero count prints 切孔 through the third format section.
						piPrinter.Print("      <-" & strPrevDwg & "方向" & Space(jj) & String.Format("{0,5}", strSheetNo) & "-" & athandle & Space(7) & String.Format("{0,7}mm", strTotalLength) & Space(6) & String.Format("{0,3}", strPrevUnit) & strCon & Space(7) & strHasu & Space(5) & String.Format("{0,8}", littotalweight))
						i = i + 1
						' Counts the units of this material that carry RDWN pieces; the .sum file
						' turns this into a ratio against all units.
						If CInt(strHole) > 0 Then
							iSumYouset(iType) = iSumYouset(iType) + iLoopcnt
						End If
					End If

					' Flushes the subtotal on the last row or when the page nearly fills. Lines
					' per page is ScaleHeight / TextHeight("0"). With 60, this would fire past 50,
					' but the check below breaks the page past 45 first, so a material that
					' crosses a page break gets one subtotal, at its end.
					If ii = SelList.Items.Count - 1 Or i > piPrinter.ScaleHeight / piPrinter.TextHeight("0") - 10 Then
						piPrinter.FontSize = printerFontSize(1)
						piPrinter.Print("  -----------------------------------------------------------------------------------------")
						If Microsoft.VisualBasic.Left(stMatName, 3) = "2CB" Or Microsoft.VisualBasic.Left(stMatName, 1) = "K" Then
							piPrinter.Print(Space(13) & "  小計", String.Format("{0,11}", Format(fTotalLength, "######.0mm")), String.Format("{0,6}", Str(iLineLength)) & strCon, "ﾋﾟｰｽ=" & String.Format("{0,-3}", Trim(Str(iLeftRight))) & Space(5) & String.Format("{0,8}", Format(fTotalWeight, "#####.00Kg")) & " ﾎﾞﾙﾄ=" & iLeftBolts & "/" & iRightBolts)
						Else
							piPrinter.Print(Space(13) & "  小計", String.Format("{0,11}", Format(fTotalLength, "######.0mm")), String.Format("{0,6}", Str(iLineLength)) & strCon, "ﾋﾟｰｽ=" & String.Format("{0,-3}", Trim(Str(iLeftRight))) & Space(5) & String.Format("{0,8}", Format(fTotalWeight, "#####.00Kg")) & " ﾎﾞﾙﾄ=" & iLeftBolts)
						End If
						' A flush here adds 5 to i in all, which feeds the page-break test just
						' below.
						i = i + 2
						fPgmTotalWeight = fPgmTotalWeight + fTotalWeight
						fPgmTotalLength = fPgmTotalLength + fTotalLength
						strCon = If(Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CW" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2CC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2MC" Or Microsoft.VisualBasic.Left(strPrevMatl, 3) = "2KC" Or Microsoft.VisualBasic.Left(strPrevMatl, 2) = "2L", "台", "本")
						fPgmSumLength(iType) = fPgmSumLength(iType) + fTotalLength
						fPgmSumWeight(iType) = fPgmSumWeight(iType) + fTotalWeight
						iSumLeftBolts(iType) = iSumLeftBolts(iType) + iLeftBolts
						iSumRightBolts(iType) = iSumRightBolts(iType) + iRightBolts
						iSumLbolts(iType) = iSumLbolts(iType) + iLeftRight
						iSumPieces(iType) = iSumPieces(iType) + iLineLength

						fTotalWeight = 0
						iLineLength = 0
						iLeftRight = 0
						iLeftBolts = 0
						fTotalLength = 0
						iRightBolts = 0
						i = i + 3
					End If

					' Breaks the page with a 15-line margin. Resetting i makes the next row print
					' a header.
					If i > piPrinter.ScaleHeight / piPrinter.TextHeight("0") - 15 Then
						i = 0
						piPrinter.NewPage()
					End If
					' This row's package, compared against the next row's in the package check
					' above.
					stGhno2 = strKonpou
					ii = ii + 1
				Loop
			End Using

			' After the loop, the totals get a fresh page with a header if fewer than ten lines
			' remain. If the loop has just started an empty page, they get a header alone. Either
			' header repeats the last row's values.
			If piPrinter.CurrentY > piPrinter.ScaleHeight - piPrinter.TextHeight("0") * 10 Then
				i = 0
				piPrinter.NewPage()
				piPrinter.Print()
				piPrinter.FontSize = printerFontSize(0)
				piPrinter.Print("  " & strName & "  " & strSheetNo & "通り" & "納期=" & strNouki, "塗装=" & strToso, "梱包=" & strKonpou, "Page." & Str(piPrinter.Page))
				piPrinter.FontSize = printerFontSize(1)
				piPrinter.Print()
				piPrinter.Print("    ファイル名：" & strFilePath)
			ElseIf i = 0 Then
				piPrinter.FontSize = printerFontSize(0)
				piPrinter.Print()
				piPrinter.Print("  " & strName & "  " & strSheetNo & "通り" & "納期=" & strNouki, "塗装=" & strToso, "梱包=" & strKonpou, "Page." & Str(piPrinter.Page))
				piPrinter.FontSize = printerFontSize(1)
				piPrinter.Print()
				piPrinter.Print("    ファイル名：" & strFilePath)
			End If

			'ファイル出力
			If IO.Path.HasExtension(strFilePath) Then
				fnum = FreeFile()
				Dim sumfilename As String = System.IO.Path.ChangeExtension(strFilePath, ".sum")
				FileOpen(fnum, sumfilename, OpenMode.Output)
				' The header has twelve tab-separated column names, and each row written in the
				' totals loop follows the same order. Print to a file adds no line end, hence the
				' explicit vbCrLf.
				Print(fnum, _
				String.Format("#物件名{0}通り名{1}型鋼名{2}総延長[mm]{3}総本数[台]{4}総重量[Kg]{5}総ピース数{6}総ボルト数{7}溶接ボルト数{8}納期{9}塗装{10}溶接物の割合{11}", _
				vbTab, vbTab, vbTab, vbTab, vbTab, vbTab, vbTab, vbTab, vbTab, vbTab, vbTab, vbCrLf))
			End If

			piPrinter.FontSize = printerFontSize(1)
			piPrinter.Print()
			' One totals line per material slot, in the order the materials first appeared.
			' Right(Space(n) & text, n) right-aligns each figure to a fixed width.
			For ii = 1 To iTypeCounter
				strPrevMatl = Microsoft.VisualBasic.Right(Space(13) & Format(fPgmSumLength(ii), "#,###,##0.0mm"), 13)
				If Microsoft.VisualBasic.Left(strPgmUnitList(ii), 3) = "2CW" Or Microsoft.VisualBasic.Left(strPgmUnitList(ii), 3) = "2CC" Or Microsoft.VisualBasic.Left(strPgmUnitList(ii), 3) = "2MC" Or Microsoft.VisualBasic.Left(strPgmUnitList(ii), 3) = "2KC" Or Microsoft.VisualBasic.Left(strPgmUnitList(ii), 2) = "2L" Then
					strPrevDwg = Microsoft.VisualBasic.Right(Space(7) & String.Format("{0,3}", Format(iSumPieces(ii), "#,###台")), 10)
				Else
					strPrevDwg = Microsoft.VisualBasic.Right(Space(7) & String.Format("{0,3}", Format(iSumPieces(ii), "#,###本")), 10)
				End If
				strSheetNo = Microsoft.VisualBasic.Right(Space(11) & Format(fPgmSumWeight(ii), "###,###.00Kg"), 12)
				strGekuri = Microsoft.VisualBasic.Left(" ﾋﾟｰｽ=" & Format(iSumLbolts(ii), "###0") & Space(8), 10)
				' Materials starting with 2CB or K show both bolt counts, as their subtotals do;
				' others show only the left count.
				If Microsoft.VisualBasic.Left(strPgmUnitList(ii), 3) = "2CB" Or Microsoft.VisualBasic.Left(strPgmUnitList(ii), 1) = "K" Then
					piPrinter.Print("    計:" & strPgmUnitList(ii) & Space(21 - Len(strPgmUnitList(ii))) & strPrevMatl & strPrevDwg, strGekuri & strSheetNo & " ﾎﾞﾙﾄ=" & Format(iSumLeftBolts(ii), "###0") & " L" & Format(iSumRightBolts(ii), "###0"))
				Else
					piPrinter.Print("    計:" & strPgmUnitList(ii) & Space(21 - Len(strPgmUnitList(ii))) & strPrevMatl & strPrevDwg, strGekuri & strSheetNo & "    ﾎﾞﾙﾄ=" & Format(iSumLeftBolts(ii), "###0"))
				End If
				' @ 数量それ自体じゃあかん！溶接ボルト数だけをバキュームする工夫をせなあかん！
				' @ってことで、単重と数量の流し込みによる不具合が判明した
				If fnum > -1 Then
					Dim totalw As Integer
					If (iSumPieces(ii) > 0) Then
						' The share of units carrying RDWN pieces, scaled by MIN_WIMDOW_SIZE and
						' stored as an integer: 3 such units out of 4 gives three quarters of it.
						' A material with no units gets the full value.
						totalw = iSumYouset(ii) * MIN_WIMDOW_SIZE
						totalw = totalw / iSumPieces(ii)
					Else
						totalw = MIN_WIMDOW_SIZE
					End If
					' strName is the RCN4 of the last row read, so every row gets that same name.
					' strpmKaidou holds the sheet number from the material's first row.
					Print(fnum, strName & vbTab & strpmKaidou(ii) _
					  & vbTab & strPgmUnitList(ii) _
					  & vbTab & Format(fPgmSumLength(ii), "#,###,###.0") _
					  & vbTab & Format(iSumPieces(ii), "#,###") _
					  & vbTab & Format(fPgmSumWeight(ii), "Fixed") _
					  & vbTab & Str(iSumLbolts(ii)) _
					  & vbTab & Str(iSumLeftBolts(ii)) _
					  & vbTab & Str(iSumRightBolts(ii)) _
					  & vbTab & strpmNouki(ii) _
					  & vbTab & strpmToso(ii) _
					  & vbTab & Str(totalw) _
					  & vbCrLf)
				End If
			Next ii

			piPrinter.Print()
			piPrinter.FontSize = printerFontSize(0)
			' The grand totals come from the program-wide sums added at each subtotal.
			piPrinter.Print("   合計" & Space(10) & Format(fPgmTotalLength, "総延長= #,###,###.0mm") & Space(10) & Format(fPgmTotalWeight, "総重量= ##,###.00Kg"))
			piPrinter.Print()
			' Page is read before EndDoc, so it gives the job's page count.
			piPrinter.Print("  全" & Str(piPrinter.Page) & "Page", "出図：" & dtPrint & "  " & userName)

			' Ends the document and releases it to the printer.
			piPrinter.EndDoc()

		Catch ex As ApiException
			' An ApiException adds the name of the failing CAD call to the message.
			ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
		Catch ex As Exception
			ActiveMsgBox(ex.Message, "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
		Finally
			' Closes the .sum file whether the job succeeded or failed, and restores the title to
			' the edited file name.
			If fnum > -1 Then FileClose(fnum)
			Me.Text = editFilename
		End Try
	End Sub
End Class
