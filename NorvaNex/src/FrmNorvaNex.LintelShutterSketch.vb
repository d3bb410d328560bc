' Menu handlers and drawing helpers for a form that merges nearby objects into a main object from
' the selection list, for a lintel or a shutter box, and writes summary attributes. For each
' listed entry, the lintel and shutter handlers take the layer and object links from the entry
' text. They run MyProcessLine, scan a polygon around the object's hook point for neighbouring
' objects, and ask the user to confirm before linking them through the ROBJ attribute. Each
' handler runs inside one Dravarel.MGDS.Conversation. It calls SetMyAngleAndScale before each
' MyProcessLine and ResetAngleAndScale once at the end. The shared helpers compute printer column
' positions and place or draw piece-number text for the sketch output.
Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Merges lintel partners into each listed main object. Objects inside a box around the main
    ''' object are found and listed in an OK/Cancel prompt. On OK, their links are stored in ROBJ,
    ''' and each partner gets the main object's RDAI and an RDNU of "C". The main object gets its
    ''' RDPT and the RDSM total. Any exception is logged by Dump and rethrown.
    ''' </summary>
    Private Sub Mnumagusa_Click(sender As Object, e As EventArgs) Handles mnumagusa.Click
        Dim lineLay As Integer, lineObj As Integer

        Try
            Dim l1 As Integer, l2 As Integer
            Dim ix1 As Integer, ix2 As Integer
            Dim xmin As Double, xmax As Double
            Dim ymin As Double, ymax As Double
            Dim t1ei As Integer

            Dim t As Integer

            Dim OKtmp, Rtmp, Sketch1 As String
            Dim pspace(6) As Dravarel.MGDS.Cad.Vector
            Dim psign As Integer
            Dim p1s, p2s As Dravarel.MGDS.Cad.Vector
            Dim t1 As Integer, t2 As Integer
            Dim PS1, PS2 As String
            Dim savedRDAI As String = ""

            Dim SL As Single
            Dim tmpint As Integer
            Dim PSN As String

            ' With nothing listed there is no main object to work from, so a prompt is shown and
            ' the handler returns before opening a conversation.
            If SelList.Items.Count = 0 Then
                MsgBox("主となる胴縁を選択リストに入れてください")
                Exit Sub
            End If

            ' Every CAD call below runs inside this conversation, and the Using block disposes it
            ' even when an exception leaves the loop.
            Using cv As New Dravarel.MGDS.Conversation
                cv.Start()

                Dravarel.MGDS.Cad.SelectObject()

                ' Entries are taken from last to first. Each entry is expected to have at least
                ' four comma-separated fields, with the layer link in the third and the object
                ' link in the fourth.
                For t = SelList.Items.Count - 1 To 0 Step -1
                    Dim sitem As String = DirectCast(SelList.Items.Item(t), String)
                    Dim keta As Integer = InStr(sitem, ",")
                    Dim keta2 As Integer = InStr(keta + 1, sitem, ",")
                    Dim keta3 As Integer = InStr(keta2 + 1, sitem, ",")
                    ' For example, with "X,Y,12,34" the commas are at 2, 4 and 7. Mid(sitem, 5, 3)
                    ' is "12," and Val stops at the comma, giving 12, and Mid(sitem, 8) gives 34.
                    l1 = Val(Trim(Mid(sitem, keta2 + 1, keta3 - keta2)))
                    l2 = Val(Trim(Mid(sitem, keta3 + 1)))
                    '起点を求める
                    Dravarel.MGDS.Cad.CurLayLink(l1)
                    Dravarel.MGDS.Cad.CurObjLink(l2)
                    'MyProcessLineで使用するRDAI属性値を退避しておく
                    Dravarel.MGDS.Cad.GetAttVal("RDAI", savedRDAI)

                    ' Angle and scale are set for each item before MyProcessLine and restored once
                    ' by ResetAngleAndScale after the loop.
                    Call SetMyAngleAndScale()
                    ' On failure, the name is cut just after its first "mm" and ":NLErr" is
                    ' appended. For example, "45x90mmA" becomes "45x90mm:NLErr". Without "mm",
                    ' InStr gives 0 and only the first character is kept.
                    If Not MyProcessLine(lineLay, lineObj) Then
                        Dim NaLayer As String = HECad.GetCurObjName()
                        Dim NaLayerint As Integer = InStr(NaLayer, "mm")
                        NaLayer = Strings.Left(NaLayer, NaLayerint + 1)
                        Dravarel.MGDS.Cad.CurObjName(NaLayer + ":NLErr")
                        ' The conversation is stopped and the handler returns, so later entries in
                        ' the list are not processed.
                        cv.Stop()
                        Exit Sub
                    End If

                    Dim onePt As Dravarel.MGDS.Cad.Vector = HECad.GetCurObjHook()
                    Dim Naiyoh2 As String = HECad.GetCurObjName()
                    Sketch1 = ""
                    OKtmp = Naiyoh2 & "に合成するまぐさの胴縁は" & vbCrLf & vbCrLf
                    ' The extent comes back as (xmin, ymax, xmax, ymin). The x pair is swapped
                    ' when reversed, and the y pair is replaced below by values taken from the
                    ' hook point.
                    Dravarel.MGDS.Cad.GetCurObjExtent(xmin, ymax, xmax, ymin)
                    If xmin > xmax Then
                        Dim tmpPos As Double
                        tmpPos = xmin
                        xmin = xmax
                        xmax = tmpPos
                    End If
                    ' The search box is the object's x range widened by processMagusaTB on each
                    ' side, and the hook y plus or minus processMagusaRL.
                    xmin = xmin - processMagusaTB
                    xmax = xmax + processMagusaTB
                    ymax = onePt.y + processMagusaRL
                    ymin = onePt.y - processMagusaRL
                    Dravarel.MGDS.Cad.SetLineStyle("DEFAULT")
                    ' The seven points trace the box clockwise from the top-left corner, with
                    ' midpoints pushed 1 unit out on the top and bottom edges. The last point
                    ' repeats the first, which closes the polygon.
                    p1s.x = xmin
                    p1s.y = ymax
                    p1s.z = onePt.z
                    pspace(0) = p1s
                    p1s.x = (xmax + xmin) / 2
                    p1s.y = ymax + 1
                    pspace(1) = p1s
                    p1s.x = xmax
                    p1s.y = ymax
                    pspace(2) = p1s
                    p1s.y = ymin
                    pspace(3) = p1s
                    p1s.y = ymin - 1
                    p1s.x = (xmin + xmax) / 2
                    pspace(4) = p1s
                    p1s.y = ymin
                    p1s.x = xmin
                    pspace(5) = p1s
                    p1s.y = ymax
                    pspace(6) = p1s

                    Dravarel.MGDS.Cad.SelectObject()
                    ' The count of 7 must match the number of points filled into pspace(0) to
                    ' pspace(6).
                    Dravarel.MGDS.Cad.SetScanPoly(7, pspace)
                    ' Each hit is added to the selection. Names that differ from the main object's
                    ' name go into the prompt, and the links of every hit except the main object
                    ' are appended to Sketch1 as "layer,object," pairs.
                    If Dravarel.MGDS.Cad.ObjectScanPoly(Dravarel.MGDS.ScanPoly.On, "E", "FS:**") Then
                        Do
                            Dravarel.MGDS.Cad.SelectAdd()
                            ix1 = Dravarel.MGDS.Cad.GetCurLayLink()
                            ix2 = Dravarel.MGDS.Cad.GetCurObjLink()
                            Dim scanName As String = HECad.GetCurObjName()
                            If scanName <> Naiyoh2 Then
                                OKtmp = OKtmp & scanName & vbCrLf
                            End If

                            ' The main object is recognised only when both links match, so an
                            ' object with the same object link on another layer is still
                            ' collected.
                            If l1 <> ix1 OrElse l2 <> ix2 Then
                                Sketch1 = Sketch1 & ix1 & "," & ix2 & ","
                            End If
                        Loop While Dravarel.MGDS.Cad.ObjectNext
                    End If
                    ' The scan moved the current object, so the main object is made current again
                    ' before its attributes are written.
                    Dravarel.MGDS.Cad.CurLayLink(l1)
                    Dravarel.MGDS.Cad.CurObjLink(l2)

                    ' MsgBox returns 1 for OK, which the check below relies on together with a
                    ' non-empty Sketch1.
                    psign = MsgBox(OKtmp, vbOKCancel)

                    If Len(Sketch1) > 0 And psign = 1 Then

                        ' The trailing-comma pair list is stored as-is on the main object. The
                        ' parse loop below depends on that trailing comma to read the last object
                        ' link.
                        Dravarel.MGDS.Cad.AttVal("ROBJ", Sketch1)
                        Dravarel.MGDS.Cad.CurPriLink(1)
                        Dravarel.MGDS.Cad.GetCurPriPt(1, p1s)
                        Dravarel.MGDS.Cad.CurPriLink(2)
                        Dravarel.MGDS.Cad.GetCurPriPt(1, p2s)

                        ' For example, with Sketch1 "5,12,5,13,", the first pass reads layer 5 and
                        ' object 12, and t1 moves to 5. The second pass reads 5 and 13, and t1
                        ' moves to 10. The third pass finds no comma after 10 and exits.
                        t1 = 0
                        SL = 0
                        Do
                            t2 = InStr(t1 + 1, Sketch1, ",")
                            tmpint = InStr(t2 + 1, Sketch1, ",")
                            If t2 = 0 Then Exit Do
                            t1ei = Val(Trim(Mid(Sketch1, t1 + 1, t2 - t1)))
                            Dim t2ei As Integer = Val(Trim(Mid(Sketch1, t2 + 1, tmpint - t2)))
                            t1 = tmpint
                            Dravarel.MGDS.Cad.CurLayLink(t1ei)
                            Dravarel.MGDS.Cad.CurObjLink(t2ei)
                            ' Each partner gets the RDAI value saved from the main object before
                            ' MyProcessLine ran.
                            Dravarel.MGDS.Cad.AttVal("RDAI", savedRDAI)
                            Dravarel.MGDS.Cad.AttVal("RDNU", "C")
                            Dravarel.MGDS.Cad.GetAttVal("RDUW", PS1)
                            Dravarel.MGDS.Cad.GetAttVal("RDLG", PS2)
                            ' RDUW times RDLG divided by 1000 is added for each partner. For
                            ' example, 45 and 2000 add 90. CSng throws if either attribute is not
                            ' numeric, and the outer Catch then logs and rethrows.
                            SL = SL + CSng(PS1) * CSng(PS2) / 1000
                        Loop
                        Dravarel.MGDS.Cad.CurLayLink(l1)
                        Dravarel.MGDS.Cad.CurObjLink(l2)

                        ' The main object is current again and is marked with a fixed RDPT value.
                        ' Its own RDUW times RDLG divided by 1000 is added to the partners' total.
                        Rtmp = "まぐさ"
                        Dravarel.MGDS.Cad.AttVal("RDPT", Rtmp)
                        Dravarel.MGDS.Cad.GetAttVal("RDNU", PSN)
                        Dravarel.MGDS.Cad.GetAttVal("RDUW", PS1)
                        Dravarel.MGDS.Cad.GetAttVal("RDLG", PS2)
                        SL = SL + CSng(PS1) * CSng(PS2) / 1000
                        PS1 = CStr(SL)
                        ' The total is written with two decimals. For example, 90 from one partner
                        ' plus 45 from the main object is stored in RDSM as "135.00".
                        PS1 = Format(SL, "####0.00")
                        Dravarel.MGDS.Cad.AttVal("RDSM", PS1)

                    End If


                Next

                Dravarel.MGDS.Cad.SelectObject()
                Call ResetAngleAndScale()
            End Using
        Catch ex As Exception
            ' The exception is logged and rethrown unchanged, so the caller still sees the
            ' failure.
            Dump(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Merges shutter-box partners into each listed main object. Candidates come from a box below
    ''' the hook point. A candidate whose first primitive length matches the main object's width
    ''' within processLengthErr is ranked first and used as the reference for snapping. On OK, the
    ''' short end lines of each partner are snapped to the reference levels, nearby horizontal stubs
    ''' are deleted, and RDLG, RDNU and RDSM are written.
    ''' </summary>
    Private Sub Mnushutter_Click(sender As Object, e As EventArgs) Handles mnushutter.Click
        Dim lineLay As Integer, lineObj As Integer

        Try
            Dim L1 As Integer, L2 As Integer
            Dim l11 As Integer = 0, l22 As Integer = 0
            Dim ix1 As Integer, ix2 As Integer
            Dim xmin As Double, xmax As Double
            Dim ymin As Double, ymax As Double

            Dim t As Integer
            Dim t1ei As Integer = 0
            Dim t2ei As Integer

            Dim OKtmp, Rtmp, Rtmp2 As String
            Dim pspace(6) As Dravarel.MGDS.Cad.Vector
            Dim pspacey1, pspacey2 As Double
            Dim s1, s2 As Boolean
            Dim p1s, p2s As Dravarel.MGDS.Cad.Vector
            Dim t1, t2 As Integer
            Dim PS1, PS2, PS3, PS4 As String

            Dim SumPLG As Single
            Dim tmpint As Integer

            Dim lineLen As Double

            If SelList.Items.Count = 0 Then
                MsgBox("主となる胴縁を選択リストに入れてください")
                Exit Sub
            End If

            Using cv As New Dravarel.MGDS.Conversation
                cv.Start()

                Dravarel.MGDS.Cad.SelectObject()

                For t = SelList.Items.Count - 1 To 0 Step -1
                    Dim sitem As String = DirectCast(SelList.Items.Item(t), String)
                    Dim keta As Integer = InStr(sitem, ",")
                    Dim keta2 As Integer = InStr(keta + 1, sitem, ",")
                    Dim keta3 As Integer = InStr(keta2 + 1, sitem, ",")
                    ' The entry is parsed as in the lintel handler, giving the layer link from the
                    ' third field and the object link from the fourth.
                    L1 = Val(Trim(Mid(sitem, keta2 + 1, keta3 - keta2)))
                    L2 = Val(Trim(Mid(sitem, keta3 + 1)))
                    '起点を求める
                    Dravarel.MGDS.Cad.CurLayLink(L1)
                    Dravarel.MGDS.Cad.CurObjLink(L2)
                    Call SetMyAngleAndScale()
                    If Not MyProcessLine(lineLay, lineObj) Then
                        ' The name is cut after its first "mm" and ":NLErr" is appended. When
                        ' ":NLErr" is found at a nonzero position, a message is shown, the
                        ' conversation is stopped and the handler returns.
                        Rtmp = HECad.GetCurObjName()

                        t = InStr(Rtmp, "mm")
                        Rtmp = Strings.Left(Rtmp, t + 1)
                        Rtmp = Rtmp & ":NLErr"
                        If Rtmp.IndexOf(":NLErr") <> 0 Then
                            MsgBox("NLErrです。")
                            cv.Stop()
                            Exit Sub
                        End If

                        Dravarel.MGDS.Cad.CurObjName(Rtmp)
                        Exit Sub
                    End If

                    Dim onePt As Dravarel.MGDS.Cad.Vector = HECad.GetCurObjHook()
                    Rtmp = HECad.GetCurObjName()
                    Dravarel.MGDS.Cad.CurPriLink(1)
                    ' Primitive 1 of the main object gives the width that each candidate is
                    ' compared against in the scan below.
                    Dim shutterWidth As Double = HECad.GetCurPriLen()
                    ' The matched-strip links, the area total and the pair list are cleared for
                    ' each listed entry, so results never carry over between entries.
                    l11 = 0 : l22 = 0 : SumPLG = 0 : Rtmp2 = ""
                    OKtmp = Rtmp & "に合成するシャッターボックスの胴縁は" & vbCrLf & vbCrLf

                    ' The loopfinish flag, which is not set in this handler, ends the loop early.
                    ' Execution then goes to the final SelectObject and ResetAngleAndScale.
                    If loopfinish Then
                        Exit For
                    End If

                    Dravarel.MGDS.Cad.GetCurObjExtent(xmin, ymax, xmax, ymin)
                    If xmin > xmax Then
                        Dim tmpPos As Double
                        tmpPos = xmin
                        xmin = xmax
                        xmax = tmpPos
                    End If
                    ' The box spans the widened x range and runs from the hook y down to
                    ' processShutterTB below it. The top and bottom midpoints sit at the hook x
                    ' and bulge 1 unit outward.
                    xmin = xmin - processShutterRL
                    xmax = xmax + processShutterRL
                    ymax = onePt.y - processShutterTB
                    Dravarel.MGDS.Cad.SetColour(6)
                    Dravarel.MGDS.Cad.SetLineStyle("DEFAULT")
                    p1s.x = xmin
                    p1s.y = onePt.y
                    p1s.z = onePt.z
                    pspace(0) = p1s
                    p1s.x = onePt.x
                    p1s.y = onePt.y + 1
                    pspace(1) = p1s
                    p1s.x = xmax
                    p1s.y = onePt.y
                    pspace(2) = p1s
                    p1s.y = ymax
                    pspace(3) = p1s
                    p1s.x = onePt.x
                    p1s.y = ymax - 1
                    pspace(4) = p1s
                    p1s.x = xmin
                    p1s.y = ymax
                    pspace(5) = p1s
                    p1s.y = onePt.y
                    pspace(6) = p1s

                    Dravarel.MGDS.Cad.SelectObject()
                    ' These attributes are read while the main object is still current, so SumPLG
                    ' starts with the main object's own RDUW times RDLG divided by 1000.
                    Dravarel.MGDS.Cad.GetAttVal("RDUW", PS1)
                    Dravarel.MGDS.Cad.GetAttVal("RDLG", PS2)
                    SumPLG = CSng(PS1) * CSng(PS2) / 1000
                    Dravarel.MGDS.Cad.SetScanPoly(7, pspace)
                    If Dravarel.MGDS.Cad.ObjectScanPoly(Dravarel.MGDS.ScanPoly.On, "E", "FS:**") Then
                        Do
                            Dravarel.MGDS.Cad.SelectAdd()
                            ix1 = Dravarel.MGDS.Cad.GetCurLayLink()
                            ix2 = Dravarel.MGDS.Cad.GetCurObjLink()
                            Rtmp = HECad.GetCurObjName()
                            Dravarel.MGDS.Cad.GetAttVal("RDSN", PS1)
                            Dravarel.MGDS.Cad.GetAttVal("RDAI", PS2)
                            ' Only the object link is compared here. Any hit with a different
                            ' object link is listed and has its area added, whatever its width.
                            If L2 <> ix2 Then
                                Dravarel.MGDS.Cad.CurPriLink(1)
                                ' For example, with a width of 1800 and a processLengthErr of 5, a
                                ' candidate of 1803 is prepended to Rtmp2 and marked "*", while
                                ' 1810 is appended. If several candidates match, l11 and l22 keep
                                ' the last one, which also ends up first in Rtmp2.
                                If Math.Abs(HECad.GetCurPriLen() - shutterWidth) <= processLengthErr Then
                                    l11 = ix1
                                    l22 = ix2
                                    Rtmp2 = CStr(l11) & "," & CStr(l22) & "," & Rtmp2
                                    OKtmp = OKtmp & Rtmp & "  " & PS1 & " - " & PS2 & "*" & vbCrLf
                                Else
                                    Rtmp2 = Rtmp2 & CStr(ix1) & "," & CStr(ix2) & ","
                                    OKtmp = OKtmp & Rtmp & "  " & PS1 & " - " & PS2 & vbCrLf
                                End If
                                ' PS1 and PS2 are reused here. They have already been written into
                                ' the prompt line, so overwriting them with the width and length
                                ' does not change the message.
                                Dravarel.MGDS.Cad.GetAttVal("RDUW", PS1)
                                Dravarel.MGDS.Cad.GetAttVal("RDLG", PS2)
                                SumPLG = SumPLG + CSng(PS1) * CSng(PS2) / 1000
                            End If
                        Loop While Dravarel.MGDS.Cad.ObjectNext
                    End If
                    ' The main object is made current again, and RDPT is written before the
                    ' prompt, so it stays set even when the user cancels.
                    Dravarel.MGDS.Cad.CurLayLink(L1)
                    Dravarel.MGDS.Cad.CurObjLink(L2)

                    Rtmp = "シャッターボックス"
                    Dravarel.MGDS.Cad.AttVal("RDPT", Rtmp)

                    Dim Msg As MsgBoxResult
                    Msg = MsgBox(OKtmp, MsgBoxStyle.OkCancel)

                    ' Snapping and deletion happen only after OK, and only when at least one
                    ' candidate was collected.
                    If Len(Rtmp2) > 0 And Msg = MsgBoxResult.Ok Then

                        Dravarel.MGDS.Cad.AttVal("ROBJ", Rtmp2)
                        Dravarel.MGDS.Cad.CurPriLink(1)
                        Dravarel.MGDS.Cad.GetCurPriPt(1, p1s)
                        Dravarel.MGDS.Cad.CurPriLink(2)
                        Dravarel.MGDS.Cad.GetCurPriPt(1, p2s)
                        ' The first points of the main object's primitives 1 and 2 give the upper
                        ' level pspacey1 and the lower level pspacey2 for the snapping below.
                        If p1s.y > p2s.y Then
                            pspacey1 = p1s.y
                            pspacey2 = p2s.y
                        Else
                            pspacey1 = p2s.y
                            pspacey2 = p1s.y
                        End If
                        ' This is the first pass over each listed strip. Each end of a short
                        ' line primitive that lies within 15 of the upper or lower level is
                        ' moved onto that level, and s1 or s2, cleared as each strip's pass
                        ' starts, records which level this strip used.
                        ' VertexMove index 0 is the start point and 1 is the end point.
                        t1 = 0
                        Do
                            t2 = InStr(t1 + 1, Rtmp2, ",")
                            tmpint = InStr(t2 + 1, Rtmp2, ",")
                            If t2 = 0 Then Exit Do
                            t1ei = Val(Trim(Mid(Rtmp2, t1 + 1, t2 - t1)))
                            t2ei = Val(Trim(Mid(Rtmp2, t2 + 1, tmpint - t2)))
                            t1 = tmpint
                            Dravarel.MGDS.Cad.CurLayLink(t1ei)
                            Dravarel.MGDS.Cad.CurObjLink(t2ei)
                            s1 = False
                            s2 = False
                            Dravarel.MGDS.Cad.SelectPrim()
                            If Dravarel.MGDS.Cad.PrimScan("E") Then
                                Do
                                    If HECad.IsCurPriLineNP(2) Then
                                        Dravarel.MGDS.Cad.GetCurPriPt(1, p1s)
                                        Dravarel.MGDS.Cad.GetCurPriPt(2, p2s)
                                        If HECad.GetCurPriLen() < processShutterTB Then
                                            If Math.Abs(p1s.y - pspacey1) < 15 Then
                                                p1s.y = pspacey1
                                                Dravarel.MGDS.Cad.VertexMove(0, p1s, False)
                                                s1 = True
                                            ElseIf Math.Abs(p1s.y - pspacey2) < 15 Then
                                                p1s.y = pspacey2
                                                Dravarel.MGDS.Cad.VertexMove(0, p1s, False)
                                                s2 = True
                                            End If
                                            If Math.Abs(p2s.y - pspacey1) < 15 Then
                                                p2s.y = pspacey1
                                                Dravarel.MGDS.Cad.VertexMove(1, p2s, False)
                                                s1 = True
                                            ElseIf Math.Abs(p2s.y - pspacey2) < 15 Then
                                                p2s.y = pspacey2
                                                Dravarel.MGDS.Cad.VertexMove(1, p2s, False)
                                                s2 = True
                                            End If
                                        End If
                                    End If
                                Loop While Dravarel.MGDS.Cad.PrimNext
                            End If
                            ' The current object is set again so that PrimScan restarts from the
                            ' first primitive of the same strip for the cleanup pass.
                            Dravarel.MGDS.Cad.CurLayLink(t1ei)
                            Dravarel.MGDS.Cad.CurObjLink(t2ei)
                            If Dravarel.MGDS.Cad.PrimScan("E") Then
                                Do
                                    If HECad.IsCurPriLineNP(2) Then
                                        Dravarel.MGDS.Cad.GetCurPriPt(1, p1s)
                                        Dravarel.MGDS.Cad.GetCurPriPt(2, p2s)
                                        lineLen = HECad.GetCurPriLen()
                                        ' Only horizontal lines shorter than 100 are candidates. A
                                        ' line counts when it lies within 40 of a level that this
                                        ' strip snapped to, but not exactly on it. For example,
                                        ' with s1 set and pspacey1 at 2000, a stub at 1970 is
                                        ' selected and one at 2000 is kept.
                                        If p1s.y = p2s.y And lineLen < 100 Then
                                            If s1 AndAlso (Math.Abs(p1s.y - pspacey1) <= 40 And p1s.y <> pspacey1) Then
                                                Dravarel.MGDS.Cad.SelectAdd()
                                            End If
                                            If s2 AndAlso (Math.Abs(p1s.y - pspacey2) <= 40 And p1s.y <> pspacey2) Then
                                                Dravarel.MGDS.Cad.SelectAdd()
                                            End If
                                        End If
                                    End If
                                Loop While Dravarel.MGDS.Cad.PrimNext
                                ' The selected stubs of this strip are deleted together, and only
                                ' when the cleanup pass selected at least one.
                                If Dravarel.MGDS.Cad.GetNumSelPrim > 0 Then
                                    Dravarel.MGDS.Cad.DeleteSelection()
                                End If
                            End If
                        Loop
                        ' When a width match was found, its primitives 1 and 2 replace the main
                        ' object's as the upper and lower levels. Every other listed strip is then
                        ' snapped and cleaned again against those levels.
                        If l22 > 0 Then
                            Dravarel.MGDS.Cad.CurLayLink(l11)
                            Dravarel.MGDS.Cad.CurObjLink(l22)
                            Dravarel.MGDS.Cad.CurPriLink(1)
                            Dravarel.MGDS.Cad.GetCurPriPt(1, p1s)
                            Dravarel.MGDS.Cad.CurPriLink(2)
                            Dravarel.MGDS.Cad.GetCurPriPt(1, p2s)
                            If p1s.y > p2s.y Then
                                pspacey1 = p1s.y
                                pspacey2 = p2s.y
                            Else
                                pspacey1 = p2s.y
                                pspacey2 = p1s.y
                            End If
                            t1 = 0
                            Do
                                t2 = InStr(t1 + 1, Rtmp2, ",")
                                tmpint = InStr(t2 + 1, Rtmp2, ",")
                                If t2 = 0 Then Exit Do
                                t1ei = Val(Trim(Mid(Rtmp2, t1 + 1, t2 - t1)))
                                t2ei = Val(Trim(Mid(Rtmp2, t2 + 1, tmpint - t2)))
                                t1 = tmpint
                                ' The matched strip is skipped because it defines the levels. As
                                ' in the scan, only the object link is compared.
                                If t2ei <> l22 Then
                                    Dravarel.MGDS.Cad.CurLayLink(t1ei)
                                    Dravarel.MGDS.Cad.CurObjLink(t2ei)
                                    s1 = False
                                    s2 = False
                                    Dravarel.MGDS.Cad.SelectPrim()
                                    If Dravarel.MGDS.Cad.PrimScan("E") Then
                                        Do
                                            If HECad.IsCurPriLineNP(2) Then
                                                Dravarel.MGDS.Cad.GetCurPriPt(1, p1s)
                                                Dravarel.MGDS.Cad.GetCurPriPt(2, p2s)
                                                ' This pass uses <= where the first pass used <, so
                                                ' a line exactly processShutterTB long is snapped
                                                ' here too.
                                                If HECad.GetCurPriLen() <= processShutterTB Then
                                                    If Math.Abs(p1s.y - pspacey1) < 15 Then
                                                        p1s.y = pspacey1
                                                        Dravarel.MGDS.Cad.VertexMove(0, p1s, False)
                                                        s1 = True
                                                    ElseIf Math.Abs(p1s.y - pspacey2) < 15 Then
                                                        p1s.y = pspacey2
                                                        Dravarel.MGDS.Cad.VertexMove(0, p1s, False)
                                                        s2 = True
                                                    End If
                                                    If Math.Abs(p2s.y - pspacey1) < 15 Then
                                                        p2s.y = pspacey1
                                                        Dravarel.MGDS.Cad.VertexMove(1, p2s, False)
                                                        s1 = True
                                                    ElseIf Math.Abs(p2s.y - pspacey2) < 15 Then
                                                        p2s.y = pspacey2
                                                        Dravarel.MGDS.Cad.VertexMove(1, p2s, False)
                                                        s2 = True
                                                    End If
                                                End If
                                            End If
                                        Loop While Dravarel.MGDS.Cad.PrimNext
                                    End If
                                    Dravarel.MGDS.Cad.CurLayLink(t1ei)
                                    Dravarel.MGDS.Cad.CurObjLink(t2ei)
                                    If Dravarel.MGDS.Cad.PrimScan("E") Then
                                        Do
                                            If HECad.IsCurPriLineNP(2) Then
                                                Dravarel.MGDS.Cad.GetCurPriPt(1, p1s)
                                                Dravarel.MGDS.Cad.GetCurPriPt(2, p2s)
                                                lineLen = HECad.GetCurPriLen()
                                                If p1s.y = p2s.y And lineLen < 100 Then
                                                    If s1 AndAlso (Math.Abs(p1s.y - pspacey1) <= 40 And p1s.y <> pspacey1) Then
                                                        Dravarel.MGDS.Cad.SelectAdd()
                                                    End If
                                                    If s2 AndAlso (Math.Abs(p1s.y - pspacey2) <= 40 And p1s.y <> pspacey2) Then
                                                        Dravarel.MGDS.Cad.SelectAdd()
                                                    End If
                                                End If
                                            End If
                                        Loop While Dravarel.MGDS.Cad.PrimNext
                                        If Dravarel.MGDS.Cad.GetNumSelPrim > 0 Then
                                            Dravarel.MGDS.Cad.DeleteSelection()
                                        End If
                                    End If
                                End If
                                ' RDLG is written from the current object's primitive 1 for every
                                ' listed entry. For the l22 entry, which comes first in Rtmp2, the
                                ' current object is still the one made current before the levels
                                ' were read.
                                Dravarel.MGDS.Cad.CurPriLink(1)
                                PS3 = Format(HECad.GetCurPriLen, "####0.00")
                                Dravarel.MGDS.Cad.AttVal("RDLG", PS3)
                                Dravarel.MGDS.Cad.AttVal("RDNU", "C")
                            Loop
                        End If

                        ' The main object receives RDSM, formatted with two decimals. The total
                        ' covers its own area and every scanned candidate, not only those in
                        ' Rtmp2's matched part.
                        Dravarel.MGDS.Cad.CurLayLink(L1)
                        Dravarel.MGDS.Cad.CurObjLink(L2)
                        PS4 = Format(SumPLG, "####0.00")
                        Dravarel.MGDS.Cad.AttVal("RDSM", PS4)

                    End If


                Next

                Dravarel.MGDS.Cad.SelectObject()
                Call ResetAngleAndScale()
            End Using
        Catch ex As Exception
            Dump(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds an OutputSketch for this form and runs its Main. Failures are logged by Dump and
    ''' rethrown.
    ''' </summary>
    Private Sub MnuoutputSketch_Click(sender As Object, e As EventArgs) Handles mnuoutputSketch.Click
        Try
            Dim sketchOutput As New OutputSketch
            sketchOutput.Main(Me)

        Catch ex As Exception
            Dump(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' True when either value has more than one character. For example, "" and "1" give False, and
    ''' "12" with "" gives True.
    ''' </summary>
    Private Shared Function IsComposited3D(ByVal rdwi As String, ByVal rdhi As String) As Boolean
        Return Len(rdwi) > 1 OrElse Len(rdhi) > 1
    End Function

    ''' <summary>
    ''' The columns are 5100 units wide, so the right edge is the left edge plus one column.
    ''' </summary>
    Private Shared Function GetXHi(ByVal xlo As Single) As Single
        Return xlo + 5100
    End Function

    ''' <summary>
    ''' Uses floating division, so the column count can be fractional. For example, with ScaleLeft
    ''' 0, ScaleWidth 20400 and lineNum 1, (4 - 1) * 5100 - 567 gives 14733, and GetXHi then gives
    ''' 19833.
    ''' </summary>
    Private Shared Function GetXLo(ByVal lineNum As Integer, ByVal printer As PowerPacks.Printing.Compatibility.VB6.Printer) As Single
        Return printer.ScaleLeft + (printer.ScaleWidth / 5100 - lineNum) * 5100 - 567
    End Function

    ''' <summary>
    ''' The first three characters of tmpPrc choose the offsets, and the Y value is based on xPos.
    ''' For example, with xOrg 1000 and flange 50, "5(P1" gives X 1163 and Y xPos - 800. Any prefix
    ''' not listed places the name 567 right of xOrg at xPos - 850.
    ''' </summary>
    Private Shared Function GetPieceNamePositionRight(ByVal tmpPrc As String, ByVal xOrg As Double, ByVal xPos As Double, ByVal flange As Double) As Dravarel.MGDS.Cad.Vector

        Dim xy As Dravarel.MGDS.Cad.Vector

        Select Case Strings.Left(tmpPrc, 3)

            Case "5(P", "5(W", "7(P", "7(W"

                xy.X = xOrg + flange + 113
                xy.Y = xPos - 800

            Case "6(P", "6(W", "8(P", "8(W"

                xy.X = xOrg + flange + 113
                xy.Y = xPos - 1050

            Case Else

                xy.X = xOrg + 567
                xy.Y = xPos - 850
        End Select

        Return xy

    End Function

    ''' <summary>
    ''' Mirrors GetPieceNamePositionRight. The flange and the 113 or 567 offset are subtracted from
    ''' xOrg, and the same Y offsets are used for each prefix group.
    ''' </summary>
    Private Shared Function GetPieceNamePositionLeft(ByVal tmpPrc As String, ByVal xOrg As Double, ByVal xPos As Double, ByVal flange As Double) As Dravarel.MGDS.Cad.Vector

        Dim xy As Dravarel.MGDS.Cad.Vector

        Select Case Strings.Left(tmpPrc, 3)

            Case "5(P", "5(W", "7(P", "7(W"

                xy.X = xOrg - flange - 113
                xy.Y = xPos - 800

            Case "6(P", "6(W", "8(P", "8(W"

                xy.X = xOrg - flange - 113
                xy.Y = xPos - 1050

            Case Else

                xy.X = xOrg - 567
                xy.Y = xPos - 850
        End Select

        Return xy

    End Function

    ''' <summary>
    ''' Clears the selection, sets the character style, and creates text such as "p:12" for piece 12
    ''' at pos. The options string is passed through, empty by default.
    ''' </summary>
    Private Shared Sub DrawPieceName(ByVal charStyle As String, ByVal pieceNo As Integer, ByVal pos As Dravarel.MGDS.Cad.Vector, Optional ByVal options As String = "")

        Dravarel.MGDS.Cad.DeselectAll()
        Dravarel.MGDS.Cad.SetCharStyle(charStyle)
        Dravarel.MGDS.Cad.CreateTextEx("p:" & pieceNo, pos, options)

    End Sub


End Class
