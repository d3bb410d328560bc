' Handlers for the piece menu commands and the all-members ("アリ") command of the main form. Each
' handler does its drawing work inside a started Dravarel.MGDS.Conversation. Some handlers target
' objects named by SelList entries, whose text is split at commas into a layer link and an object
' link that are made current. Others use the CAD selection directly. The long loops drive the
' shared progress bar, call DoEvents, and stop when the shared loopfinish flag is True. Most
' handlers end by restoring the title to editFilename, reselecting objects and refilling SelList.
Option Strict Off
Option Explicit On


Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

#Region "メニュー「ピース」300番台"
    Private Sub MnuJikuPiece_Click(sender As Object, e As EventArgs) Handles mnujikuPiece.Click
        ' Cleared first so that a stop request left over from an earlier run does not end this
        ' loop on its first item.
        loopfinish = False

        Using Conv As New Dravarel.MGDS.Conversation
            Conv.Start()

            ' OptMode checked means object mode and works through SelList; otherwise the line-mode
            ' branch works on the selected primitives.
            If OptMode.Checked = True Then
                If SelList.Items.Count > 0 Then

                    '          ***開始
                    Me.Text = "軸ピース情報取込 実行中"

                    ' The loop sets ProgressBar.Value to the 0-based index n, so the top value
                    ' passed is Count - 1.
                    SetupProgressBar(SelList.Items.Count - 1)

                    ' The min/max piece lengths become one closed range that is handed to
                    ' GetOyaPiecePosition for every item.
                    Dim processPieceLength As New ClosedRange(processMinJikuPieceLength, processMaxJikuPieceLength)

                    '選択リストに入っている軸部材の親を選択
                    '軸切れ目から両端まで、樋両端まで、重なりピースの端まで取り込む

                    For n = 0 To SelList.Items.Count - 1
                        System.Windows.Forms.Application.DoEvents()
                        ProgressBar.Value = n
                        Dim strp As String = SelList.Items.Item(n)
                        ' midp1 is the position of the second comma and midp2 that of the third.
                        ' For "x,y,12,34", midp1 = 4 and midp2 = 7, so Mid(strp, 5, 2) gives the
                        ' layer link 12 and Mid(strp, 8) gives the object link 34.
                        Dim midp1 As Integer = InStr(InStr(strp, ",") + 1, strp, ",")
                        Dim midp2 As Integer = InStr(midp1 + 1, strp, ",")
                        ' The layer link must be set before the object link so that the object is
                        ' made current on the right layer for GetCurObjName and
                        ' GetOyaPiecePosition.
                        Dravarel.MGDS.Cad.CurLayLink(CInt(Trim(Mid(strp, midp1 + 1, midp2 - midp1 - 1))))
                        Dravarel.MGDS.Cad.CurObjLink(CInt(Trim(Mid(strp, midp2 + 1))))

                        Dim pname As String = HECad.GetCurObjName
                        ' Only objects named with the FS: or GP: prefix are processed, and GP: is
                        ' the name MnuJikuDirect gives to members. Every other entry is skipped
                        ' but still counted on the progress bar.
                        If Strings.Left(pname, 3) = "FS:" Or Strings.Left(pname, 3) = "GP:" Then
                            GetOyaPiecePosition(processIncludeOtherLayers, processIncludeOnlyPieceColor,
                                                processDualPieceClearance, processPieceLength,
                                                processEnableThroughHole)
                        End If

                        System.Windows.Forms.Application.DoEvents()
                        ' A stop request ends the handler here, so the reselection and
                        ' ResetAngleAndScale steps at the end are skipped on this path.
                        If loopfinish = True Then
                            TeardownProgressBar()
                            Me.Text = editFilename
                            Conv.Stop()

                            Return
                        End If
                    Next
                Else
                    MsgBox("選択リストに軸ピースの孔を取り付けたいオブジェクトを選択してください")
                End If
            Else
                '線モード
                '選択されているオブジェクトがあるか
                If Dravarel.MGDS.Cad.GetNumSelPrim() > 0 Then
                    ' A copy keeps the original lines; they are pasted again only when the pick
                    ' ends with Snapped.Point.
                    Dravarel.MGDS.Cad.CopySelection()

                    ' Brings the CAD window to the front so that the user can make the pick
                    ' requested by GetArg.
                    AppActivate(HECad.GetTitle)

                    Dim piecepaste As String = ""
                    Dim piecepastep As Dravarel.MGDS.Cad.Vector

                    ' The pasted copy goes in only when the pick snaps to a point. Any other
                    ' result leaves the drawing as it was.
                    If Dravarel.MGDS.Cad.GetArg(piecepastep, piecepaste, _
                        "孔線の所属変更をする胴縁を選択してください。", _
                        Dravarel.MGDS.Snap.SEPrimitive) = Dravarel.MGDS.Snapped.Point Then
                        Dravarel.MGDS.Cad.ResetLayer()
                        Dravarel.MGDS.Cad.ResetObject()

                        Dravarel.MGDS.Cad.Paste()
                    End If
                    Me.Focus()
                End If
            End If

            ' This runs on every path that reaches the end, in both object mode and line mode.
            TeardownProgressBar()

            Me.Focus()

            ' In object mode the CAD selection is switched back to objects and SelList is rebuilt,
            ' so that the list reflects the state after processing.
            If OptMode.Checked = True Then
                Dravarel.MGDS.Cad.SelectObject()
                SelectAddSelList()
            End If

            Me.Text = editFilename

            ResetAngleAndScale()

        End Using

    End Sub

    Private Sub MnuNekoPiece_Click(sender As Object, e As EventArgs) Handles mnuNekoPiece.Click
        loopfinish = False

        ' CheckPassword runs before the mode and list checks, so it is called even when the
        ' command then refuses to run.
        CheckPassword()

        If OptMode.Checked = False Then
            MsgBox("オブジェクトモードを選択してください。")

        ElseIf SelList.Items.Count > 0 Then
            Using Conv As New Dravarel.MGDS.Conversation

                Conv.Start()

                Dim tmpName As String = Nothing

                Dim intSelNumber As Integer

                Dim n As Integer

                Me.Text = "ネコピース取付 実行中"

                intSelNumber = SelList.Items.Count

                ' Here the progress value is set after n is incremented, so it runs from 1 to
                ' intSelNumber and the top value is intSelNumber, not Count - 1.
                SetupProgressBar(intSelNumber)

                System.Windows.Forms.Application.DoEvents()
                n = 0

                ' The loop ends after every entry has been visited or as soon as loopfinish is
                ' True after an item.
                Do Until n = intSelNumber Or loopfinish = True

                    ' Entries are visited from last to first. With 3 entries, n = 0, 1, 2 reads
                    ' indices 2, 1, 0.
                    HECad.CurObject(ToObjPair(SelList.Items.Item(intSelNumber - n - 1)))
                    tmpName = HECad.GetCurObjName

                    ' Only FS: members get JointProcessSimple. GP: members and other objects are
                    ' passed over.
                    If tmpName.StartsWith("FS:") Then
                        JointProcessSimple()
                    End If

                    n = n + 1
                    ProgressBar.Value = n
                    System.Windows.Forms.Application.DoEvents()

                Loop

                TeardownProgressBar()
                Me.Text = editFilename
                System.Windows.Forms.Application.DoEvents()

                Dravarel.MGDS.Cad.SelectObject()
                SelectAddSelList()
                ResetAngleAndScale()

            End Using
        Else
            MsgBox("選択リストにオブジェクトがありません。" & vbLf & vbCr & _
                   "選択ボタンでピースをつける部材を選んでください")
        End If

    End Sub
    Private Sub MnuDelPiece_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuDelPiece.Click

        Dim i As Integer = Nothing
        Dim j As Integer = Nothing
        Dim mode As Integer = Nothing
        Dim color As Integer = Nothing
        Dim strp As String = Nothing
        Dim midp1 As Integer = Nothing
        Dim midp2 As Integer = Nothing

        Using Conv As New Dravarel.MGDS.Conversation

            Conv.Start()
            If SelList.Items.Count > 0 Then
                ' Primitive selection mode is set first so that SelectAdd in the scan below adds
                ' single lines rather than whole objects.
                Dravarel.MGDS.Cad.SelectPrim()
                For j = 0 To SelList.Items.Count - 1
                    strp = SelList.Items.Item(j)
                    midp1 = InStr(InStr(strp, ",") + 1, strp, ",")
                    midp2 = InStr(midp1 + 1, strp, ",")
                    ' Unlike the handler above, the length here is midp2 - midp1, so the third
                    ' comma is included, as in "12,". Val stops reading at the comma and still
                    ' returns 12.
                    Dravarel.MGDS.Cad.CurLayLink(Val(Trim(Mid(strp, midp1 + 1, midp2 - midp1))))
                    Dravarel.MGDS.Cad.CurObjLink(Val(Trim(Mid(strp, midp2 + 1))))

                    ' The scan walks the primitives of the current object, and the loop ends when
                    ' GetCurPriLink is no longer positive.
                    Dravarel.MGDS.Cad.PrimScan("E")

                    Do Until Dravarel.MGDS.Cad.GetCurPriLink <= 0
                        If HECad.IsCurPriTypeLine() = True Then
                            mode = Dravarel.MGDS.Cad.GetCurPriNP
                            Dravarel.MGDS.Cad.ResetPrim()
                            color = Dravarel.MGDS.Cad.GetSetColour()
                            ' A line whose GetCurPriNP value is 2 is selected only when its colour
                            ' is CadColor.Piece. A line whose value is 3 or more is selected
                            ' whatever its colour.
                            If mode = 2 And color = CadColor.Piece Then
                                Dravarel.MGDS.Cad.SelectAdd()
                            Else
                                If mode >= 3 Then
                                    Dravarel.MGDS.Cad.SelectAdd()
                                End If
                            End If
                        End If
                        Dravarel.MGDS.Cad.PrimNext()
                    Loop
                Next

                ' OKCancel (1) Or AbortRetryIgnore (2) gives 3, which is the Yes/No/Cancel button
                ' set. The result is therefore 6 for Yes, 7 for No or 2 for Cancel, and those are
                ' the values tested below.
                i = MsgBox("選択のピースを削除しますか", vbOKCancel Or vbQuestion Or MsgBoxStyle.AbortRetryIgnore, "ピースの一斉削除")
                ' Yes cuts the selected lines, then switches back to object mode and refreshes
                ' SelList.
                If i = 6 Then
                    Dravarel.MGDS.Cad.CutSelection()
                    OptMode.Checked = True
                    OptPrim.Checked = False
                    Dravarel.MGDS.Cad.SelectObject()
                    SelectAddSelList()
                ElseIf i = 7 Then
                    OptMode.Checked = True
                    OptPrim.Checked = False
                    Dravarel.MGDS.Cad.SelectObject()
                    SelectAddSelList()
                ElseIf i = 2 Then
                    Application.DoEvents()
                    Return
                End If
            Else
                MsgBox("モードを物体にし、選択リストに胴縁を選択してください。")
            End If

        End Using
    End Sub
    Private Sub MnuJikuDirect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJikuDirect.Click

        Dim intSelectNumber As Integer = Nothing
        Dim i As Integer = Nothing

        Dim tmpP1 As Dravarel.MGDS.Cad.Vector

        ' FrmFSSetup serves as this command's settings dialog. Fields it does not use are disabled
        ' or hidden before ShowDialog, and empty name fields get defaults.
        Using setup As New FrmFSSetup

            With setup

                .Text = "軸に直接取り付け設定　初期値の入力"
                If String.IsNullOrEmpty(.TxtYoungName.Text) Then
                    .TxtYoungName.Text = "1"
                End If
                .TxtYoungName.Enabled = False


                If String.IsNullOrEmpty(.TxtPrgName.Text) Then
                    .TxtPrgName.Text = "Ａ工事"
                End If
                .TxtPrgName.Enabled = False

                If String.IsNullOrEmpty(.TxtStreetName.Text) Then
                    .TxtStreetName.Text = "X"
                End If
                .TxtStreetName.Enabled = False

                .TxtLimitDate.Enabled = False


                .GbRLos.Visible = False
                .GbTBos.Visible = False
                .GbRL.Visible = False
                .CmbPaint.Enabled = False
                .TxtOldstreet.Enabled = False
                .FrmUrapiece.Visible = False
                .FrmBox.Visible = False
                .Frame1.Visible = False
                .GroupBox3.Visible = False
                .FrmDrawtype.Visible = False
                .undetFscolor.Visible = False
                .LLine.Visible = False
                .GroupBox1.Visible = False
                .Label15.Visible = False
                .Label18.Visible = False
                .TxtJikuLine.Visible = False
                .TxtJikuLine2.Visible = False
                .ChkTakingIn.Visible = False
                .ChkLAutoma.Visible = False
                .btnAllCheck.Visible = False
                .btnAllClear.Visible = False
                .aibanadjust.Visible = False
                .Label19.Visible = False
                .Label20.Visible = False
                .Label21.Visible = False
                .Label22.Visible = False
                .Label24.Visible = False
                .Label25.Visible = False
                .Label26.Visible = False
                .Label27.Visible = False
                .Label28.Visible = False
                .Label29.Visible = False
                .Label30.Visible = False

                .TxtShutterTB.Visible = False
                .TxtShutterRL.Visible = False
                .TxtMagusaTB.Visible = False
                .TxtMagusaRL.Visible = False
                .getpiececolor.Visible = False

                ' The "###0" format gives integer text with no grouping separator, and the two
                ' clearance boxes are later copied as text into the RDCR and RDC2 attributes.
                .Txtclear0.Text = Format(processClearance, "###0")
                .Txtclear1.Text = Format(process2HoleClearance, "###0")

                .Txtheri.Text = processAnataka
                .TxtHpitch.Text = process2HolePitch
                .Txtminlength.Text = Format(processMinLength, "####0")

                .Txtthick.Text = processThickness
                .Setup(ProcessPlateThickness)
                .Setup(ProcessAngleThickness)

                .TxtHasami.Text = processDualPieceClearance
                .CmbHd.Text = processHd
                ' OK sets maxLLine from the (hidden) L-line list, so it holds the table too.
                For i = 0 To maxLLine - 1
                    .LLine.Items.Add(processLLine(i))
                Next

                ' This pre-checks the radio button that matches the current processPieceHole
                ' setting.
                .RadioButtonFor(processPieceHole).Checked = True

                .ShowDialog(Me)
                Application.DoEvents()

                .TxtYoungName.Enabled = True
                .OptLeftos.Enabled = True
                .OptTop.Enabled = True
                .TxtPrgName.Enabled = True
                .TxtStreetName.Enabled = True
                .TxtLimitDate.Enabled = True
                .CmbPaint.Enabled = True
                .TxtOldstreet.Enabled = True
                .FrmUrapiece.Visible = True
                .FrmBox.Visible = True
                .Frame1.Visible = True
                .FrmDrawtype.Visible = True
                .undetFscolor.Visible = True
                .LLine.Visible = True

                .GroupBox1.Visible = True
                .Label15.Visible = True
                .Label18.Visible = True
                .Label24.Visible = True
                .Label25.Visible = True
                .Label26.Visible = True
                .Label27.Visible = True
                .Label28.Visible = True
                .Label29.Visible = True
                .Label30.Visible = True
                .TxtJikuLine.Visible = True
                .TxtJikuLine2.Visible = True
                .ChkTakingIn.Visible = True
                .ChkLAutoma.Visible = True
                .btnAllCheck.Visible = True
                .btnAllClear.Visible = True
                .aibanadjust.Visible = True
                .Label19.Visible = True
                .Label20.Visible = True
                .Label21.Visible = True
                .Label22.Visible = True
                .TxtShutterTB.Visible = True
                .TxtShutterRL.Visible = True
                .TxtMagusaTB.Visible = True
                .TxtMagusaRL.Visible = True
                .getpiececolor.Visible = True

                ' Any result other than OK leaves without opening a conversation, so the drawing
                ' is not touched.
                If .DialogResult <> System.Windows.Forms.DialogResult.OK _
                    Then
                    Return
                End If
            End With

            Using Conv As New Dravarel.MGDS.Conversation

                Conv.Start()

                ' Only object mode does anything. In line mode the conversation opens and closes
                ' with no change.
                If OptMode.Checked = True Then
                    ' This command uses the CAD object selection directly, not the SelList
                    ' entries.
                    intSelectNumber = Dravarel.MGDS.Cad.GetNumSelObj()

                    If intSelectNumber > 0 Then
                        'ＧＰピース
                        ReDim selobjlist(intSelectNumber)

                        Dravarel.MGDS.Cad.GetObjSelections(intSelectNumber, selobjlist)

                        tmpP1.x = 0
                        tmpP1.y = 0
                        tmpP1.z = 0

                        For i = 0 To intSelectNumber - 1

                            Dravarel.MGDS.Cad.CurLayLink(selobjlist(i).llink)
                            Dravarel.MGDS.Cad.CurObjLink(selobjlist(i).vlink)
                            ' Each selected object is renamed GP:, which the axis-piece command
                            ' above then accepts. It also receives the two clearance values from
                            ' the dialog as attributes.
                            Dravarel.MGDS.Cad.CurObjName("GP:")
                            Dravarel.MGDS.Cad.AttVal("RDCR", setup.Txtclear0.Text)
                            Dravarel.MGDS.Cad.AttVal("RDC2", setup.Txtclear1.Text)

                        Next i

                        ' The renamed objects are added to the list through AddObjectToList before
                        ' SelList is cleared.
                        AddObjectToList()

                        SelList.Items.Clear()

                    Else
                        MsgBox("胴縁を直接取り付ける軸の線を選択リストに入れてください")
                    End If
                End If

            End Using
        End Using
        Me.Focus()
    End Sub
    Private Sub MnuWelding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWelding.Click
        Dim piecepaste As String = ""
        Dim piecepastep As Dravarel.MGDS.Cad.Vector


        Using piecewelding As New Dravarel.MGDS.Conversation

            piecewelding.Start()

            ' Welding works on lines, so object mode is refused.
            If OptMode.Checked = True Then
                MsgBox("線モードを選択してください")
            Else
                If Dravarel.MGDS.Cad.GetNumSelPrim() > 0 Then
                    ' The lines are cut, not copied; a pick that is not finished undoes the cut.
                    Dravarel.MGDS.Cad.CutSelection()

                    ' Brings the CAD window forward for the member pick.
                    AppActivate(HECad.GetTitle)

                    If Dravarel.MGDS.Cad.GetArg(piecepastep, piecepaste, _
                        "溶接物を取り付ける胴縁を選択してください。", _
                        Dravarel.MGDS.Snap.SEPrimitive) = Dravarel.MGDS.Snapped.Point Then
                        Dravarel.MGDS.Cad.ResetLayer()
                        Dravarel.MGDS.Cad.ResetObject()

                        Dravarel.MGDS.Cad.Paste()
                    Else
                        Dravarel.MGDS.Cad.Undo()
                    End If
                    Me.Focus()

                Else : MsgBox("溶接する線が選択されていません" + vbLf + vbCr + "補足：溶接する線とは通常以外の形で胴縁に取り付ける線を意味します。")
                End If
            End If

        End Using

    End Sub
    Private Sub MnuDrawCenterHole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrawCenterHole.Click
        ' An empty SelList ends the command before the settings dialog is shown.
        If SelList.Items.Count = 0 Then
            MsgBox("選択リストに物をいれてください。")
            Return
        End If

        Dim j As Integer = Nothing

        Dim tanbu0 As Integer
        Dim tanbu1 As Double
        Dim tanbu2 As Integer
        Dim tanbu3 As Integer

        Dim gage2 As Double
        Dim stholeup As Boolean
        Using drawsetup As New FrmVrsDraw
            ' Cancelling the settings dialog returns before any conversation is opened.
            If drawsetup.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Return

            Else
                tanbu0 = Val(drawsetup.Txttanbu0.Text)
                ' The text value is divided by 100, so an entry of 150 gives 1.5.
                tanbu1 = Val(drawsetup.Txttanbu1.Text) / 100
                tanbu2 = Val(drawsetup.Txttanbu2.Text)
                ' The tanbu3 value is used only when Optfr0 is checked; otherwise it is 0.
                tanbu3 = If(drawsetup.Optfr0.Checked = True, Val(drawsetup.Txttanbu3.Text), 0)

                If drawsetup.ChkChidori.Checked = True Then
                    ' This uses implicit conversion instead of Val, so a non-numeric entry raises
                    ' a conversion exception rather than becoming 0.
                    gage2 = Trim(drawsetup.TxtGage2.Text) / 100
                    stholeup = drawsetup.Optstatholeup.Checked
                Else
                    gage2 = 0
                    ' Without the Chidori option, gage2 is 0 and stholeup defaults to True.
                    stholeup = True
                End If
            End If
        End Using

        Using Conv As New Dravarel.MGDS.Conversation

            Conv.Start()

            ' Primitive selection is set before the loop, and object selection is restored after
            ' it for the SelList refresh.
            Dravarel.MGDS.Cad.SelectPrim()
            For j = 0 To SelList.Items.Count - 1
                Dim strp As String = SelList.Items.Item(j)
                Dim midp1 As Integer = InStr(InStr(strp, ",") + 1, strp, ",")
                Dim midp2 As Integer = InStr(midp1 + 1, strp, ",")
                Dravarel.MGDS.Cad.CurLayLink(Val(Trim(Mid(strp, midp1 + 1, midp2 - midp1))))
                Dravarel.MGDS.Cad.CurObjLink(Val(Trim(Mid(strp, midp2 + 1))))

                ' DrawCenterHole works on the object made current by the two link calls above,
                ' using the same settings for every entry.
                Call DrawCenterHole(tanbu0, tanbu1, tanbu2, tanbu3, gage2, stholeup)

            Next
            Dravarel.MGDS.Cad.SelectObject()
            SelectAddSelList()

        End Using
    End Sub
