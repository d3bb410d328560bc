' Handlers on the main form that act on strip pieces in the open drawing, each inside a
' Conversation transaction scope. The short-strip command walks the selection list and looks for
' pieces inside a box drawn around each main strip. After the user confirms, it tags those pieces,
' snaps their short line ends to the strip ends, deletes nail marks near the moved ends, and
' writes the summed width × length onto the main strip. Offset moves selected primitives to a
' typed depth, and search selects and zooms to the pieces carrying the next number. Another menu
' rebuilds the object list from the selection list; list entries are comma-separated text whose
' third and fourth fields are the layer and object links, and the cancel button sets the
' loopfinish flag that the short-strip loop checks.
Imports Dravarel.MGDS

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

#Region "Fieldes"

    ''' <summary>
    ''' Created together with the form; ReadOnly keeps this reference fixed for the form's lifetime.
    ''' </summary>
    Private ReadOnly materials As Materials = New Materials()

#End Region

#Region "Procedures"

    ''' <summary>
    ''' Merges short strip pieces into each main strip held in SelList. Entries are processed from
    ''' last to first. Each main strip gets a scan box, the user confirms the pieces found in it,
    ''' the pieces are edited in one or two snap passes, and the total area is written back to the
    ''' main strip. The loop stops early when loopfinish has been set by the cancel button.
    ''' </summary>
    Private Sub Mnushort_Click(sender As Object, e As EventArgs) Handles mnushort.Click
        Dim lineLayLink As Integer
        Dim lineObjLink As Integer
        Try

            Dim llink As Integer
            Dim vlink As Integer
            Dim scanLayLink As Integer
            Dim scanObjLink As Integer
            Dim x As Integer
            Dim objname As String = ""
            Dim ximin As Double
            Dim xlmin As Double
            Dim ximax As Double
            Dim xlmax As Double
            Dim nxtobj As String = ""
            Dim vWl(0 To 6) As Cad.Vector
            Dim maxximax As Double
            Dim maxximin As Double
            Dim updatemaxbohden As Boolean = False
            Dim updateminbohden As Boolean = False
            Dim v1 As Cad.Vector
            Dim v2 As Cad.Vector
            Dim daiban1 As String = ""
            Dim sumarea As Single = 0
            Dim objW As String = ""
            Dim objL As String = ""

            ' The command needs at least one main strip in the selection list and reports that
            ' before opening a transaction.
            If SelList.Items.Count = 0 Then
                MsgBox("主となる胴縁を選択リストに入れてください")
                Exit Sub
            End If

            Using cv As Conversation = New Conversation
                cv.Start()      'トランザクションの開始

                ' Object-level selection is re-entered before the loop, so the SelectAdd calls
                ' below gather whole objects.
                Cad.SelectObject()
                For x = SelList.Items.Count - 1 To 0 Step -1
                    Dim selinfo As String = CStr(SelList.Items(x))

                    '選択リストの文字列はカンマで分けられている
                    'オームする時，1つだけ選んでいるのでラインが１個のみ入っている
                    Dim t1 As Integer = InStr(selinfo, ",")
                    ' Val stops reading at the first comma, so a length that includes the trailing
                    ' comma still parses. For "L1,Name,12,34", t2=8 and t3=11, so Mid gives "12,"
                    ' and the link is 12, while the tail from position 12 gives 34.
                    Dim t2 As Integer = InStr(t1 + 1, selinfo, ",")
                    Dim t3 As Integer = InStr(t2 + 1, selinfo, ",")
                    llink = Val(Trim(Mid(selinfo, t2 + 1, t3 - t2)))
                    vlink = Val(Trim(Mid(selinfo, t3 + 1)))

                    ' Makes the listed object current so the attribute read and the line check
                    ' below apply to it. Its RDAI value is later copied onto every merged piece.
                    Cad.CurLayLink(llink)
                    Cad.CurObjLink(vlink)
                    Cad.GetAttVal("RDAI", daiban1)

                    ' Paired with ResetAngleAndScale after the loop, which is reached on normal
                    ' completion or after the cancel flag; the early Exit Sub paths return before
                    ' it.
                    SetMyAngleAndScale()

                    ' When the line check fails, the name is cut just after its first "mm" (for
                    ' "W45mm..." pp is 4, so "W45mm" is kept) and tagged ":NLErr". The rename
                    ' below is reached only when that marker sits at index 0; otherwise the
                    ' transaction is stopped after a message.
                    If MyProcessLine(lineLayLink, lineObjLink) = False Then
                        objname = HECad.GetCurObjName()
                        Dim pp As Integer = InStr(objname, "mm")
                        objname = Microsoft.VisualBasic.Left(objname, pp + 1)
                        objname = objname & ":NLErr"
                        If objname.IndexOf(":NLErr") <> 0 Then
                            MsgBox("NLErrです。")
                            cv.Stop()
                            Exit Sub
                        End If

                        Cad.CurObjName(objname)
                        Exit Sub
                    End If

                    ' The hook point fixes the y centre of the scan band and the z of every scan
                    ' vertex.
                    Dim h As Cad.Vector = HECad.GetCurObjHook()

                    objname = HECad.GetCurObjName()
                    Dim wlLayerLink As Integer = 0
                    Dim wlObjLink As Integer = 0
                    Dim wlLayerObjLink As String = ""
                    nxtobj = objname & "に合成する短い胴縁は" & vbCrLf & vbCrLf

                    ' Checked once per main strip, so a cancel takes effect before the next
                    ' strip's scan, not in the middle of one.
                    If loopfinish = True Then
                        Exit For
                    End If

                    ' Only the x extent is kept. It is ordered so that ximin is not above ximax,
                    ' and the y extent is replaced from the hook below.
                    Cad.GetCurObjExtent(ximin, xlmin, ximax, xlmax)
                    If ximin > ximax Then
                        Dim temp As Double = ximin
                        ximin = ximax
                        ximax = temp
                    End If

                    ' The box is widened in x by processMagusaTB on each side and spans
                    ' processMagusaRL either side of the hook in y. With a hook at y=1000 and an
                    ' allowance of 50, the band runs from 950 to 1050.
                    ximin -= processMagusaTB
                    ximax += processMagusaTB
                    xlmax = h.y + processMagusaRL
                    xlmin = h.y - processMagusaRL

                    Cad.SetLineStyle("DEFAULT")

                    ' Seven vertices trace the box clockwise from its top-left corner, with an
                    ' extra point one unit beyond the middle of the top and bottom edges. The last
                    ' vertex repeats the first so the polygon closes.
                    v1.x = ximin
                    v1.y = xlmax
                    v1.z = h.z
                    vWl(0) = v1
                    v1.x = (ximax + ximin) / 2
                    v1.y = xlmax + 1
                    vWl(1) = v1
                    v1.x = ximax
                    v1.y = xlmax
                    vWl(2) = v1
                    v1.y = xlmin
                    vWl(3) = v1
                    v1.y = xlmin - 1
                    v1.x = (ximin + ximax) / 2
                    vWl(4) = v1
                    v1.y = xlmin
                    v1.x = ximin
                    vWl(5) = v1
                    v1.y = xlmax
                    vWl(6) = v1

                    Cad.SelectObject()

                    ' The main strip's own width × length / 1000 starts the total. Widths and
                    ' lengths of 45 and 2400 give 108. A value that CSng cannot convert throws
                    ' into the outer handler.
                    Cad.GetAttVal("RDUW", objW)
                    Cad.GetAttVal("RDLG", objL)

                    sumarea = CSng(objW) * CSng(objL) / 1000

                    Cad.SetScanPoly(7, vWl)
                    ' Each object found inside the polygon is added to the selection. The main
                    ' strip itself is recognised by its object link and is not counted again.
                    If Cad.ObjectScanPoly(ScanPoly.On, "E", "FS:**") = True Then
                        Do
                            Cad.SelectAdd()
                            scanLayLink = Cad.GetCurLayLink()
                            scanObjLink = Cad.GetCurObjLink()
                            objname = HECad.GetCurObjName()
                            If vlink <> scanObjLink Then
                                Cad.CurPriLink(1)
                                ' A piece whose first primitive is longer than processMagusaRL is
                                ' treated as the long piece. Its links go to the front of the list
                                ' and into wlLayerLink/wlObjLink, while short pieces are appended.
                                ' If several long pieces are found, the last one found is
                                ' remembered and stands first in the list.
                                If HECad.GetCurPriLen() > processMagusaRL Then
                                    wlLayerLink = scanLayLink
                                    wlObjLink = scanObjLink
                                    ' The list is a run of "layer,object," pairs, each ending in a
                                    ' comma, which the parse loops below rely on.
                                    wlLayerObjLink = wlLayerLink & "," & wlObjLink & "," & wlLayerObjLink
                                    nxtobj = nxtobj & objname & vbCrLf
                                Else
                                    wlLayerObjLink = wlLayerObjLink & scanLayLink & "," & scanObjLink & ","
                                    nxtobj = nxtobj & objname & vbCrLf
                                End If

                                Cad.GetAttVal("RDUW", objW)
                                Cad.GetAttVal("RDLG", objL)

                                sumarea += CSng(objW) * CSng(objL) / 1000

                            End If
                        Loop While Cad.ObjectNext()
                    End If

                    ' The main strip is made current again so that ROBJ, the end points and RDSM
                    ' below are read from and written to it, not the last scanned object.
                    Cad.CurLayLink(llink)
                    Cad.CurObjLink(vlink)
                    Dim answer As MsgBoxResult = MsgBox(nxtobj, MsgBoxStyle.OkCancel)
                    ' Nothing is changed unless at least one piece was found and the user pressed
                    ' OK. Cancel leaves the drawing as scanned.
                    If Len(wlLayerObjLink) > 0 And answer = MsgBoxResult.Ok Then

                        ' The main strip stores the full link list, and the points of its
                        ' primitives 1 and 2 set the two strip ends used for snapping.
                        Cad.AttVal("ROBJ", wlLayerObjLink)
                        Cad.CurPriLink(1)
                        Cad.GetCurPriPt(1, v1)
                        Cad.CurPriLink(2)
                        Cad.GetCurPriPt(1, v2)
                        ' Sorted so that maxximax is always the larger y, whichever primitive
                        ' holds it.
                        If v1.y > v2.y Then
                            maxximax = v1.y
                            maxximin = v2.y
                        Else
                            maxximax = v2.y
                            maxximin = v1.y
                        End If

                        ' t1 is the cursor for the link list. For "5,7,5,9," the passes read (5,7)
                        ' and then (5,9); the next search from position 9 finds no comma and ends
                        ' the loop.
                        t1 = 0

                        Do
                            t2 = InStr(t1 + 1, wlLayerObjLink, ",")
                            t3 = InStr(t2 + 1, wlLayerObjLink, ",")

                            If t2 = 0 Then Exit Do

                            Dim layLinkNum As Double = Val(Trim(Mid(wlLayerObjLink, t1 + 1, t2 - t1)))
                            Dim objLinkNum As Double = Val(Trim(Mid(wlLayerObjLink, t2 + 1, t3 - t2)))

                            t1 = t3

                            Cad.CurLayLink(CInt(layLinkNum))
                            Cad.CurObjLink(CInt(objLinkNum))
                            ' Every listed piece takes the main strip's RDAI value, is marked "C"
                            ' in RDNU, and is labelled as merged in RDPT.
                            Cad.AttVal("RDAI", daiban1)

                            Cad.AttVal("RDNU", "C")
                            Cad.AttVal("RDPT", "胴縁合成")

                            updatemaxbohden = False
                            updateminbohden = False
                            ' Primitive selection is opened fresh for each piece, so the nail
                            ' marks picked in the second scan belong only to this piece.
                            Cad.SelectPrim()
                            If Cad.PrimScan("E") = True Then
                                Do
                                    If HECad.IsCurPriLineNP(2) = True Then
                                        Cad.GetCurPriPt(1, v1)
                                        Cad.GetCurPriPt(2, v2)
                                        If HECad.GetCurPriLen() < processMagusaRL Then

                                            ' A short line end within 15 of a main strip end is
                                            ' moved exactly onto it. With an end at 2400, a point
                                            ' at 2390 becomes 2400 and one at 2380 is left alone.
                                            ' The flags, cleared as each piece's pass starts, record
                                            ' which end of this piece received a snap, so the nail
                                            ' mark pass below looks only near that end.
                                            If Math.Abs(v1.y - maxximax) < 15 Then
                                                v1.y = maxximax
                                                Cad.VertexMove(Cad.MoveType.e_Nearest, v1, False)
                                                updatemaxbohden = True
                                            ElseIf Math.Abs(v1.y - maxximin) < 15 Then
                                                v1.y = maxximin
                                                Cad.VertexMove(Cad.MoveType.e_Nearest, v1, False)
                                                updateminbohden = True
                                            End If

                                            If Math.Abs(v2.y - maxximax) < 15 Then
                                                v2.y = maxximax
                                                Cad.VertexMove(Cad.MoveType.e_Farthest, v2, False)
                                                updatemaxbohden = True
                                            ElseIf Math.Abs(v2.y - maxximin) < 15 Then
                                                v2.y = maxximin
                                                Cad.VertexMove(Cad.MoveType.e_Farthest, v2, False)
                                                updateminbohden = True
                                            End If

                                        End If
                                    End If
                                Loop While Cad.PrimNext
                            End If

                            ' The object is set current again after the first primitive scan, so
                            ' the second scan starts from the same piece.
                            Cad.CurLayLink(CInt(layLinkNum))
                            Cad.CurObjLink(CInt(objLinkNum))

                            If Cad.PrimScan("E") = True Then
                                Do
                                    If HECad.IsCurPriLineNP(2) = True Then
                                        Cad.GetCurPriPt(1, v1)
                                        Cad.GetCurPriPt(2, v2)
                                        ' Nail marks are horizontal lines, with both ends at the
                                        ' same y, shorter than 100. Only those within 40 of an end
                                        ' that received a snap are picked. One lying exactly on
                                        ' the end is kept, so with an end at 2400 a mark at 2370
                                        ' is deleted and one at 2400 stays.
                                        Dim kugi As Double = HECad.GetCurPriLen()
                                        If v1.y = v2.y And kugi < 100 Then
                                            If updatemaxbohden = True Then
                                                If Math.Abs(v1.y - maxximax) <= 40 And v1.y <> maxximax Then
                                                    Cad.SelectAdd()
                                                End If
                                            End If
                                            If updateminbohden = True Then
                                                If Math.Abs(v1.y - maxximin) <= 40 And v1.y <> maxximin Then
                                                    Cad.SelectAdd()
                                                End If
                                            End If
                                        End If

                                    End If
                                Loop While Cad.PrimNext

                                ' Deletes this piece's picked marks in one step, and only when at
                                ' least one was picked.
                                If Cad.GetNumSelPrim() > 0 Then
                                    Cad.DeleteSelection()
                                End If

                            End If

                        Loop

                        ' When a long piece was found, a second phase snaps every other listed
                        ' piece to the long piece's own ends instead of the main strip's, and
                        ' removes nail marks in the same way.
                        If wlObjLink > 0 Then
                            Cad.CurLayLink(wlLayerLink)
                            Cad.CurObjLink(wlObjLink)
                            Cad.CurPriLink(1)
                            Cad.GetCurPriPt(1, v1)
                            Cad.CurPriLink(2)
                            Cad.GetCurPriPt(1, v2)
                            ' Same max/min ordering as for the main strip, now taken from the long
                            ' piece's primitives 1 and 2.
                            If v1.y > v2.y Then
                                maxximax = v1.y
                                maxximin = v2.y
                            Else
                                maxximax = v2.y
                                maxximin = v1.y
                            End If

                            t1 = 0

                            Do
                                t2 = InStr(t1 + 1, wlLayerObjLink, ",")
                                t3 = InStr(t2 + 1, wlLayerObjLink, ",")

                                If t2 = 0 Then Exit Do

                                Dim layLinkNum As Double = Val(Trim(Mid(wlLayerObjLink, t1 + 1, t2 - t1)))
                                Dim objLinkNum As Double = Val(Trim(Mid(wlLayerObjLink, t2 + 1, t3 - t2)))

                                t1 = t3

                                ' The long piece is skipped by comparing object links only. Its
                                ' length attributes are still rewritten at the end of the pass.
                                If objLinkNum <> wlObjLink Then

                                    Cad.CurLayLink(CInt(layLinkNum))
                                    Cad.CurObjLink(CInt(objLinkNum))

                                    updatemaxbohden = False
                                    updateminbohden = False
                                    Cad.SelectPrim()
                                    If Cad.PrimScan("E") = True Then
                                        Do
                                            If HECad.IsCurPriLineNP(2) = True Then
                                                Cad.GetCurPriPt(1, v1)
                                                Cad.GetCurPriPt(2, v2)
                                                If HECad.GetCurPriLen() < processMagusaRL Then

                                                    ' The same 15-unit snap as in the first phase,
                                                    ' measured against the long piece's ends.
                                                    If Math.Abs(v1.y - maxximax) < 15 Then
                                                        v1.y = maxximax
                                                        Cad.VertexMove(Cad.MoveType.e_Nearest, v1, False)
                                                        updatemaxbohden = True
                                                    ElseIf Math.Abs(v1.y - maxximin) < 15 Then
                                                        v1.y = maxximin
                                                        Cad.VertexMove(Cad.MoveType.e_Nearest, v1, False)
                                                        updateminbohden = True
                                                    End If

                                                    If Math.Abs(v2.y - maxximax) < 15 Then
                                                        v2.y = maxximax
                                                        Cad.VertexMove(Cad.MoveType.e_Farthest, v2, False)
                                                        updatemaxbohden = True
                                                    ElseIf Math.Abs(v2.y - maxximin) < 15 Then
                                                        v2.y = maxximin
                                                        Cad.VertexMove(Cad.MoveType.e_Farthest, v2, False)
                                                        updateminbohden = True
                                                    End If

                                                End If
                                            End If
                                        Loop While Cad.PrimNext
                                    End If

                                    Cad.CurLayLink(CInt(layLinkNum))
                                    Cad.CurObjLink(CInt(objLinkNum))

                                    If Cad.PrimScan("E") = True Then
                                        Do
                                            If HECad.IsCurPriLineNP(2) = True Then
                                                Cad.GetCurPriPt(1, v1)
                                                Cad.GetCurPriPt(2, v2)
                                                Dim kugi As Double = HECad.GetCurPriLen()
                                                ' The same nail mark rule as the first phase:
                                                ' horizontal, shorter than 100, within 40 of a
                                                ' snapped end but not on it.
                                                If v1.y = v2.y And kugi < 100 Then
                                                    If updatemaxbohden = True Then
                                                        If Math.Abs(v1.y - maxximax) <= 40 And v1.y <> maxximax Then
                                                            Cad.SelectAdd()
                                                        End If
                                                    End If
                                                    If updateminbohden = True Then
                                                        If Math.Abs(v1.y - maxximin) <= 40 And v1.y <> maxximin Then
                                                            Cad.SelectAdd()
                                                        End If
                                                    End If
                                                End If

                                            End If
                                        Loop While Cad.PrimNext

                                        If Cad.GetNumSelPrim() > 0 Then
                                            Cad.DeleteSelection()
                                        End If

                                    End If

                                End If

                                ' After any snapping, the length of primitive 1 of the current
                                ' object is written back as RDLG with two decimals (1234.5 becomes
                                ' "1234.50"), and RDNU is set to "C".
                                Cad.CurPriLink(1)
                                objL = Format(HECad.GetCurPriLen(), "####0.00")
                                Cad.AttVal("RDLG", objL)
                                Cad.AttVal("RDNU", "C")
                            Loop

                        End If

                        ' The main strip is made current again so that the total area lands on it
                        ' rather than on the last piece.
                        Cad.CurLayLink(llink)
                        Cad.CurObjLink(vlink)

                        ' sumarea holds the main strip plus every scanned piece other than itself,
                        ' long and short alike, formatted to two decimals.
                        objW = Format(sumarea, "####0.00")

                        Cad.AttVal("RDSM", objW)

                    End If
                Next

                ' Back in object mode with the selection reset once every main strip has been
                ' handled.
                Cad.SelectObject()

                ResetAngleAndScale()

            End Using

        Catch ex As Exception
            ' The exception is logged and then rethrown unchanged to the caller.
            Dump(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a depth and moves the selected primitives to it. Typed input is converted with
    ''' CDbl: a value too large to convert gives the OverflowException message, and text that is not
    ''' a number gives the InvalidCastException message.
    ''' </summary>
    Private Sub MnuOffset_Click(sender As Object, e As EventArgs) Handles mnuOffset.Click
        Try

            Using cv As Conversation = New Conversation
                cv.Start()      'トランザクションの開始

                Dim selnum As Integer
                selnum = Cad.GetNumSelPrim()

                ' Primitive selection mode with at least one primitive selected is required. The
                ' NorvaNexException thrown here is caught below and shown as its message.
                If Not (Cad.GetSelectMode() = Dravarel.MGDS.SelectionMode.Prim) OrElse selnum <= 0 Then
                    Throw New NorvaNexException("プリミティブモードで対象のピースを選択してください")
                End If

                Dim strOffset = InputBox("ピースオフセットの値を入力してください" & vbCrLf _
                       & "手前はプラス方向" & vbCrLf & vbCrLf _
                       & "(単位：ｍｍ)" _
                       , "入力", "50", -1, -1)

                ' Cancelling the input box or clearing the text returns an empty string, which
                ' ends the command without moving anything.
                If String.IsNullOrEmpty(strOffset) Then Exit Sub

                Dim offset = CDbl(strOffset)

                SetOffset(selnum, offset)

            End Using

        Catch ex As OverflowException
            ActiveMsgBox("入力値が大きすぎます。", "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Catch ex As InvalidCastException
            ActiveMsgBox("入力値が無効です。", "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Catch ex As NorvaNexException
            ActiveMsgBox(ex.Message, "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Catch ex As Exception
            Dump(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' ピースオブジェクトを移動する
    ''' </summary>
    ''' <param name="offset">オフセット量</param>
    Private Shared Sub SetOffset(numsel As Integer, offset As Double)

        ' GetPriSelections fills one layer/object/primitive triple per selected primitive into an
        ' array sized to the count read by the caller.
        Dim index(numsel - 1) As Cad.PriTriple

        Cad.GetPriSelections(numsel, index)
        For i = 0 To numsel - 1
            Cad.CurPrimitive(index(i).llink, index(i).vlink, index(i).plink)

            Dim pt As Cad.Vector
            Cad.GetCurPriPt(1, pt)
            ' The move runs from the first point to a point with the same x and y and z equal to
            ' the offset. Each primitive is therefore placed by where its first point lies, not
            ' shifted by a fixed amount.
            Cad.CurPriMove(False, pt, New Cad.Vector(pt.x, pt.y, offset), 1.0, 0.0)

        Next

        ' Applied once, after the loop, to whichever object is current after the last primitive.
        Cad.AttVal("RDPT", "ピースオフセット")
    End Sub

    ''' <summary>
    ''' Advances the number in Txt_Aiban by one and selects every ObjList entry whose RDAI equals
    ''' the new number, rebuilding SelList from them. It then zooms to the last matching entry, in
    ''' reverse list order, whose RDNU is numeric.
    ''' </summary>
    Private Sub Btn_sch_Click(sender As Object, e As EventArgs) Handles Btn_sch.Click
        Dim SA As Integer
        Dim llink As Integer
        Dim vlink As Integer
        Dim angle As Double
        Dim xmin As Double
        Dim dx As Double
        Dim xmax As Double
        Dim ymin As Double
        Dim ymax As Double
        Dim xc As Double
        Dim yc As Double
        Dim dy As Double
        Dim i As Integer

        ' Needs a numeric number and a non-empty object list. Otherwise nothing happens and the
        ' number is not advanced.
        If IsNumeric(Trim(Txt_Aiban.Text)) = False Or ObjList.Items.Count <= 0 Then Exit Sub

        Using cv As Conversation = New Conversation

            cv.Start()


            Try
                ' If the document cannot be found, the command ends before anything is selected or
                ' cleared.
                Cad.DocFind(False, myDocId)
            Catch ex As Cad.CadException When ex.ErrorOccurred(AppErrorType.MGDS, AppError.CantFindDoc)
                Exit Sub
            End Try


            Cad.DocResynch()

            SA = CInt(Txt_Aiban.Text) + 1
            i = ObjList.Items.Count - 1
            SelList.Items.Clear()
            lblselno.Text = "0"
            Cad.SelectObject()
            llink = 0
            vlink = 0
            Do
                Dim objinfo As String = CStr(ObjList.Items(i))
                Dim t1 As Integer = InStr(objinfo, ",")
                Dim t2 As Integer = InStr(t1 + 1, objinfo, ",")
                Dim t3 As Integer = InStr(t2 + 1, objinfo, ",")

                ' Reads the third and fourth fields, the layer and object links written by
                ' MenusellistToObjlist, in the same way as the selection list parse.
                Dim llink1 As Integer = Val(Trim(Mid(objinfo, t2 + 1, t3 - t2)))
                Dim vlink1 As Integer = Val(Trim(Mid(objinfo, t3 + 1)))

                Cad.CurLayLink(llink1)
                Cad.CurObjLink(vlink1)
                Dim daiban1 As String = ""
                Cad.GetAttVal("RDAI", daiban1)
                Dim option1 As String = ""
                Cad.GetAttVal("RDNU", option1)

                ' All matches are selected, but only those whose RDNU is numeric become the zoom
                ' target. When entries with text markers such as "C" match, they are selected and
                ' the zoom target stays unset.
                If Trim(daiban1) = CStr(SA) Then
                    If IsNumeric(option1) Then
                        llink = llink1
                        vlink = vlink1
                        Cad.SelectAdd()
                        AddObjectToSelList()
                    Else
                        Cad.SelectAdd()
                        AddObjectToSelList()
                    End If
                End If
                i -= 1
            Loop While i >= 0

            ' With no numeric match, the number is still advanced so that the next press looks for
            ' the following one.
            If llink = 0 And vlink = 0 Then
                MsgBox("対象リストから " & Str(SA) & "は見つけられませんでした。")
                Txt_Aiban.Text = CStr(SA)
                Exit Sub
            End If

            Txt_Aiban.Text = CStr(SA)

            Cad.CurLayLink(llink)
            Cad.CurObjLink(vlink)

            GetCurrentData()

            ' cha is a height in window units, taken from the form's font size, held back from the
            ' view height when matching the window's proportions.
            Dim cha As Integer = CInt(Font.Size * 3.5)

            ' The axes rotation is cleared while the extent is read and the zoom applied, then
            ' restored from the saved z angle.
            Dim v1 As Cad.Vector = HECad.GetSetAxesAngle()
            angle = v1.z
            v1.z = 0.0#
            Cad.SetAxesAngle(v1)

            Dim viewleft As Integer
            Dim viewbottom As Integer
            Dim viewright As Integer
            Dim viewtop As Integer

            Cad.GetSetWndPos(viewleft, viewbottom, viewright, viewtop)

            Cad.GetCurObjExtent(xmin, ymin, xmax, ymax)

            ' The short side of the box is widened to match the window's proportions. For an
            ' object 100 wide and 400 tall in an 800×600 window with cha 35, dx = 200 × 800/565 ≈
            ' 283, so x spans the centre ±283. A reversed extent keeps its order.
            If Math.Abs(xmax - xmin) < Math.Abs(ymax - ymin) And (viewtop - viewbottom - cha) <> 0 Then
                dx = (Math.Abs(ymax - ymin) / 2) * ((viewright - viewleft) / (viewtop - viewbottom - cha))
                xc = (xmax + xmin) / 2
                If xmin > xc Then
                    xmin = xc + dx
                    xmax = xc - dx
                Else
                    xmin = xc - dx
                    xmax = xc + dx
                End If
            ElseIf (viewright - viewleft) <> 0 Then
                dy = (Math.Abs(xmax - xmin) / 2) * ((viewtop - viewbottom - cha) / (viewright - viewleft))
                yc = (ymax + ymin) / 2
                If ymin > yc Then
                    ymin = yc + dy
                    ymax = yc - dy
                Else
                    ymin = yc - dy
                    ymax = yc + dy
                End If
            End If

            Cad.ZoomArea(xmin, ymin, xmax, ymax, 10)

            v1.z = angle
            Cad.SetAxesAngle(v1)

            ' Only when the checkbox is ticked is colour 1 applied to the object that is current
            ' after the zoom.
            If ChkAlready.Checked = True Then
                Cad.SetColour(1)
            End If

        End Using

    End Sub

#End Region

#Region "Constructors"

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        If MsgBox("一時停止：処理を続けますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
            ' Only a No answer sets the flag. The short-strip loop reads it before each main
            ' strip's scan, so Yes lets the work continue.
            loopfinish = True
        End If
    End Sub

    ''' <summary>
    ''' The scale is read before the origin and angle are set to zero and written back afterwards,
    ''' so only the origin and rotation are reset.
    ''' </summary>
    Private Shared Sub ResetAngleAndScale()

        Dim angle As Cad.Vector
        angle.x = 0
        angle.y = 0
        angle.z = 0
        Dim currentScale As Double = HECad.GetSetAxesScale()
        Cad.SetAxesOrg(angle)
        Cad.SetAxesAngle(angle)
        Cad.SetAxesScale(currentScale)
    End Sub

    Private Sub バージョン情報ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        ' Shows Program.Title between two lines of star characters.
        MsgBox("☆☆☆☆☆☆☆☆☆☆☆☆☆☆" & vbCrLf & Program.Title & vbCrLf & "★★★★★★★★★★★★★★")
    End Sub

    Private Sub Txt_Aiban_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Txt_Aiban.KeyPress
        ' Enter runs the search, and marking the key handled stops it from also reaching the text
        ' box.
        If e.KeyChar = ControlChars.Cr Then
            Btn_sch_Click(sender, e)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ObjList from SelList as "layer,name,layerlink,objectlink" entries, in object mode
    ''' only. Str puts a leading space before each link, which the readers' Trim removes. The count
    ''' label is refreshed on both branches.
    ''' </summary>
    Private Sub MenusellistToObjlist_Click(sender As Object, e As EventArgs) Handles MenusellistToObjlist.Click
        Try

            Dim x As Integer
            Dim selinfo As String
            Dim t1 As Integer
            Dim t2 As Integer
            Dim t3 As Integer
            Dim llink As Integer
            Dim vlink As Integer
            Dim Layer As String
            Dim objname As String


            Using cv As Conversation = New Conversation
                cv.Start()      'トランザクションの開始


                ' The mode check and the list check are combined into one message, which names
                ' both possible causes.
                If SelList.Items.Count > 0 And OptMode.Checked = True Then
                    Cad.SelectObject()
                    ObjList.Items.Clear()
                    For x = 0 To SelList.Items.Count - 1
                        selinfo = SelList.Items(x)
                        '選択リストの文字列はカンマで分けられている
                        'オームする時，1つだけ選んでいるのでラインが１個のみ入っている
                        t1 = InStr(selinfo, ",")
                        t2 = InStr(t1 + 1, selinfo, ",")
                        t3 = InStr(t2 + 1, selinfo, ",")
                        llink = Val(Trim(Mid(selinfo, t2 + 1, t3 - t2)))
                        vlink = Val(Trim(Mid(selinfo, t3 + 1)))

                        Cad.CurLayLink(llink)
                        Cad.CurObjLink(vlink)
                        Layer = HECad.GetCurLayName()
                        objname = HECad.GetCurObjName()
                        ObjList.Items.Add(Layer & "," & objname & "," & Str(llink) & "," & Str(vlink))
                    Next x

                Else
                    MsgBox("選択リストに何も入っていません。" & vbCrLf & "または物モードになっていません。")
                End If
                ' Str also gives this count a leading space in the label text.
                lblobjno.Text = Str(ObjList.Items.Count)
            End Using

        Catch ex As Exception
            Dump(ex)
            Throw
        End Try


    End Sub

#End Region

End Class
