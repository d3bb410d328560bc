' Implements the main form's menu handlers for the CAD drawing session, its startup and shutdown,
' and its search and selection-list controls. Each CAD call is made inside a Conversation that is
' started first and disposed when its Using block ends. The text export runs in two passes over
' the CAD selection: it first rebuilds SelList as "layer,key,llink,vlink" entries, then parses the
' links back out of each entry to write one attribute record per member. Startup loads the
' settings file, creating and checking it if needed, and restores the saved window bounds.
' Shutdown saves the form and CAD window positions and then writes the settings file; materials
' are loaded when the form is shown and saved when it begins closing.
Option Explicit On
Imports System.ComponentModel
Imports Dravarel.MGDS.Cad
Imports Dravarel.MGDS

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a text record for each selected member whose RDNU attribute is not "C". Pass one
    ''' reads the CAD selection into SelList. Pass two re-selects each object through its layer and
    ''' object links, reads its attributes and prints them to a .fsp file under workPath.
    ''' </summary>
    Private Sub MnuScadule_Click(sender As Object, e As EventArgs) Handles mnuScadule.Click
        ' ---------------------------------------------------------------
        ' テキスト出力実行処理
        ' ---------------------------------------------------------------
        Dim Tkeikan As String, Tmeome As String, Tc0 As String, Tlen0 As String
        Dim Ttype As String, Tsch As String, Tsung As String, Trare As String
        Dim Trns As String, Tomote As String, Tdan As String, Tsizen As String
        Dim Tsizeu As String, Tsnr As String, Tsur As String
        Dim Ttc0 As String, Ttlen0 As String, Ttype0 As String, Tsch0 As String, Tpitch As String, Tomote0 As String, Tbn0 As String, Tbn1 As String, Tc10 As String, Tyoma As String
        Dim i As Integer, j As Integer, k As Integer
        Dim Tstr As String
        Dim fp As Integer
        Dim Teditangle As String = "15.0"

        ' Any runtime error jumps to err_, which shows the message, closes the file handle and
        ' restores the window title.
        On Error GoTo err_

        ' 選択リストへ入っているか検査
        If SelList.Items.Count = 0 Then
            MsgBox("選択リストにテキスト出力する胴縁を入れてください。")
            Exit Sub
        End If

        If SelList.Items.Count > 1000 Then
            MsgBox("選択した胴縁の数が多すぎます。１０００以下にしてください。")
            Exit Sub
        End If

        Using cv As New Conversation
            cv.Start()
            Me.Text = "部材リストのテキスト出力 実行中"
            SelList.Items.Clear()
            ' Lets the new title and the cleared list repaint before the long CAD loop.
            System.Windows.Forms.Application.DoEvents()
            ' 図面に登録してある図形数を取得し、すべての登録図形のオブジェクト名を求める。
            Dim lastObj = GetNumSelObj()
            ' ReDim gives lastObj+1 slots, and the loop uses 0 to lastObj-1. A count of 0 adds
            ' nothing to SelList.
            ReDim selobjlist(lastObj)
            Call GetObjSelections(lastObj, selobjlist)
            For i = 0 To lastObj - 1
                ' Making the object current is what points the following GetAttVal and
                ' GetCurLayName calls at it.
                CurLayLink(selobjlist(i).llink)
                CurObjLink(selobjlist(i).vlink)
                Dim llink = Dravarel.MGDS.Cad.GetCurLayLink
                Dim vlink = Dravarel.MGDS.Cad.GetCurObjLink
                Dim LayerName = HECad.GetCurLayName
                GetAttVal("RDPA", Tkeikan)  ' PS付き 軸柄 
                GetAttVal("RDSL", Ttype)    ' タイトル行
                GetAttVal("RDMN", Tmeome)   ' 品名
                GetAttVal("RDSN", Tdan)     ' ＳＳ材の場合はL番を抜いた部材番号のみ、それ以外はobjna(Combo1).text
                GetAttVal("RDAI", Tsch)     ' 集計材質
                GetAttVal("RDNU", Tsung)    ' 集計数量
                GetAttVal("RDLG", Tomote)   ' 原寸断面長さ
                If Tsung <> "C" Then        ' 主材以外は実行
                    ' Builds the key Tdan+Tkeikan/Ttype/Tsch (right-aligned to
                    ' 5)+Tmeome/(12000-RDLG) with five zero-padded digits. For example, RDLG
                    ' "3500" gives "08500", so longer members get smaller numbers. A non-numeric
                    ' RDLG makes CInt raise an error, which goes to err_.
                    SelList.Items.Add(LayerName + "," +
                                    Trim(Tdan) + Trim(Tkeikan) + "/" + Trim(Ttype) + "/" + String.Format("{0,5}", Tsch) + Trim(Tmeome) + "/" + Format(12000 - CInt(Tomote), "00000") + "," +
                                      Str(llink) + "," + Str(vlink))
                End If
            Next
            ' 出力ファイル名は最終コード+部材番号
            GetAttVal("RCN4", Tc0)
            System.Windows.Forms.Application.DoEvents()
            Dim tfln As String

            ' The file name uses the RCN4 value just read and the RDSN value of the last object
            ' made current in pass one, plus ".fsp".
            tfln = $"{Tc0}{Tdan}{".fsp"}"
            ' 出力先ファイル追加
            If Strings.Right$(workPath, 1) = "\" Then
                tfln = workPath & tfln
            Else
                tfln = workPath & "\" & tfln
            End If
            fp = FreeFile()
            ' Output mode creates the file, or truncates an existing one.
            FileOpen(fp, tfln, OpenMode.Output)
            For i = 0 To SelList.Items.Count - 1
                Tstr = SelList.Items(i)
                ' j is the position of the second comma and k the third, so neither the layer name
                ' nor the key may contain a comma. For "L1,K, 12, 34", Mid returns " 12," and Val
                ' reads 12. Trim removes the leading space that Str puts before a non-negative
                ' number.
                j = InStr((InStr(Tstr, ",") + 1), Tstr, ",")
                k = InStr((j + 1), Tstr, ",")
                Dim llink = Val(Trim(Mid(Tstr, j + 1, k - j)))
                Dim vlink = Val(Trim(Mid(Tstr, k + 1)))
                Dravarel.MGDS.Cad.CurLayLink(llink)
                Dravarel.MGDS.Cad.CurObjLink(vlink)
                Dim vObjName = HECad.GetCurObjName
                ' RDNU is read again from the object itself, so a member changed to "C" since pass
                ' one is still skipped.
                GetAttVal("RDNU", Tsung)                ' 集計数量＝Cならばテキスト出力しない由
                If Tsung <> "C" Then
                    GetAttVal("RCN4", Tc0)              ' 最終コード 
                    GetAttVal("RDMN", Tmeome)           ' 品名
                    GetAttVal("RDDR", Trare)            ' デフォルト梁芯
                    GetAttVal("RDSN", Tdan)             ' ＳＳ材の場合はL番を抜いた部材番号のみ、それ以外はobjna(Combo1).text
                    GetAttVal("RDAI", Tsch)             ' 集計材質
                    ' Several variables are reused here with different attributes than in pass
                    ' one. For example, Ttype now holds RDHL and Tomote holds RDSL.
                    GetAttVal("RDWD", Tkeikan)          ' 幅
                    GetAttVal("RDWL", Tlen0)            ' 長さ 
                    GetAttVal("RDHL", Ttype)            ' 一覧表への表示さ
                    GetAttVal("RDSL", Tomote)           ' 表側
                    GetAttVal("RDPA", Ttc0)             ' PS付き部材
                    GetAttVal("RDPR", Ttlen0)           ' PS外法長さ
                    GetAttVal("RDPT", Ttype0)           ' PS寸法線種類
                    GetAttVal("RDLG", Tsch0)            ' 原寸長さ
                    GetAttVal("RDUW", Tsur)             ' 上部勝手 
                    GetAttVal("RDLD", Tsnr)             ' 下部勝手 
                    GetAttVal("RDSM", Tyoma)            ' 組立長さ
                    GetAttVal("RDPI", Tpitch)           ' ピッチ
                    GetAttVal("RDWN", Trns)             ' ワイヤー
                    GetAttVal("RDOD", Tomote0)          ' 外納まり
                    GetAttVal("RDST", Tbn0)             ' ＳＳ材表示
                    GetAttVal("RDSt", Tbn1)             ' 曲がり確認ライン長さ
                    GetAttVal("RDHN", Tc10)             ' 下地材フリー記号
                    GetAttVal("RDHW", Teditangle)       ' 斜め材の角度
                    ' データを出力
                    FileSystem.Print(fp, Tc0 + vbCrLf)
                    FileSystem.Print(fp, Tmeome + vbCrLf)
                    FileSystem.Print(fp, Trare + vbCrLf)
                    FileSystem.Print(fp, Tdan + vbCrLf)
                    FileSystem.Print(fp, Tsch + vbCrLf)
                    FileSystem.Print(fp, Tsung + vbCrLf)
                    FileSystem.Print(fp, Tkeikan + vbCrLf)
                    FileSystem.Print(fp, Tlen0 + vbCrLf)
                    FileSystem.Print(fp, Ttype + vbCrLf)
                    FileSystem.Print(fp, Tomote + vbCrLf)
                    FileSystem.Print(fp, Ttc0 + vbCrLf)
                    FileSystem.Print(fp, Ttlen0 + vbCrLf)
                    FileSystem.Print(fp, Ttype0 + vbCrLf)
                    FileSystem.Print(fp, Tsch0 + vbCrLf)
                    FileSystem.Print(fp, Tsur + vbCrLf)
                    FileSystem.Print(fp, Tsnr + vbCrLf)
                    FileSystem.Print(fp, Tyoma + vbCrLf)
                    FileSystem.Print(fp, Tpitch + vbCrLf)
                    FileSystem.Print(fp, Trns + vbCrLf)
                    FileSystem.Print(fp, Tomote0 + vbCrLf)
                    FileSystem.Print(fp, Tsizen + vbCrLf)
                    FileSystem.Print(fp, Tsizeu + vbCrLf)
                    FileSystem.Print(fp, Tbn0 + vbCrLf)
                    FileSystem.Print(fp, Tbn1 + vbCrLf)
                    FileSystem.Print(fp, vObjName + vbCrLf)
                    FileSystem.Print(fp, userName + vbCrLf)
                    FileSystem.Print(fp, Tc10 + vbCrLf)
                    FileSystem.Print(fp, Teditangle + vbCrLf)
                    FileSystem.Print(fp, vbCrLf)
                    FileSystem.Print(fp, vbCrLf)
                End If
            Next
        End Using

        ' The file is closed after the Using block, so the conversation is disposed before the
        ' close.
        FileClose(fp)

        Me.Text = editFilename
        Exit Sub

err_:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "通知")
        FileClose(fp)
        Me.Text = editFilename
    End Sub


    Private Sub MnuFullPicture_Click(sender As Object, e As EventArgs) Handles mnuFullPicture.Click
        Using cv As New Conversation
            cv.Start()
            DrawExtent()
        End Using
    End Sub

    ''' <summary>
    ''' Selects objects, adds to the selection and zooms to it. An ApiException is reported with the
    ''' failing API function's name.
    ''' </summary>
    Private Sub MnuCurrentZoom_Click(sender As Object, e As EventArgs) Handles mnuCurrentZoom.Click
        Using cv As New Conversation
            Try
                cv.Start()
                SelectObject()
                SelectAdd()
                ZoomSelection()
            Catch ex As ApiException
                ActiveMsgBox($"{ex.Message} in {ex.ApiFunction}", "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
            End Try
        End Using
    End Sub
    Private Sub MnuLastView_Click(sender As Object, e As EventArgs) Handles mnuLastView.Click
        Using cv As New Conversation
            cv.Start()
            DrawLastView()
        End Using
    End Sub
    Private Sub MnuRedraw_Click(sender As Object, e As EventArgs) Handles mnuRedraw.Click
        Using cv As New Conversation
            cv.Start()
            ' Reads the current zoom rectangle and redraws exactly that area.
            Dim x, y, z, u As Double
            GetZoomArea(x, y, z, u)
            WindowRedraw(x, y, z, u)
        End Using
    End Sub
    '==========================================================
    ' マウスポイント移動
    '==========================================================
    Private Sub MnuMoveMousePoint_Click(sender As Object, e As EventArgs) Handles mnuMoveMousePoint.Click
        Dim point As Vector, tstr As String = ""
        Dim lux, luy, rlx, rly, mx, my, ndx, ndy As Double
        Using cv As New Conversation
            cv.Start()
            ' Brings the CAD window to the front so the user can click in it; Focus() at the end
            ' returns input to this form.
            AppActivate(HECad.GetTitle)
            ' The view moves only when a point was snapped; any other result leaves the view
            ' unchanged.
            If GetArg(point, tstr, "移動する中心をクリック", SnapPoint) = Snapped.Point Then
                GetZoomArea(lux, luy, rlx, rly)
                mx = (lux + rlx) / 2
                my = (luy + rly) / 2
                ' This shift moves the window centre to the clicked point and keeps its size. For
                ' example, area (0,0)-(100,50) has centre (50,25); a click at (80,40) gives a
                ' shift of (30,15) and a new area of (30,15)-(130,65).
                ndx = point.x - mx
                ndy = point.y - my
                lux = lux + ndx
                luy = luy + ndy
                rlx = rlx + ndx
                rly = rly + ndy
                ZoomArea(lux, luy, rlx, rly, 0)
            End If
            Focus()
        End Using
    End Sub
    '==========================================================
    ' ウィンドウ自動整列=カスケード風
    '==========================================================
    Private Sub MnuWindowCascade_Click(sender As Object, e As EventArgs) Handles mnuWindowCascade.Click
        Using cv As New Conversation
            cv.Start()
            ' Each arrange command runs in its own conversation and passes a different Arrange
            ' value.
            WindowArrange(Arrange.Cascade)
        End Using
    End Sub
    '==========================================================
    ' ウィンドウ自動整列=千鳥風
    '==========================================================
    Private Sub MnuWindowTile_Click(sender As Object, e As EventArgs) Handles mnuWindowTile.Click
        Using cv As New Conversation
            cv.Start()
            WindowArrange(Arrange.Tile)
        End Using
    End Sub
    '==========================================================
    ' ウィンドウ自動整列=アイコン化
    '==========================================================
    Private Sub MnuWindowIcons_Click(sender As Object, e As EventArgs) Handles mnuWindowIcons.Click
        Using cv As New Conversation
            cv.Start()
            WindowArrange(Arrange.Icons)
        End Using
    End Sub
    '==========================================================
    ' ウィンドウ自動整列=最小化
    '==========================================================
    Private Sub MnuWindowMInimize_Click(sender As Object, e As EventArgs) Handles mnuWindowMInimize.Click
        Using cv As New Conversation
            cv.Start()
            WindowArrange(Arrange.Minimise)
        End Using
    End Sub

    ''' <summary>
    ''' Places the form at 0,0 before any saved bounds are applied. If the settings file cannot be
    ''' read, it is created, written and read again. If that second read still fails, End terminates
    ''' the application.
    ''' </summary>
    Private Sub FrmFSWorks_load(sender As Object, e As EventArgs) Handles MyBase.Load

        Top = 0
        Left = 0

        ' 初期設定ファイル読み込み

        If OpenInitFile(InitializationFileOperation.Read) Then
            '初期設定ファイルはあります
        Else
            ' 初期設定ファイルの新規作成
            OpenInitFile(InitializationFileOperation.Create)
            ' 書き込み
            OpenInitFile(InitializationFileOperation.Write)
            ' データを読み込みし、正しく書かれているかを確認する
            If OpenInitFile(InitializationFileOperation.Read) Then
            Else
                MsgBox("正常に導入されていません。")
                End
            End If
        End If

        ' パスワードチェック
        CheckPassword()
        Text = Program.Title

        ' These are the preset search patterns for Txtlook, with ** used as a wildcard.
        Txtlook.Items.Add("**") ' 胴縁
        Txtlook.Items.Add("FS:**") ' ＦＳ確認
        Txtlook.Items.Add("**:Error**")
        Txtlook.Items.Add("**:Warning**")
        Txtlook.Items.Add("**:Advices**")
        Txtlook.Items.Add("FS:C:**") ' ＦＳ確認
        Txtlook.Items.Add("FS:2C*:**") ' ＦＳ確認
        Txtlook.Items.Add("FS:2CW:**") ' ＦＳ確認
        Txtlook.Items.Add("FS:K:**") ' ＦＳ確認
        Txtlook.Items.Add("FS:**:NLErr") ' 長さ入力エラー検出
        Txtlook.Items.Add("**:Y") ' 型枠
        Txtlook.Items.Add("**:C") ' ＮＣ加工用板
        ' Index 1 makes "FS:**" the default search pattern.
        Txtlook.SelectedIndex = 1

        Editangle.x = 0
        Editangle.y = 0
        Editangle.z = 0

        'メイン画面表示
        '------------------------------------------------------------------------
        SetWindowBounds(GetGlobalSettingWindowBounds)

        SearchCriteriaControlsVisible(False)

        SetProcessMenuItemsVisible(False)

        ' CAD-link features such as the bulk rename in Objna_KeyPress stay inactive while this
        ' flag is False.
        Module1.cadLinkUseFlag = False '注目 20211026

        lstAtt.DropDownStyle = ComboBoxStyle.DropDownList
        CmbAttP.DropDownStyle = ComboBoxStyle.DropDownList

        Dim kit As String = Command()

        ' コマンドライン起動 ＊＊＊提示するか選定
        mnuDrawCenterHole.Visible = (InStr(kit, "-L") > 0) ' 母屋を最上階に描く

        Editangle.x = 0
        Editangle.y = 0
        Editangle.z = 0
    End Sub
    Private Sub FrmNorvaNex_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Materials are loaded after the form is first displayed, and they are saved in Closing,
        ' which runs before FormClosed.
        materials.Load()
    End Sub
    Private Sub FrmNorvaNex_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        materials.Save()
    End Sub

    Private Shared Function IsWindowTooSmall(windowBounds As Rectangle) As Boolean
        ' A width or height below 200 pixels counts as too small; 200 itself is allowed.
        Return windowBounds.Width < 200 OrElse windowBounds.Height < 200
    End Function

    Private Shared Function IsWindowOffscreen(windowBounds As Rectangle) As Boolean
        ' Only the primary screen's size is checked, so a window placed entirely on a monitor to
        ' its right is rejected. Negative Left and Top values pass.
        Return windowBounds.Left > Screen.PrimaryScreen.Bounds.Width OrElse windowBounds.Top > Screen.PrimaryScreen.Bounds.Height
    End Function

    Private Shared Function IsWindowBoundsValid(windowBounds As Rectangle) As Boolean
        Return Not IsWindowTooSmall(windowBounds) AndAlso Not IsWindowOffscreen(windowBounds)
    End Function
    Private Sub SetWindowBounds(windowBounds As Rectangle)
        If Not IsWindowBoundsValid(windowBounds) Then
            MessageBox.Show("以前の画面の設定が間違っています。")
            Return
        End If

        Bounds = windowBounds
    End Sub

    '=================================================================
    ' ＰＣ終了操作のとき
    '=================================================================
    Private Sub FrmNorvaNex_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Saves the form bounds first, then the CAD window position, then writes the settings
        ' file. An ApiException skips only the CAD bounds save. With no CAD session the four
        ' values stay 0, and zeros are saved.
        SetGlobalSettingWindowBounds(GetWindowBounds)
        'CAD 終了処理
        Dim leftCad As Integer, topCad As Integer, rightCad As Integer, bottomCad As Integer
        Try
            CadFinalize(leftCad, topCad, rightCad, bottomCad)
            SetGlobalSettingMicroGDSBounds(leftCad, topCad, rightCad, bottomCad)
        Catch ex As ApiException
            ActiveMsgBox($"{ex.Message} in {ex.ApiFunction}", "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
        End Try

        ' 初期設定ファイル更新
        OpenInitFile(InitializationFileOperation.Write)
    End Sub
    ''' <summary>
    ''' Returns True with the arguments unchanged when there is no open document, True after reading
    ''' the window position, and False on an ApiException. CadFinalize does not use this result.
    ''' </summary>
    Private Shared Function CadGetWindowPosition(ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer) As Boolean
        Try
            Dim documentName As String = Nothing
            If Not DocFirst(documentName) Then Return True
            GetSetWndPos(left, top, right, bottom)
        Catch e As ApiException
            Return False
        End Try

        Return True
    End Function

    Private Shared Sub CadFinalize(ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer)
        ' A conversation is opened only while a CAD session exists.
        If GetSessionCount() > 0 Then
            Using cv As New Conversation
                cv.Start()

                CadGetWindowPosition(left, top, right, bottom)
            End Using
        End If
    End Sub

    Private Function GetWindowBounds() As Rectangle
        ' A minimized form's Bounds do not give its normal size, so RestoreBounds is stored
        ' instead. A maximized form returns its maximized Bounds.
        If WindowState <> FormWindowState.Minimized Then Return Bounds
        Return RestoreBounds
    End Function

    Private Sub Txtlook_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Txtlook.KeyPress
        ' Enter runs the search and Escape hides the search controls. Setting Handled stops the
        ' key from being typed into the combo box.
        If e.KeyChar = Chr(13) Then
            '検索実行
            ShowSearchedObjects()
            e.Handled = True
            Exit Sub
        End If
        If e.KeyChar = Chr(27) Then '' Escape
            '検索キャンセル
            SearchCriteriaControlsVisible(False)
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub ObjList_DoubleClick(sender As Object, e As EventArgs) Handles ObjList.DoubleClick

        Try
            ' Returns without doing anything if there is no CAD session, no document id or no
            ' selected row.
            If GetSessionCount() = 0 Then Return
            If String.IsNullOrEmpty(myDocId) Then Return
            If ObjList.SelectedIndex = -1 Then Return

            Using cv As New Conversation
                cv.Start()
                ' 一覧表が複数の図面から検索されてきたものの場合は、
                ' 可能ならば編集図面に変更しなければならない
                DocFind(False, myDocId)
                ' 図面変更に伴い厚み情報を除去する
                DocResynch()

                '個別展開画面を開く
                If Not SetCurrentObject(ObjList.Items(ObjList.SelectedIndex)) Then Return
                GetCurrentData()
                ' Selects the first attribute when none is selected, but only if the list has
                ' items.
                If lstAtt.SelectedIndex = -1 And lstAtt.Items.Count > 0 Then lstAtt.SelectedIndex = 0
            End Using
        Catch ex As ApiException
            ActiveMsgBox($"{ex.Message} in {ex.ApiFunction}", "normebex", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
        Catch ex As Exception
            ' Exceptions that are not ApiException are logged and then rethrown.
            Dump(ex)
            Throw
        End Try
    End Sub

    Private Sub Txtlook_Leave(sender As Object, e As EventArgs) Handles Txtlook.Leave
        ' An empty pattern is put back to "**".
        If Trim(Txtlook.Text) = "" Then Txtlook.Text = "**"
    End Sub

    ''' <summary>
    ''' When Enter is pressed while the CAD link is active, SelList has entries and OptMode is
    ''' checked, renames every selected CAD object. It then rebuilds SelList as
    ''' "layer,name,llink,vlink", the same four-field form the text export parses.
    ''' </summary>
    Private Sub Objna_KeyPress(sender As Object, e As KeyPressEventArgs) Handles objna.KeyPress
        ' ----------------------------------------------------------
        ' 選択リスト中の部材名称を一斉に書き換える
        ' ただし CadLink に接続していないと機能しない
        ' ----------------------------------------------------------

        Try
            If Not cadLinkUseFlag Then Exit Sub

            ' キーコードを確認し、ENTER以外は返す
            If e.KeyChar <> Chr(13) Then Exit Sub

            ' 選択リストに部材があるか調べる
            If SelList.Items.Count <= 0 Then Exit Sub

            ' 選択リストでのオブジェクト名称モードか調べる
            If OptMode.Checked = False Then Exit Sub

            Dim vObjName As String = Trim(objna.Text)
            If vObjName = "" Then Exit Sub

            ' Adds a colon to a name that has none. For example, "ABC" becomes "ABC:".
            If InStr(vObjName, ":") = 0 Then vObjName = vObjName + ":"

            Dim resp As MsgBoxResult = MsgBox(String.Format("選択リスト中のオブジェクト名をすべて[{0}]に変更しますか", vObjName), vbOKCancel Or vbQuestion,
                                                 "オブジェクト名の一斉変更")
            ' リネームキャンセル
            If resp <> MsgBoxResult.Ok Then Exit Sub

            ' レネームの処理をする

            Using conv As New Conversation
                conv.Start()
                ' The rename works on the CAD selection count, not on SelList. A count of zero
                ' leaves the Using block before anything is renamed.
                Dim narray As Integer : narray = GetNumSelObj()

                If narray <= 0 Then Exit Sub

                ' 選択図形を一斉リネームする
                RenSelection(vObjName)

                ' 図形数を取得しすべての登録図形のオブジェクト名を求める
                Dim lastobj As Integer : lastobj = narray
                ReDim selobjlist(lastobj)
                Call GetObjSelections(lastobj, selobjlist)

                ' 選択リストへデータを登録する
                SelList.Items.Clear()

                ' 選択した登録図形のオブジェクト名で求めた数だけ選択リストへ入れる
                For i As Integer = 0 To lastobj - 1
                    CurLayLink(selobjlist(i).llink)
                    CurObjLink(selobjlist(i).vlink)
                    Dim LayerName As String, objName As String
                    LayerName = HECad.GetCurLayName     ' カレントレイヤー名称の取得
                    objName = HECad.GetCurObjName       ' カレントオブジェクト名称の取得
                    SelList.Items.Add(String.Format("{0},{1},{2},{3}", LayerName, objName, Str(selobjlist(i).llink), Str(selobjlist(i).vlink)))
                Next i

            End Using
        Catch ex As CadException When ex.ErrorOccurred(AppErrorType.MGDS, AppError.InvalidObjName)
            Dump(ex)
        Catch ex As Exception
            Dump(ex)
            Throw
        End Try
    End Sub
End Class
