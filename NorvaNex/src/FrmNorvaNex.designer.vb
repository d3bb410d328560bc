Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNorvaNex))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblobjno = New System.Windows.Forms.Label()
        Me.ObjList = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.OptMode = New System.Windows.Forms.RadioButton()
        Me.OptPrim = New System.Windows.Forms.RadioButton()
        Me.lblselno = New System.Windows.Forms.Label()
        Me.SelList = New System.Windows.Forms.ListBox()
        Me.Txtlook = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWinScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontsSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloseFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFence = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAllObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeselect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReferSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menuselfromsellist = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenusellistToObjlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectPrim = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLineData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindCircle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWarning = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDivideLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDivideFsSU = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDivideFs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCutFs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReverseWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGiveWebColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoDivide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPiece = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnujikuPiece = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNekoPiece = New System.Windows.Forms.ToolStripMenuItem()
        Me.PieceSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOffset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelPiece = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJikuDirect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWelding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDrawCenterHole = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucomposition = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumagusa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnushutter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnushort = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFindMagusa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAibanAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAiban = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAibanSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPutAibanSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProcessList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuoutputSketch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCutAndHolelist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPackingList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNCout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAibanClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAibanleave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddmeasure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSorting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScadule = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFullPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCurrentZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLastView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRedraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveMousePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWindowCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowTile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowMInimize = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LayNum = New System.Windows.Forms.TextBox()
        Me.objnum = New System.Windows.Forms.TextBox()
        Me.prmnum = New System.Windows.Forms.TextBox()
        Me.LayNa = New System.Windows.Forms.TextBox()
        Me.objna = New System.Windows.Forms.TextBox()
        Me.lstAtt = New System.Windows.Forms.ComboBox()
        Me.CmbAttP = New System.Windows.Forms.ComboBox()
        Me.TxtAttVal = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.Btn_sch = New System.Windows.Forms.Button()
        Me.Txt_Aiban = New System.Windows.Forms.TextBox()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.印刷PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷プレビューVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.ChkAlready = New System.Windows.Forms.CheckBox()
        Me.DebugInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "対象リスト"
        '
        'lblobjno
        '
        Me.lblobjno.BackColor = System.Drawing.SystemColors.Control
        Me.lblobjno.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblobjno.Location = New System.Drawing.Point(66, 6)
        Me.lblobjno.Name = "lblobjno"
        Me.lblobjno.Size = New System.Drawing.Size(52, 18)
        Me.lblobjno.TabIndex = 1
        Me.lblobjno.Text = "0"
        Me.lblobjno.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ObjList
        '
        Me.ObjList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjList.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ObjList.FormattingEnabled = True
        Me.ObjList.ItemHeight = 16
        Me.ObjList.Location = New System.Drawing.Point(0, 23)
        Me.ObjList.Name = "ObjList"
        Me.ObjList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ObjList.Size = New System.Drawing.Size(469, 132)
        Me.ObjList.Sorted = True
        Me.ObjList.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 245)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "選択リスト"
        '
        'OptMode
        '
        Me.OptMode.AutoSize = True
        Me.OptMode.BackColor = System.Drawing.SystemColors.Control
        Me.OptMode.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OptMode.Location = New System.Drawing.Point(111, 243)
        Me.OptMode.Name = "OptMode"
        Me.OptMode.Size = New System.Drawing.Size(55, 19)
        Me.OptMode.TabIndex = 8
        Me.OptMode.TabStop = True
        Me.OptMode.Text = "物体"
        Me.OptMode.UseVisualStyleBackColor = False
        '
        'OptPrim
        '
        Me.OptPrim.AutoSize = True
        Me.OptPrim.BackColor = System.Drawing.SystemColors.Control
        Me.OptPrim.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OptPrim.Location = New System.Drawing.Point(166, 243)
        Me.OptPrim.Name = "OptPrim"
        Me.OptPrim.Size = New System.Drawing.Size(40, 19)
        Me.OptPrim.TabIndex = 9
        Me.OptPrim.Text = "線"
        Me.OptPrim.UseVisualStyleBackColor = False
        '
        'lblselno
        '
        Me.lblselno.BackColor = System.Drawing.SystemColors.Control
        Me.lblselno.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblselno.Location = New System.Drawing.Point(67, 245)
        Me.lblselno.Name = "lblselno"
        Me.lblselno.Size = New System.Drawing.Size(42, 15)
        Me.lblselno.TabIndex = 7
        Me.lblselno.Text = "0"
        Me.lblselno.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SelList
        '
        Me.SelList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelList.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelList.FormattingEnabled = True
        Me.SelList.ItemHeight = 16
        Me.SelList.Location = New System.Drawing.Point(0, 266)
        Me.SelList.Name = "SelList"
        Me.SelList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SelList.Size = New System.Drawing.Size(469, 116)
        Me.SelList.Sorted = True
        Me.SelList.TabIndex = 13
        '
        'Txtlook
        '
        Me.Txtlook.BackColor = System.Drawing.SystemColors.Window
        Me.Txtlook.FormattingEnabled = True
        Me.Txtlook.Location = New System.Drawing.Point(115, 2)
        Me.Txtlook.Name = "Txtlook"
        Me.Txtlook.Size = New System.Drawing.Size(110, 20)
        Me.Txtlook.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 15)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "検索条件"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.mnuEdit, Me.mnuDivideLine, Me.mnuPiece, Me.mnucomposition, Me.mnuProcess, Me.mnuZoom})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(469, 42)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuCreateFile, Me.mnuPrint, Me.mnuWinScan, Me.FontsSettingsToolStripMenuItem, Me.ToolStripSeparator1, Me.mnuCloseFile, Me.mnuEnd})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(67, 19)
        Me.ファイルToolStripMenuItem.Text = "ファイル(&F)"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpen.Size = New System.Drawing.Size(244, 22)
        Me.mnuOpen.Text = "開く(&O)"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSave.Size = New System.Drawing.Size(244, 22)
        Me.mnuSave.Text = "上書き保存(MANﾌｧｲﾙ)(&S)"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(244, 22)
        Me.mnuSaveAs.Text = "別名で保存する(&A)"
        '
        'mnuCreateFile
        '
        Me.mnuCreateFile.Name = "mnuCreateFile"
        Me.mnuCreateFile.Size = New System.Drawing.Size(244, 22)
        Me.mnuCreateFile.Text = "新規ファイル作成(&N)"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPrint.Size = New System.Drawing.Size(244, 22)
        Me.mnuPrint.Text = "画面の印刷(&P)"
        '
        'mnuWinScan
        '
        Me.mnuWinScan.Name = "mnuWinScan"
        Me.mnuWinScan.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuWinScan.Size = New System.Drawing.Size(244, 22)
        Me.mnuWinScan.Text = "ウィンドウの検索(&W)"
        '
        'FontsSettingsToolStripMenuItem
        '
        Me.FontsSettingsToolStripMenuItem.Name = "FontsSettingsToolStripMenuItem"
        Me.FontsSettingsToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.FontsSettingsToolStripMenuItem.Text = "フォントの設定...(&F)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(241, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'mnuCloseFile
        '
        Me.mnuCloseFile.Name = "mnuCloseFile"
        Me.mnuCloseFile.Size = New System.Drawing.Size(244, 22)
        Me.mnuCloseFile.Text = "MAN ファイルを閉じる(&C)"
        '
        'mnuEnd
        '
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(244, 22)
        Me.mnuEnd.Text = "終了(&X)"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUndo, Me.mnuDelete, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuSelectDelete, Me.mnuFence, Me.ToolStripSeparator3, Me.mnuSelin, Me.mnuSelectAllObject, Me.mnuDeselect, Me.ToolStripSeparator4, Me.mnuShowObject, Me.mnuReferSetup, Me.mnuShowSelect, Me.Menuselfromsellist, Me.MenusellistToObjlist, Me.ToolStripSeparator5, Me.mnuSelectPrim, Me.mnuSelectObject, Me.ToolStripSeparator6, Me.mnuLineData, Me.mnuFindCircle, Me.mnuWarning})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(57, 19)
        Me.mnuEdit.Text = "編集(&E)"
        '
        'mnuUndo
        '
        Me.mnuUndo.Name = "mnuUndo"
        Me.mnuUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuUndo.Size = New System.Drawing.Size(240, 22)
        Me.mnuUndo.Text = "元に戻す(&U)"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuDelete.Size = New System.Drawing.Size(240, 22)
        Me.mnuDelete.Text = "削除(&L)"
        '
        'mnuCut
        '
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCut.Size = New System.Drawing.Size(240, 22)
        Me.mnuCut.Text = "切り取り(&T)"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(240, 22)
        Me.mnuCopy.Text = "コピー(&C)"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPaste.Size = New System.Drawing.Size(240, 22)
        Me.mnuPaste.Text = "貼り付け(&P)"
        '
        'mnuSelectDelete
        '
        Me.mnuSelectDelete.Name = "mnuSelectDelete"
        Me.mnuSelectDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuSelectDelete.Size = New System.Drawing.Size(240, 22)
        Me.mnuSelectDelete.Text = "物の選択解除"
        '
        'mnuFence
        '
        Me.mnuFence.Name = "mnuFence"
        Me.mnuFence.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuFence.Size = New System.Drawing.Size(240, 22)
        Me.mnuFence.Text = "多角形範囲での選択"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(237, 6)
        '
        'mnuSelin
        '
        Me.mnuSelin.Name = "mnuSelin"
        Me.mnuSelin.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuSelin.Size = New System.Drawing.Size(240, 22)
        Me.mnuSelin.Text = "対象ﾘｽﾄの選択"
        '
        'mnuSelectAllObject
        '
        Me.mnuSelectAllObject.Name = "mnuSelectAllObject"
        Me.mnuSelectAllObject.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuSelectAllObject.Size = New System.Drawing.Size(240, 22)
        Me.mnuSelectAllObject.Text = "対象ﾘｽﾄの全部を選択(&A)"
        '
        'mnuDeselect
        '
        Me.mnuDeselect.Name = "mnuDeselect"
        Me.mnuDeselect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuDeselect.Size = New System.Drawing.Size(240, 22)
        Me.mnuDeselect.Text = "選択リストの解除"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(237, 6)
        '
        'mnuShowObject
        '
        Me.mnuShowObject.Name = "mnuShowObject"
        Me.mnuShowObject.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuShowObject.Size = New System.Drawing.Size(240, 22)
        Me.mnuShowObject.Text = "対象ﾘｽﾄの検索"
        '
        'mnuReferSetup
        '
        Me.mnuReferSetup.Name = "mnuReferSetup"
        Me.mnuReferSetup.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuReferSetup.Size = New System.Drawing.Size(240, 22)
        Me.mnuReferSetup.Text = "検索条件の設定"
        '
        'mnuShowSelect
        '
        Me.mnuShowSelect.Name = "mnuShowSelect"
        Me.mnuShowSelect.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuShowSelect.Size = New System.Drawing.Size(240, 22)
        Me.mnuShowSelect.Text = "選択リストの表示"
        '
        'Menuselfromsellist
        '
        Me.Menuselfromsellist.Name = "Menuselfromsellist"
        Me.Menuselfromsellist.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.Menuselfromsellist.Size = New System.Drawing.Size(240, 22)
        Me.Menuselfromsellist.Text = "選択リストから再選択"
        '
        'MenusellistToObjlist
        '
        Me.MenusellistToObjlist.Name = "MenusellistToObjlist"
        Me.MenusellistToObjlist.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.MenusellistToObjlist.Size = New System.Drawing.Size(240, 22)
        Me.MenusellistToObjlist.Text = "選択リストから物リストへ"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(237, 6)
        '
        'mnuSelectPrim
        '
        Me.mnuSelectPrim.Name = "mnuSelectPrim"
        Me.mnuSelectPrim.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuSelectPrim.Size = New System.Drawing.Size(240, 22)
        Me.mnuSelectPrim.Text = "線選択モード"
        '
        'mnuSelectObject
        '
        Me.mnuSelectObject.Name = "mnuSelectObject"
        Me.mnuSelectObject.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.mnuSelectObject.Size = New System.Drawing.Size(240, 22)
        Me.mnuSelectObject.Text = "物選択モード"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(237, 6)
        '
        'mnuLineData
        '
        Me.mnuLineData.Name = "mnuLineData"
        Me.mnuLineData.Size = New System.Drawing.Size(240, 22)
        Me.mnuLineData.Text = "線情報の表示"
        '
        'mnuFindCircle
        '
        Me.mnuFindCircle.Name = "mnuFindCircle"
        Me.mnuFindCircle.Size = New System.Drawing.Size(240, 22)
        Me.mnuFindCircle.Text = "円の選別"
        '
        'mnuWarning
        '
        Me.mnuWarning.Name = "mnuWarning"
        Me.mnuWarning.Size = New System.Drawing.Size(240, 22)
        Me.mnuWarning.Text = "選択リスト印刷"
        '
        'mnuDivideLine
        '
        Me.mnuDivideLine.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDivideFsSU, Me.mnuDivideFs, Me.ToolStripSeparator7, Me.mnuCutFs, Me.mnuReverseWeb, Me.mnuGiveWebColor, Me.ToolStripSeparator8, Me.mnuAutoDivide})
        Me.mnuDivideLine.Name = "mnuDivideLine"
        Me.mnuDivideLine.Size = New System.Drawing.Size(71, 19)
        Me.mnuDivideLine.Text = "線分割(&D)"
        '
        'mnuDivideFsSU
        '
        Me.mnuDivideFsSU.Name = "mnuDivideFsSU"
        Me.mnuDivideFsSU.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.mnuDivideFsSU.Size = New System.Drawing.Size(233, 22)
        Me.mnuDivideFsSU.Text = "線分割とピースの設定(&S)"
        '
        'mnuDivideFs
        '
        Me.mnuDivideFs.Name = "mnuDivideFs"
        Me.mnuDivideFs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuDivideFs.Size = New System.Drawing.Size(233, 22)
        Me.mnuDivideFs.Text = "胴縁の分割(&D)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(230, 6)
        '
        'mnuCutFs
        '
        Me.mnuCutFs.Name = "mnuCutFs"
        Me.mnuCutFs.Size = New System.Drawing.Size(233, 22)
        Me.mnuCutFs.Text = "線の切断(&B)"
        '
        'mnuReverseWeb
        '
        Me.mnuReverseWeb.Name = "mnuReverseWeb"
        Me.mnuReverseWeb.Size = New System.Drawing.Size(233, 22)
        Me.mnuReverseWeb.Text = "ウェブ方向反転(&R)"
        '
        'mnuGiveWebColor
        '
        Me.mnuGiveWebColor.Name = "mnuGiveWebColor"
        Me.mnuGiveWebColor.Size = New System.Drawing.Size(233, 22)
        Me.mnuGiveWebColor.Text = "ウェブの線色設定"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(230, 6)
        '
        'mnuAutoDivide
        '
        Me.mnuAutoDivide.Name = "mnuAutoDivide"
        Me.mnuAutoDivide.Size = New System.Drawing.Size(233, 22)
        Me.mnuAutoDivide.Text = "全自動線分割実行"
        '
        'mnuPiece
        '
        Me.mnuPiece.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnujikuPiece, Me.mnuNekoPiece, Me.PieceSettingsToolStripMenuItem, Me.ToolStripSeparator10, Me.mnuOffset, Me.mnuDelPiece, Me.mnuJikuDirect, Me.mnuWelding, Me.mnuDrawCenterHole})
        Me.mnuPiece.Name = "mnuPiece"
        Me.mnuPiece.Size = New System.Drawing.Size(STRINGS_C_WIDE4, 19)
        Me.mnuPiece.Text = "ピース(&P)"
        '
        'mnujikuPiece
        '
        Me.mnujikuPiece.Name = "mnujikuPiece"
        Me.mnujikuPiece.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.mnujikuPiece.Size = New System.Drawing.Size(222, 22)
        Me.mnujikuPiece.Text = "軸ピース情報取込(&J)"
        '
        'mnuNekoPiece
        '
        Me.mnuNekoPiece.Name = "mnuNekoPiece"
        Me.mnuNekoPiece.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNekoPiece.Size = New System.Drawing.Size(222, 22)
        Me.mnuNekoPiece.Text = "ネコピース取付(&N)"
        '
        'PieceSettingsToolStripMenuItem
        '
        Me.PieceSettingsToolStripMenuItem.Name = "PieceSettingsToolStripMenuItem"
        Me.PieceSettingsToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.PieceSettingsToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.PieceSettingsToolStripMenuItem.Text = "ピース取付設定"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(219, 6)
        '
        'mnuOffset
        '
        Me.mnuOffset.Name = "mnuOffset"
        Me.mnuOffset.Size = New System.Drawing.Size(222, 22)
        Me.mnuOffset.Text = "ピースオフセット"
        '
        'mnuDelPiece
        '
        Me.mnuDelPiece.Name = "mnuDelPiece"
        Me.mnuDelPiece.Size = New System.Drawing.Size(222, 22)
        Me.mnuDelPiece.Text = "ピース削除"
        '
        'mnuJikuDirect
        '
        Me.mnuJikuDirect.Name = "mnuJikuDirect"
        Me.mnuJikuDirect.Size = New System.Drawing.Size(222, 22)
        Me.mnuJikuDirect.Text = "軸に直接取付設定"
        '
        'mnuWelding
        '
        Me.mnuWelding.Name = "mnuWelding"
        Me.mnuWelding.Size = New System.Drawing.Size(222, 22)
        Me.mnuWelding.Text = "溶接物の指示"
        Me.mnuWelding.Visible = False
        '
        'mnuDrawCenterHole
        '
        Me.mnuDrawCenterHole.Name = "mnuDrawCenterHole"
        Me.mnuDrawCenterHole.Size = New System.Drawing.Size(222, 22)
        Me.mnuDrawCenterHole.Text = "ブレス中央孔の作図"
        '
        'mnucomposition
        '
        Me.mnucomposition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumagusa, Me.mnushutter, Me.mnuCompose, Me.mnushort, Me.ToolStripSeparator2, Me.mnuFindMagusa})
        Me.mnucomposition.Name = "mnucomposition"
        Me.mnucomposition.Size = New System.Drawing.Size(58, 19)
        Me.mnucomposition.Text = "合成(&C)"
        '
        'mnumagusa
        '
        Me.mnumagusa.Name = "mnumagusa"
        Me.mnumagusa.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnumagusa.Size = New System.Drawing.Size(214, 22)
        Me.mnumagusa.Text = "まぐさの合成(&M)"
        '
        'mnushutter
        '
        Me.mnushutter.Name = "mnushutter"
        Me.mnushutter.Size = New System.Drawing.Size(214, 22)
        Me.mnushutter.Text = "シャッターボックスの合成(&S)"
        '
        'mnuCompose
        '
        Me.mnuCompose.Name = "mnuCompose"
        Me.mnuCompose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuCompose.Size = New System.Drawing.Size(214, 22)
        Me.mnuCompose.Text = "&3方向の合成"
        '
        'mnushort
        '
        Me.mnushort.Name = "mnushort"
        Me.mnushort.Size = New System.Drawing.Size(214, 22)
        Me.mnushort.Text = "短い胴縁の合成(&S)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(211, 6)
        '
        'mnuFindMagusa
        '
        Me.mnuFindMagusa.Name = "mnuFindMagusa"
        Me.mnuFindMagusa.Size = New System.Drawing.Size(214, 22)
        Me.mnuFindMagusa.Text = "対象リストからまぐさを選択(&T)"
        '
        'mnuProcess
        '
        Me.mnuProcess.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAibanAll, Me.mnuAiban, Me.ToolStripSeparator11, Me.mnuAibanSelect, Me.mnuPutAibanSelect, Me.ToolStripSeparator12, Me.mnuProcessList, Me.mnuoutputSketch, Me.mnuCutAndHolelist, Me.mnuPackingList, Me.ToolStripSeparator14, Me.mnuNCout, Me.ToolStripSeparator15, Me.mnuAibanClear, Me.mnuAibanleave, Me.mnuAddmeasure, Me.mnuSorting, Me.mnuScadule})
        Me.mnuProcess.Name = "mnuProcess"
        Me.mnuProcess.Size = New System.Drawing.Size(62, 19)
        Me.mnuProcess.Text = "加工(&M)"
        '
        'mnuAibanAll
        '
        Me.mnuAibanAll.Name = "mnuAibanAll"
        Me.mnuAibanAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuAibanAll.Size = New System.Drawing.Size(250, 22)
        Me.mnuAibanAll.Text = "全胴縁の仕分け"
        '
        'mnuAiban
        '
        Me.mnuAiban.Name = "mnuAiban"
        Me.mnuAiban.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuAiban.Size = New System.Drawing.Size(250, 22)
        Me.mnuAiban.Text = "全胴縁の合番付け"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(247, 6)
        '
        'mnuAibanSelect
        '
        Me.mnuAibanSelect.Name = "mnuAibanSelect"
        Me.mnuAibanSelect.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuAibanSelect.Size = New System.Drawing.Size(250, 22)
        Me.mnuAibanSelect.Text = "選択胴縁の仕分け"
        '
        'mnuPutAibanSelect
        '
        Me.mnuPutAibanSelect.Name = "mnuPutAibanSelect"
        Me.mnuPutAibanSelect.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuPutAibanSelect.Size = New System.Drawing.Size(250, 22)
        Me.mnuPutAibanSelect.Text = "選択胴縁の合番付け"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(247, 6)
        '
        'mnuProcessList
        '
        Me.mnuProcessList.Name = "mnuProcessList"
        Me.mnuProcessList.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuProcessList.Size = New System.Drawing.Size(250, 22)
        Me.mnuProcessList.Text = "部材リストの印刷"
        '
        'mnuoutputSketch
        '
        Me.mnuoutputSketch.Name = "mnuoutputSketch"
        Me.mnuoutputSketch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuoutputSketch.Size = New System.Drawing.Size(250, 22)
        Me.mnuoutputSketch.Text = "CADデータに加工図出力"
        '
        'mnuCutAndHolelist
        '
        Me.mnuCutAndHolelist.Name = "mnuCutAndHolelist"
        Me.mnuCutAndHolelist.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuCutAndHolelist.Size = New System.Drawing.Size(250, 22)
        Me.mnuCutAndHolelist.Text = "切断明細リストの印刷"
        '
        'mnuPackingList
        '
        Me.mnuPackingList.Name = "mnuPackingList"
        Me.mnuPackingList.Size = New System.Drawing.Size(250, 22)
        Me.mnuPackingList.Text = "梱包リストの印刷"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(247, 6)
        '
        'mnuNCout
        '
        Me.mnuNCout.Name = "mnuNCout"
        Me.mnuNCout.Size = New System.Drawing.Size(250, 22)
        Me.mnuNCout.Text = "NCデータ"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(247, 6)
        '
        'mnuAibanClear
        '
        Me.mnuAibanClear.Name = "mnuAibanClear"
        Me.mnuAibanClear.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuAibanClear.Size = New System.Drawing.Size(250, 22)
        Me.mnuAibanClear.Text = "選択胴縁の合番消去"
        '
        'mnuAibanleave
        '
        Me.mnuAibanleave.Name = "mnuAibanleave"
        Me.mnuAibanleave.Size = New System.Drawing.Size(250, 22)
        Me.mnuAibanleave.Text = "合番だけを残す"
        '
        'mnuAddmeasure
        '
        Me.mnuAddmeasure.Name = "mnuAddmeasure"
        Me.mnuAddmeasure.Size = New System.Drawing.Size(250, 22)
        Me.mnuAddmeasure.Text = "選択胴縁の寸法線追加"
        '
        'mnuSorting
        '
        Me.mnuSorting.Name = "mnuSorting"
        Me.mnuSorting.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuSorting.Size = New System.Drawing.Size(250, 22)
        Me.mnuSorting.Text = "定尺からの取合い"
        '
        'mnuScadule
        '
        Me.mnuScadule.Name = "mnuScadule"
        Me.mnuScadule.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuScadule.Size = New System.Drawing.Size(250, 22)
        Me.mnuScadule.Text = "部材リストからのテキスト出力"
        '
        'mnuZoom
        '
        Me.mnuZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFullPicture, Me.mnuCurrentZoom, Me.mnuLastView, Me.mnuRedraw, Me.mnuMoveMousePoint, Me.ToolStripSeparator17, Me.mnuWindowCascade, Me.mnuWindowTile, Me.mnuWindowIcons, Me.mnuWindowMInimize, Me.バージョン情報ToolStripMenuItem, Me.DebugInfoToolStripMenuItem})
        Me.mnuZoom.Name = "mnuZoom"
        Me.mnuZoom.Size = New System.Drawing.Size(58, 19)
        Me.mnuZoom.Text = "画面(&V)"
        '
        'mnuFullPicture
        '
        Me.mnuFullPicture.Name = "mnuFullPicture"
        Me.mnuFullPicture.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuFullPicture.Size = New System.Drawing.Size(191, 22)
        Me.mnuFullPicture.Text = "画面全体表示"
        '
        'mnuCurrentZoom
        '
        Me.mnuCurrentZoom.Name = "mnuCurrentZoom"
        Me.mnuCurrentZoom.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuCurrentZoom.Size = New System.Drawing.Size(191, 22)
        Me.mnuCurrentZoom.Text = "カレントのズーム"
        '
        'mnuLastView
        '
        Me.mnuLastView.Name = "mnuLastView"
        Me.mnuLastView.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuLastView.Size = New System.Drawing.Size(191, 22)
        Me.mnuLastView.Text = "前の画面"
        '
        'mnuRedraw
        '
        Me.mnuRedraw.Name = "mnuRedraw"
        Me.mnuRedraw.Size = New System.Drawing.Size(191, 22)
        Me.mnuRedraw.Text = "描き直し"
        '
        'mnuMoveMousePoint
        '
        Me.mnuMoveMousePoint.Name = "mnuMoveMousePoint"
        Me.mnuMoveMousePoint.Size = New System.Drawing.Size(191, 22)
        Me.mnuMoveMousePoint.Text = "マウス位置への移動"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(188, 6)
        '
        'mnuWindowCascade
        '
        Me.mnuWindowCascade.Name = "mnuWindowCascade"
        Me.mnuWindowCascade.Size = New System.Drawing.Size(191, 22)
        Me.mnuWindowCascade.Text = "画面を重ねる"
        '
        'mnuWindowTile
        '
        Me.mnuWindowTile.Name = "mnuWindowTile"
        Me.mnuWindowTile.Size = New System.Drawing.Size(191, 22)
        Me.mnuWindowTile.Text = "画面を並べる"
        '
        'mnuWindowIcons
        '
        Me.mnuWindowIcons.Name = "mnuWindowIcons"
        Me.mnuWindowIcons.Size = New System.Drawing.Size(191, 22)
        Me.mnuWindowIcons.Text = "アイコンを整列する"
        '
        'mnuWindowMInimize
        '
        Me.mnuWindowMInimize.Name = "mnuWindowMInimize"
        Me.mnuWindowMInimize.Size = New System.Drawing.Size(191, 22)
        Me.mnuWindowMInimize.Text = "現在の画面をアイコン化"
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(109, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "ｵﾌﾞｼﾞｪｸﾄ番号"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(245, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "ﾌﾟﾘﾐﾃｨﾌﾞ番号"
        '
        'LayNum
        '
        Me.LayNum.Location = New System.Drawing.Point(63, 13)
        Me.LayNum.Name = "LayNum"
        Me.LayNum.Size = New System.Drawing.Size(40, 22)
        Me.LayNum.TabIndex = 1
        Me.LayNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'objnum
        '
        Me.objnum.Location = New System.Drawing.Point(199, 13)
        Me.objnum.Name = "objnum"
        Me.objnum.Size = New System.Drawing.Size(40, 22)
        Me.objnum.TabIndex = 3
        Me.objnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'prmnum
        '
        Me.prmnum.Location = New System.Drawing.Point(333, 13)
        Me.prmnum.Name = "prmnum"
        Me.prmnum.Size = New System.Drawing.Size(40, 22)
        Me.prmnum.TabIndex = 5
        Me.prmnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LayNa
        '
        Me.LayNa.Location = New System.Drawing.Point(51, 35)
        Me.LayNa.Name = "LayNa"
        Me.LayNa.Size = New System.Drawing.Size(105, 22)
        Me.LayNa.TabIndex = 7
        Me.LayNa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'objna
        '
        Me.objna.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.objna.Location = New System.Drawing.Point(157, 35)
        Me.objna.Name = "objna"
        Me.objna.Size = New System.Drawing.Size(MAX_PIECE_LENGTH, 22)
        Me.objna.TabIndex = 8
        '
        'lstAtt
        '
        Me.lstAtt.FormattingEnabled = True
        Me.lstAtt.Location = New System.Drawing.Point(6, 57)
        Me.lstAtt.Name = "lstAtt"
        Me.lstAtt.Size = New System.Drawing.Size(67, 23)
        Me.lstAtt.TabIndex = 9
        '
        'CmbAttP
        '
        Me.CmbAttP.FormattingEnabled = True
        Me.CmbAttP.Location = New System.Drawing.Point(74, 57)
        Me.CmbAttP.Name = "CmbAttP"
        Me.CmbAttP.Size = New System.Drawing.Size(132, 23)
        Me.CmbAttP.TabIndex = 10
        '
        'TxtAttVal
        '
        Me.TxtAttVal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAttVal.Location = New System.Drawing.Point(207, 57)
        Me.TxtAttVal.Name = "TxtAttVal"
        Me.TxtAttVal.Size = New System.Drawing.Size(250, 22)
        Me.TxtAttVal.TabIndex = 11
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.LayNa)
        Me.Frame1.Controls.Add(Me.TxtAttVal)
        Me.Frame1.Controls.Add(Me.CmbAttP)
        Me.Frame1.Controls.Add(Me.lstAtt)
        Me.Frame1.Controls.Add(Me.objna)
        Me.Frame1.Controls.Add(Me.prmnum)
        Me.Frame1.Controls.Add(Me.objnum)
        Me.Frame1.Controls.Add(Me.LayNum)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.Location = New System.Drawing.Point(3, 158)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(463, 84)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "ｶﾚﾝﾄ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 15)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "ﾚｲﾔ名"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "ﾚｲﾔ番号"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(0, 361)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(469, 34)
        Me.ProgressBar.TabIndex = 14
        Me.ProgressBar.Visible = False
        '
        'Btn_sch
        '
        Me.Btn_sch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_sch.Location = New System.Drawing.Point(205, 241)
        Me.Btn_sch.Name = "Btn_sch"
        Me.Btn_sch.Size = New System.Drawing.Size(64, 23)
        Me.Btn_sch.TabIndex = 10
        Me.Btn_sch.Text = "合番検索"
        Me.Btn_sch.UseVisualStyleBackColor = True
        '
        'Txt_Aiban
        '
        Me.Txt_Aiban.Location = New System.Drawing.Point(275, 243)
        Me.Txt_Aiban.Name = "Txt_Aiban"
        Me.Txt_Aiban.Size = New System.Drawing.Size(39, 19)
        Me.Txt_Aiban.TabIndex = 11
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(231, 0)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(50, 22)
        Me.btn_Cancel.TabIndex = 15
        Me.btn_Cancel.Text = "ｷｬﾝｾﾙ"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        '印刷PToolStripMenuItem
        '
        Me.印刷PToolStripMenuItem.Image = CType(resources.GetObject("印刷PToolStripMenuItem.Image"), System.Drawing.Image)
        Me.印刷PToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.印刷PToolStripMenuItem.Name = "印刷PToolStripMenuItem"
        Me.印刷PToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        Me.印刷PToolStripMenuItem.Text = "印刷(&P)"
        '
        '印刷プレビューVToolStripMenuItem
        '
        Me.印刷プレビューVToolStripMenuItem.Image = CType(resources.GetObject("印刷プレビューVToolStripMenuItem.Image"), System.Drawing.Image)
        Me.印刷プレビューVToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.印刷プレビューVToolStripMenuItem.Name = "印刷プレビューVToolStripMenuItem"
        Me.印刷プレビューVToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        Me.印刷プレビューVToolStripMenuItem.Text = "印刷プレビュー(&V)"
        '
        'toolStripSeparator9
        '
        Me.toolStripSeparator9.Name = "toolStripSeparator9"
        Me.toolStripSeparator9.Size = New System.Drawing.Size(6, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ProgressBar)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SelList)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ChkAlready)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.btn_Cancel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Txt_Aiban)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Btn_sch)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label6)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Txtlook)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lblselno)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.OptPrim)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.OptMode)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label7)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ObjList)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lblobjno)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Frame1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(469, 395)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(469, 437)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ChkAlready
        '
        Me.ChkAlready.AutoSize = True
        Me.ChkAlready.Location = New System.Drawing.Point(320, 245)
        Me.ChkAlready.Name = "ChkAlready"
        Me.ChkAlready.Size = New System.Drawing.Size(36, 16)
        Me.ChkAlready.TabIndex = 12
        Me.ChkAlready.Text = "済"
        Me.ChkAlready.UseVisualStyleBackColor = True
        '
        'DebugInfoToolStripMenuItem
        '
        Me.DebugInfoToolStripMenuItem.Name = "DebugInfoToolStripMenuItem"
        Me.DebugInfoToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.DebugInfoToolStripMenuItem.Text = "デバッグ情報(&D)"
        '
        'FrmNorvaNex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 437)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmNorvaNex"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
