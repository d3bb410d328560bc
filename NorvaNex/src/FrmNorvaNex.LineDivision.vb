' Menu handlers that build and edit 胴縁 objects in the CAD drawing through the Dravarel.MGDS API.
' One splits selected two-point lines into separate objects and counts the FS: objects around
' each; one cuts a line with a clearance gap; two set web direction and Web/Lip line colours on
' objects with listed name prefixes. Each handler makes its CAD calls inside a Conversation held
' by a Using block, and where it switches selection mode it restores object or primitive selection
' at the end. The handlers share form state: SelList names the objects to work on and is refilled
' by the division handler, loopfinish is polled to stop long loops, and Editangle and
' processMinDBLength set the axes and decide which lines are recoloured.
Imports Dravarel.MGDS
Imports Dravarel.MGDS.Cad

Partial Public Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    '胴縁の分割
    Private Sub MnuDivideFs_Click(sender As System.Object, e As System.EventArgs) Handles mnuDivideFs.Click
        Call CheckPassword()
        ' accurate_pt is reused: it is the origin for the new object in primitive mode, then the
        ' second end point of the start line in the web-count pass.
        Dim accurate_pt As Vector
        Dim cp As Vector
        ' ln and op hold the layer and object links recorded before the division loop, and are
        ' reassigned for each object in the later web-count pass.
        Dim ln, op As Integer
        ' nstart and nend are passed to FindStrings and MyProcessLine and are then used as
        ' primitive links for the web-count scan.
        Dim nstart As Integer
        Dim nend As Integer
        Dim selname As String
        Dim i As Integer
        Dim cline() As Integer
        ' Using disposes the Conversation on every path out of the handler, including returns
        ' after Start without a matching Stop.
        Using cstop As New Conversation
            ' Object mode splits exactly one object from SelList into one new object per
            ' qualifying line; primitive mode turns the current primitive selection into a single
            ' object.
            If OptMode.Checked = True Then
                '---selection mode -------------------------
                Select Case SelList.Items.Count
                    Case Is > 1
                        MsgBox("変換するオブジェクトは１つにしてください")
                        Return
                    Case Is = 0
                        MsgBox("選択ボタンで選択リストに変換するオブジェクトを指定してください")
                        Return
                End Select
                System.Windows.Forms.Application.DoEvents()
                cstop.Start()
                selname = CStr(SelList.Items.Item(0))
                ' Cleared here and set elsewhere to request cancellation, which the division loop
                ' polls after each line.
                loopfinish = False
                Dim selprmnum As Integer = GetNumSelPrim()
                ' Above the limit the message asks the user to divide the work into smaller
                ' selections; the drawing has not been changed yet.
                If selprmnum > MAX_PRIMITIVIES Then
                    MsgBox("選択された物の線の数が６００００本を越えているため、一度に分割できません。" + Chr(13) + Chr(10) _
                         + "次の手順で分割したい線だけを分けてください。" + Chr(13) + Chr(10) _
                         + "１．線モード（プリミティブモード）にする。" + Chr(13) + Chr(10) _
                         + "２．マイクロＧＤＳの画面で胴縁に変換したい線の領域をドラックして囲み、線を選択状態（赤点滅）にする。" + Chr(13) + Chr(10) _
                         + "３．メニューから'線分割／胴縁の分割'を選んで実行する。" + Chr(13) + Chr(10) _
                         + "４．物モード（オブジェクトモード）にし、対象リストに新しく出てきた物を選択リストにいれて'線分割／胴縁の分割'を実行する。" + Chr(13) + Chr(10) _
                         + "詳しくはマニュアルの'こうしたいときはどうする'の'Ｔ'を参照してください。")
                    cstop.Stop()
                    Return
                End If
                ' GetPriSelections fills entries 0 to selprmnum - 1; cline keeps them at 1 to
                ' selprmnum.
                ReDim selprmlist(selprmnum)
                If selprmnum = 0 Then
                    MsgBox("ＣＡＤの線を選択状態にしてください")
                    Return
                End If
                Me.Text = "胴縁の分割 実行中"
                GetPriSelections(selprmnum, selprmlist)
                ReDim cline(selprmnum)
                ' For example, selprmnum 3 copies selprmlist(0..2) into cline(1..3), leaving
                ' cline(0) unused; the loop then works from these fixed links while CutSelection
                ' and Paste change what is selected.
                For i = 1 To selprmnum
                    cline(i) = selprmlist(i - 1).plink
                Next
                '------------------
                SelectPrim()
                ' Making the selected object current and recording its layer and object links
                ' gives CurPrimitive the context in which each stored link is resolved.
                Call SetCurrentObject(selname)
                ResetLayer()
                ResetObject()
                ln = GetCurLayLink()
                op = GetCurObjLink()
                ' SelList is emptied so that afterwards it holds only the objects added by
                ' AddObjectToSelList below, which the web-count pass then walks.
                SelList.Items.Clear()
                Call SetupProgressBar(selprmnum)
                i = 1
                While i <= selprmnum
                    System.Windows.Forms.Application.DoEvents()
                    ProgressBar.Value = i
                    ' A NoLink error means the stored link no longer resolves, so the index moves
                    ' on and the next stored link is tried; past the last one the loop ends. Any
                    ' other ApiException leaves this retry loop with no new current primitive set.
                    Do
                        Try
                            CurPrimitive(ln, op, cline(i))
                            Exit Do
                        Catch ex As ApiException
                            If ex.ErrorOccurred(AppErrorType.MGDS, AppError.InvalidPriLink) Then
                                ' continue as command completed in error
                                i = i + 1
                                If i > selprmnum Then Exit While
                            Else
                                Exit Do
                            End If
                        End Try
                    Loop
                    ' Only line primitives with exactly two points are split off; any other
                    ' primitive jumps to LoopNext and stays in the source object.
                    If HECad.IsCurPriTypeLine() = True Then
                        If GetCurPriNP() <> 2 Then
                            GoTo LoopNext
                        End If
                        ResetObject()
                        Dim pCode As String = ""
                        Dim Point As Vector
                        Dim BendWidth As Double
                        Dim BendMode As String = ""
                        Dim BendMode2 As String = ""
                        ' When FindStrings returns False the line is left where it is; otherwise
                        ' its outputs supply the object name, insertion point and bend settings
                        ' used below.
                        If FindStrings(pCode, Point, BendWidth, BendMode, BendMode2, nstart, nend) Then
                            ' The current line is cut, the layer recorded before the loop is made
                            ' current, a new object named pCode is created at Point and the line
                            ' is pasted into it, so each qualifying line becomes its own object.
                            CutSelection()
                            CurLayLink(ln)
                            ResetLayer()
                            CreateObject(pCode, Point)
                            Paste()
                            GiveAttribute(BendWidth, BendMode, BendMode2, processBackPlatePosition, processUseDualPieceClearance) ' MGDS標準の片シボリ支持機能に対応するため追加(2019)
                            ' The ^(DAI) text goes 200 left and 30 up from Point, e.g. Point
                            ' (1000, 500, 0) gives (800, 530, 0); with processAibanAdjust at -1
                            ' PutBestPosition places it from there, otherwise it is created
                            ' exactly there with fixed colour, BC justification and style.
                            Dim sted As String = "^(DAI)"
                            cp.x = Point.x - 200
                            cp.y = Point.y + 30
                            cp.z = Point.z
                            If processAibanAdjust = -1 Then
                                PutBestPosition(sted, cp)
                            Else
                                Dim Thissid As Vector
                                Thissid.x = Point.x - 200
                                Thissid.y = Point.y + 30
                                Thissid.z = Point.z
                                CreateText(sted, Thissid)
                                SetColour(CadColor.Aiban)
                                SetJust("BC")
                                SetCharStyle("ゴシック50")
                            End If
                            GiveExactDirection()
                            ' Each created object is listed in SelList for the web-count pass.
                            AddObjectToSelList()
                        End If
                    End If
