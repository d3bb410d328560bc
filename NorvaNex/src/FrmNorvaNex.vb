' Declares the form's menu items, buttons, text box, check box and progress bar as fields. It also
' holds selection arrays, a loop flag, a rotation vector and fixed limits. Marking the controls
' WithEvents lets Handles clauses bind their events, and the components container is kept apart
' from the form's own state.
Imports Dravarel.MGDS.Cad
Imports Dravarel.MGDS.Shortcut

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves any Handles-based handlers onto it, and
    ''' assigning Nothing unhooks them, so replacing a control through the field keeps its events
    ''' wired.
    ''' </summary>
    Friend WithEvents mnuAibanleave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDivideFsSU As ToolStripMenuItem
    Friend WithEvents mnucomposition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumagusa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnushutter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuoutputSketch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnushort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOffset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Btn_sch As System.Windows.Forms.Button
    Friend WithEvents Txt_Aiban As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents バージョン情報ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 印刷PToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 印刷プレビューVToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents toolStripSeparator9 As ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Menuselfromsellist As ToolStripMenuItem
    Friend WithEvents MenusellistToObjlist As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuCloseFile As ToolStripMenuItem
    Friend WithEvents mnuFindMagusa As ToolStripMenuItem
    Friend WithEvents ToolStripContainer1 As ToolStripContainer
    Friend WithEvents ChkAlready As CheckBox
    Friend WithEvents FontsSettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PieceSettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DebugInfoToolStripMenuItem As ToolStripMenuItem

    '連動用※一個ずつ
    Private selobjlist() As ObjPair
    ''' <summary>
    ''' Both arrays start as Nothing, so they must be ReDim'd before they are indexed or their
    ''' length is read.
    ''' </summary>
    Private selprmlist() As PriTriple

    Private loopfinish As Boolean
    Private Editangle As Vector    '回転角

    ''' <summary>
    ''' Const values are fixed at compile time and substituted wherever they are used, so they
    ''' cannot be changed at run time.
    ''' </summary>
    Private Const MAX_NUMSEL As Integer = 8192  '最大選択数
    Private Const MAX_SELLIST As Integer = 65535
    Private Const MAX_PRIMITIVIES As Integer = 65535
    Private Const MAX_STRINGS_LENGTH As Integer = 12000


    ' コンボボックス文字数
    Private Const MAX_PIECE_LENGTH As Integer = 300
    Private Const MIN_WIMDOW_SIZE As Integer = 100
    Private Const MIN_PIECE_LENGTH As Integer = 50
    Private Const STRINGS_C_WIDE As Integer = 50
    Private Const STRINGS_C_WIDE4 As Integer = 60
    Private Const STRINGS_C_WIDE5 As Integer = 65
    Private Const STRINGS_C_WIDE6 As Integer = 75

    Private Const STRINGS_2CW_WIDE As Integer = 106
    Private Const STRINGS_2CW_WIDE2 As Integer = 126
    ' 上枠場所
    Private Const DOUBUCHI_UP As String = "上"
    Private Const MAX_WINDOWSIZE As Integer = 12000
    ''' <summary>
    ''' One Shared array serves every form instance. ReadOnly fixes only the reference, not the
    ''' elements, so writing to an element changes it for all forms.
    ''' </summary>
    Private Shared ReadOnly useBoltTypes() As String = {"0", "1", "4"}
End Class
