' Event handlers of the main form connect its attribute lists and selection list to the open
' MicroGDS drawing through the Dravarel.MGDS API. Each handler that uses the drawing makes its CAD
' calls inside a Conversation that is started first and stopped at the end. Errors go to Dump and
' are rethrown, except for specific CAD errors, which are shown in a message box. InitializeForm
' sets myDocId and cadLinkUseFlag, which the selection-list, attribute-list and radio-button
' handlers read before acting. The object and primitive radio buttons decide whether Enter and
' double-clicks work on objects or on primitives, and keyboard shortcuts pan and zoom the drawing
' window.
Imports Dravarel.MGDS
Imports Dravarel.MGDS.Cad
Imports System.IO

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

#Region "イベントプロシージャー"
    ''' <summary>
    ''' Handles Enter in the attribute value box, and only in object mode. If SelList has entries,
    ''' it writes the typed value to the named attribute of every object selected in the drawing.
    ''' Otherwise, if ObjList has entries, it treats the text as a search pattern and passes each
    ''' matching listed object to TxtAttValFindOutSingle.
    ''' </summary>
    Private Sub TxtAttVal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAttVal.KeyPress
        Try
            ' Asc of the key character is compared with Keys.Enter, whose value 13 is the
            ' carriage-return code.
            If Asc(e.KeyChar) = Keys.Enter Then
                If OptMode.Checked Then
                    Using cnv As New Conversation
                        If SelList.Items.Count > 0 Then
                            ' The caption shows the CmbAttP entry, but the attribute name actually
                            ' written comes from lstAtt. The two controls are kept at the same
                            ' index by their SelectedIndexChanged handlers.
                            If MsgBox("選択リスト中の項目の内容をすべて変更しますか", vbQuestion + vbOKCancel, "属性データ ( " & DirectCast(CmbAttP.Items.Item(CmbAttP.SelectedIndex), String) & " ) の一斉変更") = MsgBoxResult.Ok Then
                                cnv.Start()
                                Dim attrname As String = DirectCast(lstAtt.Items.Item(lstAtt.SelectedIndex), String)
                                Dim selno As Integer = Cad.GetNumSelObj
                                Dim inputval As String = TxtAttVal.Text
                                ' CheckGDSAttribute runs before any object is changed, with the
                                ' same name and value that are then written.
                                CheckGDSAttribute(attrname, inputval)
                                If selno > 0 Then
                                    ' The shared array is sized from the selection count before
                                    ' GetObjSelections fills it, and only indices 0 to selno - 1
                                    ' are read afterwards.
                                    ReDim selobjlist(selno)
                                    Cad.GetObjSelections(selno, selobjlist)
                                    For i As Integer = 0 To selno - 1
                                        ' Each object is made current by its layer link and object
                                        ' link, so AttVal writes to that object rather than to
                                        ' whatever was current before.
                                        Cad.CurLayLink(selobjlist(i).llink)
                                        Cad.CurObjLink(selobjlist(i).vlink)
                                        Cad.AttVal(attrname, inputval)
                                    Next
                                End If
                                ' Text is regenerated once, after all writes. Then two attribute
                                ' names trigger extra steps. The RDWD step asks for a second
                                ' confirmation, and cancelling it leaves the attribute writes
                                ' already made in place.
                                Cad.RegenText()
                                If attrname = "RDWD" Then
                                    If MsgBox("選択された胴縁のウェブ方向を[" & inputval & "]にします。", vbQuestion + vbOKCancel, "胴縁ウェブ方向の変更") = MsgBoxResult.Ok Then SetWebDirection(inputval)
                                ElseIf attrname = "RDMN" Then
                                    Call ResetWeight()
                                End If
                                ' GetCurrentData refreshes the form from the drawing after the
                                ' changes.
                                GetCurrentData()
                                cnv.Stop()
                            End If
                        ElseIf ObjList.Items.Count > 0 Then
                            ' Search branch: the text is trimmed, and every line feed, carriage
                            ' return, backspace and tab inside it is dropped, so a pasted value
                            ' with line breaks compares as a single line.
                            Dim tempattval As String = TxtAttVal.Text
                            tempattval = Trim(tempattval)
                            Dim buf As String = ""
                            For i As Integer = 1 To Len(tempattval)
                                Select Case Asc(Mid(tempattval, i, 1))
                                    ' The empty Case drops the character; every other character is
                                    ' rebuilt through Chr(Asc(...)).
                                    Case 10, 13, 8, 9 ' ラインフィード、CR、バックスペース、タブ
                                    Case Else
                                        buf = buf & Chr(Asc(Mid(tempattval, i, 1)))
                                End Select
                            Next i
                            tempattval = buf
                            If MsgBox("オブジェクトリストから" & CStr(CmbAttP.Items.Item(CmbAttP.SelectedIndex)) & "が[" & tempattval & "]の胴縁を検索しますか", vbQuestion + vbOKCancel, "属性データ ( " & DirectCast(CmbAttP.Items.Item(CmbAttP.SelectedIndex), String) & " ) の検索") = MsgBoxResult.Ok Then
                                Dim fsname As String = DirectCast(lstAtt.Items.Item(lstAtt.SelectedIndex), String)
                                cnv.Start()

                                ' SelectObject is called before the loop. Each match goes to
                                ' TxtAttValFindOutSingle, and the count label is updated from
                                ' SelList only after all entries are checked.
                                SelectObject()
                                For i As Integer = 0 To ObjList.Items.Count - 1
                                    ' An ObjList entry holds comma-separated fields: the text
                                    ' between the second and third commas is the layer link, and
                                    ' the rest is the object link. For "A,B,12,34", stpos ends at
                                    ' 4 and edpos at 7; Mid gives "12,", and Val stops at the
                                    ' comma, giving 12. The object link is 34.
                                    Dim objkey As String = DirectCast(ObjList.Items(i), String)
                                    Dim stpos As Integer
                                    stpos = InStr(objkey, ",")
                                    stpos = InStr(stpos + 1, objkey, ",")
                                    Dim edpos As Integer
                                    edpos = InStr(stpos + 1, objkey, ",")
                                    CurLayLink(CInt(Val(Trim(Mid(objkey, stpos + 1, edpos - stpos)))))
                                    CurObjLink(CInt(Val(Trim(Mid(objkey, edpos + 1)))))
                                    ' buf, no longer needed for the filtered text, now holds the
                                    ' attribute value read from the current object, and it is
                                    ' trimmed before comparing.
                                    GetAttVal(fsname, buf)
                                    buf = Trim(buf)
                                    Dim buff As String
                                    ' Pattern rules: "*x*" matches when x occurs anywhere in the
                                    ' value, "*x" when the value ends with x, "x*" when it begins
                                    ' with x, and anything else needs an exact match. For "*AB",
                                    ' the last two characters of the value are compared with "AB".
                                    ' A lone "*" skips the first test because its length is 1; it
                                    ' then compares two empty strings, so it matches every object.
                                    If Len(tempattval) > 1 And Strings.Left(tempattval, 1) = "*" And Strings.Right(tempattval, 1) = "*" Then
                                        buff = Mid(tempattval, 2, Len(tempattval) - 2)
                                        If InStr(buf, buff) > 0 Then TxtAttValFindOutSingle(fsname)
                                    ElseIf Strings.Left(tempattval, 1) = "*" Then
                                        buff = Strings.Right(buf, Len(tempattval) - 1)
                                        If buff = Strings.Right(tempattval, Len(tempattval) - 1) Then TxtAttValFindOutSingle(fsname)
                                    ElseIf Strings.Right(tempattval, 1) = "*" Then
                                        buff = Strings.Left(buf, Len(tempattval) - 1)
                                        If buff = Strings.Left(tempattval, Len(tempattval) - 1) Then TxtAttValFindOutSingle(fsname)
                                    Else
                                        If buf = tempattval Then TxtAttValFindOutSingle(fsname)
                                    End If
                                Next i
                                cnv.Stop()

                                lblselno.Text = Str(SelList.Items.Count)
                            End If
                        End If
                    End Using
                    ' The key is marked handled only in object mode, so in primitive mode Enter
                    ' reaches the text box as usual.
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            ' The exception is recorded through Dump and then rethrown unchanged to the caller.
            Dump(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both radio buttons. CheckedChanged also fires for the button being unchecked, so
    ''' only the button that became checked acts, and nothing happens until InitializeForm has set
    ''' cadLinkUseFlag. The drawing's selection mode is changed only when it differs, while SelList
    ''' and its count label are cleared in either case.
    ''' </summary>
    Private Sub OnCheckedChanged(rb As RadioButton)
        If cadLinkUseFlag Then
            If rb.Checked Then
                Using cnv As New Conversation
                    cnv.Start()
                    Dim GetMode As Dravarel.MGDS.SelectionMode = GetSelectMode()
                    Select Case rb.Name
                        Case "OptMode"
                            If GetMode <> Dravarel.MGDS.SelectionMode.Obj Then
                                SelectObject()
                            End If
                        Case "OptPrim"
                            If GetMode <> Dravarel.MGDS.SelectionMode.Prim Then
                                SelectPrim()
                            End If
                        Case Else
                            ' Any other radio button routed here is rejected.
                            Throw New ArgumentOutOfRangeException("rb")
                    End Select
                End Using
                SelList.Items.Clear()
                lblselno.Text = Str(0)
            End If
        End If    'cadLinkUseFlag
    End Sub

    Private Sub OptMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptMode.CheckedChanged
        OnCheckedChanged(TryCast(sender, RadioButton))
    End Sub

    Private Sub OptPrim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptPrim.CheckedChanged
        OnCheckedChanged(TryCast(sender, RadioButton))
    End Sub

    ''' <summary>
    ''' Double-clicking a SelList entry makes that object or primitive current in the drawing and
    ''' loads its data into the form. The handler does nothing when there is no CAD session, no
    ''' document id or no selected entry.
    ''' </summary>
    Private Sub SelList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelList.DoubleClick
        Try
            If Cad.GetSessionCount = 0 Then
                Exit Sub
            End If
            If String.IsNullOrEmpty(myDocId) Then Exit Sub
            If SelList.SelectedIndex = -1 Then
                Exit Sub
            End If
            Using cnv As New Conversation
                Dim curdocid As String = ""
                cnv.Start()
                ' 現在操作している図面の UUID を求める
                DocResynch()
                ' DocResynch runs before DocGetCurID so that the id read belongs to the drawing
                ' now active. When that id differs from myDocId, the form's drawing is found and
                ' resynchronised before the entry's link is used.
                DocGetCurID(curdocid)
                If myDocId <> curdocid Then ' 現在操作している図面と更新している図面が異なる場合
                    DocFind(False, myDocId)
                    DocResynch()
                End If
                Dim Linkobj As String
                Linkobj = CStr(SelList.Items(SelList.SelectedIndex))
                If OptMode.Checked Then
                    ' If the entry cannot be made current, the handler leaves without touching the
                    ' selection.
                    If Not SetCurrentObject(Linkobj) Then Exit Sub
                    If GetSelectMode() = Dravarel.MGDS.SelectionMode.Obj Then
                        ' The object is added if it is not selected, then removed, the form is
                        ' refreshed, and the object is added again. Whatever state it started in,
                        ' it is selected in the drawing once its data is loaded.
                        If IsCurObjSelected() = ObjectSelected.No Then SelectAdd()
                        SelectRemove()
                        GetCurrentData()
                        SelectAdd()
                        '2003.5.31
                        Me.KeyPreview = True
                    Else
                        ' When the drawing's selection mode does not match the radio button, the
                        ' user is told and the drawing is switched to the matching mode, and no
                        ' data is loaded.
                        MsgBox("MicroGDSの選択モードを物モードに変更してください")
                        SelectObject()
                    End If
                Else
                    If Not SetCurrentPrimitive(Linkobj) Then Exit Sub
                    If GetSelectMode() = Dravarel.MGDS.SelectionMode.Prim Then
                        If IsCurPriSelected() = False Then SelectAdd()
                        SelectRemove()
                        GetCurrentData()
                        SelectAdd()
                        '2003.5.31
                        Me.KeyPreview = True
                    Else
                        MsgBox("MicroGDSの選択モードを線モードに変更してください")
                        SelectPrim()
                    End If
                End If
                ' Choosing the first attribute when none is chosen raises
                ' LstAtt_SelectedIndexChanged, which loads that attribute's value into TxtAttVal.
                If (lstAtt.SelectedIndex = -1) And (lstAtt.Items.Count > 0) Then lstAtt.SelectedIndex = 0
            End Using
        Catch ex As ApiException
            ' API errors are shown with the name of the failing function and are not rethrown.
            ActiveMsgBox($"{ex.Message} in {ex.ApiFunction}", "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
        Catch ex As Exception
            Dump(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard navigation of the drawing window. Alt with Shift, or Alt without Control, pans or
    ''' zooms the current view. Control plus Alt without Shift, with an arrow key, zooms to the
    ''' current object's extent. Axis angles are cleared around each zoom and restored afterwards.
    ''' </summary>
    Private Sub FrmFSWorks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Using cnv As New Conversation
            Dim wzoomamt As Double
            Dim wndposxmin, wndposxmax, wndposymin, wndposymax, zoomafter, neweansz As Integer
            Dim wndxcen, wndycen, mgxh, mgyh, CmpWndAngl, WebLen, newx, newy As Double

            ' Alt+Ctrl+Shift also lands in this branch, because Shift alone satisfies the inner
            ' condition.
            If e.Alt And (e.Shift Or Not e.Control) Then
                Dim wndxmin, wndxmax, wndymin, wndymax As Double
                Select Case e.KeyCode
                    Case Keys.Right ' →
                        cnv.Start()
                        ' For panning, all three axis angles are zeroed so the zoom area is read
                        ' and set in unrotated coordinates; the saved vector is put back
                        ' afterwards.
                        Dim vecz As Cad.Vector = HECad.GetSetAxesAngle()
                        Dim vecbefor As Cad.Vector = vecz
                        vecz.x = 0
                        vecz.y = 0
                        vecz.z = 0
                        SetAxesAngle(vecz)
                        Call GetZoomArea(wndxmin, wndymin, wndxmax, wndymax)
                        ' The view moves by 70% of its width, or by half with Shift. For an area
                        ' with x from 0 to 100, Right gives 70 to 170 and Shift+Right gives 50 to
                        ' 150; Left subtracts the same amounts.
                        If e.Shift Then wzoomamt = Math.Abs(wndxmax - wndxmin) / 2 Else wzoomamt = Math.Abs(wndxmax - wndxmin) * 0.7
                        ZoomArea(wndxmin + wzoomamt, wndymin, wndxmax + wzoomamt, wndymax, False)
                        vecz = vecbefor
                        SetAxesAngle(vecz)
                        cnv.Stop()
                        Exit Sub
                    Case Keys.Down ' ↓
                        cnv.Start()
                        Dim vecz As Cad.Vector = HECad.GetSetAxesAngle()
                        Dim vecbefor As Cad.Vector = vecz
                        vecz.x = 0
                        vecz.y = 0
                        vecz.z = 0
                        SetAxesAngle(vecz)
                        Call GetZoomArea(wndxmin, wndymin, wndxmax, wndymax)
                        ' Vertical panning follows the same rule on the y span: Down subtracts the
                        ' amount from both bounds and Up adds it.
                        If e.Shift Then wzoomamt = Math.Abs(wndymax - wndymin) / 2 Else wzoomamt = Math.Abs(wndymax - wndymin) * 0.7
                        ZoomArea(wndxmin, wndymin - wzoomamt, wndxmax, wndymax - wzoomamt, False)
                        vecz = vecbefor
                        SetAxesAngle(vecz)
                        cnv.Stop()
                        Exit Sub
                    Case Keys.Up ' ↑
                        cnv.Start()
                        Dim vecz As Cad.Vector = HECad.GetSetAxesAngle()
                        Dim vecbefor As Cad.Vector = vecz
                        vecz.x = 0
                        vecz.y = 0
                        vecz.z = 0
                        SetAxesAngle(vecz)
                        Call GetZoomArea(wndxmin, wndymin, wndxmax, wndymax)
                        If e.Shift Then wzoomamt = Math.Abs(wndymax - wndymin) / 2 Else wzoomamt = Math.Abs(wndymax - wndymin) * 0.7
                        ZoomArea(wndxmin, wndymin + wzoomamt, wndxmax, wndymax + wzoomamt, False)
                        vecz = vecbefor
                        SetAxesAngle(vecz)
                        cnv.Stop()
                        Exit Sub
                    Case Keys.Left ' ←
                        cnv.Start()
                        Dim vecz As Cad.Vector = HECad.GetSetAxesAngle()
                        Dim vecbefor As Cad.Vector = vecz
                        vecz.x = 0
                        vecz.y = 0
                        vecz.z = 0
                        SetAxesAngle(vecz)
                        Call GetZoomArea(wndxmin, wndymin, wndxmax, wndymax)
                        If e.Shift Then wzoomamt = Math.Abs(wndxmax - wndxmin) / 2 Else wzoomamt = Math.Abs(wndxmax - wndxmin) * 0.7
                        ZoomArea(wndxmin - wzoomamt, wndymin, wndxmax - wzoomamt, wndymax, False)
                        vecz = vecbefor
                        SetAxesAngle(vecz)
                        cnv.Stop()
                        Exit Sub
                    Case Keys.Home ' HOME 原点を中心に2.0倍
                        cnv.Start()
                        SetWndExtent(-1, -1, 1, 1)
                        cnv.Stop()
                        Exit Sub
                    Case Keys.PageUp ' Page Up 現ウィンドウを2.5倍にズームアップ
                        cnv.Start()
                        ' Only the z angle is zeroed and restored here, unlike the pan keys, which
                        ' zero all three.
                        Dim vecz As Cad.Vector = HECad.GetSetAxesAngle()
                        Dim zval As Double
                        zval = vecz.z
                        vecz.z = 0
                        SetAxesAngle(vecz)
                        Call GetZoomArea(wndxmin, wndymin, wndxmax, wndymax)
                        ' The zoom factor is 2.5, or 1.5 with Shift, and each half-span is divided
                        ' by it around the centre. For x from 0 to 100, the centre is 50 and the
                        ' half-span is 50 / 2.5 = 20, giving 30 to 70.
                        If e.Shift Then wzoomamt = 1.5 Else wzoomamt = 2.5
                        wndxcen = (wndxmax + wndxmin) / 2
                        wndycen = (wndymax + wndymin) / 2
                        mgxh = Math.Abs(wndxmax - wndxmin) / 2 / wzoomamt
                        mgyh = Math.Abs(wndymax - wndymin) / 2 / wzoomamt
                        ' A min bound lying above the centre means the area is reversed on that
                        ' axis, and the new bounds keep the same reversal.
                        If wndxmin > wndxcen Then
                            wndxmin = wndxcen + mgxh
                            wndxmax = wndxcen - mgxh
                        Else
                            wndxmin = wndxcen - mgxh
                            wndxmax = wndxcen + mgxh
                        End If
                        If wndymin > wndycen Then
                            wndymin = wndycen + mgyh
                            wndymax = wndycen - mgyh
                        Else
                            wndymin = wndycen - mgyh
                            wndymax = wndycen + mgyh
                        End If
                        ZoomArea(wndxmin, wndymin, wndxmax, wndymax, False)
                        vecz.z = zval
                        SetAxesAngle(vecz)
                        cnv.Stop()
                        Exit Sub
                    Case Keys.PageDown ' Page Down 現ウィンドウの　0.5倍にズームダウン
                        cnv.Start()
                        ' The current area is passed back unchanged, with 200, or 80 with Shift,
                        ' as the integer last argument of ZoomArea.
                        neweansz = If(e.Shift, 80, 200)
                        GetZoomArea(wndxmin, wndymin, wndxmax, wndymax)
                        ZoomArea(wndxmin, wndymin, wndxmax, wndymax, neweansz)
                        cnv.Stop()
                        Exit Sub
                End Select
            ElseIf e.Control And e.Alt And (e.KeyCode = Keys.Right Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) Then
                cnv.Start()
                ' zoomafter, 3.5 times the form's font size, is taken off the window height when
                ' the drawing area is fitted to the window's shape.
                zoomafter = CInt(Font.Size * 3.5)

                Dim vecz As Cad.Vector = HECad.GetSetAxesAngle()
                ' wzoomamt holds the z angle here so that it can be restored after the zoom.
                wzoomamt = vecz.z
                vecz.z = 0
                SetAxesAngle(vecz)
                GetSetWndPos(wndposxmin, wndposymin, wndposxmax, wndposymax)
                ' The four extent values serve as x-min, y-min, x-max and y-max in that order,
                ' matching their order in the ZoomArea call below.
                Call GetCurObjExtent(WebLen, CmpWndAngl, mgxh, mgyh)
                ' Each arrow narrows one axis to a 100-unit strip at one edge of the object: Right
                ' keeps the last 100 units at the right edge, Left the first 100 from the left,
                ' Down the lowest 100 and Up the top 100.
                Select Case e.KeyCode
                    Case Keys.Right
                        WebLen = mgxh - 100
                    Case Keys.Left
                        mgxh = WebLen + 100
                    Case Keys.Down
                        mgyh = CmpWndAngl + 100
                    Case Keys.Up
                        CmpWndAngl = mgyh - 100
                End Select

                ' The narrower span is then widened around its centre to match the window's shape,
                ' and the zero checks keep both divisions off a zero denominator. Example: after
                ' Right, the x span is 100 and the y span 400; with a window 800 wide and 600 high
                ' and zoomafter 42, newy = 200 × 800 / 558 ≈ 286.7, so x covers centre ± 286.7.
                If Math.Abs(mgxh - WebLen) < Math.Abs(mgyh - CmpWndAngl) And wndposymax - wndposymin - zoomafter <> 0 Then
                    newy = Math.Abs(mgyh - CmpWndAngl) / 2 * ((wndposxmax - wndposxmin) / (wndposymax - wndposymin - zoomafter))
                    wndxcen = (mgxh + WebLen) / 2
                    If WebLen > wndxcen Then
                        WebLen = wndxcen + newy
                        mgxh = wndxcen - newy
                    Else
                        WebLen = wndxcen - newy
                        mgxh = wndxcen + newy
                    End If
                ElseIf wndposxmax - wndposxmin <> 0 Then
                    newx = Math.Abs(mgxh - WebLen) / 2 * ((wndposymax - wndposymin - zoomafter) / (wndposxmax - wndposxmin))
                    wndycen = (mgyh + CmpWndAngl) / 2
                    If CmpWndAngl > wndycen Then
                        CmpWndAngl = wndycen + newx
                        mgyh = wndycen - newx
                    Else
                        CmpWndAngl = wndycen - newx
                        mgyh = wndycen + newx
                    End If
                End If
                ' The zoom is applied with 20 as the integer argument, then the saved z angle is
                ' restored.
                ZoomArea(WebLen, CmpWndAngl, mgxh, mgyh, 20)
                vecz.z = wzoomamt
                SetAxesAngle(vecz)
                cnv.Stop()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The combo box and lstAtt mirror each other's index; a negative index is not copied.
    ''' </summary>
    Private Sub CmbAttP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAttP.SelectedIndexChanged
        If CmbAttP.SelectedIndex > -1 Then lstAtt.SelectedIndex = CmbAttP.SelectedIndex
    End Sub

    ''' <summary>
    ''' Loads the value of the chosen attribute into TxtAttVal, reading it after DocFind and
    ''' DocResynch on myDocId so it comes from the form's own drawing.
    ''' </summary>
    Private Sub LstAtt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAtt.SelectedIndexChanged
        Try
            Dim ctpidx As Integer = lstAtt.SelectedIndex
            If 0 > ctpidx Then Exit Sub
            CmbAttP.SelectedIndex = ctpidx
            Dim strFsname As String = DirectCast(lstAtt.SelectedItem, String)

            Using cnv As New Conversation
                cnv.Start()
                DocFind(False, myDocId)
                DocResynch()
                Dim curval As String = Nothing
                Try
                    GetAttVal(strFsname, curval)
                Catch ex As Cad.CadException When ex.ErrorOccurred(AppErrorType.MGDS, AppError.GetAttDataFail)
                    ActiveMsgBox($"{ex.Message}{vbCrLf}属性データがない場合やニーモニック定義のタイプと属性データの種類が異なる場合にこのエラーが発生することがあります。{vbCrLf}{vbCrLf}MicroGDSを操作し属性データの削除・追加をやり直すか、神線組から属性データの変更（上書き）することで修正できます。", "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                    curval = ""
                End Try
                TxtAttVal.Text = curval
            End Using
        Catch ex As Exception
            Dump(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Synchronises the form with an open drawing. With none open it shows a message; with one open
    ''' it uses that drawing directly; with several it lists them in FrmWinScan for the user to
    ''' choose.
    ''' </summary>
    Private Sub MnuWinScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWinScan.Click
        Try
            Using conv As New Conversation
                conv.Start()
                Dim docIds = CadDocNameId.GetDocs()
                Select Case docIds.Length
                    Case 0
                        ActiveMsgBox("同期するためのドキュメントが一つも開かれていません。", "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                        Return
                    Case 1
                        SyncFile(docIds(0))
                    Case Else
                        Using frm As New FrmWinScan
                            ' The dialog's list is filled in the same order as docIds, so the
                            ' chosen index maps straight back to its document.
                            frm.LstWinName.Items.AddRange(docIds.Select(Function(doc) doc.ToString).ToArray)
                            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                SyncFile(docIds(frm.LstWinName.SelectedIndex))
                            End If
                        End Using
                End Select
            End Using
        Catch ex As Cad.CadException When ex.ErrorOccurred(AppErrorType.MGDS, AppError.RequiresDocument)
            ' A RequiresDocument error is shown as a message instead of propagating.
            ActiveMsgBox(ex.Message, "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the chosen document current and resynchronises it before its name and id are handed to
    ''' InitializeDocAndForm.
    ''' </summary>
    Private Sub SyncFile(doc As CadDocNameId)
        DocFind(False, doc.Id)
        DocResynch()
        InitializeDocAndForm(doc.Name, doc.Id)
    End Sub

    ''' <summary>
    ''' Setting Checked on a button that was not checked raises its CheckedChanged handler. When
    ''' cadLinkUseFlag is set, OnCheckedChanged finds the drawing already in that mode, leaves it
    ''' unchanged and only clears SelList.
    ''' </summary>
    Private Sub SetRadioButtonsBySelectionMode(mode As Dravarel.MGDS.SelectionMode)
        Select Case mode
            Case Dravarel.MGDS.SelectionMode.Obj : OptMode.Checked = True
            Case Dravarel.MGDS.SelectionMode.Prim : OptPrim.Checked = True
            Case Else : Throw New ArgumentOutOfRangeException("mode")
        End Select
    End Sub

    ''' <summary>
    ''' Resets every list, label and attribute field for a newly opened drawing, leaving -1 in the
    ''' layer, object and primitive number boxes. It then records the drawing's file name, folder
    ''' and id and enables the processing menus.
    ''' </summary>
    Private Sub InitializeForm(fullPath As String, docID As String)
        SelList.Items.Clear()
        ObjList.Items.Clear()
        lblobjno.Text = "0"
        lblselno.Text = "0"
        lstAtt.Items.Clear()
        CmbAttP.Items.Clear()
        TxtAttVal.Text = ""
        objna.Text = ""
        LayNum.Text = "-1"
        objnum.Text = "-1"
        prmnum.Text = "-1"
        SetProcessMenuItemsVisible(True)
        ' 表示モード＝プライマリー or Ｗ表示 の設定
        Txtlook.SelectedIndex = If(Path.GetExtension(fullPath).Equals(".MAN", StringComparison.InvariantCultureIgnoreCase), 1, 0)
        ' ファイル名取得
        Dim filename = Path.GetFileName(fullPath)
        ' Txtlook above gets index 1 for files with the .MAN extension in any letter case and 0
        ' for all others. The title, editFilename and workPath come from the same path, and
        ' cadLinkUseFlag is set only after the form has been reset.
        Text = filename
        editFilename = filename
        workPath = Path.GetDirectoryName(fullPath)
        ' MicroGDS 図面の使用を許可する
        cadLinkUseFlag = True
        ' myDocId is what the double-click and attribute handlers use to find this drawing again.
        myDocId = docID
    End Sub

    ''' <summary>
    ''' One flag both shows or hides the processing menus and enables or disables the file commands.
    ''' </summary>
    Private Sub SetProcessMenuItemsVisible(visible As Boolean)
        mnuEdit.Visible = visible
        mnuDivideLine.Visible = visible
        mnuPiece.Visible = visible
        mnuProcess.Visible = visible
        mnuZoom.Visible = visible
        mnucomposition.Visible = visible
        mnuSave.Enabled = visible
        mnuSaveAs.Enabled = visible
        mnuCreateFile.Enabled = visible
        mnuPrint.Enabled = visible
        mnuCloseFile.Enabled = visible
    End Sub
#End Region
End Class
