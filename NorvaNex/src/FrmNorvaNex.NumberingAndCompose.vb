' Numbers every CAD object whose name starts with "FS:", sorts or numbers the members held in
' SelList, and links pairs of those members for three-direction composition. The numbering handler
' scans all matching objects into ObjList as "layer,key,layer link,object link" lines. It then
' walks that list from the end and groups neighbouring entries whose key text, length and
' thickness all agree. Each object receives a group number in RDAI and a count or "C" in RDNU, and
' one line per object is added to SelList. The sort, put-number and compose handlers reselect
' objects from SelList. All handlers share the form's loopfinish flag and make their CAD calls
' inside a Conversation that is started at the top and disposed at the end.
Imports Dravarel.MGDS

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    '   合番系

    Private Sub MnuAiban_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAiban.Click
        '
        '   アイテム全てに合番付け。
        '
        Try

            Dim Layno, Viewno As Integer
            Dim obj1, obj2 As String
            obj1 = "" : obj2 = ""
            Dim rdwd, rdwl, rdhl As String     ''//材料属性
            Dim rdpa As String
            Dim rdmn As String          ''//商品名
            Dim rdai As String          ''//合番
            Dim rdnu As String          ''//合番数
            Dim rdsl As String
            Dim rdsn As String
            Dim rprg As String

            Dim rwd, rhl As String

            Dim Lay, Vie As Integer
            Dim bLvno, Lvno As Long
            Dim bAidx, bNidx, Ai, Bi, oldAi, Vno As Integer
            Dim flgBL As String = ""

            Dim selno As Integer
            ' loopfinish is cleared so the numbering loop runs until the list is exhausted, unless
            ' it turns True while DoEvents lets other UI events run. Both lists are rebuilt from
            ' scratch, so entries from an earlier run are dropped.
            loopfinish = False
            Me.ObjList.Items.Clear()
            Me.SelList.Items.Clear()
            Application.DoEvents()

            Using Cnv As New Dravarel.MGDS.Conversation
                Cnv.Start()

                ' The attribute and link calls below act on whole objects, so the command refuses
                ' to run in any other selection mode.
                If Cad.GetSelectMode <> Dravarel.MGDS.SelectionMode.Obj Then
                    MsgBox("オブジェクト（物体）モードにしてください。")
                    Cnv.Stop()
                    Exit Sub
                End If

                '   選択のクリア
                Cad.DeselectAll()

                Text = "全胴縁の合番付け 実行中"

                ' The scan region is the extent size times the axes scale, taken as ±eSzvec on
                ' both axes around the origin.
                Dim eSzvec As Double = HECad.GetExtentSize()
                Dim eSzscale As Double = HECad.GetSetAxesScale()
                eSzvec = eSzvec * eSzscale

                ' Each successful scan or ObjectNext step makes the matching object current, which
                ' is why the following link, name and attribute reads need no explicit selection.
                If Cad.ObjectScanArea("E", "FS:**", -eSzvec, eSzvec, eSzvec, -eSzvec) Then
                    Do
                        Layno = Cad.GetCurLayLink()
                        Viewno = Cad.GetCurObjLink()
                        Dim LayerName = HECad.GetCurLayName()
                        obj1 = HECad.GetCurObjName()

                        ' This strips an existing ":NNN" number suffix so that renumbered and
                        ' fresh objects compare alike. For example, "FS:2ABC:007" becomes
                        ' "FS:2ABC".
                        If IsNumeric(Strings.Right(obj1, 3)) Then
                            obj1 = Strings.Left(obj1, Len(obj1) - 4)
                        End If

                        ' Names starting "FS:2" are folded into "FS:C", so "FS:2ABC" and "FS:CABC"
                        ' produce the same key and can share a number.
                        If Strings.Left(obj1, 4) = "FS:2" Then
                            Mid(obj1, 4, 1) = "C"
                        End If

                        Cad.GetAttVal("RDPA", rdpa) '品名
                        ReverseCharCode(rdpa)
                        Cad.GetAttVal("RDWD", rdwd) '幅
                        Cad.GetAttVal("RDWL", rdwl) '長さ
                        Cad.GetAttVal("RDHL", rdhl) '厚さ
                        Cad.GetAttVal("RDSL", rdsl) '製番
                        Cad.GetAttVal("RDMN", rdmn) '商品名'
                        Cad.GetAttVal("RDSN", rdsn)
                        ReverseCharCode(rdsn)

                        rdwd = Trim(rdwd)
                        ChangeComma(rdwl)
                        ChangeComma(rdhl)

                        '   個数
                        Cad.GetAttVal("ROBJ", obj2)
                        ' A ROBJ value longer than one character appends "1" to the key, otherwise
                        ' "0". Objects that agree in everything else are therefore still split by
                        ' this flag.
                        If Len(obj2) > 1 Then
                            flgBL = "1"
                        Else
                            flgBL = "0"
                        End If

                        ' The parsing below finds the second and third commas, so it depends on
                        ' the layer name and key contributing exactly two commas before the two
                        ' link numbers.
                        Me.ObjList.Items.Add(LayerName & "," & Trim(rdsn) & Trim(rdpa) & obj1 & "/" & Trim(rdmn) & "/" & rdwl & "/" & rdhl & flgBL & "," & Str(Layno) & "," & Str(Viewno))

                        Lvno = Layno * 65536 + Viewno

                    Loop While Cad.ObjectNext()
                End If

                Application.DoEvents()

                ' With nothing scanned, the code stops before the index-based parsing below, which
                ' would otherwise read entry -1.
                If Me.ObjList.Items.Count = 0 Then
                    MsgBox("頭にＦＳ：のつく物がありません")
                    Cnv.Stop()
                    Exit Sub
                End If
                Me.lblobjno.Text = Str(Me.ObjList.Items.Count)

                '   最終のレイヤ・ビューポートの設定
                bAidx = Me.ObjList.Items.Count
                ' bNidx is the group number being assigned and starts at 1. Ai tracks the smallest
                ' pre-existing RDAI above the current group number, for the duplicate warning. Bi
                ' is the first spare number past the object count, so 25 objects give Bi = 26.
                bNidx = 1   '初期の合番
                Ai = 1000
                Bi = bNidx + bAidx

                selno = 0

                Dim nextVie As Integer

                bAidx = bAidx - 1
                ' The last entry is read first because the walk runs from the end of ObjList
                ' toward index 0.
                obj1 = ObjList.Items(bAidx)

                '次のレイヤのインデックス番号を得る
                Dim idx As Integer = InStr(InStr(obj1, ",") + 1, obj1, ",")
                Dim idx1 As Integer = InStr(idx + 1, obj1, ",")

                Dim nextLayno As Integer = CType(Mid(obj1, idx + 1, idx1 - idx), Integer)
                nextVie = CType(Mid(obj1, idx1 + 1), Integer)
                ' Layer and object links are packed into one Long and unpacked later with \ 65536
                ' and Mod 65536. For example, layer 3 and object 17 give 196625, and 196625 \
                ' 65536 = 3 while 196625 Mod 65536 = 17. The round trip holds only for object
                ' links below 65536.
                bLvno = nextLayno * 65536 + nextVie

                ' The comparison key keeps everything before the third comma: layer name, key and
                ' layer link. Entries on different layers therefore never join one group.
                obj1 = Strings.Left(obj1, idx1 - 1)
                ' Vno starts at 0 because the loop's first pass revisits this same entry, matches
                ' it with itself and raises the count to 1.
                Vno = 0
                Lay = nextLayno
                Vie = nextVie

                Cad.CurLayLink(Lay)
                Cad.CurObjLink(Vie)
                Cad.GetAttVal("RDWD", rdwd) '幅
                Cad.GetAttVal("RDWL", rdwl) '長さ
                Cad.GetAttVal("RDHL", rdhl) '厚さ
                Cad.GetAttVal("RDWI", rwd) '幅
                Cad.GetAttVal("RDHI", rhl) '長さ

                Dim bwl, bhl As String

                ' bwl and bhl hold the previous entry's trimmed length and thickness for the
                ' same-item test.
                bwl = Trim(rdwl)
                bhl = Trim(rdhl)
                bAidx = Me.ObjList.Items.Count
                SetupProgressBar(bAidx)

                Dim stepno As Integer = 0
                Do

                    Application.DoEvents()
                    Me.ProgressBar.Value = stepno
                    bAidx = bAidx - 1
                    ' Stepping past index 0 is the normal end and jumps to the final checks.
                    ' Leaving through loopfinish skips them.
                    If bAidx < 0 Then GoTo lpend1
                    obj2 = ObjList.Items(bAidx)
                    '次のレイヤのインデックス番号を得る

                    idx = InStr(InStr(obj2, ",") + 1, obj2, ",")
                    idx1 = InStr(idx + 1, obj2, ",")

                    nextLayno = CType(Trim(Mid(obj2, idx + 1, idx1 - idx)), Integer)
                    nextVie = CType(Trim(Mid(obj2, idx1 + 1)), Integer)
                    Lvno = nextLayno * 65536 + nextVie

                    obj2 = Strings.Left(obj2, idx1 - 1)
                    Lay = nextLayno
                    Vie = nextVie

                    Cad.CurLayLink(Lay)
                    Cad.CurObjLink(Vie)
                    Cad.GetAttVal("RDWD", rdwd) '幅
                    Cad.GetAttVal("RDWL", rdwl) '長さ
                    Cad.GetAttVal("RDHL", rdhl) '厚さ
                    Cad.GetAttVal("RDWI", rwd) '幅
                    Cad.GetAttVal("RDHI", rhl) '長さ

                    ' The comparison uses the current object's trimmed RDWL and RDHL, matching how
                    ' bwl and bhl were filled.
                    rwd = Trim(rdwl)
                    rhl = Trim(rdhl)

                    '   同一商品か？
                    If (obj2 = obj1) And (bwl = rwd) And (bhl = rhl) Then

                        ' On a match the count grows and the member is marked "C". Only the group
                        ' head, the first entry of the group met in this walk, later receives the
                        ' numeric count.
                        Vno = Vno + 1

                        Cad.AttVal("RDNU", "C")
                        ' At the final entry no later mismatch will close the group, so the count
                        ' is written to the head now, and the current object is then made current
                        ' again.
                        If bAidx = 0 Then
                            selno = selno + Vno
                            Lay = CType(bLvno \ 65536, Integer)
                            Vie = bLvno Mod 65536
                            Cad.CurLayLink(Lay)
                            Cad.CurObjLink(Vie)
                            rdnu = Str(Vno)
                            Cad.AttVal("RDNU", rdnu)
                            Lay = CType(Lvno \ 65536, Integer)
                            Vie = Lvno Mod 65536
                            Cad.CurLayLink(Lay)
                            Cad.CurObjLink(Vie)
                            obj1 = HECad.GetCurObjName

                        End If
                    Else

                        ' A mismatch closes the previous group by writing its count to the head
                        ' stored in bLvno. The current object then becomes the head of a new group
                        ' with the next number and a count of 1.
                        bNidx = bNidx + 1
                        selno = selno + Vno
                        Lay = CType(bLvno \ 65536, Integer)
                        Vie = bLvno Mod 65536
                        Cad.CurLayLink(Lay)
                        Cad.CurObjLink(Vie)
                        rdnu = Str(Vno)
                        Cad.AttVal("RDNU", rdnu)
                        Vno = 1
                        bLvno = Lvno
                        Lay = CType(Lvno \ 65536, Integer)
                        Vie = Lvno Mod 65536
                        Cad.CurLayLink(Lay)
                        Cad.CurObjLink(Vie)
                        obj1 = HECad.GetCurObjName

                        ' A final entry that starts its own group is a group of one, so it gets
                        ' RDNU 1 at once.
                        If bAidx = 0 Then
                            rdnu = Str(Vno)
                            Cad.AttVal("RDNU", rdnu)
                            selno = selno + Vno
                        End If

                    End If

                    bwl = rwd
                    bhl = rhl
                    Cad.GetAttVal("RDAI", rdai)

                    ' RDAI decides the number. A numeric value below the current group number is
                    ' moved out of the way, a value at or above it is kept, and a non-numeric
                    ' value takes the current number.
                    If IsNumeric(rdai) Then
                        oldAi = CType(Trim(rdai), Integer)
                        ' Example: with bNidx 4, Bi 26 and an old RDAI of 2, RDAI becomes 26, RDPR
                        ' records the old number and the time, the name gets ":004", and Bi moves
                        ' on to 27.
                        If oldAi < bNidx Then

                            rdai = Str(Bi)
                            Cad.AttVal("RDAI", rdai)
                            Cad.GetAttVal("RDPR", rprg)
                            ' RDPR is emptied once it reaches 50 characters, so the history prefix
                            ' cannot grow without bound.
                            If Len(rprg) >= 50 Then
                                rprg = ""
                            End If

                            rprg = "旧番" & Str(oldAi) & " " & CType(Now(), String) & "," & rprg
                            Cad.AttVal("RDPR", rprg)
                            obj1 = HECad.GetCurObjName
                            If IsNumeric(Strings.Right(obj1, 3)) Then obj1 = Strings.Left(obj1, Len(obj1) - 4)
                            obj1 = obj1 & ":" & Format(bNidx, "000")
                            Cad.CurObjName(obj1)
                            Bi = Bi + 1
                        Else
                            ' Example: with bNidx 4, an old RDAI of 7 keeps its number and lowers
                            ' Ai from 1000 to 7. The later check then warns if numbering reaches
                            ' 7.
                            If oldAi > bNidx AndAlso oldAi < Ai Then
                                Ai = oldAi
                            End If
                        End If
                    Else
                        rdai = Str(bNidx)
                        Cad.AttVal("RDAI", rdai)
                        obj1 = HECad.GetCurObjName
                        If IsNumeric(Strings.Right(obj1, 3)) Then obj1 = Strings.Left(obj1, Len(obj1) - 4)
                        obj1 = obj1 & ":" & Format(bNidx, "000")

                        ' Objects whose name contains "NLErr" receive the number in RDAI but keep
                        ' their name.
                        If InStr(obj1, "NLErr") = 0 Then
                            Cad.CurObjName(obj1)
                        End If

                    End If

                    Dim LayerName As String = HECad.GetCurLayName()
                    obj1 = HECad.GetCurObjName()
                    ' The SelList line "layer,name/NNN/count,layer link,object link" gets the same
                    ' kind of link fields as ObjList, and each listed object is also added to the
                    ' CAD selection.
                    Me.SelList.Items.Add(LayerName & "," & obj1 & "/" & Format(bNidx, "000") & "/" & Str(Vno) & "," & Str(Lay) & "," & Str(Vie))
                    Cad.SelectAdd()

                    ' The current key becomes the previous key for the next, lower index.
                    obj1 = obj2
                    stepno = stepno + 1
                    Application.DoEvents()

                Loop Until loopfinish

                ' This path is reached only when loopfinish interrupts the walk. It tidies the
                ' form and returns without the duplicate and count checks.
                Me.TeardownProgressBar()

                Me.Text = editFilename

                Cnv.Stop()
                Exit Sub

