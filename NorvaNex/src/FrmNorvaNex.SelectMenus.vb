' Reads the CAD selection through Dravarel.MGDS and mirrors it into the SelList list box, searches
' objects into ObjList, shows primitive details and prints the list. Every handler that touches
' the CAD opens a Conversation and calls Start. It then sets the current layer, object and
' primitive links through Cad and reports any ApiException in a message box. List entries are
' comma-separated text ending in the numeric layer, object and, for primitives, primitive links.
' Deselect and select-all parse those links back out, so entry formats and parsers must change
' together. Deselect and show-selection require OptMode to agree with Cad.GetSelectMode.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Dravarel.MGDS
Imports System.Text


Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds SelList from the current primitive selection, keeping only primitives with exactly
    ''' three points whose first bulge radius rounds to a nonzero integer. Entries have the
    ''' four-comma layout "layer,name/TYPE length unit, llink, vlink, plink" that MnuDeselect_Click
    ''' parses in primitive mode.
    ''' </summary>
    Private Sub MnuFindCircle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFindCircle.Click
        Try
            Using conv As New Dravarel.MGDS.Conversation()
                conv.Start()
                SelList.Items.Clear()
                '追加部分
                Dim NumPri, i As Integer
                ' NumPri must be above zero and below MAX_NUMSEL; otherwise the list stays empty,
                ' a message is shown and, in object mode, the CAD is switched back with
                ' SelectObject.
                NumPri = Cad.GetNumSelPrim
                Dim myrad As Double
                Dim unitname As String = HECad.GetSetUnits()
                If NumPri > 0 And NumPri < MAX_NUMSEL Then
                    ' ReDim with NumPri gives indices 0 to NumPri, one more slot than the loop
                    ' reads.
                    ReDim selprmlist(NumPri)
                    Cad.GetPriSelections(NumPri, selprmlist)
                    ' SelectPrim is called after the selections are copied, and only primitives
                    ' that pass both filters below get SelectAdd.
                    Cad.SelectPrim()
                    Dim bulge As Cad.Vector 'ダミー
                    For i = 0 To NumPri - 1
                        ' Setting the layer, object and primitive link in this order makes the
                        ' following GetCurPri and HECad calls refer to this selected primitive.
                        Cad.CurLayLink(selprmlist(i).llink)
                        Cad.CurObjLink(selprmlist(i).vlink)
                        Cad.CurPriLink(selprmlist(i).plink)

                        If Cad.GetCurPriNP <> 3 Then
                            Continue For
                        End If

                        ' bulge is only a placeholder; only the radius of bulge 1 is tested. CInt
                        ' rounds, so 0.4 gives 0 and is skipped, while 2.7 gives 3 and is kept.
                        Cad.GetCurPriBulge(1, bulge, myrad)
                        If CInt(myrad) = 0 Then
                            Continue For
                        End If

                        Dim laynam As String = HECad.GetCurLayName()
                        Dim bltname As String = HECad.GetCurObjName()
                        Dim typename As String = HECad.GetCurPriType()
                        Dim priLen As Double = HECad.GetCurPriLen
                        ' Str puts a leading space before non-negative numbers, so links 4, 12 and
                        ' 7 appear as ", 4, 12, 7"; the deselect parser trims these spaces.
                        SelList.Items.Add(laynam & "," & bltname & "/" & typename & Str(priLen) &
                                          unitname & "," & Str(selprmlist(i).llink) & "," & Str(selprmlist(i).vlink) & "," & Str(selprmlist(i).plink))
                        Cad.SelectAdd()
                    Next i
                Else
                    MsgBox("線が選択されていないか、線の数が８０００本を越えているため取り扱いできません")
                    If OptMode.Checked = True Then
                        Cad.SelectObject()
                    End If
                End If
            End Using
        Catch ex As Dravarel.MGDS.ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            ' Finally sets the count even when an API call failed part-way, so the label matches
            ' the entries actually added.
            lblselno.Text = Str(SelList.Items.Count)
        End Try

    End Sub


    ''' <summary>
    ''' Removes the highlighted SelList entries from both the list and the CAD selection. If the CAD
    ''' selection mode does not match OptMode, it switches the mode, shows a message and leaves
    ''' without removing anything.
    ''' </summary>
    Private Sub MnuDeselect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeselect.Click
        Try
            Dim i, c1, c2, c3 As Integer
            Using conv As New Dravarel.MGDS.Conversation()
                conv.Start()
                If OptMode.Checked Then
                    If Cad.GetSelectMode <> Dravarel.MGDS.SelectionMode.Obj Then
                        MsgBox("MicroGDSを物モードにしてください")
                        Cad.SelectObject()
                        ' Stop is called before Exit Sub; the Using block still disposes the
                        ' conversation on the way out.
                        conv.Stop()
                        Exit Sub
                    End If
                    ' Walking from the last index down lets RemoveAt drop an entry without
                    ' shifting the indices still to be visited.
                    i = SelList.Items.Count - 1
                    Do While i >= 0
                        If SelList.GetSelected(i) Then
                            Dim str As String = SelList.Items(i)
                            ' For an object entry "L1,Beam, 4, 12", c1 is the second comma and c2
                            ' the third. Mid gives " 4," and Val stops at the comma, yielding
                            ' layer 4, while the rest " 12" yields object 12.
                            c1 = InStr(InStr(str, ",") + 1, str, ",")  'layer/name 間
                            c2 = InStr(c1 + 1, str, ",")    'name/llink 間
                            Cad.CurLayLink(Val(Trim(Mid(str, c1 + 1, c2 - c1))))
                            Cad.CurObjLink(Val(Trim(Mid(str, c2 + 1))))
                            ' An object that is not yet selected is added first, so SelectRemove
                            ' always acts on a selected object.
                            If Cad.IsCurObjSelected = 0 Then
                                Cad.SelectAdd()
                            End If
                            Cad.SelectRemove()
                            SelList.Items.RemoveAt(i)
                        End If
                        i = i - 1
                    Loop
                Else
                    If Cad.GetSelectMode = Dravarel.MGDS.SelectionMode.Obj Then
                        MsgBox("MicroGDSを線モードにしてください")
                        Cad.SelectPrim()
                        conv.Stop()
                        Exit Sub
                    End If
                    i = SelList.Items.Count - 1
                    Do While i >= 0
                        If SelList.GetSelected(i) Then
                            Dim str As String = SelList.Items(i)
                            c1 = InStr(InStr(str, ",") + 1, str, ",")  'layer/name 間
                            c2 = InStr(c1 + 1, str, ",")    'name/llink 間
                            c3 = InStr(c2 + 1, str, ",")    'llink/plink間
                            ' An object-mode entry has no fourth comma, so c3 is 0 and the loop
                            ' stops with a message. Entries already removed stay removed.
                            If c2 = 0 Or c3 = 0 Then
                                MsgBox("選択リストが線モードのデータになっていません")
                                Exit Do
                            End If
                            Cad.CurLayLink(Val(Trim(Mid(str, c1 + 1, c2 - c1))))
                            Cad.CurObjLink(Val(Trim(Mid(str, c2 + 1, c3 - c2))))
                            Cad.CurPriLink(Val(Trim(Mid(str, c3 + 1))))
                            ' Same pairing as in object mode: an unselected primitive is added
                            ' first so SelectRemove acts on a selected one.
                            If Not Cad.IsCurPriSelected Then
                                Cad.SelectAdd()
                            End If
                            Cad.SelectRemove()
                            SelList.Items.RemoveAt(i)
                        End If
                        i = i - 1
                    Loop
                End If
            End Using
        Catch ex As Dravarel.MGDS.ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
        ' The label is set after the Try, so it also runs after an API error; the early Exit Sub
        ' paths skip it.
        lblselno.Text = SelList.Items.Count
    End Sub


    ''' <summary>
    ''' Fills ObjList with the objects found by ObjectScanArea, using the Txtlook text as criterion.
    ''' Entries are "layer,name, llay, lobj", the layout MnuSelectAllObject_Click parses.
    ''' </summary>
    Private Sub ShowSearchedObjects()
		Dim layname As String
		Dim bltname As String
		Try
            Using conv As New Dravarel.MGDS.Conversation
                conv.Start()
                ObjList.Items.Clear()
                ' Layer link 1 is made current and ResetLayer is called before the scan starts.
                Cad.CurLayLink(1)
                Cad.ResetLayer()
                '広範囲に検索する
                Dim RealExtentsize As Double = HECad.GetExtentSize()
                Dim axesscale As Double = HECad.GetSetAxesScale()
                RealExtentsize = RealExtentsize * axesscale
                If Cad.ObjectScanArea("E", Txtlook.Text, -RealExtentsize, RealExtentsize, RealExtentsize, -RealExtentsize) Then
                    ' The first object is already current when ObjectScanArea returns True, so a
                    ' post-test loop records it before ObjectNext advances. A False return leaves
                    ' the list empty.
                    Do
                        Dim llay As Integer = Cad.GetCurLayLink()
                        Dim lobj As Integer = Cad.GetCurObjLink()
                        layname = HECad.GetCurLayName()
                        bltname = HECad.GetCurObjName()
                        ObjList.Items.Add(layname & "," & bltname & "," & Str(llay) & "," & Str(lobj))
                    Loop While Cad.ObjectNext()
                End If
            End Using


        Catch ex As Dravarel.MGDS.ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            ' Finally hides the search label and text box again, whether or not the scan failed.
            lblobjno.Text = Str(ObjList.Items.Count)

            SearchCriteriaControlsVisible(False)
        End Try

    End Sub


    Private Sub MnuShowObject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowObject.Click
        ShowSearchedObjects()
    End Sub

    ''' <summary>
    ''' Shows or hides the search criterion controls; focus moves to the text box only when they are
    ''' shown.
    ''' </summary>
    Private Sub SearchCriteriaControlsVisible(visible As Boolean)
        Label6.Visible = visible
        Txtlook.Visible = visible
        If (visible) Then
            Txtlook.Focus()
        End If
    End Sub

    Private Sub MnuReferSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReferSetup.Click
        SearchCriteriaControlsVisible(True)
	End Sub

    ''' <summary>
    ''' Selects in the CAD every object listed in ObjList (object mode) or every primitive of those
    ''' objects (primitive mode), rebuilding SelList to match. ObjList must have been filled by the
    ''' object search first.
    ''' </summary>
    Private Sub MnuSelectAllObject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAllObject.Click
        If ObjList.Items.Count < 1 Then
            MsgBox("対象リストに物がありません。対象リストの検索(F3)を実行してください。")
            Exit Sub
        End If
        Try
            Using conv As New Dravarel.MGDS.Conversation()
                conv.Start()
                SelList.Items.Clear()
                ' DeselectAll runs before SelectObject, which the existing comment below relies
                ' on.
                Cad.DeselectAll()
                If OptMode.Checked Then
                    Dim bltname As String = ""
                    ' The inner Try stops the object loop at the first API error, keeping the
                    ' entries added so far. Afterwards the outer Finally still runs.
                    Try
                        'ディセレクトされていることが前提
                        Cad.SelectObject()
                        Dim i As Integer
                        For i = 0 To ObjList.Items.Count - 1
                            Dim entry As String = ObjList.Items(i)
                            Dim c1 As Integer
                            Dim c2 As Integer
                            ' Parsing follows ObjList's "layer,name, llay, lobj" layout: the text
                            ' between the second and third commas is the layer link, and the rest
                            ' is the object link.
                            c1 = InStr(InStr(entry, ",") + 1, entry, ",")  'layer/name 間
                            c2 = InStr(c1 + 1, entry, ",")    'name/llink 間
                            Cad.CurLayLink(Val(Trim(Mid(entry, c1 + 1, c2 - c1))))
                            Cad.CurObjLink(Val(Trim(Mid(entry, c2 + 1))))
                            Cad.SelectAdd()
                            Dim lly As Integer = Cad.GetCurLayLink
                            Dim blt As Integer = Cad.GetCurObjLink
                            Dim laynam As String = HECad.GetCurLayName
                            bltname = HECad.GetCurObjName()
                            ' Missing attributes default to empty, so an object with neither
                            ' attribute is listed as "name(-)".
                            Dim rdai As String = HECad.GetAttributeOrDefault("RDAI", "")
                            Dim rdsn As String = HECad.GetAttributeOrDefault("RDSN", "")
                            bltname = bltname & "(" & rdsn & "-" & rdai & ")"
                            SelList.Items.Add(laynam & "," & bltname & "," & Str(lly) & "," & Str(blt))
                        Next i
                    Catch ex As Dravarel.MGDS.ApiException
                        ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                    End Try
                ElseIf OptPrim.Checked Then
                    Dim unitname As String = HECad.GetSetUnits()
                    ' The loop yields with DoEvents, so other UI events can set loopfinish while
                    ' it runs. It is cleared here and tested after every primitive; when it is
                    ' True, the bar is torn down and the method leaves at once.
                    loopfinish = False
                    ' The bar's maximum is the last ObjList index, matching the Value set on each
                    ' pass.
                    SetupProgressBar(ObjList.Items.Count - 1)

                    For i As Integer = 0 To ObjList.Items.Count - 1
                        System.Windows.Forms.Application.DoEvents()
                        ProgressBar.Value = i
                        Dim entry As String = ObjList.Items(i)
                        Dim c1 As Integer
                        Dim c2 As Integer
                        c1 = InStr(InStr(entry, ",") + 1, entry, ",")  'layer/name 間
                        c2 = InStr(c1 + 1, entry, ",")    'name/llink 間
                        Cad.CurLayLink(Val(Trim(Mid(entry, c1 + 1, c2 - c1))))
                        Cad.CurObjLink(Val(Trim(Mid(entry, c2 + 1))))
                        Dim llay As Integer = Cad.GetCurLayLink
                        Dim lobj As Integer = Cad.GetCurObjLink
                        Dim laynam As String = HECad.GetCurLayName
                        Dim bltnam As String = HECad.GetCurObjName
                        ' After PrimScan, GetCurPriLink is read until it is zero or below, with
                        ' PrimNext moving to the next primitive each time.
                        Cad.PrimScan("E")
                        Do
                            Dim lpri As Integer = Cad.GetCurPriLink
                            If lpri <= 0 Then Exit Do
                            Dim pritype As String = HECad.GetCurPriType()
                            Dim selfile As String


                            If pritype = "LINE" Then
                                Dim prilen As Double = HECad.GetCurPriLen
                                Dim numpt As Integer = Cad.GetCurPriNP
                                ' "{0,5:####0}" rounds the length to a whole number right-aligned
                                ' in five characters. For example, 123.6 gives "  124", so an
                                ' entry reads like "L1,BeamLINE pt=2  124mm,4,12,7", with no
                                ' spaces before the links, unlike Str.
                                selfile = String.Format("{0},{1}{2} pt={3}{4}{5},{6},{7},{8}",
                                                laynam, bltnam, pritype, numpt, String.Format("{0,5:####0}", prilen), unitname, llay, lobj, lpri)
                            Else
                                selfile = String.Format("{0},{1}{2},{3},{4},{5}", laynam, bltnam, pritype, llay, lobj, lpri)
                            End If
                            Cad.SelectAdd()
                            SelList.Items.Add(selfile)
                            Cad.PrimNext()
                            System.Windows.Forms.Application.DoEvents()

                            If loopfinish Then
                                TeardownProgressBar()
                                conv.Stop()
                                ' Exit Sub passes through Finally, so the bar is torn down again
                                ' and the title is reset, but the count label at the end is not
                                ' updated.
                                Exit Sub
                            End If
                        Loop
                    Next i
                End If
            End Using
        Catch ex As Dravarel.MGDS.ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            TeardownProgressBar()
            Me.Focus()
            Text = editFilename
        End Try
        ' This runs after Finally, including after an API error caught above.
        lblselno.Text = Str(SelList.Items.Count)

    End Sub


    Private Sub MnuSelectPrim_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectPrim.Click
        SetRadioButtonsBySelectionMode(Dravarel.MGDS.SelectionMode.Prim)
	End Sub

    Private Sub MnuSelectObject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectObject.Click
        SetRadioButtonsBySelectionMode(Dravarel.MGDS.SelectionMode.Obj)
	End Sub

    ''' <summary>
    ''' Lists the current CAD selection in SelList: objects in object mode, primitives in primitive
    ''' mode. When the CAD mode does not match OptMode, it switches the mode, shows a message and
    ''' leaves.
    ''' </summary>
    Private Sub MnuShowSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowSelect.Click
		Dim rdai As String = ""
		Dim rdsn As String = ""
		Dim laynam As String
		Dim bltnam As String
		Dim pritype As String
		Dim llay As Integer
        Dim lobj As Integer
		Dim lpri As Integer
		Dim numpt As Integer
		Dim Point1 As Cad.Vector
		Dim Point2 As Cad.Vector
        Dim type As String = ""
        Dim unitname As String
		Try
            Using conv As New Dravarel.MGDS.Conversation()
                conv.Start()
                SelList.Items.Clear()
                If OptMode.Checked Then
                    '何故か物モードにするコードを追加
                    If Cad.GetSelectMode <> Dravarel.MGDS.SelectionMode.Obj Then
                        MsgBox("マイクロGDSをオブジェクト（物体）モードにしてください。")
                        Cad.SelectObject()
                        conv.Stop()
                        Exit Sub
                    End If
                    'オブジェクトの選択数を調べセレクトリストを作成

                    Dim ObjNUM As Integer
                    ' ReDim with ObjNUM allocates one spare slot at index ObjNUM beyond what the
                    ' loop reads.
                    ObjNUM = Cad.GetNumSelObj
                    If ObjNUM > 0 Then
                        ReDim selobjlist(ObjNUM)
                        Cad.GetObjSelections(ObjNUM, selobjlist)
                        Dim i As Integer
                        For i = 0 To ObjNUM - 1
                            Cad.CurLayLink(selobjlist(i).llink)
                            Cad.CurObjLink(selobjlist(i).vlink)

                            laynam = HECad.GetCurLayName()
                            bltnam = HECad.GetCurObjName()
                            ' Only objects whose names start with "FS:" get the "(RDSN-RDAI)"
                            ' suffix, and only when RDAI is non-empty.
                            If Strings.Left(bltnam, 3) = "FS:" Then
                                Cad.GetAttVal("RDAI", rdai)
                                If Not String.IsNullOrEmpty(rdai) Then
                                    Cad.GetAttVal("RDSN", rdsn)
                                    bltnam = bltnam & "(" & rdsn & "-" & rdai & ")"
                                End If
                            End If
                            SelList.Items.Add(laynam & "," & bltnam & "," & Str(selobjlist(i).llink) & "," & Str(selobjlist(i).vlink))
                        Next i
                    Else
                        MsgBox("胴縁が選択されていません")
                    End If
                Else
                    '線モードにするコードを追加
                    If Cad.GetSelectMode() = Dravarel.MGDS.SelectionMode.Obj Then
                        MsgBox("マイクロGDSを線モードにしてください。")
                        Cad.SelectPrim()
                        conv.Stop()
                        Exit Sub
                    End If
                    'プリミティブの選択数を調べセレクトリストを作成
                    Dim primNUM As Integer
                    primNUM = Cad.GetNumSelPrim
                    unitname = HECad.GetSetUnits
                    ' The same count limits apply as in MnuFindCircle_Click: a count of zero, or
                    ' MAX_NUMSEL and above, shows a message and leaves the list empty.
                    If primNUM > 0 And primNUM < MAX_NUMSEL Then
                        ReDim selprmlist(primNUM)
                        Cad.GetPriSelections(primNUM, selprmlist)
                        Dim i As Integer
                        For i = 0 To primNUM - 1
                            Cad.CurLayLink(selprmlist(i).llink)
                            Cad.CurObjLink(selprmlist(i).vlink)
                            Cad.CurPriLink(selprmlist(i).plink)
                            llay = Cad.GetCurLayLink()
                            lobj = Cad.GetCurObjLink()
                            lpri = Cad.GetCurPriLink()
                            laynam = HECad.GetCurLayName()
                            bltnam = HECad.GetCurObjName()
                            pritype = HECad.GetCurPriType()
                            If pritype = "LINE" Then
                                Dim prilen As Double = HECad.GetCurPriLen
                                Cad.GetCurPriPt(1, Point1)
                                Cad.GetCurPriPt(2, Point2)
                                numpt = Cad.GetCurPriNP()
                                If numpt >= 3 Then
                                    ' The entry layout is "layer,nameLINE pt=N
                                    ' lengthunit,llay,lobj,lpri"; other primitive types leave out
                                    ' the point count and length.
                                    type = laynam & "," & bltnam & pritype & " pt=" & numpt & String.Format("{0,5:####0}", prilen) & unitname & "," & llay & "," & lobj & "," & lpri
                                Else
                                    type = laynam & "," & bltnam & pritype & " pt=" & numpt & String.Format("{0,5:####0}", prilen) & unitname & "," & llay & "," & lobj & "," & lpri

                                End If
                            Else
                                type = laynam & "," & bltnam & pritype & "," & llay & "," & lobj & "," & lpri
                            End If
                            SelList.Items.Add(type)
                            ' The test follows the Add, so the entry at index MAX_SELLIST + 1 is
                            ' still added before the loop stops, giving at most MAX_SELLIST + 2
                            ' entries.
                            If i > MAX_SELLIST Then
                                MsgBox("メモリ保護のため選択リストにはこれ以上入れられません")
                                Exit For
                            End If
                        Next i
                    Else
                        MsgBox("線が選択されていません")
                    End If
                End If
            End Using
		Catch ex As Dravarel.MGDS.ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            lblselno.Text = Str(SelList.Items.Count)
        End Try
	End Sub

    ''' <summary>
    ''' Shows the current object's scale, hook point and axes, then each primitive's link and
    ''' content: point coordinates for LINE, the string for TEXT, otherwise the type name. The text
    ''' is cut off once it passes 1000 characters.
    ''' </summary>
    Private Sub MnuLineData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLineData.Click
        Dim txt As String = ""
        Dim primCount As Integer = 0
        Dim numpt As Integer
        Dim val As String = ""
        Try
            Using conv As New Dravarel.MGDS.Conversation()
                conv.Start()
                ' GetCurrentData runs first; the hook, axes and scale read next belong to the
                ' current object.
                GetCurrentData()
                Dim cur_objhook As Cad.Vector
                Dim cur_objaxes As Cad.Vector
                Dim cur_objscale As Double
                cur_objhook = HECad.GetCurObjHook
                cur_objaxes = HECad.GetCurObjAxes
                cur_objscale = HECad.GetCurObjScale
                val = "オブジェクト固有縮尺:" + Format(cur_objscale, "Fixed")
                val = val + "  原点( X,Y,Z)=(" & Format(cur_objhook.x, "Fixed") & "," & Format(cur_objhook.y, "Fixed") & "," & Format(cur_objhook.z, "Fixed") & ")"
                val = val + "  座標軸( X,Y,Z)=(" & Str(cur_objaxes.x) & "," & Str(cur_objaxes.y) & "," & Str(cur_objaxes.z) & ")"
                val = val + vbLf & vbCr
                Cad.PrimScan("E")
                Do
                    Dim cur_prim As Integer = Cad.GetCurPriLink
                    ' Exit Try on a link of zero or below skips the cut-off notice and goes
                    ' straight to Finally, so the notice appears only when the length limit ended
                    ' the loop.
                    If cur_prim <= 0 Then Exit Try
                    primCount = primCount + 1
                    val = val + "線番号" & Str(cur_prim) & ":" & ControlChars.Tab
                    Dim prim As String = HECad.GetCurPriType
                    If prim = "LINE" Then
                        'numptに線数ではなく点数が返される
                        numpt = Cad.GetCurPriNP
                        ' Point indices run from 1 up to GetCurPriNP and are written as x/y/z
                        ' groups separated by commas and tabs.
                        For i As Integer = 1 To numpt
                            Dim XYZ As Cad.Vector
                            Cad.GetCurPriPt(i, XYZ)
                            val = val + Str(XYZ.x) + "/"
                            val = val + Str(XYZ.y) + "/"
                            val = val + Str(XYZ.z) + "," & ControlChars.Tab

                        Next i
                    ElseIf prim = "TEXT" Then
                        Cad.GetCurPriText(txt)
                        val = val + txt
                    Else
                        val = val + prim
                    End If
                    val = val + vbLf & vbCr
                    Cad.PrimNext()
                Loop While Len(val) <= 1000
                val = val + "強制終了！　これ以上は表示しきれません"
            End Using

        Catch ex As Dravarel.MGDS.ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            ' Finally shows the message with the primitive count even after an API error, then
            ' selects the first lstAtt entry if the list has items and none is selected.
            val = val + "プリミティブ数:" & Str(primCount)
            MsgBox(val, , "プリミティブ情報")
            If lstAtt.SelectedIndex = -1 And lstAtt.Items.Count() > 0 Then
                lstAtt.SelectedIndex = 0
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prints the SelList entries on a VB6-compatible printer, with a header holding the
    ''' HECad.GetSetData text and the page number on each new page. When the list is empty it only
    ''' shows a message.
    ''' </summary>
    Private Sub MnuWarning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWarning.Click
        Dim lp0 As Integer
		Dim sLine As String
		Dim mojisuu As Integer
        Dim p As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        With p
			If SelList.Items.Count > 0 Then
				.FontName = printerFontName
				.FontSize = printerFontSize(1)
				' Page width in characters.
				mojisuu = (.ScaleWidth / .TextWidth("O")) - 10
                If SelList.Items.Count() > 0 Then
                    Dim param_setdat As String
                    Try
                        Using conv As New Dravarel.MGDS.Conversation()
                            conv.Start()

                            ' Only this call needs the CAD conversation; an API error here shows a
                            ' message and returns before anything is printed.
                            param_setdat = HECad.GetSetData()
                        End Using
                    Catch ex As Dravarel.MGDS.ApiException
                        ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                        Return
                    End Try

                    Dim Linecount As Integer = 0
                    For lp0 = 0 To SelList.Items.Count - 1
                        ' A new page starts on the first entry and whenever Linecount equals
                        ' STRINGS_C_WIDE4. Linecount grows by two per entry whether or not the
                        ' entry is split.
                        If Linecount = STRINGS_C_WIDE4 Or lp0 = 0 Then
                            .NewPage()
                            .Print("    加工情報    " & param_setdat & "  Page." & (.Page - 1) & vbLf & vbCr)
                            Linecount = 0
                        End If
                        sLine = SelList.Items(lp0)
                        'バイト数をカウント 漢字は2バイト
                        If Encoding.GetEncoding(932).GetByteCount(sLine) >= mojisuu Then
                            .Print("    " & Strings.Left(sLine, mojisuu))
                            .Print("      " & Mid(sLine, mojisuu + 1))
                            Linecount = Linecount + 2
                        Else
                            .Print("    " & sLine)
                            Linecount = Linecount + 2
                        End If
                    Next
                    ' EndDoc ends the print job and sends the printed pages to the printer.
                    .EndDoc()
                End If
            Else
                MsgBox("選択リストになにも入っていません")
            End If
        End With
	End Sub
End Class