#End Region
#Region "メニュー「アリ」300番台"
    Private Sub MnuAibanAll_Click(sender As Object, e As EventArgs) Handles mnuAibanAll.Click

        Using Conv As New Dravarel.MGDS.Conversation
            Conv.Start()
            '開始

            Dravarel.MGDS.Cad.SelectObject()

            ' The half-width of the scan square is the extent times the axes scale. An extent of
            ' 1000 at scale 2 scans from -2000 to 2000 on both axes.
            Dim ExtentSize As Double = HECad.GetExtentSize
            Dim AxesScale As Double = HECad.GetSetAxesScale

            ExtentSize = ExtentSize * AxesScale

            ' ObjectScanArea returns True when an FS: object is found in the area, and the Do loop
            ' then adds it and each later match until ObjectNext returns False.
            If Dravarel.MGDS.Cad.ObjectScanArea("E", "FS:**", _
                                -ExtentSize, ExtentSize, _
                                ExtentSize, -ExtentSize) = True Then

                Do
                    Dravarel.MGDS.Cad.SelectAdd()
                Loop While Dravarel.MGDS.Cad.ObjectNext()

            End If
            ' The total is taken from the CAD selection after the scan and sizes both the array
            ' and the loop.
            Dim Total As Integer = Dravarel.MGDS.Cad.GetNumSelObj()

            ReDim selobjlist(Total)

            Dravarel.MGDS.Cad.GetObjSelections(Total, selobjlist)

            ' As in the axis-piece loop, the value is the 0-based index i, so the top value is
            ' Total - 1.
            SetupProgressBar(Total - 1)
            ' The stop flag is reset only after the scan, so a stop request affects only the
            ' Assort loop.
            loopfinish = False
            'ピースの選択ができる部材を探して、選択リストに移すルーチン

            For i = 0 To Total - 1

                ProgressBar.Value = i
                System.Windows.Forms.Application.DoEvents()

                ' The check comes before the item is processed, so a stop leaves item i and every
                ' later item untouched.
                If loopfinish = True Then Exit For

                Dravarel.MGDS.Cad.CurLayLink(selobjlist(i).llink)
                Dravarel.MGDS.Cad.CurObjLink(selobjlist(i).vlink)

                Assort()

            Next i

            ' SelList and the CAD selection are both cleared afterwards, whether the loop finished
            ' or was stopped.
            SelList.Items.Clear()
            Dravarel.MGDS.Cad.DeselectAll()
            TeardownProgressBar()
            ResetAngleAndScale()

        End Using

        Me.Focus()

    End Sub

#End Region

End Class