lpend1:
                Application.DoEvents()
                Me.lblselno.Text = Str(Me.SelList.Items.Count)

                Cad.RegenText()

                ' A kept older number at or below the last assigned group number means two groups
                ' may share a number.
                If (bNidx >= Ai) Then
                    MsgBox("すでに割り当てられていた合番より現在の最終の合番の方が大きくなり、番号が２重になっています。" & ControlChars.Lf _
                    & ControlChars.Cr & "合番：" & (Str(Ai) + "以上のすでに割り当てられていた合番を確認して下さい。"))
                End If

                ' selno sums group sizes, and SelList holds one line per object. When they differ,
                ' the selection is rebuilt to show only suspect group heads.
                If selno <> Me.SelList.Items.Count Then
                    MsgBox("胴縁の個数があいません" & ControlChars.Lf & ControlChars.Cr & "次に選択される合番の胴縁の本数を確認してください", , "合番付け")
                    Cad.DeselectAll()
                    Me.SelList.Items.Clear()
                    Dim cnt As Integer = 1
                    ' The forward walk sees a group's "C" members before its head. A group of
                    ' three therefore reads C, C, 3, and cnt rises 1, 2, 3 to match the head. A
                    ' head with a wrong or non-numeric count is selected and listed.
                    For bAidx = 0 To Me.ObjList.Items.Count - 1
                        obj1 = ObjList.Items(bAidx)
                        idx = InStr(InStr(obj1, ",") + 1, obj1, ",")
                        idx1 = InStr(idx + 1, obj1, ",")
                        nextLayno = CType(Trim(Mid(obj1, idx + 1, idx1 - idx)), Integer)
                        nextVie = CType(Trim(Mid(obj1, idx1 + 1)), Integer)
                        Lvno = nextLayno * 65536 + nextVie
                        Lay = nextLayno
                        Vie = nextVie
                        Cad.CurLayLink(Lay)
                        Cad.CurObjLink(Vie)
                        Cad.GetAttVal("RDAI", rdai)
                        Cad.GetAttVal("RDNU", rdnu)

                        If Trim(rdnu) = "C" Then
                            cnt = cnt + 1
                        Else
                            If IsNumeric(rdnu) Then
                                If Val(rdnu) <> cnt Then
                                    Cad.SelectAdd()
                                    Dim LayerName As String = HECad.GetCurLayName()
                                    obj1 = HECad.GetCurObjName()
                                    Me.SelList.Items.Add(LayerName & "," & obj1 & "," & Str(Lay) & "," & Str(Vie))
                                End If
                            Else
                                Cad.SelectAdd()
                                Dim LayerName As String = HECad.GetCurLayName()
                                obj1 = HECad.GetCurObjName()
                                Me.SelList.Items.Add(LayerName & "," & obj1 & "," & Str(Lay) & "," & Str(Vie))
                            End If
                            cnt = 1
                        End If
                    Next
                End If

                Cad.WindowRedraw(0, 0, 0, 0)
            End Using

        Finally
            ' The Finally block also runs on the early Exit Sub paths, so the progress bar, focus
            ' and title are restored whichever way the command ends.
            Me.TeardownProgressBar()
            Me.Focus()
            Me.Text = editFilename
        End Try


    End Sub

    Private Sub MnuAibanSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAibanSelect.Click
        Dim no As Integer
        loopfinish = False
        Dim selno As Integer
        Using cnv As New Conversation
            cnv.Start()


            selno = Cad.GetNumSelObj
            If Me.OptMode.Checked Then
                Cad.DeselectAll()

                ' The CAD selection is rebuilt from SelList, so objects picked by hand beforehand
                ' are ignored in this mode.
                Call SelectAddSelList()
                selno = Cad.GetNumSelObj
                If selno > 1 Then

                    ' ReDim with selno gives selno + 1 slots, enough for GetObjSelections to fill
                    ' indices 0 to selno - 1.
                    ReDim selobjlist(selno)
                    Cad.GetObjSelections(selno, selobjlist)

                    Me.Text = "選択胴縁の仕分け 実行中"

                    ' The bar's range is selno - 1 because the loop sets Value to each index from
                    ' 0 to selno - 1.
                    SetupProgressBar(selno - 1)
                    For no = 0 To selno - 1
                        Application.DoEvents()

                        Me.ProgressBar.Value = no
                        Cad.CurLayLink(selobjlist(no).llink)
                        Cad.CurObjLink(selobjlist(no).vlink)
                        Call Assort()
                        Application.DoEvents()
                        ' An interrupt returns straight away. The title reset, focus and
                        ' ResetAngleAndScale at the end of the method are skipped on that path.
                        If loopfinish = True Then
                            ' 仕分け中断臨終終了
                            Me.TeardownProgressBar()
                            cnv.Stop()
                            Exit Sub
                        End If
                    Next
                    ' SelList is emptied only after every selected member has been sorted without
                    ' interruption.
                    Me.SelList.Items.Clear()

                ElseIf selno = 1 Then
                    ReDim selobjlist(selno)
                    Cad.GetObjSelections(selno, selobjlist)
                    no = 0
                    Cad.CurLayLink(selobjlist(no).llink)
                    Cad.CurObjLink(selobjlist(no).vlink)
                    Call Assort()
                Else
                    MsgBox("仕分けをする胴縁を選択してください。")
                End If
            Else
                MsgBox("オブジェクト（物）モードを選択してください。")
            End If

            If Me.OptMode.Checked = True Then
                Cad.SelectObject()
            End If

            Me.TeardownProgressBar()

            Me.Focus()

            Me.Text = editFilename
            Call ResetAngleAndScale()

        End Using


    End Sub

    Private Sub MnuPutAibanSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPutAibanSelect.Click
        loopfinish = False

        Using Cnv As New Conversation
            Cnv.Start()

            If Me.OptMode.Checked Then
                Cad.DeselectAll()
                Call SelectAddSelList()

                ' PutAibanSelection runs only when at least one SelList object could be
                ' reselected.
                If Cad.GetNumSelObj > 0 Then

                    Call PutAibanSelection()

                Else
                    MsgBox("合番をつける胴縁を選択してください。")
                End If
            Else
                MsgBox("オブジェクト（物）モードを選択してください。")
            End If

            Me.Focus()

        End Using
    End Sub

    '	３方向合成をして、作図をする処理
    Private Sub MnuCompose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompose.Click

        Dim rdai As String = ""
        Dim rdsn As String = ""
        Dim rdwi As String = ""
        Dim rdhi As String = ""
        Dim rhl0 As String = ""
        Dim rhl1 As String = ""
        ' Composition takes its base objects only from SelList, so an empty list ends the command
        ' before any CAD conversation opens.
        If SelList.Items.Count = 0 Then
            MsgBox("合成する胴縁で、加工する物を選択リストにいれてください。")
            Exit Sub
        End If

        Using Cnv As New Conversation
            Dim vw0, vw1 As String
            Dim l1, v1, i As Integer
            Dim prgdai0, prgdsn0 As String
            Dim ret As Dravarel.MGDS.Snapped
            Dim bl1, bv1 As Integer
            Dim rst As DialogResult
            Cnv.Start()

            ' The main window title and CAD window name are saved so that each pass can bring the
            ' window forward and aim the CAD calls at it again.
            vw0 = HECad.GetTitle()
            vw1 = HECad.GetSetWndName()
            ' Entries are processed from last to first. Each one is made current and selected, and
            ' it becomes the base whose links and attributes are saved.
            For i = SelList.Items.Count - 1 To 0 Step -1
                AppActivate(vw0)

                Cad.SetWndName(vw1)
                Cad.DeselectAll()
                Call SetCurrentObject(CType(Me.SelList.Items(i), String))
                Cad.SelectAdd()

                l1 = Cad.GetCurLayLink()
                v1 = Cad.GetCurObjLink()

                ' The base's number and serial are kept both for the prompt and for copying onto
                ' the object the user picks.
                prgdai0 = HECad.GetAttributeOrDefault("RDAI", "")
                prgdsn0 = HECad.GetAttributeOrDefault("RDSN", "")
                Cad.GetAttVal("RDLG", rhl0)


                ' Picking is limited to "FS:" objects, and the state saver restores the previous
                ' edit-object setting when the Using block ends.
                Using New SetEditObjectsStateSaver()
                    Cad.SetEditObj("FS:**")
                    Dim Pv As Dravarel.MGDS.Cad.Vector, msg As String = ""
                    ret = Cad.GetArg(Pv, msg, prgdsn0 & "-" & prgdai0 & "に合成する物を選択")
                End Using
                Dim lrk As String = Nothing

                ' Only a point pick leaves a picked object current. Any other result skips both
                ' the copy and the write-back.
                If ret = (Dravarel.MGDS.Snapped.Point) Then
                    bl1 = Cad.GetCurLayLink()
                    bv1 = Cad.GetCurObjLink

                    Cad.GetAttVal("RDAI", rdai)
                    Cad.GetAttVal("RDSN", rdsn)
                    Cad.GetAttVal("RDLG", rhl1)

                    ' Both RDLG values are converted to Integer before comparing. A length
                    ' mismatch ends the whole command, skipping the remaining entries and the
                    ' reselection at the end.
                    If (CType(rhl0, Integer) <> CType(rhl1, Integer)) Then
                        ActiveMsgBox("長さが違います。どちらかに合わせて下さい", "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                        Cnv.Stop()
                        Exit Sub
                    End If

                    If Cad.IsCurObjSelected() = Dravarel.MGDS.ObjectSelected.No Then
                        Cad.SelectAdd()
                    End If
                    rst = ActiveMsgBox(rdsn & "-" & rdai & "の左方向は、" & prgdsn0 & "-" & prgdai0 & "の奥方向の加工ですか？" & ControlChars.CrLf, "合成：加工方向の確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                    ' The Yes and No branches update the picked object in the same way. The answer
                    ' matters only for the R3DL value written to the base below.
                    If rst = DialogResult.Yes Then
                        '  答えがはいの場合に、３方向の合成をする。
                        Cad.GetAttVal("RDWL", rdwi)
                        Cad.GetAttVal("RDHL", rdhi)
                        ' The picked object takes on the base's number and serial and is marked
                        ' "C", so it counts as a member of the base's group.
                        Cad.AttVal("RDAI", prgdai0)
                        Cad.AttVal("RDSN", prgdsn0)
                        Cad.AttVal("RDNU", "C")
                        Cad.GetAttVal("RDSM", lrk)
                        Cad.CurPriLink(3)
                        Cad.CurPriText("^(DSN)-^(DAI)")

                    ElseIf rst = DialogResult.No Then
                        Cad.GetAttVal("RDWL", rdwi)
                        Cad.GetAttVal("RDHL", rdhi)
                        Cad.AttVal("RDAI", prgdai0)
                        Cad.AttVal("RDSN", prgdsn0)
                        Cad.GetAttVal("RDSM", lrk)
                        Cad.AttVal("RDNU", "C")
                        Cad.CurPriLink(3)
                        Cad.CurPriText("^(DSN)-^(DAI)")

                    Else
                        ' Cancel leaves rst as Cancel, so the write-back below is skipped for this
                        ' entry.
                        ActiveMsgBox("この合成処理は中断しました", "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                    End If

                Else
                    If ret = Dravarel.MGDS.Snapped.Cancel Then
                        ActiveMsgBox("合成処理は中断しました", "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                    End If
                    ' Clearing the answer leaves the target unchanged, whatever ended the pick.
                    rst = DialogResult.None
                End If

                ' The base object is made current again and records the picked object's length and
                ' thickness in RDWI and RDHI, its links in R3DN and its RDSM text.
                If rst = DialogResult.Yes Or rst = DialogResult.No Then
                    Cad.SetWndName(vw1)
                    Cad.CurLayLink(l1)
                    Cad.CurObjLink(v1)
                    Cad.AttVal("RDWI", rdwi)
                    Cad.AttVal("RDHI", rdhi)
                    ' Str gives non-negative numbers a leading space, so links 2 and 15 are stored
                    ' as " 2, 15,".
                    Cad.AttVal("R3DN", String.Format("{0},{1},", Str(bl1), Str(bv1)))
                    If rst = DialogResult.Yes Then
                        Cad.AttVal("R3DL", "奥")
                    Else
                        Cad.AttVal("R3DL", "前")
                    End If
                    Cad.AttVal("RDPT", "３方向の合成")
                    Cad.AttVal("RDSM", lrk)
                End If
            Next i
            ' Every SelList object is selected again, since each pass cleared the selection to
            ' work on one base at a time.
            Cad.DeselectAll()
            Cad.SetWndName(vw1)
            For i = 0 To SelList.Items.Count - 1
                Call SetCurrentObject(CType(Me.SelList.Items(i), String))
                If Cad.IsCurObjSelected() = Dravarel.MGDS.ObjectSelected.No Then
                    Cad.SelectAdd()
                End If
            Next


        End Using

    End Sub
End Class
