' Runs the steps of panel-edge processing inside a CAD session. The steps covered are: an
' automatic chain of menu steps chosen by the bits of autoCheck; copying the RDAI text of selected
' text primitives into a new file; recomputing the weight attributes RDUW and RDSM; a modal setup
' dialog that loads and saves the shared process settings; and remapping a process type from an
' object-name prefix. The chain and the setup dialog share state. The dialog writes autoCheck, and
' the chain reads it. Each step handler can set loopfinish to stop the chain.
Option Strict Off
Option Explicit On

Imports System.Drawing.Text
Imports System.Linq
Imports Dravarel.MGDS
Imports MGDSNet
Imports NorvaNex.My

Partial Public Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the checked steps in a fixed order, from bit 1 up to bit 2048, and shows each step's
    ''' name in the title bar while it runs. In the setup dialog, ChkLAutoma item i sets bit 2^i, so
    ''' the list order defines the run order. For example, autoCheck = 5 (1 + 4) runs only the edge
    ''' division and the cat-piece fitting, in that order.
    ''' </summary>
    Private Sub MnuAutoDivide_Click(sender As Object, e As EventArgs) Handles mnuAutoDivide.Click
        ' Zero means no step was checked, so the message at the end of the block is shown and
        ' nothing runs.
        If autoCheck > 0 Then
            '   加工開始位置の決定
            If (autoCheck And 1) > 0 Then '1
                Text = "胴縁の分割 実行中"
                MnuDivideFs_Click(sender, e)
                ' A step sets loopfinish to abort the whole chain. The title is restored before
                ' leaving because the normal restore at the end would be skipped.
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
            If (autoCheck And 2) > 0 Then '2
                '軸ピース情報取込
                Text = "軸ピース情報取込 実行中"
                MnuJikuPiece_Click(sender, e)

                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
            If (autoCheck And 4) > 0 Then '4
                Text = "ネコピース取付 実行中"
                MnuNekoPiece_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
            If (autoCheck And 8) > 0 Then '8
                Text = "選択胴縁の仕分け 実行中"
                MnuAibanSelect_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If

            If (autoCheck And 16) > 0 Then '16
                Text = "全胴縁の合番付け 実行中"
                MnuAiban_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If

            If (autoCheck And 32) > 0 Then '32
                Text = "部材リストの印刷 実行中"
                MnuProcessList_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
            If (autoCheck And 64) > 0 Then '64
                Text = "CADデータに加工図出力 実行中"
                MnuoutputSketch_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
            If (autoCheck And 128) > 0 Then '128
                Text = "部材リストのテキスト出力 実行中"
                MnuScadule_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
            If (autoCheck And 256) > 0 Then '256
                Text = "ＮＣデータ出力 実行中"
                MnuNCout_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
            If (autoCheck And 512) > 0 Then '512
                Text = "定尺からの取合い 実行中"
                MnuSorting_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If

            If (autoCheck And 1024) > 0 Then '1024
                Text = "合番だけを残す 実行中"
                MnuAibanleave_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If

            If (autoCheck And 2048) > 0 Then '2048
                Text = "MAN.ファイルで保存 実行中"
                MnuSave_Click(sender, e)
                If loopfinish Then
                    Text = editFilename
                    Exit Sub
                End If
            End If
        Else
            MsgBox("チェックされている項目がありません")
        End If
        ' Restores the window title on normal completion, and also after the "nothing checked"
        ' message.
        Text = editFilename
    End Sub

    ''' <summary>
    ''' Copies the RDAI values of the selected text primitives into an object named "aiban" in a new
    ''' blank file. It then draws two 500-unit reference lines from the origin. It resets loopfinish
    ''' to False at the start and does not set it afterwards.
    ''' </summary>
    Private Sub MnuAibanleave_Click(sender As Object, e As EventArgs) Handles mnuAibanleave.Click
        Dim zantai As String
        Dim p1 As Cad.Vector

        zantai = ""

        loopfinish = False

        Using FSconv = New Conversation
            FSconv.Start()

            ' p1 is the zero vector here. It is used to reset the axes angle and later as the
            ' insertion point and line origin.
            p1.x = 0
            p1.y = 0
            p1.z = 0
            Cad.SetAxesAngle(p1)

            Dim n As Integer
            n = Cad.GetNumSelPrim()
            ' The selection count must be at least 1 and below MAX_NUMSEL. Otherwise nothing is
            ' copied and a message is shown.
            If n > 0 And n < MAX_NUMSEL Then
                ' ReDim gives indices 0 to n, one more than needed. The loop below uses only 0 to
                ' n-1.
                ReDim selprmlist(n)
                Cad.GetPriSelections(n, selprmlist)
                Cad.SelectPrim()

                Text = "合番だけを残す 実行中"

                ' Each selected primitive is made current by its layer, object and primitive links
                ' before its type is tested. Only text primitives go on.
                For i As Integer = 0 To (n - 1)
                    Cad.CurLayLink(selprmlist(i).llink)
                    Cad.CurObjLink(selprmlist(i).vlink)
                    Cad.CurPriLink(selprmlist(i).plink)
                    If HECad.IsCurPriTypeText() Then
                        Cad.GetAttVal("RDAI", zantai)  '合番取出し
                        ' The primitive's text is replaced by its RDAI value before it is added to
                        ' the selection. The copy below therefore carries the RDAI values.
                        Cad.CurPriText(zantai)
                        Cad.SelectAdd()
                    End If
                Next

                ' The copy is taken before the new blank file is created, so that the paste
                ' further down can bring it across.
                Cad.CopySelection()

                CadOperation.CadCreateBlankManFile()

                ' Sends Alt+N to the active window. The second argument makes the call wait until
                ' the keystroke is processed.
                My.Computer.Keyboard.SendKeys("%N", True)

                Cad.SelectObject()
                Cad.CreateObject("aiban", p1)

                ' The current layer and object are set from the links returned by
                ' GetSetLayLink/GetSetObjLink before pasting, so the paste lands at those links.
                Cad.CurLayLink(Cad.GetSetLayLink())
                Cad.CurObjLink(Cad.GetSetObjLink())
                Cad.Paste()

                ' With p1 at (0,0,0), this draws from (0,0) to (500,0) and then from (0,500) back
                ' to (0,0). The result is an L of two 500-unit lines along the axes.
                Cad.MoveTo(p1)
                p1.x = 500
                Cad.LineTo(p1)
                p1.y = 500
                p1.x = 0
                Cad.MoveTo(p1)
                p1.y = 0
                Cad.LineTo(p1)
            Else
                MsgBox("線が選択されていないか、線の数が８０００本を越えているため取り扱いできません")
                ' The selection mode is reset only when OptMode is visible.
                If OptMode.Visible Then
                    Cad.SelectObject()
                End If
            End If
            Text = editFilename
        End Using

        ' The selection count label is refreshed on both the success path and the error path.
        lblselno.Text = Str(SelList.Items.Count)
    End Sub

    ''' <summary>
    ''' Reads the beam type (RDMN) and length from primitive 1 of the current object. It then
    ''' rewrites that object's weight attributes through AttValRduwRdsm.
    ''' </summary>
    Private Sub ResetWeightMulti()
        Dim s As String

        s = ""

        Cad.CurPriLink(1)
        Cad.GetAttVal("RDMN", s)

        AttValRduwRdsm(s, HECad.GetCurPriLen())
    End Sub

    ''' <summary>
    ''' Looks up the unit weight for beamType in materials and stores it as RDUW with two decimals.
    ''' It stores length × unit weight / 1000 as RDSM. For example, length 2500 and unit weight 3.2
    ''' give RDSM "8.00".
    ''' </summary>
    Private Sub AttValRduwRdsm(beamType As String, length As Double)
        Dim unitWeight As Double = materials.GetUnitWeightOrDefault(beamType)
        Cad.AttVal("RDUW", Format(unitWeight, "#0.00"))
        Cad.AttVal("RDSM", Format(length * unitWeight / 1000.0, "#0.00"))
    End Sub

    '分割した後の重量計算は、分割後のオブジェクトが複数なので、今までと処理を変える
    Private Sub ResetWeightAfterDivide()
        ' After a division, the current object's RDSM becomes the sum of the RDSM values of all
        ' objects listed in its ROBJ attribute, plus its own weight. Its own weight is primitive
        ' 1's length × unit weight / 1000.
        Dim s As String
        Dim oldLineLen As Double
        Dim uw As Double
        Dim rdsj As String
        Dim totalWeight As Double
        Dim zantai As String

        s = ""
        zantai = ""

        Cad.CurPriLink(1)
        Cad.GetAttVal("RDMN", s)
        ' The length and unit weight are taken from primitive 1 before the loop moves the current
        ' pointer to other objects.
        oldLineLen = HECad.GetCurPriLen()
        uw = materials.GetUnitWeightOrDefault(s)
        s = ""
        totalWeight = 0.0#
        rdsj = ""

        ' RDUW is written now, while the original object is still current.
        Cad.AttVal("RDUW", Format(uw, "#0.00"))

        Dim tmplink As Integer
        Dim tmpvlink As Integer
        ' The current layer and object links are saved because the loop below switches to each
        ' listed object. They are restored before RDSM is written.
        tmplink = Cad.GetCurLayLink()
        tmpvlink = Cad.GetCurObjLink()

        Cad.GetAttVal("ROBJ", s)

        ' ROBJ holds layer,object pairs, each number followed by a comma. A value of one character
        ' or less is treated as having no pairs.
        If Len(Trim(s)) > 1 Then
            Dim c1 As Integer
            Dim c2 As Integer
            Dim c3 As Integer
            Dim o1 As Integer
            Dim o2 As Integer

            c1 = 0
            Do
                ' c1 is the comma after the previous pair, c2 ends the layer number and c3 ends
                ' the object number. For example, with s = "3,12,3,15," the first pass reads 3 and
                ' 12 and sets c1 = 5. The second pass reads 3 and 15 and sets c1 = 10. The third
                ' pass finds no comma (c2 = 0) and exits.
                c2 = InStr(c1 + 1, s, ",")
                c3 = InStr(c2 + 1, s, ",")
                If c2 = 0 Then Exit Do
                ' Val stops at the trailing comma included in the Mid slice, so "12," yields 12.
                o1 = Val(Trim(Mid(s, c1 + 1, c2 - c1)))
                o2 = Val(Trim(Mid(s, c2 + 1, c3 - c2)))
                c1 = c3

                Cad.CurLayLink(o1)
                Cad.CurObjLink(o2)
                Cad.GetAttVal("RDSM", rdsj)
                ' Each listed object's RDSM text is converted with CDbl and added to the running
                ' total.
                totalWeight = totalWeight + CDbl(rdsj)
            Loop
        End If

        ' Adds the current object's own weight to the total of the listed objects.
        totalWeight = totalWeight + oldLineLen * uw / 1000.0#

        Cad.CurLayLink(tmplink)
        Cad.CurObjLink(tmpvlink)

        Cad.AttVal("RDSM", Format(totalWeight, "#0.00"))
    End Sub

