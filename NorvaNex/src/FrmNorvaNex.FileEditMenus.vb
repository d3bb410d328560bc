' Implements the form's File and Edit menu commands and the selection commands for a CAD session,
' driven through the Cad API and the HECad helpers. Most handlers follow the same pattern: they
' open a Conversation, call Start, make one or more Cad calls, and show any ApiException as a
' message with the name of the failing API function. The selection handlers fill SelList with
' comma-joined entries of the form "layer,object,laylink,objlink" (primitive entries also carry
' type, length and primlink). MnuSelectDelete and MnuSelin recover the numeric links from such
' entries by comma position, so the entry format must stay consistent. OptMode.Checked chooses
' between object and primitive selection throughout.
Imports System.IO
Imports Dravarel.MGDS
Imports Cad = Dravarel.MGDS.Cad


Imports Microsoft.VisualBasic.PowerPacks

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form


#Region "Cad Menu Handlers"

    Private Sub MnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click

        ' The Using block disposes the dialog after the session work below, so it is still alive
        ' while the file is opened.
        Using dialog As New OpenFileDialog
            dialog.Filter =
                "MicroGDS の一般的なファイル (*.man)|*.man|" &
                "すべての MicroGDS ファイル (*.man;*.mtf;*.cv7;*.sty;*.xml)|*.man;*.mtf;*.cv7;*.sty;*.xml|" &
                "AutoCAD のファイル (*.dxf;*.dwg)|*.dxf;*.dwg|" &
                "GDS のファイル (*.aif;*.bif)|*.aif;*.bif|" &
                "すべてのファイル (*.*)|*.*"
            ' RestoreDirectory puts the process's current directory back after the dialog closes,
            ' so browsing here does not change later relative paths.
            dialog.RestoreDirectory = True
            dialog.InitialDirectory = workPath
            ' Cancelling returns at once, which also skips the Refresh at the end of the handler.
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

            Try
                ' A session is started only when none exists, so repeated opens reuse the running
                ' session.
                If Cad.GetSessionCount() < 1 Then

                    ' 【重要】Cad.OpenFile より前に、確実にセッションを開始する
                    Cad.StartMicroGDS(StartFileType.TextFile, 30000)

                End If

                Using conv As New Conversation  ' MicroGDS セッションごとに 1 つのみ作成する
                    conv.Start()

                    ' ファイルを開く
                    Cad.OpenFile(dialog.FileName)

                    ' フォームを初期化する
                    Dim docId As String = Nothing
                    ' DocGetCurID fills docId by reference with the ID of the document that
                    ' OpenFile just made current; the form is then initialised with that ID and
                    ' the chosen path.
                    Cad.DocGetCurID(docId)
                    InitializeDocAndForm(dialog.FileName, docId)
                End Using

            Catch ex As ApiException
                ' Only ApiException is caught here; other exception types propagate to the caller.
                ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End Try
        End Using

        ' The repaint runs after both the dialog and the conversation have been disposed, on both
        ' the success path and the ApiException path.
        Me.Refresh()   ' エラー対策　2024/12/12
    End Sub

    Private Sub MnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Using conv As New Conversation

            Try
                conv.Start()

                ' The document is resynchronised before saving, so the save acts on the session's
                ' current state.
                Cad.DocResynch()
                ' Any result other than OK leaves the title unchanged; Exit Sub inside Using still
                ' disposes the conversation.
                If Cad.DocSave() <> DialogResult.OK Then Exit Sub
                Dim name As String = ""
                Cad.DocGetCurName(name)
                ' The title shows only the file name, e.g. a saved path of C:\work\a.man gives
                ' "a.man".
                Me.Text = Path.GetFileName(name)

            Catch ex As ApiException
                ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End Try
        End Using
    End Sub

    Private Sub MnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        Try
            ' The dialog is passed in as a delegate, so CadSaveAs has no UI code of its own and
            ' any path source with the same signature can replace it.
            Dim savedPath = CadSaveAs(AddressOf ShowSaveDialog)
            ' A null or empty result means the user cancelled, and the title is left as it was.
            If String.IsNullOrEmpty(savedPath) Then
                Exit Sub
            End If
            Me.Text = Path.GetFileName(savedPath)
        Catch ex As Dravarel.MGDS.ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Catch ex As Exception
            ' Non-API exceptions are logged through Dump and then rethrown unchanged, so they are
            ' not swallowed.
            Dump(ex)
            Throw
        End Try
    End Sub


    ' 名前を付けてセーブ
    Private Shared Function CadSaveAs(ByVal savingPathGetter As Func(Of String, String)) As String
        ' Shared, so it uses no form state; the conversation spans the whole exchange, from
        ' reading the current file through asking for a path to saving.
        Using conv As New Conversation
            conv.Start()

            ' 現在開いているマストファイルを求める。
            Dim CurrentManFile As String = HECad.GetSetData()

            ' ファイル名の入力を求める
            Dim savePath = savingPathGetter.Invoke(CurrentManFile)
            ' Returning before SaveAs means a cancelled dialog writes nothing; the caller treats
            ' "" as cancel.
            If String.IsNullOrEmpty(savePath) Then
                Return ""
            End If

            ' ファイルの保存
            Cad.SaveAs(savePath)
            Return savePath
        End Using
    End Function

    ' ファイル ダイアログを表示し、ユーザーが指定したパスを返す。キャンセルされた場合は "" を返す。
    Private Shared Function ShowSaveDialog(ByVal currentPath As String) As String
        ' The current file's folder and name prefill the dialog; "" is supplied as the fallback
        ' for each part.
        Using SaveFileDialog1 As New SaveFileDialog()
            With SaveFileDialog1
                ' 相対的なパスは想定しない。
                .InitialDirectory = PathExtention.GetDirectoryNameOrDefault(currentPath, "")
                .FileName = PathExtention.GetFileNameOrDefault(currentPath, "")

                .Filter =
                    "MicroGDS シングルユーザーファイル (*.man)|*.man|" &
                    "AutoCAD DWG ファイル (*.dwg)|*.dwg|" &
                    "AutoCAD DXF ファイル (*.dxf)|*.dxf|" &
                    "すべてのファイル (*.*)|*.*"

                ' The dialog is shown without an owner window; only OK returns the chosen path,
                ' and every other result falls through to "".
                If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Return .FileName
            End With
            Return ""
        End Using
    End Function

    ''' <summary>
    ''' Creating the blank file is delegated to CadOperation inside an open conversation.
    ''' </summary>
    Private Sub MnuCreateFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateFile.Click
        Try
            Using conv As New Conversation
                conv.Start()

                ' 空のマストファイルを作成するルーチンへ

                CadOperation.CadCreateBlankManFile()

            End Using

        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Sub

    ' 2010/09/01 印刷機能を追加
    Private Sub MnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        Try
            Using conv As New Conversation
                conv.Start()
                ' Printing is handed to the CAD session's own plot window.
                Cad.PlotWnd()
            End Using
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Sub

    Private Sub MnuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnd.Click
        ' End stops the whole application immediately after Close, including if the close did not
        ' complete.
        Me.Close()
        End
    End Sub

    Private Sub MnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        Try
            Using conv As New Conversation
                conv.Start()

                ' Each edit command below wraps a single Cad call in its own conversation and
                ' reports only ApiException.
                Cad.Undo()
            End Using
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Sub

    Private Sub MnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            Using conv As New Conversation
                conv.Start()
                Cad.DeleteSelection()
            End Using
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Sub

    Private Sub MnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        Try

            Using conv As New Conversation
                conv.Start()
                Cad.CutSelection()
            End Using
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Sub

    Private Sub MnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Try
            Using conv As New Conversation
                conv.Start()

                Cad.CopySelection()
            End Using
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Sub

    Private Sub MnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Try
            Using conv As New Conversation
                conv.Start()

                Cad.Paste()
                ' After a paste, the radio buttons are set to match the session's select mode:
                ' mode 1 checks OptMode, and any other value checks OptPrim.
                If Cad.GetSelectMode() = 1 Then
                    OptMode.Checked = True
                    OptPrim.Checked = False
                Else
                    OptMode.Checked = False
                    OptPrim.Checked = True
                End If
            End Using
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Sub


#End Region

#Region "Selection Handlers"

    Private Sub MnuSelectDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectDelete.Click
        Dim Ppoint As Cad.Vector
        Dim Wkey1 As String = ""
        Dim laylink, objlink As Integer
        Dim datastr As String
        Dim WRdai, WRsn As String
        WRdai = "" : WRsn = ""
        Try
            Using conv As New Conversation
                conv.Start()

                ' Only a click that returns Snapped.Point does anything; any other outcome leaves
                ' both the list and the selection unchanged.
                If Cad.GetArg(Ppoint, Wkey1, "解除する線をクリック", Snap.Nothing) = Snapped.Point Then
                    laylink = Cad.GetCurLayLink()
                    objlink = Cad.GetCurObjLink()
                    Dim Wlay As String = HECad.GetCurLayName()
                    Dim Wobj As String = HECad.GetCurObjName()
                    Cad.GetAttVal("RDAI", WRdai)
                    If Not String.IsNullOrEmpty(WRdai) Then
                        Cad.GetAttVal("RDSN", WRsn)
                        Wobj = Wobj & "(" & WRsn & "-" & WRdai & ")"
                    End If

                    ' The entry is rebuilt exactly as MnuFence builds object-mode entries,
                    ' including the leading space that Str$ puts before positive numbers (Str$(12)
                    ' gives " 12"), so that string equality can find it; primitive-mode entries
                    ' have a different shape and never match.
                    datastr = Wlay & "," & Wobj & "," & Str$(laylink) & "," & Str$(objlink)
                    ' The search runs from the end and stops at the first match, so only the last
                    ' matching entry is removed when duplicates exist.
                    For index As Integer = SelList.Items.Count - 1 To 0 Step -1
                        If CStr(SelList.Items(index)) = datastr Then
                            SelList.Items.RemoveAt(index)
                            Exit For
                        End If
                    Next index
                    ' The entry is removed from the CAD selection whether or not a matching list
                    ' entry was found.
                    Cad.SelectRemove()
                End If
            End Using
            ' Pending window messages are processed so the list update is painted before focus
            ' returns to the form.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            Me.Focus()
        End Try
    End Sub

    Private Sub MnuFence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFence.Click
        ' Fence vertices occupy indices 1 to 20 and index 0 is unused, which is why point.Skip(1)
        ' is passed to SetSelPoly.
        Dim point(20) As Cad.Vector
        Dim objlc, laylink, objlink, error_Renamed As Integer
        Dim Npoint As Cad.Vector
        Dim Wkey As String = ""
        Dim tmp1 As Integer
        Dim msgstr As String
        Dim WRdai, WRsn As String
        WRdai = "" : WRsn = ""
        ' The list is cleared before the session work starts, so it is empty even if an
        ' ApiException follows.
        SelList.Items.Clear()
        Try
            Using conv As New Conversation
                conv.Start()

                Cad.SelectPrim()
                ' Activates the window whose title HECad.GetTitle returns, so the fence clicks are
                ' made in the CAD window.
                AppActivate(HECad.GetTitle())

                ' tmp1 is the number of the next vertex; laylink and objlink stay 0 until a second
                ' click creates the outline object.
                tmp1 = 1
                laylink = 0
                objlink = 0
                Do
                    msgstr = """選択第" & Str$(tmp1) & "点をクリック。閉て終了[BS]/終了[RET]"""
                    error_Renamed = Cad.GetArg(Npoint, Wkey, msgstr, 0)
                    If error_Renamed = 1 Then '    // ｸﾘｯｸしたら

                        If tmp1 = 1 Then '//2010/09/14
                            point(1) = Npoint
                            Cad.MoveTo(point(1))
                            tmp1 += 1
                        Else
                            If tmp1 = 2 Then '       // 2010/09/14

                                ' On the second click, an object named SELECTER is created at the
                                ' first vertex to hold the visible outline, and its links are
                                ' saved so that it can be removed after the loop.
                                Cad.CreateObject("SELECTER", point(1))
                                laylink = Cad.GetSetLayLink()
                                objlink = Cad.GetSetObjLink()
                                Cad.CurLayLink(laylink)
                                Cad.CurObjLink(objlink)
                                point(tmp1) = Npoint

                                Cad.LineTo(point(tmp1))
                                tmp1 += 1
                            Else          '            // 2010/09/14
                                ' Input is capped at 19 drawn vertices; further clicks only echo
                                ' the limit message, and BS, RET or a double-click is still needed
                                ' to finish.
                                If tmp1 < 20 Then '         // 2010/09/14
                                    point(tmp1) = Npoint

                                    Cad.LineTo(point(tmp1))

                                    tmp1 += 1  '    // 2010/09/14
                                Else       '               // 2010/09/14
                                    Cad.Echo("""頂点の数は２０個以下 閉て終了[BS]/終了[RET]""")
                                End If
                            End If
                        End If
                    Else
                        If error_Renamed = 2 Then   '        // BSキーだったら
                            ' tmp1 points one past the last vertex, so the decrement makes it the
                            ' vertex count: clicking 4 points leaves tmp1 at 5, and BS turns it
                            ' into 4.
                            tmp1 -= 1
                            Exit Do
                        Else
                            If error_Renamed = 3 Then '      // RETキーだったら

                                Exit Do
                            Else
                                If error_Renamed = 4 Then '      // DBLクリックだったら

                                    ' A double-click closes the outline by repeating vertex 1 in
                                    ' slot tmp1, so tmp1 counts the closing point too: after 3
                                    ' clicks it is 4.
                                    point(tmp1) = point(1)
                                    Cad.LineTo(point(1))

                                    Exit Do
                                End If
                            End If
                        End If
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Loop

                ' objlink is above 0 only if at least two points were clicked; the outline object
                ' is then selected by its saved links and cut, so it is gone before the polygon
                ' selection runs.
                If objlink > 0 Then
                    Cad.SelectObject()
                    Cad.CurLayLink(laylink)  '     現在のレイヤーリンク登録
                    Cad.CurObjLink(objlink)  '     現在のオブジェクトリンク登録
                    Cad.SelectAdd()

                    Cad.CutSelection()
                End If

                ' The CAD select mode is switched back to primitives unless object mode is
                ' checked.
                If Not OptMode.Checked Then
                    Cad.SelectPrim()
                End If
                ' RET (3) skips polygon selection entirely; BS and a double-click both select with
                ' the polygon, using selection option 2 and option 0 respectively.
                If error_Renamed = 2 Or error_Renamed = 4 Then
                    Cad.SetSelPoly(tmp1, point.Skip(1).ToArray())

                    ' 指定したポリゴン内とその境界線を通過しているオブジェクトを選択する
                    If error_Renamed = 4 Then
                        Cad.SelectPoly(0)
                    Else
                        Cad.SelectPoly(2)
                    End If
                End If

                ' The object count read here is replaced by the primitive count on the
                ' primitive-mode path.
                objlc = Cad.GetNumSelObj()
                If OptMode.Checked Then '    //  オブジェクトモードなら

                    If objlc > 0 Then
                        ' ReDim with objlc gives objlc + 1 elements; the loop fills and reads only
                        ' indices 0 to objlc - 1.
                        ReDim selobjlist(objlc)
                        Cad.GetObjSelections(objlc, selobjlist)

                        For tmp1 = 0 To objlc - 1
                            ' Making each selected object current is what lets the name and
                            ' attribute calls below read that object.
                            Cad.CurLayLink(selobjlist(tmp1).llink)
                            Cad.CurObjLink(selobjlist(tmp1).vlink)
                            Dim Wlay As String = HECad.GetCurLayName()
                            Dim Wobj As String = HECad.GetCurObjName()
                            Cad.GetAttVal("RDAI", WRdai)
                            If Not String.IsNullOrEmpty(WRdai) Then
                                Cad.GetAttVal("RDSN", WRsn)
                                Wobj = Wobj & "(" & WRsn & "-" & WRdai & ")"
                            End If
                            SelList.Items.Add(Wlay & "," & Wobj & "," & Str$(selobjlist(tmp1).llink) & "," & Str$(selobjlist(tmp1).vlink))
                        Next tmp1
                        lblselno.Text = Str$(objlc)
                    End If
                Else '    オブジェクトモードでなければ

                    objlc = Cad.GetNumSelPrim()
                    lblselno.Text = Str$(objlc)

                    Dim Wsanni As String = HECad.GetSetUnits()

                    ' Nothing is listed when the count reaches MAX_NUMSEL, although lblselno
                    ' already shows the full count.
                    If objlc > 0 And objlc < MAX_NUMSEL Then
                        ReDim selprmlist(objlc)
                        Cad.GetPriSelections(objlc, selprmlist)
                        ' The number of listed entries is capped at MIN_WIMDOW_SIZE, while the
                        ' label keeps the uncapped count.
                        If objlc > MIN_WIMDOW_SIZE Then objlc = MIN_WIMDOW_SIZE ' 2011/06/10
                        For tmp1 = 0 To objlc - 1
                            Cad.CurLayLink(selprmlist(tmp1).llink)
                            Cad.CurObjLink(selprmlist(tmp1).vlink)
                            Cad.CurPriLink(selprmlist(tmp1).plink)
                            Dim Wlay As String = HECad.GetCurLayName()
                            Dim Wobj As String = HECad.GetCurObjName()
                            Dim Wptype As String = HECad.GetCurPriType()
                            Dim Wlen As Double = HECad.GetCurPriLen()
                            SelList.Items.Add(Wlay & "," & Wobj & "/" & Wptype & Str$(Wlen) & Wsanni & "," & Str$(selprmlist(tmp1).llink) & "," & Str$(selprmlist(tmp1).vlink) & "," & Str$(selprmlist(tmp1).plink))
                            ' The check runs after the Add, so listing stops once the index has
                            ' exceeded MAX_SELLIST.
                            If tmp1 > MAX_SELLIST Then
                                MsgBox("メモリ保護のため選択リストにはこれ以上入れられません")
                                Exit For
                            End If
                        Next tmp1
                    End If
                End If

            End Using
        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            Me.Focus() '        ' フォームにフォーカスがない場合メニューが無反応（会社PC異常事態）
        End Try
    End Sub

    Private Sub MnuSelin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelin.Click
        Dim List0 As Integer
        Dim FivePos0 As Integer
        Dim FivePos1 As Integer
        Dim laylink, objlink, primlink As Integer
        Dim Wstr As String
        Dim WRdai, WRsn As String

        ' Returns before any session work when ObjList is empty; only the entries that are
        ' selected in ObjList are then processed.
        If ObjList.Items.Count <= 0 Then
            MsgBox("対象リストになにも入っていません")
            Exit Sub
        End If
        Try
            Using conv As New Conversation
                conv.Start()

                SelList.Items.Clear()

                ' Everything is deselected first, so the CAD selection ends up holding only the
                ' entries processed below.
                Cad.DeselectAll()
                If OptMode.Checked Then '      //  オブジェクトモード
                    Cad.SelectObject()

                    For List0 = 0 To ObjList.SelectedItems.Count - 1
                        Wstr = CStr(ObjList.SelectedItems(List0))
                        ' InStr is 1-based; FivePos0 is the second comma and FivePos1 the third.
                        ' For "A,B, 5, 7", FivePos0 is 4 and FivePos1 is 7.
                        FivePos0 = InStr(InStr(Wstr, ",") + 1, Wstr, ",")
                        FivePos1 = InStr(FivePos0 + 1, Wstr, ",")

                        ' The Mid length includes the third comma, so "A,B, 5, 7" yields " 5,",
                        ' and Val reads 5 after Trim; the rest of the string after FivePos1 gives
                        ' " 7", which is read as 7.
                        Cad.CurLayLink(CInt(Val(Trim(Mid$(Wstr, FivePos0 + 1, FivePos1 - FivePos0)))))
                        Cad.CurObjLink(CInt(Val(Trim(Mid$(Wstr, FivePos1 + 1)))))
                        Cad.SelectAdd()
                        laylink = Cad.GetCurLayLink()
                        objlink = Cad.GetCurObjLink()

                        Dim Wlay As String = HECad.GetCurLayName()
                        Dim Wobj As String = HECad.GetCurObjName()
                        WRdai = "" : WRsn = ""
                        Cad.GetAttVal("RDAI", WRdai)
                        If Not String.IsNullOrEmpty(WRdai) Then
                            Cad.GetAttVal("RDSN", WRsn)
                            Wobj = Wobj & "(" & WRsn & "-" & WRdai & ")"
                        End If
                        SelList.Items.Add(Wlay & "," & Wobj & "," & Str$(laylink) & "," & Str$(objlink))
                    Next List0
                Else '   //  プリミティブモードなら
                    Cad.SelectPrim()
                    Dim Wsanni As String = HECad.GetSetUnits()

                    ' loopfinish is cleared before the scan; the scan loop below ends only when it
                    ' becomes True, and nothing in this method sets it.
                    loopfinish = False
                    SetupProgressBar(ObjList.SelectedItems.Count - 1)
                    For List0 = 0 To ObjList.SelectedItems.Count - 1
                        ' Reading Items through SelectedIndices reaches the same entry that
                        ' SelectedItems gives in object mode.
                        Wstr = CStr(ObjList.Items(ObjList.SelectedIndices(List0)))
                        FivePos0 = InStr(InStr(Wstr, ",") + 1, Wstr, ",")
                        FivePos1 = InStr(FivePos0 + 1, Wstr, ",")
                        Cad.CurLayLink(CInt(Val(Trim(Mid$(Wstr, FivePos0 + 1, FivePos1 - FivePos0)))))
                        Cad.CurObjLink(CInt(Val(Trim(Mid$(Wstr, FivePos1 + 1)))))
                        Dim Wlay As String = HECad.GetCurLayName()
                        Dim Wobj As String = HECad.GetCurObjName()
                        laylink = Cad.GetCurLayLink()
                        objlink = Cad.GetCurObjLink()
                        ' Starts a scan over the current object's primitives; each pass reads the
                        ' current primitive link, and PrimNext advances it.
                        Cad.PrimScan("E")
                        Do
                            System.Windows.Forms.Application.DoEvents()
                            primlink = Cad.GetCurPriLink()
                            ' A link of 0 or below ends the scan of this entry and moves on to the
                            ' next selected entry.
                            If primlink <= 0 Then
                                Continue For
                            End If
                            Dim Wptype As String = HECad.GetCurPriType()
                            Dim Wtmpstr As String
                            If Wptype = "LINE" Then
                                Dim Wlen As Double = HECad.GetCurPriLen()
                                Dim NP As Integer = Cad.GetCurPriNP()
                                ' "{0,5:####0}" rounds the length to a whole number and
                                ' right-aligns it in five characters; a 123.6 LINE with 2 points
                                ' gives "… LINE pt=2  124" followed by the units text.
                                Wtmpstr = String.Format("{0},{1}{2} pt={3}{4}{5},{6},{7},{8}", Wlay, Wobj, Wptype, NP, String.Format("{0,5:####0}", Wlen), Wsanni, laylink, objlink, primlink)
                            Else
                                Wtmpstr = String.Format("{0},{1}{2},{3},{4},{5}", Wlay, Wobj, Wptype, laylink, objlink, primlink)
                            End If
                            ' Each primitive is added to the CAD selection as it is reached, so
                            ' the selection and SelList grow together.
                            Cad.SelectAdd()
                            SelList.Items.Add(Wtmpstr)
                            Cad.PrimNext()
                            System.Windows.Forms.Application.DoEvents()
                        Loop Until loopfinish

                        ' After the first entry's scan loop ends, the handler tears down the
                        ' progress bar, restores the title, stops the conversation and exits; the
                        ' Finally below still runs, but the count label at the end is not reached.
                        TeardownProgressBar()
                        Me.Text = editFilename
                        conv.Stop()
                        Exit Sub

                    Next
                End If
            End Using

        Catch ex As ApiException
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction), "神線組", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        Finally
            ' Teardown runs in Finally, so the progress bar is also removed after an ApiException.
            TeardownProgressBar()
        End Try
        ' On the paths that reach this line, the label shows the number of entries in SelList.
        lblselno.Text = Str$(SelList.Items.Count)
    End Sub


#End Region

End Class