LoopNext:
                    ' Progress text updates when i is a multiple of 31; Str puts a leading space
                    ' before positive numbers, so 62 of 100 shows as " 62/ 100".
                    i = i + 1
                    If (i Mod 31) = 0 Then
                        TxtAttVal.Text = Str(i) + "/" + Str(selprmnum)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    ' Cancellation ends the handler at once: the progress bar and title are
                    ' restored and the web-count pass is skipped.
                    If loopfinish = True Then
                        Call TeardownProgressBar()
                        Me.Text = editFilename
                        cstop.Stop()
                        Return
                    End If
                End While
            Else
                cstop.Start()
                ' On False nothing in the drawing is changed.
                If CheckCurrentObjectName(GetNumSelPrim()) = False Then
                    cstop.Stop()
                    Return
                End If
                accurate_pt.x = 0
                accurate_pt.y = 0
                accurate_pt.z = 0
                ' A name starting with FS: is replaced by just DB: before the object is created.
                If Strings.Left(objna.Text, 3) = "FS:" Then
                    objna.Text = "DB:"
                End If
                CutSelection()
                CreateObject(Trim(objna.Text), accurate_pt)
                ' The new object takes the layer and object links from GetSetLayLink and
                ' GetSetObjLink, not those that held the lines.
                CurLayLink(GetSetLayLink)
                CurObjLink(GetSetObjLink)
                Paste()
                SelList.Items.Clear()
                AddObjectToList()
            End If

            ' Web-count pass over the objects created above: around the start line of each one,
            ' nearby FS: objects are counted and the result is stored as attributes.
            If OptMode.Checked = True Then
                SelectObject()
                Dim web_value As Integer
                Dim web1 As String = ""
                Dim WebNumber As Integer
                Dim ywb(4) As Vector
                SetAxesAngle(Editangle)
                For i = 0 To SelList.Items.Count - 1
                    SetCurrentObject(CStr(SelList.Items.Item(i)))
                    ln = GetCurLayLink()
                    op = GetCurObjLink()
                    ResetLayer()
                    ' MyProcessLine runs on the current object before nstart and nend are used as
                    ' links; cp and accurate_pt receive the two end points of the nstart
                    ' primitive.
                    MyProcessLine(nstart, nend)
                    CurPriLink(nstart)
                    GetCurPriPt(1, cp)
                    GetCurPriPt(2, accurate_pt)
                    CurPriLink(nend)
                    Dim la As Double
                    Dim lb As Double
                    ' la and lb become the larger and smaller x, and lc and ld the larger and
                    ' smaller y, of those two points.
                    If cp.x > accurate_pt.x Then
                        la = cp.x
                        lb = accurate_pt.x
                    Else
                        la = accurate_pt.x
                        lb = cp.x
                    End If
                    Dim lc As Double
                    Dim ld As Double
                    If cp.y > accurate_pt.y Then
                        lc = cp.y
                        ld = accurate_pt.y
                    Else
                        lc = accurate_pt.y
                        ld = cp.y
                    End If
                    web_value = 0
                    ' The scan polygon is that box grown by 20 on each side and closed by
                    ' repeating the first corner as the fifth vertex; e.g. ends (100, 50) and
                    ' (400, 50) give corners from (80, 70) to (420, 30). Structure array elements
                    ' start zeroed, so the unset z values are 0.
                    ywb(0).x = lb - 20
                    ywb(0).y = lc + 20
                    ywb(0).z = 0
                    ywb(1).x = la + 20
                    ywb(1).y = lc + 20
                    ywb(2).x = la + 20
                    ywb(2).y = ld - 20
                    ywb(3).x = lb - 20
                    ywb(3).y = ld - 20
                    ywb(4).x = lb - 20
                    ywb(4).y = lc + 20
                    SetScanPoly(5, ywb)
                    ' Each object inside the polygon that matches FS:** adds one to the count,
                    ' stepping with ObjectNext until it returns False.
                    If ObjectScanPoly(ScanPoly.In, "E", "FS:**") = True Then
                        Do
                            web_value = web_value + 1
                        Loop While ObjectNext()
                    End If
                    ' Counts of 1 to 3 are reset so that 0 is written to RDWN and RDWL; counts of
                    ' 0 or above 3 are written unchanged, e.g. 2 gives 0 and 5 gives 5.
                    If web_value > 7 Then
                        WebNumber = 2
                    ElseIf web_value > 3 Then
                        WebNumber = 2
                    ElseIf web_value = 0 Then
                        WebNumber = 0
                    Else
                        WebNumber = web_value - 1
                        web_value = 0
                    End If
                    ' The links saved for this object are made current again before attributes are
                    ' written, because the scan moved the current object.
                    CurLayLink(ln)
                    CurObjLink(op)
                    AttVal("RDWN", Str(web_value))
                    AttVal("RDWL", Str(web_value))
                    GetAttVal("RDHP", web1)
                    ' RDHN is written as 4 when RDHP reads as a positive number and as 2
                    ' otherwise; Val returns 0 for an empty or non-numeric value.
                    If Val(web1) > 0 Then
                        WebNumber = 4
                    Else
                        WebNumber = 2
                    End If
                    AttVal("RDHN", Str(WebNumber))
                    AttVal("RDHL", Str(web_value))
                Next
                SelectAddSelList()
            End If
            ' Reached in both modes once the work finishes, but not after a cancelled division
            ' loop.
            Call TeardownProgressBar()
            Me.Focus()
            Me.Text = editFilename
        End Using
    End Sub

    ''' <summary>
    ''' Cuts one two-point line at a picked point and leaves a clearance gap on each side: the
    ''' existing line is shortened to one side of the gap and a new line is drawn on the other.
    ''' </summary>
    Private Sub MnuCutFs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCutFs.Click
        Dim line(3) As Vector
        Dim cp As Vector
        Dim sJig As String = ""
        Dim tmp As Vector
        Dim ang As Double
        Dim s1 As String
        Using msglp As New Conversation
            msglp.Start()
            SelectPrim()
            ' The CAD window is activated so the picks happen there; focus returns to the form at
            ' the end.
            AppActivate(HECad.GetTitle())
            Dim ln As Integer = 0
            Dim op As Integer = 0
            s1 = """切断する線を選択"""
            ' Only a pick that snaps to a point continues; the links read right after it are taken
            ' as those of the picked line.
            If GetArg(cp, sJig, s1, Snap.SEVertex) = Snapped.Point Then
                ln = GetCurLayLink()
                op = GetCurObjLink()
                If GetCurPriNP() = 2 Then
                    ' ok1 keeps the line's primitive link so that it can be made current again
                    ' after the second pick.
                    Dim ok1 As Integer = GetCurPriLink()
                    ' Axes are first set with Editangle's z at 0 to read the ends, then z is set
                    ' to the line's angle and the ends are read again, so the line runs along the
                    ' new x axis and only x needs comparing.
                    tmp = Editangle
                    tmp.z = 0
                    SetAxesAngle(tmp)
                    GetCurPriPt(1, line(0))
                    GetCurPriPt(2, line(1))
                    ' A vertical line would divide by zero, so it takes pi/2 (Atan(1)*2) directly;
                    ' otherwise the angle is atan(dy/dx), e.g. ends (0, 0) and (100, 100) give
                    ' pi/4.
                    If line(1).x = line(0).x Then
                        ang = Math.Atan(1) * 2
                        tmp = Editangle
                        tmp.z = ang
                        SetAxesAngle(tmp)
                    Else
                        ang = Math.Atan((line(1).y - line(0).y) / (line(1).x - line(0).x))
                        tmp = Editangle
                        tmp.z = ang
                        SetAxesAngle(tmp)
                    End If
                    GetCurPriPt(1, line(0))
                    GetCurPriPt(2, line(1))
                    s1 = """切断するポイントを選択"""
                    If GetArg(cp, sJig, s1, Snap.SEVertex) = Snapped.Point Then
                        ' The cut point must lie strictly between the two ends in x; a pick at or
                        ' beyond either end cuts nothing.
                        If (cp.x > line(0).x And cp.x < line(1).x) Or _
                            (cp.x < line(0).x And cp.x > line(1).x) Then
                            Dim Sclear As String
                            ' The default clearance is 5; Cancel returns an empty string, which
                            ' like any non-numeric entry cuts nothing.
                            Sclear = InputBox("クリアランスを入力", , "5")
                            If IsNumeric(Trim(Sclear)) Then
                                CurLayLink(ln)
                                CurObjLink(op)
                                CurPriLink(ok1)
                                Call ResetPrim()
                                ' Ends in rising x: vertex 1 moves to cp.x minus the clearance and
                                ' a new line runs from cp.x plus the clearance to the second end;
                                ' e.g. ends 0 and 1000, cut at 400, clearance 5 give 395 and a new
                                ' line from 405 to 1000.
                                If line(0).x < line(1).x Then
                                    line(2) = line(1)
                                    line(2).x = cp.x - Val(Sclear)
                                    VertexMove(1, line(2), True)
                                    Call Dravarel.MGDS.Cad.ResetObject()
                                    line(3) = line(1)
                                    line(3).x = cp.x + Val(Sclear)
                                    MoveTo(line(3))
                                    LineTo(line(1))
                                Else
                                    ' Ends in falling x: vertex 1 moves to cp.x plus the clearance
                                    ' and a new line runs from the second end to cp.x minus the
                                    ' clearance at the first end's y and z; e.g. ends 1000 and 0,
                                    ' cut at 400 give 405 and a line from 0 to 395.
                                    line(2) = line(1)
                                    line(2).x = cp.x + Val(Sclear)
                                    VertexMove(1, line(2), True)
                                    Call Dravarel.MGDS.Cad.ResetObject()
                                    line(3) = line(0)
                                    line(3).x = cp.x - Val(Sclear)
                                    MoveTo(line(1))
                                    LineTo(line(3))
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Selection mode is restored to match OptMode whichever path was taken above.
            If OptMode.Checked = True Then
                SelectObject()
            Else
                SelectPrim()
            End If
        End Using
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Flips the RDWD direction of each listed object with a matching name prefix, turns its axes
    ''' and recolours its long lines as Web or Lip to suit the new direction.
    ''' </summary>
    Private Sub MnuReverseWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReverseWeb.Click
        Dim opmax As Integer
        Dim ct As String
        Dim tmp As Vector
        If SelList.Items.Count = 0 Then
            MsgBox("選択リストにウェブ方向を反転する胴縁を入れてください。")
            Return
        End If
        If OptMode.Checked = False Then
            MsgBox("物（オブジェクト）モードにしてください。")
            Return
        End If
        If MsgBox("選択リスト中のＣ型鋼ウェブ方向を反転しますか", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Ｃ型鋼 ウェブ方向反転") = MsgBoxResult.Cancel Then
            Return
        End If
        Using msglp As New Conversation
            msglp.Start()
            tmp.x = 0
            tmp.y = 0
            tmp.z = 0
            ' Axes are zeroed before the loop; each object then gets its own axes through
            ' CurObjAxes.
            SetAxesAngle(tmp)
            loopfinish = False
            SelectPrim()
            For opmax = 0 To SelList.Items.Count - 1
                ' ct first holds the list entry and is then overwritten with the RDWD value.
                ct = CStr(SelList.Items.Item(opmax))
                SetCurrentObject(ct)
                Dim Fname As String
                Fname = HECad.GetCurObjName()
                ' Objects without one of these prefixes are left unchanged and only count towards
                ' the cancellation check.
                If Strings.Left(Fname, 5) = "FS:C:" Or Strings.Left(Fname, 5) = "FS:L:" _
                    Or Strings.Left(Fname, 5) = "GP:L:" Or Strings.Left(Fname, 6) = "GP:2L:" _
                    Or Strings.Left(Fname, 6) = "FS:2L:" Or Strings.Left(Fname, 7) = "FS:2CC:" _
                    Then
                    Dravarel.MGDS.Cad.GetAttVal("RDWD", ct)
                    Dim revMode As Boolean = False
                    Dim tmd2 As Vector
                    ' 左/L becomes 右, 右/R becomes 左, 上/U becomes 下, 下/D becomes 上, and anything
                    ' else becomes 下; revMode is True exactly when the new value is 右 or 上, the
                    ' same mapping MnuGiveWebColor applies when it reads that value.
                    Select Case ct
                        Case "左", "L"
                            revMode = True
                            Dravarel.MGDS.Cad.AttVal("RDWD", "右")
                        Case "右", "R"
                            revMode = False
                            Dravarel.MGDS.Cad.AttVal("RDWD", "左")
                        Case "上", "U"
                            revMode = False
                            Dravarel.MGDS.Cad.AttVal("RDWD", "下")
                        Case "下", "D"
                            revMode = True
                            Dravarel.MGDS.Cad.AttVal("RDWD", "上")
                        Case Else
                            revMode = False
                            Dravarel.MGDS.Cad.AttVal("RDWD", "下")
                    End Select
                    tmp = HECad.GetCurObjAxes()
                    tmd2 = HECad.GetCurObjHook()
                    ' The object's x axis angle becomes Editangle.x, or that plus pi (Atan(1)*4)
                    ' for a half turn, before lines are classified against the hook point.
                    If revMode = True Then
                        tmp.x = Editangle.x
                    Else
                        tmp.x = Editangle.x + Math.Atan(1) * 4
                    End If
                    CurObjAxes(tmp)
                    ' PrimScan walks the object's primitives until GetCurPriLink returns 0.
                    PrimScan("E")
                    While GetCurPriLink() > 0
                        If HECad.IsCurPriLineNP(2) Then
                            GetCurPriPt(1, tmp)
                            Dim tmd3 As Double = HECad.GetCurPriLen()
                            ' Each line is added to the selection only around SetColour and
                            ' removed again straight after.
                            SelectAdd()
                            ' Lines shorter than processMinDBLength keep their colour; a longer
                            ' line whose first point lies above the hook y gets Web when revMode
                            ' is True and Lip otherwise, and one at or below gets the opposite.
                            If tmp.y > tmd2.y And tmd3 >= processMinDBLength Then
                                If revMode = True Then
                                    Dravarel.MGDS.Cad.SetColour(CadColor.Web)
                                Else
                                    Dravarel.MGDS.Cad.SetColour(CadColor.Lip)
                                End If
                            Else
                                If tmd3 >= processMinDBLength Then
                                    If revMode = True Then
                                        Dravarel.MGDS.Cad.SetColour(CadColor.Lip)
                                    Else
                                        Dravarel.MGDS.Cad.SetColour(CadColor.Web)
                                    End If
                                End If
                            End If
                            SelectRemove()
                        End If
                        PrimNext()
                    End While
                End If
                ' Cancellation is checked at entries 0, 31, 62 and so on, so up to 30 more objects
                ' can be processed after loopfinish is set.
                If (opmax Mod 31) = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                    If loopfinish = True Then
                        Exit For
                    End If
                End If
            Next
            SelectObject()
            SelectAddSelList()
        End Using
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Colours the long lines of each listed object as Web or Lip from its RDWD direction, or, for
    ''' K, 2CB and 2CW names, from distance to the hook point, without changing any direction.
    ''' </summary>
    Private Sub MnuGiveWebColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGiveWebColor.Click
        Dim opmax As Integer
        Dim ct As String
        Dim RevMode As Boolean
        If SelList.Items.Count = 0 Then
            MsgBox("選択リストに色を変更する胴縁を入れてください。")
            Return
        End If
        If MsgBox("選択リスト中のＣ型鋼の線色を変更しますか", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Ｃ型鋼 線色変更") = MsgBoxResult.Cancel Then
            Return
        End If
        Using msglp As New Conversation
            msglp.Start()
            loopfinish = False
            SelectPrim()
            For opmax = 0 To SelList.Items.Count - 1
                ct = CStr(SelList.Items.Item(opmax))
                Call SetCurrentObject(ct)
                Dim Fname As String
                Fname = HECad.GetCurObjName()
                RevMode = False
                If Strings.Left(Fname, 5) = "FS:C:" Or Strings.Left(Fname, 5) = "FS:L:" _
                    Or Strings.Left(Fname, 5) = "GP:L:" Or Strings.Left(Fname, 6) = "GP:2L:" _
                    Or Strings.Left(Fname, 6) = "FS:2L:" _
                    Then
                    ' Only the object's x angle is zeroed before SetAxesAngle; the hook read
                    ' afterwards is the reference height for the above/below test.
                    Dim yaxis As Vector = HECad.GetCurObjAxes()
                    Dim Ywax As Vector
                    yaxis.x = 0
                    Call SetAxesAngle(yaxis)
                    Ywax = HECad.GetCurObjHook()
                    Dravarel.MGDS.Cad.GetAttVal("RDWD", ct)
                    ' 右, 上, R and U set RevMode True. 左, 下, L and D set it False.
                    Select Case ct
                        Case "右", "上", "R", "U"
                            RevMode = True
                        Case "左", "下", "L", "D"
                            RevMode = False
                        ' An unrecognised RDWD leaves a message in RDWL asking for one of the
                        ' valid values and falls back to RevMode True; RDWD itself is read again
                        ' but not changed.
                        Case Else
                            Call Dravarel.MGDS.Cad.AttVal("RDWL", "右、左、上、下、R,L,U,D,のどれかで指定してください")
                            RevMode = True
                            Call Dravarel.MGDS.Cad.GetAttVal("RDWD", ct)
                    End Select
                    Dravarel.MGDS.Cad.PrimScan("E")
                    While Dravarel.MGDS.Cad.GetCurPriLink > 0
                        If HECad.IsCurPriLineNP(2) Then
                            Dravarel.MGDS.Cad.GetCurPriPt(1, yaxis)
                            Dim cval As Double = HECad.GetCurPriLen()
                            Dravarel.MGDS.Cad.SelectAdd()
                            ' Same rule as the reversal: short lines keep their colour, and long
                            ' lines above the hook get Web when RevMode is True, with the opposite
                            ' colour at or below.
                            If yaxis.y > Ywax.y And cval >= processMinDBLength Then
                                If RevMode = True Then
                                    Dravarel.MGDS.Cad.SetColour(CadColor.Web)
                                Else
                                    Dravarel.MGDS.Cad.SetColour(CadColor.Lip)
                                End If
                            Else
                                If cval >= processMinDBLength Then
                                    If RevMode = True Then
                                        Dravarel.MGDS.Cad.SetColour(CadColor.Lip)
                                    Else
                                        Dravarel.MGDS.Cad.SetColour(CadColor.Web)
                                    End If
                                End If
                            End If
                            Dravarel.MGDS.Cad.SelectRemove()
                        End If
                        Dravarel.MGDS.Cad.PrimNext()
                    End While
                ElseIf Strings.Left(Fname, 5) = "FS:K:" Or Strings.Left(Fname, 7) = "FS:2CB:" Or Strings.Left(Fname, 7) = "FS:2CW:" Then
                    If Strings.Left(Fname, 7) = "FS:2CW:" Then
                        RevMode = False
                    Else
                        RevMode = True
                    End If
                    Dim yaxis As Vector = HECad.GetCurObjAxes()
                    Dim Ywax As Vector
                    yaxis.x = 0
                    Call SetAxesAngle(yaxis)
                    Ywax = HECad.GetCurObjHook()
                    Dravarel.MGDS.Cad.PrimScan("E")
                    While Dravarel.MGDS.Cad.GetCurPriLink > 0
                        If HECad.IsCurPriLineNP(2) Then
                            Dravarel.MGDS.Cad.GetCurPriPt(1, yaxis)
                            Dim cval As Double = HECad.GetCurPriLen()
                            Dravarel.MGDS.Cad.SelectAdd()
                            ' Here the test is distance from the hook either way: a long line
                            ' whose first point is more than 50 away in y gets Web when RevMode is
                            ' True; e.g. with hook y 0, a point at y -80 qualifies and one at y 30
                            ' does not.
                            If Math.Abs(yaxis.y - Ywax.y) > 50 And cval >= processMinDBLength Then
                                If RevMode = True Then
                                    Dravarel.MGDS.Cad.SetColour(CadColor.Web)
                                Else
                                    Dravarel.MGDS.Cad.SetColour(CadColor.Lip)
                                End If
                            Else
                                If cval >= processMinDBLength Then
                                    If RevMode = True Then
                                        Dravarel.MGDS.Cad.SetColour(CadColor.Lip)
                                    Else
                                        Dravarel.MGDS.Cad.SetColour(CadColor.Web)
                                    End If
                                End If
                            End If
                            Dravarel.MGDS.Cad.SelectRemove()
                        End If
                        Dravarel.MGDS.Cad.PrimNext()
                    End While
                End If
                ' Cancellation is polled every 31 objects, as in the reversal handler.
                If (opmax Mod 31) = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                    If loopfinish = True Then
                        Exit For
                    End If
                End If
            Next
            Dravarel.MGDS.Cad.SelectObject()
            SelectAddSelList()
        End Using
        Me.Focus()
    End Sub

End Class