#Region "歪胴縁線仕分けモジュール"


    ''' <summary>
    ''' Loads every shared process setting into FrmFSSetup and shows it modally. Only on OK are the
    ''' edited values written back. Cancel leaves all settings unchanged.
    ''' </summary>
    Private Sub MnuDivideFsSU_Click(sender As Object, e As EventArgs) Handles mnuDivideFsSU.Click
        Dim i As Integer
        Dim k As Integer = 1
        Dim idx As Integer = 1
        Using retForm = New FrmFSSetup
            retForm.Text = "胴縁線分割　初期値の入力"
            retForm.TxtPrgName.Text = processProject
            retForm.TxtStreetName.Text = processStreetName
            retForm.TxtYoungName.Text = processYoungDirection
            retForm.TxtOldstreet.Text = processOldStreet
            retForm.TxtPackno.Text = PackingNum
            retForm.TxtTop.Text = processTopName
            retForm.TxtBtm.Text = processBtmName
            ' processLimitDate is a date string. On OK it is stored back in short-date form.
            retForm.TxtLimitDate.Value = CDate(processLimitDate)
            retForm.CmbPaint.Text = processPaint
            retForm.Txtclear0.Text = Format$(processClearance, "###0")
            retForm.Txtclear1.Text = Format$(process2HoleClearance, "###0")
            retForm.Txtheri.Text = processAnataka
            retForm.Txtheri2.Text = processAnataka2
            retForm.TxtHpitch.Text = process2HolePitch
            retForm.Txtminlength.Text = Format$(processMinLength, "####0")
            ' RadioButtonFor picks the radio button that matches the stored enum value. The same
            ' pattern is used for the direction, drawing-type and hole-type settings below.
            retForm.RadioButtonFor(processBackPlatePosition).Checked = True
            retForm.Txtthick.Text = processThickness
            retForm.Setup(ProcessPlateThickness)
            retForm.Setup(ProcessAngleThickness)
            retForm.Opthasami.Checked = processUseDualPieceClearance
            retForm.OptNohasami.Checked = Not processUseDualPieceClearance
            retForm.TxtHasami.Text = processDualPieceClearance
            retForm.OptWinClear.Checked = processWinClear
            retForm.OptWinNoClear.Checked = Not processWinClear

            retForm.LLine.Items.Clear()
            ' The LLine list is filled from processLLine in index order. On OK it is read back by
            ' the same indices.
            For i = 0 To maxLLine - 1
                retForm.LLine.Items.Add(processLLine(i))
            Next

            retForm.TxtStreetName.Select()

            retForm.CmbHd.Text = processHd
            retForm.TxtJikuLine.Text = processMinJikuPieceLength
            retForm.TxtJikuLine2.Text = processMaxJikuPieceLength
            retForm.TxtShutterTB.Text = processShutterTB
            retForm.TxtShutterRL.Text = processShutterRL
            retForm.TxtMagusaTB.Text = processMagusaTB
            retForm.TxtMagusaRL.Text = processMagusaRL
            retForm.RadioButtonFor(processLowerNumberedDirection).Checked = True
            retForm.RadioButtonFor(processPlanVerticalDirection).Checked = True
            retForm.RadioButtonFor(processPlanHorizontalDirection).Checked = True
            retForm.RadioButtonFor(processDrawingType).Checked = True
            retForm.RadioButtonFor(processPieceHole).Checked = True
            retForm.ChkTakingIn.Checked = processIncludeOtherLayers
            retForm.ChkWnd1hole.Checked = processIsWindowSingleHole
            ' These integer flags are stored as 0 or -1 (CInt of a Boolean), so any non-zero value
            ' shows as checked.
            retForm.undetFscolor.Checked = processUndetFSColor <> 0
            retForm.getpiececolor.Checked = processIncludeOnlyPieceColor
            retForm.ChkPieceReverse.Checked = processIsPieceReversed
            retForm.aibanadjust.Checked = processAibanAdjust <> 0
            retForm.chkwindowcolour.Checked = processGetWindowColor <> 0
            retForm.ChkPieceNo.Checked = processPieceNo <> 0
            ' Bit i of undetColor, from &H1 up to &H40, drives ChkColor i. On OK the same bits are
            ' rebuilt from the check boxes.
            retForm.ChkColor0.Checked = (undetColor And &H1) = &H1
            retForm.ChkColor1.Checked = (undetColor And &H2) = &H2
            retForm.ChkColor2.Checked = (undetColor And &H4) = &H4
            retForm.ChkColor3.Checked = (undetColor And &H8) = &H8
            retForm.ChkColor4.Checked = (undetColor And &H10) = &H10
            retForm.ChkColor5.Checked = (undetColor And &H20) = &H20
            retForm.ChkColor6.Checked = (undetColor And &H40) = &H40
            retForm.TxtLengthErr.Text = processLengthErr
            retForm.Chk2cwangle.Checked = processIs2cwAnglePiece
            retForm.TxtminDBLength.Text = processMinDBLength
            ' k doubles for each item, so item i is checked when bit 2^i of autoCheck is set. This
            ' matches the bit order used by MnuAutoDivide_Click.
            For i = 0 To retForm.ChkLAutoma.Items.Count - 1
                If (autoCheck And k) = k Then
                    retForm.ChkLAutoma.SetItemChecked(i, True)
                End If
                k = k * 2
            Next
            retForm.Chktoosiana.Checked = processEnableThroughHole
            retForm.Txtslantangle.Text = processSlantAngle
            retForm.Chkjissen.Checked = processOnlyConvertSolidLines
            retForm.Chkurpiece.Checked = processUraPiece <> 0
            retForm.txtpiecenet.Text = processPieceNet

            retForm.InitializeBeamTypes(materials)

            retForm.ShowDialog(Me)
            If retForm.DialogResult = DialogResult.OK Then
                ' If all seven colours are marked as not detected, the dialog closes without
                ' saving any of the edited values.
                If retForm.ChkColor0.Checked AndAlso retForm.ChkColor1.Checked AndAlso
                   retForm.ChkColor2.Checked AndAlso retForm.ChkColor3.Checked AndAlso
                   retForm.ChkColor4.Checked AndAlso retForm.ChkColor5.Checked AndAlso
                   retForm.ChkColor6.Checked Then
                    MsgBox("すべての色を非検出にすることはできません")
                    Exit Sub
                End If
                processYoungDirection = retForm.TxtYoungName.Text
                processProject = retForm.TxtPrgName.Text
                processStreetName = retForm.TxtStreetName.Text
                processOldStreet = retForm.TxtOldstreet.Text
                processLimitDate = retForm.TxtLimitDate.Value.ToShortDateString()
                processPaint = retForm.CmbPaint.Text
                ' These CSng/CInt conversions have no fallback. The SafeConvert calls below pass
                ' 2, 7 and 60 as defaults instead.
                processClearance = CSng(retForm.Txtclear0.Text)
                process2HoleClearance = CSng(retForm.Txtclear1.Text)
                processAnataka = retForm.Txtheri.Text
                processAnataka2 = retForm.Txtheri2.Text
                process2HolePitch = retForm.TxtHpitch.Text
                processMinLength = CInt(retForm.Txtminlength.Text)
                ' Converting a Boolean to an enum gives -1 for True and 0 for False. The enum
                ' therefore receives -1 when Optinside is checked.
                processBackPlatePosition = CType(retForm.Optinside.Checked, BackPlatePosition)
                processThickness = retForm.Txtthick.Text
                ProcessPlateThickness.From(retForm.PlatePieceThicknessNumericUpDown.Value)
                ProcessAngleThickness.From(retForm.AnglePieceThicknessNumericUpDown.Value)
                processUseDualPieceClearance = retForm.Opthasami.Checked
                processDualPieceClearance = SafeConvert.CDblOrDefault(retForm.TxtHasami.Text, 2)
                processWinClear = retForm.OptWinClear.Checked
                PackingNum = retForm.TxtPackno.Text
                For i = 0 To maxLLine - 1
                    processLLine(i) = CStr(retForm.LLine.Items(i))
                    ' Each LLine item must contain "_". The part before it is parsed as the width,
                    ' so an item like "40_x" gives processLWidth 40.
                    Dim pos As Integer = InStr(processLLine(i), "_")
                    processLWidth(i) = CInt(Strings.Left(processLLine(i), pos - 1))
                Next
                processLengthErr = retForm.TxtLengthErr.Text
                processHd = retForm.CmbHd.Text
                processMinJikuPieceLength = SafeConvert.CDblOrDefault(retForm.TxtJikuLine.Text, 7)
                processMaxJikuPieceLength = SafeConvert.CDblOrDefault(retForm.TxtJikuLine2.Text, 60)
                processShutterTB = retForm.TxtShutterTB.Text
                processShutterRL = retForm.TxtShutterRL.Text
                processMagusaTB = retForm.TxtMagusaTB.Text
                processMagusaRL = retForm.TxtMagusaRL.Text
                processLowerNumberedDirection = CType(retForm.OptLeft.Checked, ElevationHorizontalDirection)
                processPlanVerticalDirection = CType(retForm.OptTop.Checked, PlanVerticalDirection)
                processPlanHorizontalDirection = CType(retForm.OptLeftos.Checked, PlanHorizontalDirection)
                processDrawingType = CType(retForm.OptJiku.Checked, DrawingType)
                processPieceHole = CType(retForm.Opt1hole.Checked, HoleType)
                processIncludeOtherLayers = retForm.ChkTakingIn.Checked
                processIsWindowSingleHole = retForm.ChkWnd1hole.Checked
                ' CInt(True) is -1, so these flags are stored as -1 or 0 and read back with "<>
                ' 0".
                processUndetFSColor = CInt(retForm.undetFscolor.Checked)
                processIncludeOnlyPieceColor = retForm.getpiececolor.Checked
                processIsPieceReversed = retForm.ChkPieceReverse.Checked
                processAibanAdjust = CInt(retForm.aibanadjust.Checked)
                processTopName = retForm.TxtTop.Text
                processBtmName = retForm.TxtBtm.Text
                processGetWindowColor = CInt(retForm.chkwindowcolour.Checked)
                processPieceNo = CInt(retForm.ChkPieceNo.Checked)
                processIs2cwAnglePiece = retForm.Chk2cwangle.Checked
                processMinDBLength = CInt(retForm.TxtminDBLength.Text)
                If String.IsNullOrEmpty(processThickness) Then processThickness = "0"
                ' CInt(True) is -1, so subtracting it times a power of two adds that bit. For
                ' example, ChkColor0 and ChkColor2 checked give undetColor = 1 + 4 = 5.
                undetColor = 0
                undetColor -= CInt(retForm.ChkColor0.Checked)
                undetColor -= CInt(retForm.ChkColor1.Checked) * 2
                undetColor -= CInt(retForm.ChkColor2.Checked) * 4
                undetColor -= CInt(retForm.ChkColor3.Checked) * 8
                undetColor -= CInt(retForm.ChkColor4.Checked) * 16
                undetColor -= CInt(retForm.ChkColor5.Checked) * 32
                undetColor -= CInt(retForm.ChkColor6.Checked) * 64
                ' Rebuilds autoCheck by adding idx (1, 2, 4 and so on) for each checked ChkLAutoma
                ' item.
                autoCheck = 0
                For i = 0 To retForm.ChkLAutoma.Items.Count - 1
                    If retForm.ChkLAutoma.GetItemCheckState(i) = CheckState.Checked Then
                        autoCheck = autoCheck + idx
                    End If
                    idx = idx * 2
                Next
                processIsWindowSingleHole = retForm.ChkWnd1hole.Checked
                processEnableThroughHole = retForm.Chktoosiana.Checked
                processSlantAngle = CInt(retForm.Txtslantangle.Text)
                processOnlyConvertSolidLines = retForm.Chkjissen.Checked
                processUraPiece = CInt(retForm.Chkurpiece.Checked)
                processPieceNet = retForm.txtpiecenet.Text
            End If
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Adjusts pType by the prefix of objname. For "FS:2CB:" and "FS:K:", types T5, T13 and T16
    ''' become T25, T33 and T36, and every other type is kept. For "FS:C:" with T2, the line is
    ''' measured in rotated coordinates. The type becomes T22 when MyProcessLine returns the saved
    ''' primitive link as its first value.
    ''' </summary>
    Private Shared Sub PieceReverse(ByRef pType As ProcessType, ByRef objname As String, myllink As Integer, myvlink As Integer)
        '材料名からのグループ分け
        '2cbはｆｓ：2cb：parents＿name
        '　　　　これを読み込み＿１回で行う
        '1_202_8_3
        'F2N・NSFS816
        'MAN.FS811.2
        '天と地の発生，異なる立位置に同一オブジェクトがある場合，残すものは．
        '下部右起点は上部右起点に
        '上部右起点は下部右起点に
        '上部左起点は下部左起点にする必要がある
        '' ネコピース取付け則
        ''  全形空＝下部右起点

        '名称からのグループ分け
        '名称＝    FS:C:   に限りROBJの整理を行う
        '      FS:2CB:   
        '      FS:K:
        If Strings.Left(objname, 7) = "FS:2CB:" Or
           Strings.Left(objname, 5) = "FS:K:" Then
            Select Case pType
                Case ProcessType.T5
                    pType = ProcessType.T25
                Case ProcessType.T13
                    pType = ProcessType.T33
                Case ProcessType.T16
                    pType = ProcessType.T36
                Case Else
            End Select
        ElseIf Strings.Left(objname, 5) = "FS:C:" And pType = ProcessType.T2 Then
            Dim oldll As Integer
            Dim oldvl As Integer
            Dim oldpl As Integer
            Dim tmp2 As Integer
            Dim tmp3 As Integer

            ' The current primitive is saved because the measuring and rotation steps below change
            ' the current selection. It is made current again at the end.
            oldll = Cad.GetCurLayLink()
            oldvl = Cad.GetCurObjLink()
            oldpl = Cad.GetCurPriLink()

            '座標回転
            CadOperation.SetMyAngleAndScale()

            '　起点終点計測
            MyProcessLine(tmp2, tmp3)

            ' tmp2 is the first value returned by MyProcessLine. Only when it equals the primitive
            ' that was current on entry does the type change to T22.
            If tmp2 = oldpl Then
                pType = ProcessType.T22
            End If

            'もとの線分を選択
            Cad.CurPrimitive(myllink, myvlink, 1)
            '座標回転
            CadOperation.SetMyAngleAndScale()

            ' After primitive 1 of myllink/myvlink has been rotated back, the saved primitive is
            ' made current again, so the caller's current primitive is unchanged.
            Cad.CurPrimitive(oldll, oldvl, oldpl)
        End If
    End Sub

End Class
