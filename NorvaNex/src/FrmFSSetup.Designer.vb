<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFSSetup
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFSSetup))
        Me.CombOK = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TxtShutterRL = New System.Windows.Forms.TextBox()
        Me.TxtMagusaRL = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtShutterTB = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtMagusaTB = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.aibanadjust = New System.Windows.Forms.CheckBox()
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.btnAllCheck = New System.Windows.Forms.Button()
        Me.ChkLAutoma = New System.Windows.Forms.CheckedListBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Chktoosiana = New System.Windows.Forms.CheckBox()
        Me.getpiececolor = New System.Windows.Forms.CheckBox()
        Me.TxtJikuLine2 = New System.Windows.Forms.TextBox()
        Me.TxtJikuLine = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ChkTakingIn = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.grpslantpiece = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtpiecenet = New System.Windows.Forms.TextBox()
        Me.Txtslantangle = New System.Windows.Forms.TextBox()
        Me.Chk2cwangle = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChkPieceReverse = New System.Windows.Forms.CheckBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.ChkWnd1hole = New System.Windows.Forms.CheckBox()
        Me.OptWinNoClear = New System.Windows.Forms.RadioButton()
        Me.OptWinClear = New System.Windows.Forms.RadioButton()
        Me.FrmBox = New System.Windows.Forms.GroupBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.TxtHasami = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.OptNohasami = New System.Windows.Forms.RadioButton()
        Me.Opthasami = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkwindowcolour = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.PlatePieceThicknessLabel = New System.Windows.Forms.Label()
        Me.PlatePieceThicknessNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.AnglePieceThicknessLabel = New System.Windows.Forms.Label()
        Me.AnglePieceThicknessNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.undetFscolor = New System.Windows.Forms.CheckBox()
        Me.FrmUrapiece = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Optoutside = New System.Windows.Forms.RadioButton()
        Me.Txtthick = New System.Windows.Forms.TextBox()
        Me.Optinside = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Txtheri2 = New System.Windows.Forms.TextBox()
        Me.Txtminlength = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CmbHd = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Txtheri = New System.Windows.Forms.TextBox()
        Me.TxtHpitch = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Txtclear1 = New System.Windows.Forms.TextBox()
        Me.Txtclear0 = New System.Windows.Forms.TextBox()
        Me.Opt2hole = New System.Windows.Forms.RadioButton()
        Me.Opt1hole = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Chkjissen = New System.Windows.Forms.CheckBox()
        Me.TxtminDBLength = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtLengthErr = New System.Windows.Forms.TextBox()
        Me.LLine = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbwidth = New System.Windows.Forms.ComboBox()
        Me.btnLineDel = New System.Windows.Forms.Button()
        Me.btnLineAtt = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbLDirection = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtLWidth = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GbRLos = New System.Windows.Forms.GroupBox()
        Me.OptLeftos = New System.Windows.Forms.RadioButton()
        Me.OptRightos = New System.Windows.Forms.RadioButton()
        Me.PbTB = New System.Windows.Forms.PictureBox()
        Me.CmbPaint = New System.Windows.Forms.ComboBox()
        Me.GbRL = New System.Windows.Forms.GroupBox()
        Me.OptLeft = New System.Windows.Forms.RadioButton()
        Me.OptRight = New System.Windows.Forms.RadioButton()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.FrmDrawtype = New System.Windows.Forms.GroupBox()
        Me.OptHeimen = New System.Windows.Forms.RadioButton()
        Me.OptJiku = New System.Windows.Forms.RadioButton()
        Me.TxtOldstreet = New System.Windows.Forms.TextBox()
        Me.TxtPackno = New System.Windows.Forms.TextBox()
        Me.TxtLimitDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtYoungName = New System.Windows.Forms.TextBox()
        Me.TxtStreetName = New System.Windows.Forms.TextBox()
        Me.TxtPrgName = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ChkColor6 = New System.Windows.Forms.CheckBox()
        Me.ChkColor5 = New System.Windows.Forms.CheckBox()
        Me.ChkColor4 = New System.Windows.Forms.CheckBox()
        Me.ChkColor3 = New System.Windows.Forms.CheckBox()
        Me.ChkColor2 = New System.Windows.Forms.CheckBox()
        Me.ChkColor1 = New System.Windows.Forms.CheckBox()
        Me.ChkColor0 = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GbTBos = New System.Windows.Forms.GroupBox()
        Me.TxtBtm = New System.Windows.Forms.TextBox()
        Me.TxtTop = New System.Windows.Forms.TextBox()
        Me.OptTop = New System.Windows.Forms.RadioButton()
        Me.OptBtm = New System.Windows.Forms.RadioButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Chkurpiece = New System.Windows.Forms.CheckBox()
        Me.ChkPieceNo = New System.Windows.Forms.CheckBox()
        Me.TabPage7.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.grpslantpiece.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmBox.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PlatePieceThicknessNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnglePieceThicknessNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmUrapiece.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GbRLos.SuspendLayout()
        CType(Me.PbTB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbRL.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmDrawtype.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GbTBos.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.SuspendLayout()
        '
        'CombOK
        '
        Me.CombOK.Location = New System.Drawing.Point(248, 313)
        Me.CombOK.Name = "CombOK"
        Me.CombOK.Size = New System.Drawing.Size(75, 32)
        Me.CombOK.TabIndex = 2
        Me.CombOK.Text = "設定"
        Me.CombOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(145, 313)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(75, 32)
        Me.CmdCancel.TabIndex = 1
        Me.CmdCancel.Text = "取消"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.TxtShutterRL)
        Me.TabPage7.Controls.Add(Me.TxtMagusaRL)
        Me.TabPage7.Controls.Add(Me.Label28)
        Me.TabPage7.Controls.Add(Me.Label29)
        Me.TabPage7.Controls.Add(Me.Label30)
        Me.TabPage7.Controls.Add(Me.Label21)
        Me.TabPage7.Controls.Add(Me.TxtShutterTB)
        Me.TabPage7.Controls.Add(Me.Label27)
        Me.TabPage7.Controls.Add(Me.Label26)
        Me.TabPage7.Controls.Add(Me.Label25)
        Me.TabPage7.Controls.Add(Me.Label22)
        Me.TabPage7.Controls.Add(Me.TxtMagusaTB)
        Me.TabPage7.Controls.Add(Me.Label20)
        Me.TabPage7.Controls.Add(Me.Label19)
        Me.TabPage7.Controls.Add(Me.PictureBox8)
        Me.TabPage7.Controls.Add(Me.PictureBox9)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(410, 281)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "組立"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TxtShutterRL
        '
        Me.TxtShutterRL.Location = New System.Drawing.Point(259, 60)
        Me.TxtShutterRL.Name = "TxtShutterRL"
        Me.TxtShutterRL.Size = New System.Drawing.Size(52, 19)
        Me.TxtShutterRL.TabIndex = 11
        '
        'TxtMagusaRL
        '
        Me.TxtMagusaRL.Location = New System.Drawing.Point(258, 159)
        Me.TxtMagusaRL.Name = "TxtMagusaRL"
        Me.TxtMagusaRL.Size = New System.Drawing.Size(52, 19)
        Me.TxtMagusaRL.TabIndex = 12
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(317, 60)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(23, 12)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "mm"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(235, 60)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(17, 12)
        Me.Label29.TabIndex = 13
        Me.Label29.Text = "横"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(235, 35)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(17, 12)
        Me.Label30.TabIndex = 12
        Me.Label30.Text = "縦"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(317, 35)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(23, 12)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "mm"
        '
        'TxtShutterTB
        '
        Me.TxtShutterTB.Location = New System.Drawing.Point(259, 32)
        Me.TxtShutterTB.Name = "TxtShutterTB"
        Me.TxtShutterTB.Size = New System.Drawing.Size(52, 19)
        Me.TxtShutterTB.TabIndex = 10
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(316, 187)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(23, 12)
        Me.Label27.TabIndex = 9
        Me.Label27.Text = "mm"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(235, 187)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(17, 12)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "横"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(235, 162)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(17, 12)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "縦"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(316, 162)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(23, 12)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "mm"
        '
        'TxtMagusaTB
        '
        Me.TxtMagusaTB.Location = New System.Drawing.Point(258, 184)
        Me.TxtMagusaTB.Name = "TxtMagusaTB"
        Me.TxtMagusaTB.Size = New System.Drawing.Size(52, 19)
        Me.TxtMagusaTB.TabIndex = 13
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(39, 144)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(146, 12)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "まぐさ・短い胴縁を合成する幅"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(40, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(122, 12)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "シャッターボックスにする幅"
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(30, 32)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(174, 102)
        Me.PictureBox8.TabIndex = 16
        Me.PictureBox8.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(30, 159)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(174, 98)
        Me.PictureBox9.TabIndex = 17
        Me.PictureBox9.TabStop = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.aibanadjust)
        Me.TabPage6.Controls.Add(Me.btnAllClear)
        Me.TabPage6.Controls.Add(Me.btnAllCheck)
        Me.TabPage6.Controls.Add(Me.ChkLAutoma)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(410, 281)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "自動"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'aibanadjust
        '
        Me.aibanadjust.AutoSize = True
        Me.aibanadjust.Location = New System.Drawing.Point(224, 165)
        Me.aibanadjust.Name = "aibanadjust"
        Me.aibanadjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aibanadjust.Size = New System.Drawing.Size(120, 16)
        Me.aibanadjust.TabIndex = 5
        Me.aibanadjust.Text = "合番位置自動調整"
        Me.aibanadjust.UseVisualStyleBackColor = True
        '
        'btnAllClear
        '
        Me.btnAllClear.Location = New System.Drawing.Point(265, 57)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(66, 25)
        Me.btnAllClear.TabIndex = 4
        Me.btnAllClear.Text = "全クリア"
        Me.btnAllClear.UseVisualStyleBackColor = True
        '
        'btnAllCheck
        '
        Me.btnAllCheck.Location = New System.Drawing.Point(265, 12)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(66, 25)
        Me.btnAllCheck.TabIndex = 3
        Me.btnAllCheck.Text = "全チェック"
        Me.btnAllCheck.UseVisualStyleBackColor = True
        '
        'ChkLAutoma
        '
        Me.ChkLAutoma.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkLAutoma.FormattingEnabled = True
        Me.ChkLAutoma.Items.AddRange(New Object() {"線分割", "軸ピース", "ネコピース", "選択胴縁の仕分け", "選択胴縁の合番付け", "部材リストの印刷", "CADデータに加工図出力", "部材リストのテキスト出力", "NCデータ出力", "定尺からの取合", "合番だけ残す", "MAN.ファイルで保存"})
        Me.ChkLAutoma.Location = New System.Drawing.Point(8, 12)
        Me.ChkLAutoma.Name = "ChkLAutoma"
        Me.ChkLAutoma.Size = New System.Drawing.Size(210, 238)
        Me.ChkLAutoma.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.TabPage5.Controls.Add(Me.Chktoosiana)
        Me.TabPage5.Controls.Add(Me.getpiececolor)
        Me.TabPage5.Controls.Add(Me.TxtJikuLine2)
        Me.TabPage5.Controls.Add(Me.TxtJikuLine)
        Me.TabPage5.Controls.Add(Me.Label24)
        Me.TabPage5.Controls.Add(Me.ChkTakingIn)
        Me.TabPage5.Controls.Add(Me.Label18)
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(410, 281)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "軸ピース"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Chktoosiana
        '
        Me.Chktoosiana.AutoSize = True
        Me.Chktoosiana.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Chktoosiana.Location = New System.Drawing.Point(11, 165)
        Me.Chktoosiana.Name = "Chktoosiana"
        Me.Chktoosiana.Size = New System.Drawing.Size(140, 20)
        Me.Chktoosiana.TabIndex = 5
        Me.Chktoosiana.Text = "角パイプ通し孔有"
        Me.Chktoosiana.UseVisualStyleBackColor = True
        '
        'getpiececolor
        '
        Me.getpiececolor.AutoSize = True
        Me.getpiececolor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.getpiececolor.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.getpiececolor.Location = New System.Drawing.Point(8, 127)
        Me.getpiececolor.Name = "getpiececolor"
        Me.getpiececolor.Size = New System.Drawing.Size(213, 20)
        Me.getpiececolor.TabIndex = 4
        Me.getpiececolor.Text = "ピース色のみ孔として取り込む"
        Me.getpiececolor.UseVisualStyleBackColor = False
        '
        'TxtJikuLine2
        '
        Me.TxtJikuLine2.Location = New System.Drawing.Point(170, 29)
        Me.TxtJikuLine2.Name = "TxtJikuLine2"
        Me.TxtJikuLine2.Size = New System.Drawing.Size(68, 19)
        Me.TxtJikuLine2.TabIndex = 2
        '
        'TxtJikuLine
        '
        Me.TxtJikuLine.Location = New System.Drawing.Point(170, 4)
        Me.TxtJikuLine.Name = "TxtJikuLine"
        Me.TxtJikuLine.Size = New System.Drawing.Size(68, 19)
        Me.TxtJikuLine.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(244, 32)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 16)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "ｍｍ以下"
        '
        'ChkTakingIn
        '
        Me.ChkTakingIn.AutoSize = True
        Me.ChkTakingIn.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkTakingIn.Location = New System.Drawing.Point(8, 80)
        Me.ChkTakingIn.Name = "ChkTakingIn"
        Me.ChkTakingIn.Size = New System.Drawing.Size(277, 20)
        Me.ChkTakingIn.TabIndex = 3
        Me.ChkTakingIn.Text = "別レイヤの線も軸ピースとして取り込む"
        Me.ChkTakingIn.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(244, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 16)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "ｍｍ以上"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(8, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(156, 16)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "軸ピースにする線の長さ"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.grpslantpiece)
        Me.TabPage4.Controls.Add(Me.Chk2cwangle)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.Frame1)
        Me.TabPage4.Controls.Add(Me.FrmBox)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(410, 281)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "ネコピース２"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label37.Location = New System.Drawing.Point(254, 113)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(113, 13)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "/100以下はアングル"
        '
        'grpslantpiece
        '
        Me.grpslantpiece.Controls.Add(Me.Label39)
        Me.grpslantpiece.Controls.Add(Me.Label38)
        Me.grpslantpiece.Controls.Add(Me.txtpiecenet)
        Me.grpslantpiece.Controls.Add(Me.Txtslantangle)
        Me.grpslantpiece.Location = New System.Drawing.Point(214, 93)
        Me.grpslantpiece.Name = "grpslantpiece"
        Me.grpslantpiece.Size = New System.Drawing.Size(176, 90)
        Me.grpslantpiece.TabIndex = 4
        Me.grpslantpiece.TabStop = False
        Me.grpslantpiece.Text = "アングルにする傾き"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(61, 72)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(23, 12)
        Me.Label39.TabIndex = 7
        Me.Label39.Text = "mm"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 56)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(177, 12)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "端部からピースがつく胴縁までの距離"
        '
        'txtpiecenet
        '
        Me.txtpiecenet.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtpiecenet.Location = New System.Drawing.Point(18, 68)
        Me.txtpiecenet.Name = "txtpiecenet"
        Me.txtpiecenet.Size = New System.Drawing.Size(37, 20)
        Me.txtpiecenet.TabIndex = 5
        Me.txtpiecenet.Text = "24"
        '
        'Txtslantangle
        '
        Me.Txtslantangle.Location = New System.Drawing.Point(18, 18)
        Me.Txtslantangle.MaxLength = 1
        Me.Txtslantangle.Name = "Txtslantangle"
        Me.Txtslantangle.Size = New System.Drawing.Size(22, 19)
        Me.Txtslantangle.TabIndex = 0
        Me.Txtslantangle.Text = "5"
        '
        'Chk2cwangle
        '
        Me.Chk2cwangle.AutoSize = True
        Me.Chk2cwangle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Chk2cwangle.Location = New System.Drawing.Point(214, 27)
        Me.Chk2cwangle.Name = "Chk2cwangle"
        Me.Chk2cwangle.Size = New System.Drawing.Size(176, 17)
        Me.Chk2cwangle.TabIndex = 3
        Me.Chk2cwangle.Text = "2CWのピースをアングルにする"
        Me.Chk2cwangle.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChkPieceReverse)
        Me.GroupBox3.Controls.Add(Me.PictureBox7)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 189)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 92)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ピースの反転　裏ピースをあまり使わない"
        '
        'ChkPieceReverse
        '
        Me.ChkPieceReverse.AutoSize = True
        Me.ChkPieceReverse.Location = New System.Drawing.Point(13, 18)
        Me.ChkPieceReverse.Name = "ChkPieceReverse"
        Me.ChkPieceReverse.Size = New System.Drawing.Size(48, 16)
        Me.ChkPieceReverse.TabIndex = 8
        Me.ChkPieceReverse.Text = "有効"
        Me.ChkPieceReverse.UseVisualStyleBackColor = True
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(62, 16)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(133, 73)
        Me.PictureBox7.TabIndex = 0
        Me.PictureBox7.TabStop = False
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.PictureBox5)
        Me.Frame1.Controls.Add(Me.ChkWnd1hole)
        Me.Frame1.Controls.Add(Me.OptWinNoClear)
        Me.Frame1.Controls.Add(Me.OptWinClear)
        Me.Frame1.Location = New System.Drawing.Point(8, 93)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(200, 90)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "開口部クリアランス"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(62, 18)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(133, 50)
        Me.PictureBox5.TabIndex = 21
        Me.PictureBox5.TabStop = False
        '
        'ChkWnd1hole
        '
        Me.ChkWnd1hole.AutoSize = True
        Me.ChkWnd1hole.Location = New System.Drawing.Point(12, 68)
        Me.ChkWnd1hole.Name = "ChkWnd1hole"
        Me.ChkWnd1hole.Size = New System.Drawing.Size(127, 16)
        Me.ChkWnd1hole.TabIndex = 7
        Me.ChkWnd1hole.Text = "開口部は１つ孔にする"
        Me.ChkWnd1hole.UseVisualStyleBackColor = True
        '
        'OptWinNoClear
        '
        Me.OptWinNoClear.AutoSize = True
        Me.OptWinNoClear.Location = New System.Drawing.Point(12, 34)
        Me.OptWinNoClear.Name = "OptWinNoClear"
        Me.OptWinNoClear.Size = New System.Drawing.Size(44, 16)
        Me.OptWinNoClear.TabIndex = 6
        Me.OptWinNoClear.TabStop = True
        Me.OptWinNoClear.Text = "無し"
        Me.OptWinNoClear.UseVisualStyleBackColor = True
        '
        'OptWinClear
        '
        Me.OptWinClear.AutoSize = True
        Me.OptWinClear.Location = New System.Drawing.Point(13, 18)
        Me.OptWinClear.Name = "OptWinClear"
        Me.OptWinClear.Size = New System.Drawing.Size(43, 16)
        Me.OptWinClear.TabIndex = 5
        Me.OptWinClear.TabStop = True
        Me.OptWinClear.Text = "有り"
        Me.OptWinClear.UseVisualStyleBackColor = True
        '
        'FrmBox
        '
        Me.FrmBox.Controls.Add(Me.PictureBox4)
        Me.FrmBox.Controls.Add(Me.TxtHasami)
        Me.FrmBox.Controls.Add(Me.Label16)
        Me.FrmBox.Controls.Add(Me.OptNohasami)
        Me.FrmBox.Controls.Add(Me.Opthasami)
        Me.FrmBox.Location = New System.Drawing.Point(8, 12)
        Me.FrmBox.Name = "FrmBox"
        Me.FrmBox.Size = New System.Drawing.Size(200, 75)
        Me.FrmBox.TabIndex = 0
        Me.FrmBox.TabStop = False
        Me.FrmBox.Text = "２プレート挟込クリアランス"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(67, 16)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(133, 53)
        Me.PictureBox4.TabIndex = 26
        Me.PictureBox4.TabStop = False
        '
        'TxtHasami
        '
        Me.TxtHasami.Location = New System.Drawing.Point(49, 50)
        Me.TxtHasami.Name = "TxtHasami"
        Me.TxtHasami.Size = New System.Drawing.Size(20, 19)
        Me.TxtHasami.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(37, 12)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "d:隙間"
        '
        'OptNohasami
        '
        Me.OptNohasami.AutoSize = True
        Me.OptNohasami.Location = New System.Drawing.Point(12, 37)
        Me.OptNohasami.Name = "OptNohasami"
        Me.OptNohasami.Size = New System.Drawing.Size(44, 16)
        Me.OptNohasami.TabIndex = 1
        Me.OptNohasami.TabStop = True
        Me.OptNohasami.Text = "無し"
        Me.OptNohasami.UseVisualStyleBackColor = True
        '
        'Opthasami
        '
        Me.Opthasami.AutoSize = True
        Me.Opthasami.Location = New System.Drawing.Point(13, 16)
        Me.Opthasami.Name = "Opthasami"
        Me.Opthasami.Size = New System.Drawing.Size(43, 16)
        Me.Opthasami.TabIndex = 0
        Me.Opthasami.TabStop = True
        Me.Opthasami.Text = "有り"
        Me.Opthasami.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkwindowcolour)
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.undetFscolor)
        Me.TabPage3.Controls.Add(Me.FrmUrapiece)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(410, 281)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "ネコピース１"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chkwindowcolour
        '
        Me.chkwindowcolour.AutoSize = True
        Me.chkwindowcolour.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkwindowcolour.Location = New System.Drawing.Point(235, 250)
        Me.chkwindowcolour.Name = "chkwindowcolour"
        Me.chkwindowcolour.Size = New System.Drawing.Size(111, 28)
        Me.chkwindowcolour.TabIndex = 4
        Me.chkwindowcolour.Text = "窓の色が何色でも" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検出する"
        Me.chkwindowcolour.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.PlatePieceThicknessLabel)
        Me.GroupBox4.Controls.Add(Me.PlatePieceThicknessNumericUpDown)
        Me.GroupBox4.Controls.Add(Me.AnglePieceThicknessLabel)
        Me.GroupBox4.Controls.Add(Me.AnglePieceThicknessNumericUpDown)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 148)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(391, 39)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "板厚 (mm)"
        '
        'PlatePieceThicknessLabel
        '
        Me.PlatePieceThicknessLabel.AutoSize = True
        Me.PlatePieceThicknessLabel.Location = New System.Drawing.Point(6, 16)
        Me.PlatePieceThicknessLabel.Name = "PlatePieceThicknessLabel"
        Me.PlatePieceThicknessLabel.Size = New System.Drawing.Size(86, 12)
        Me.PlatePieceThicknessLabel.TabIndex = 0
        Me.PlatePieceThicknessLabel.Text = "板ピース・ガセット"
        '
        'PlatePieceThicknessNumericUpDown
        '
        Me.PlatePieceThicknessNumericUpDown.Location = New System.Drawing.Point(98, 14)
        Me.PlatePieceThicknessNumericUpDown.Name = "PlatePieceThicknessNumericUpDown"
        Me.PlatePieceThicknessNumericUpDown.Size = New System.Drawing.Size(40, 19)
        Me.PlatePieceThicknessNumericUpDown.TabIndex = 1
        '
        'AnglePieceThicknessLabel
        '
        Me.AnglePieceThicknessLabel.AutoSize = True
        Me.AnglePieceThicknessLabel.Location = New System.Drawing.Point(203, 16)
        Me.AnglePieceThicknessLabel.Name = "AnglePieceThicknessLabel"
        Me.AnglePieceThicknessLabel.Size = New System.Drawing.Size(70, 12)
        Me.AnglePieceThicknessLabel.TabIndex = 2
        Me.AnglePieceThicknessLabel.Text = "アングルピース"
        '
        'AnglePieceThicknessNumericUpDown
        '
        Me.AnglePieceThicknessNumericUpDown.Location = New System.Drawing.Point(279, 14)
        Me.AnglePieceThicknessNumericUpDown.Name = "AnglePieceThicknessNumericUpDown"
        Me.AnglePieceThicknessNumericUpDown.Size = New System.Drawing.Size(40, 19)
        Me.AnglePieceThicknessNumericUpDown.TabIndex = 3
        '
        'undetFscolor
        '
        Me.undetFscolor.AutoSize = True
        Me.undetFscolor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.undetFscolor.Location = New System.Drawing.Point(8, 250)
        Me.undetFscolor.Name = "undetFscolor"
        Me.undetFscolor.Size = New System.Drawing.Size(221, 28)
        Me.undetFscolor.TabIndex = 3
        Me.undetFscolor.Text = "ピース色のみ、ぶつかり判定を行う。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "既に他のキャドのピースがある場合に使う。"
        Me.undetFscolor.UseVisualStyleBackColor = False
        '
        'FrmUrapiece
        '
        Me.FrmUrapiece.Controls.Add(Me.PictureBox3)
        Me.FrmUrapiece.Controls.Add(Me.PictureBox2)
        Me.FrmUrapiece.Controls.Add(Me.Label14)
        Me.FrmUrapiece.Controls.Add(Me.Optoutside)
        Me.FrmUrapiece.Controls.Add(Me.Txtthick)
        Me.FrmUrapiece.Controls.Add(Me.Optinside)
        Me.FrmUrapiece.Location = New System.Drawing.Point(8, 193)
        Me.FrmUrapiece.Name = "FrmUrapiece"
        Me.FrmUrapiece.Size = New System.Drawing.Size(391, 51)
        Me.FrmUrapiece.TabIndex = 2
        Me.FrmUrapiece.TabStop = False
        Me.FrmUrapiece.Text = "裏ピース"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(161, 12)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(65, 34)
        Me.PictureBox3.TabIndex = 24
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(65, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(52, 34)
        Me.PictureBox2.TabIndex = 23
        Me.PictureBox2.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(261, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "板厚"
        '
        'Optoutside
        '
        Me.Optoutside.AutoSize = True
        Me.Optoutside.Location = New System.Drawing.Point(124, 19)
        Me.Optoutside.Name = "Optoutside"
        Me.Optoutside.Size = New System.Drawing.Size(35, 16)
        Me.Optoutside.TabIndex = 1
        Me.Optoutside.TabStop = True
        Me.Optoutside.Text = "外"
        Me.Optoutside.UseVisualStyleBackColor = True
        '
        'Txtthick
        '
        Me.Txtthick.Location = New System.Drawing.Point(296, 18)
        Me.Txtthick.Name = "Txtthick"
        Me.Txtthick.Size = New System.Drawing.Size(23, 19)
        Me.Txtthick.TabIndex = 3
        '
        'Optinside
        '
        Me.Optinside.AutoSize = True
        Me.Optinside.Location = New System.Drawing.Point(32, 18)
        Me.Optinside.Name = "Optinside"
        Me.Optinside.Size = New System.Drawing.Size(35, 16)
        Me.Optinside.TabIndex = 0
        Me.Optinside.TabStop = True
        Me.Optinside.Text = "内"
        Me.Optinside.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Txtheri2)
        Me.GroupBox2.Controls.Add(Me.Txtminlength)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.CmbHd)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Txtheri)
        Me.GroupBox2.Controls.Add(Me.TxtHpitch)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Txtclear1)
        Me.GroupBox2.Controls.Add(Me.Txtclear0)
        Me.GroupBox2.Controls.Add(Me.Opt2hole)
        Me.GroupBox2.Controls.Add(Me.Opt1hole)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(391, 127)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ピース形状標準"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(11, 101)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(58, 12)
        Me.Label36.TabIndex = 12
        Me.Label36.Text = "次の孔まで"
        '
        'Txtheri2
        '
        Me.Txtheri2.Location = New System.Drawing.Point(160, 49)
        Me.Txtheri2.Name = "Txtheri2"
        Me.Txtheri2.Size = New System.Drawing.Size(40, 19)
        Me.Txtheri2.TabIndex = 7
        '
        'Txtminlength
        '
        Me.Txtminlength.Location = New System.Drawing.Point(65, 98)
        Me.Txtminlength.Name = "Txtminlength"
        Me.Txtminlength.Size = New System.Drawing.Size(53, 19)
        Me.Txtminlength.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(119, 105)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 12)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "ｍｍ以下は１つ孔にする。"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(259, 48)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(132, 56)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'CmbHd
        '
        Me.CmbHd.FormattingEnabled = True
        Me.CmbHd.Items.AddRange(New Object() {"15", "18"})
        Me.CmbHd.Location = New System.Drawing.Point(43, 69)
        Me.CmbHd.Name = "CmbHd"
        Me.CmbHd.Size = New System.Drawing.Size(55, 20)
        Me.CmbHd.TabIndex = 11
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(11, 69)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 12)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "孔径"
        '
        'Txtheri
        '
        Me.Txtheri.Location = New System.Drawing.Point(160, 23)
        Me.Txtheri.Name = "Txtheri"
        Me.Txtheri.Size = New System.Drawing.Size(40, 19)
        Me.Txtheri.TabIndex = 4
        '
        'TxtHpitch
        '
        Me.TxtHpitch.Location = New System.Drawing.Point(206, 49)
        Me.TxtHpitch.Name = "TxtHpitch"
        Me.TxtHpitch.Size = New System.Drawing.Size(41, 19)
        Me.TxtHpitch.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(151, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 12)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "b:切孔高"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(204, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 12)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "C:縦孔ピッチ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(74, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 12)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "a:クリアランス"
        '
        'Txtclear1
        '
        Me.Txtclear1.Location = New System.Drawing.Point(76, 48)
        Me.Txtclear1.Name = "Txtclear1"
        Me.Txtclear1.Size = New System.Drawing.Size(41, 19)
        Me.Txtclear1.TabIndex = 6
        '
        'Txtclear0
        '
        Me.Txtclear0.Location = New System.Drawing.Point(77, 24)
        Me.Txtclear0.Name = "Txtclear0"
        Me.Txtclear0.Size = New System.Drawing.Size(41, 19)
        Me.Txtclear0.TabIndex = 2
        '
        'Opt2hole
        '
        Me.Opt2hole.AutoSize = True
        Me.Opt2hole.Location = New System.Drawing.Point(5, 45)
        Me.Opt2hole.Name = "Opt2hole"
        Me.Opt2hole.Size = New System.Drawing.Size(52, 16)
        Me.Opt2hole.TabIndex = 5
        Me.Opt2hole.TabStop = True
        Me.Opt2hole.Text = "２つ孔"
        Me.Opt2hole.UseVisualStyleBackColor = True
        '
        'Opt1hole
        '
        Me.Opt1hole.AutoSize = True
        Me.Opt1hole.Location = New System.Drawing.Point(5, 23)
        Me.Opt1hole.Name = "Opt1hole"
        Me.Opt1hole.Size = New System.Drawing.Size(52, 16)
        Me.Opt1hole.TabIndex = 0
        Me.Opt1hole.TabStop = True
        Me.Opt1hole.Text = "１つ孔"
        Me.Opt1hole.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TabPage2.Controls.Add(Me.Chkjissen)
        Me.TabPage2.Controls.Add(Me.TxtminDBLength)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.TxtLengthErr)
        Me.TabPage2.Controls.Add(Me.LLine)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(410, 281)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "線"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Chkjissen
        '
        Me.Chkjissen.AutoSize = True
        Me.Chkjissen.Checked = True
        Me.Chkjissen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chkjissen.Location = New System.Drawing.Point(12, 256)
        Me.Chkjissen.Name = "Chkjissen"
        Me.Chkjissen.Size = New System.Drawing.Size(93, 16)
        Me.Chkjissen.TabIndex = 32
        Me.Chkjissen.Text = "実線のみ変換"
        Me.Chkjissen.UseVisualStyleBackColor = True
        '
        'TxtminDBLength
        '
        Me.TxtminDBLength.Location = New System.Drawing.Point(276, 227)
        Me.TxtminDBLength.Name = "TxtminDBLength"
        Me.TxtminDBLength.Size = New System.Drawing.Size(54, 19)
        Me.TxtminDBLength.TabIndex = 30
        Me.TxtminDBLength.Text = "100"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(336, 234)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 12)
        Me.Label34.TabIndex = 8
        Me.Label34.Text = "ｍｍ以上"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(205, 234)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(65, 12)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "最短胴縁長"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(141, 234)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(51, 12)
        Me.Label33.TabIndex = 5
        Me.Label33.Text = "ｍｍ以下"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(10, 234)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(81, 12)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "線の長さの誤差"
        '
        'TxtLengthErr
        '
        Me.TxtLengthErr.Location = New System.Drawing.Point(97, 231)
        Me.TxtLengthErr.Name = "TxtLengthErr"
        Me.TxtLengthErr.Size = New System.Drawing.Size(38, 19)
        Me.TxtLengthErr.TabIndex = 29
        '
        'LLine
        '
        Me.LLine.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LLine.FormattingEnabled = True
        Me.LLine.ItemHeight = 16
        Me.LLine.Location = New System.Drawing.Point(3, 6)
        Me.LLine.Name = "LLine"
        Me.LLine.Size = New System.Drawing.Size(401, 148)
        Me.LLine.Sorted = True
        Me.LLine.TabIndex = 24
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.cmbwidth)
        Me.GroupBox1.Controls.Add(Me.btnLineDel)
        Me.GroupBox1.Controls.Add(Me.btnLineAtt)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.CmbLDirection)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtLWidth)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(404, 71)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "新規取り込み線幅"
        '
        'cmbwidth
        '
        Me.cmbwidth.FormattingEnabled = True
        Me.cmbwidth.Location = New System.Drawing.Point(193, 15)
        Me.cmbwidth.Name = "cmbwidth"
        Me.cmbwidth.Size = New System.Drawing.Size(126, 20)
        Me.cmbwidth.TabIndex = 26
        '
        'btnLineDel
        '
        Me.btnLineDel.Location = New System.Drawing.Point(297, 41)
        Me.btnLineDel.Name = "btnLineDel"
        Me.btnLineDel.Size = New System.Drawing.Size(87, 23)
        Me.btnLineDel.TabIndex = 28
        Me.btnLineDel.Text = "削除"
        Me.btnLineDel.UseVisualStyleBackColor = True
        '
        'btnLineAtt
        '
        Me.btnLineAtt.Location = New System.Drawing.Point(193, 41)
        Me.btnLineAtt.Name = "btnLineAtt"
        Me.btnLineAtt.Size = New System.Drawing.Size(98, 23)
        Me.btnLineAtt.TabIndex = 27
        Me.btnLineAtt.Text = "追加"
        Me.btnLineAtt.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(146, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "型鋼名"
        '
        'CmbLDirection
        '
        Me.CmbLDirection.FormattingEnabled = True
        Me.CmbLDirection.Items.AddRange(New Object() {"縦", "平"})
        Me.CmbLDirection.Location = New System.Drawing.Point(102, 15)
        Me.CmbLDirection.Name = "CmbLDirection"
        Me.CmbLDirection.Size = New System.Drawing.Size(38, 20)
        Me.CmbLDirection.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(70, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 12)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "向き"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "幅"
        '
        'TxtLWidth
        '
        Me.TxtLWidth.Location = New System.Drawing.Point(26, 15)
        Me.TxtLWidth.Name = "TxtLWidth"
        Me.TxtLWidth.Size = New System.Drawing.Size(38, 19)
        Me.TxtLWidth.TabIndex = 24
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GbRLos)
        Me.TabPage1.Controls.Add(Me.CmbPaint)
        Me.TabPage1.Controls.Add(Me.GbRL)
        Me.TabPage1.Controls.Add(Me.FrmDrawtype)
        Me.TabPage1.Controls.Add(Me.TxtOldstreet)
        Me.TabPage1.Controls.Add(Me.TxtPackno)
        Me.TabPage1.Controls.Add(Me.TxtLimitDate)
        Me.TabPage1.Controls.Add(Me.TxtYoungName)
        Me.TabPage1.Controls.Add(Me.TxtStreetName)
        Me.TabPage1.Controls.Add(Me.TxtPrgName)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.GbTBos)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(410, 281)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "物件名"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GbRLos
        '
        Me.GbRLos.Controls.Add(Me.OptLeftos)
        Me.GbRLos.Controls.Add(Me.OptRightos)
        Me.GbRLos.Controls.Add(Me.PbTB)
        Me.GbRLos.Location = New System.Drawing.Point(214, 46)
        Me.GbRLos.Name = "GbRLos"
        Me.GbRLos.Size = New System.Drawing.Size(171, 97)
        Me.GbRLos.TabIndex = 6
        Me.GbRLos.TabStop = False
        Me.GbRLos.Text = "収め方向"
        '
        'OptLeftos
        '
        Me.OptLeftos.AutoSize = True
        Me.OptLeftos.Location = New System.Drawing.Point(7, 36)
        Me.OptLeftos.Name = "OptLeftos"
        Me.OptLeftos.Size = New System.Drawing.Size(35, 16)
        Me.OptLeftos.TabIndex = 0
        Me.OptLeftos.TabStop = True
        Me.OptLeftos.Text = "左"
        Me.OptLeftos.UseVisualStyleBackColor = True
        '
        'OptRightos
        '
        Me.OptRightos.AutoSize = True
        Me.OptRightos.Location = New System.Drawing.Point(131, 36)
        Me.OptRightos.Name = "OptRightos"
        Me.OptRightos.Size = New System.Drawing.Size(35, 16)
        Me.OptRightos.TabIndex = 1
        Me.OptRightos.TabStop = True
        Me.OptRightos.Text = "右"
        Me.OptRightos.UseVisualStyleBackColor = True
        '
        'PbTB
        '
        Me.PbTB.Image = CType(resources.GetObject("PbTB.Image"), System.Drawing.Image)
        Me.PbTB.Location = New System.Drawing.Point(42, 8)
        Me.PbTB.Name = "PbTB"
        Me.PbTB.Size = New System.Drawing.Size(83, 84)
        Me.PbTB.TabIndex = 25
        Me.PbTB.TabStop = False
        '
        'CmbPaint
        '
        Me.CmbPaint.BackColor = System.Drawing.SystemColors.Window
        Me.CmbPaint.FormattingEnabled = True
        Me.CmbPaint.Location = New System.Drawing.Point(96, 172)
        Me.CmbPaint.MaxDropDownItems = 9
        Me.CmbPaint.Name = "CmbPaint"
        Me.CmbPaint.Size = New System.Drawing.Size(82, 20)
        Me.CmbPaint.TabIndex = 16
        '
        'GbRL
        '
        Me.GbRL.Controls.Add(Me.OptLeft)
        Me.GbRL.Controls.Add(Me.OptRight)
        Me.GbRL.Controls.Add(Me.PictureBox6)
        Me.GbRL.Location = New System.Drawing.Point(216, 76)
        Me.GbRL.Name = "GbRL"
        Me.GbRL.Size = New System.Drawing.Size(171, 42)
        Me.GbRL.TabIndex = 7
        Me.GbRL.TabStop = False
        Me.GbRL.Text = "若番方向"
        '
        'OptLeft
        '
        Me.OptLeft.AutoSize = True
        Me.OptLeft.Location = New System.Drawing.Point(4, 16)
        Me.OptLeft.Name = "OptLeft"
        Me.OptLeft.Size = New System.Drawing.Size(35, 16)
        Me.OptLeft.TabIndex = 0
        Me.OptLeft.TabStop = True
        Me.OptLeft.Text = "左"
        Me.OptLeft.UseVisualStyleBackColor = True
        '
        'OptRight
        '
        Me.OptRight.AutoSize = True
        Me.OptRight.Location = New System.Drawing.Point(134, 16)
        Me.OptRight.Name = "OptRight"
        Me.OptRight.Size = New System.Drawing.Size(35, 16)
        Me.OptRight.TabIndex = 1
        Me.OptRight.TabStop = True
        Me.OptRight.Text = "右"
        Me.OptRight.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(45, 18)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(82, 14)
        Me.PictureBox6.TabIndex = 25
        Me.PictureBox6.TabStop = False
        '
        'FrmDrawtype
        '
        Me.FrmDrawtype.Controls.Add(Me.OptHeimen)
        Me.FrmDrawtype.Controls.Add(Me.OptJiku)
        Me.FrmDrawtype.Location = New System.Drawing.Point(240, 181)
        Me.FrmDrawtype.Name = "FrmDrawtype"
        Me.FrmDrawtype.Size = New System.Drawing.Size(134, 44)
        Me.FrmDrawtype.TabIndex = 17
        Me.FrmDrawtype.TabStop = False
        Me.FrmDrawtype.Text = "図面"
        '
        'OptHeimen
        '
        Me.OptHeimen.AutoSize = True
        Me.OptHeimen.Location = New System.Drawing.Point(71, 18)
        Me.OptHeimen.Name = "OptHeimen"
        Me.OptHeimen.Size = New System.Drawing.Size(59, 16)
        Me.OptHeimen.TabIndex = 1
        Me.OptHeimen.TabStop = True
        Me.OptHeimen.Text = "平面図"
        Me.OptHeimen.UseVisualStyleBackColor = True
        '
        'OptJiku
        '
        Me.OptJiku.AutoSize = True
        Me.OptJiku.Location = New System.Drawing.Point(6, 18)
        Me.OptJiku.Name = "OptJiku"
        Me.OptJiku.Size = New System.Drawing.Size(59, 16)
        Me.OptJiku.TabIndex = 0
        Me.OptJiku.TabStop = True
        Me.OptJiku.Text = "軸組図"
        Me.OptJiku.UseVisualStyleBackColor = True
        '
        'TxtOldstreet
        '
        Me.TxtOldstreet.Location = New System.Drawing.Point(96, 86)
        Me.TxtOldstreet.MaxLength = 5
        Me.TxtOldstreet.Name = "TxtOldstreet"
        Me.TxtOldstreet.Size = New System.Drawing.Size(48, 19)
        Me.TxtOldstreet.TabIndex = 10
        '
        'TxtPackno
        '
        Me.TxtPackno.Location = New System.Drawing.Point(96, 111)
        Me.TxtPackno.MaxLength = 5
        Me.TxtPackno.Name = "TxtPackno"
        Me.TxtPackno.Size = New System.Drawing.Size(48, 19)
        Me.TxtPackno.TabIndex = 12
        '
        'TxtLimitDate
        '
        Me.TxtLimitDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtLimitDate.Location = New System.Drawing.Point(96, 141)
        Me.TxtLimitDate.Name = "TxtLimitDate"
        Me.TxtLimitDate.Size = New System.Drawing.Size(97, 19)
        Me.TxtLimitDate.TabIndex = 14
        '
        'TxtYoungName
        '
        Me.TxtYoungName.Location = New System.Drawing.Point(96, 61)
        Me.TxtYoungName.MaxLength = 5
        Me.TxtYoungName.Name = "TxtYoungName"
        Me.TxtYoungName.Size = New System.Drawing.Size(48, 19)
        Me.TxtYoungName.TabIndex = 5
        '
        'TxtStreetName
        '
        Me.TxtStreetName.Location = New System.Drawing.Point(96, 36)
        Me.TxtStreetName.MaxLength = 5
        Me.TxtStreetName.Name = "TxtStreetName"
        Me.TxtStreetName.Size = New System.Drawing.Size(48, 19)
        Me.TxtStreetName.TabIndex = 3
        '
        'TxtPrgName
        '
        Me.TxtPrgName.Location = New System.Drawing.Point(96, 11)
        Me.TxtPrgName.MaxLength = 15
        Me.TxtPrgName.Name = "TxtPrgName"
        Me.TxtPrgName.Size = New System.Drawing.Size(112, 19)
        Me.TxtPrgName.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(5, 89)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(85, 12)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "古番方向通り名"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ChkColor6)
        Me.GroupBox6.Controls.Add(Me.ChkColor5)
        Me.GroupBox6.Controls.Add(Me.ChkColor4)
        Me.GroupBox6.Controls.Add(Me.ChkColor3)
        Me.GroupBox6.Controls.Add(Me.ChkColor2)
        Me.GroupBox6.Controls.Add(Me.ChkColor1)
        Me.GroupBox6.Controls.Add(Me.ChkColor0)
        Me.GroupBox6.Location = New System.Drawing.Point(22, 231)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(297, 45)
        Me.GroupBox6.TabIndex = 18
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "胴縁にしない線の色"
        '
        'ChkColor6
        '
        Me.ChkColor6.AutoSize = True
        Me.ChkColor6.BackColor = System.Drawing.Color.Magenta
        Me.ChkColor6.Location = New System.Drawing.Point(231, 18)
        Me.ChkColor6.Name = "ChkColor6"
        Me.ChkColor6.Size = New System.Drawing.Size(30, 16)
        Me.ChkColor6.TabIndex = 6
        Me.ChkColor6.Text = "6"
        Me.ChkColor6.UseVisualStyleBackColor = False
        '
        'ChkColor5
        '
        Me.ChkColor5.AutoSize = True
        Me.ChkColor5.BackColor = System.Drawing.Color.Blue
        Me.ChkColor5.Location = New System.Drawing.Point(195, 18)
        Me.ChkColor5.Name = "ChkColor5"
        Me.ChkColor5.Size = New System.Drawing.Size(30, 16)
        Me.ChkColor5.TabIndex = 5
        Me.ChkColor5.Text = "5"
        Me.ChkColor5.UseVisualStyleBackColor = False
        '
        'ChkColor4
        '
        Me.ChkColor4.AutoSize = True
        Me.ChkColor4.BackColor = System.Drawing.Color.DarkSlateGray
        Me.ChkColor4.Location = New System.Drawing.Point(159, 18)
        Me.ChkColor4.Name = "ChkColor4"
        Me.ChkColor4.Size = New System.Drawing.Size(30, 16)
        Me.ChkColor4.TabIndex = 4
        Me.ChkColor4.Text = "4"
        Me.ChkColor4.UseVisualStyleBackColor = False
        '
        'ChkColor3
        '
        Me.ChkColor3.AutoSize = True
        Me.ChkColor3.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkColor3.Location = New System.Drawing.Point(123, 18)
        Me.ChkColor3.Name = "ChkColor3"
        Me.ChkColor3.Size = New System.Drawing.Size(30, 16)
        Me.ChkColor3.TabIndex = 3
        Me.ChkColor3.Text = "3"
        Me.ChkColor3.UseVisualStyleBackColor = False
        '
        'ChkColor2
        '
        Me.ChkColor2.AutoSize = True
        Me.ChkColor2.BackColor = System.Drawing.Color.Yellow
        Me.ChkColor2.Location = New System.Drawing.Point(87, 18)
        Me.ChkColor2.Name = "ChkColor2"
        Me.ChkColor2.Size = New System.Drawing.Size(30, 16)
        Me.ChkColor2.TabIndex = 2
        Me.ChkColor2.Text = "2"
        Me.ChkColor2.UseVisualStyleBackColor = False
        '
        'ChkColor1
        '
        Me.ChkColor1.AutoSize = True
        Me.ChkColor1.BackColor = System.Drawing.Color.Red
        Me.ChkColor1.Location = New System.Drawing.Point(51, 18)
        Me.ChkColor1.Name = "ChkColor1"
        Me.ChkColor1.Size = New System.Drawing.Size(30, 16)
        Me.ChkColor1.TabIndex = 1
        Me.ChkColor1.Text = "1"
        Me.ChkColor1.UseVisualStyleBackColor = False
        '
        'ChkColor0
        '
        Me.ChkColor0.AutoSize = True
        Me.ChkColor0.Location = New System.Drawing.Point(15, 18)
        Me.ChkColor0.Name = "ChkColor0"
        Me.ChkColor0.Size = New System.Drawing.Size(30, 16)
        Me.ChkColor0.TabIndex = 0
        Me.ChkColor0.Text = "0"
        Me.ChkColor0.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(61, 172)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 12)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "塗装"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(37, 114)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "梱包番号"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(61, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "納期"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "若番方向通り名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(53, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "通り名"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(49, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "物件名"
        '
        'GbTBos
        '
        Me.GbTBos.Controls.Add(Me.TxtBtm)
        Me.GbTBos.Controls.Add(Me.TxtTop)
        Me.GbTBos.Controls.Add(Me.OptTop)
        Me.GbTBos.Controls.Add(Me.OptBtm)
        Me.GbTBos.Location = New System.Drawing.Point(250, 15)
        Me.GbTBos.Name = "GbTBos"
        Me.GbTBos.Size = New System.Drawing.Size(124, 160)
        Me.GbTBos.TabIndex = 8
        Me.GbTBos.TabStop = False
        Me.GbTBos.Text = "収め方向"
        '
        'TxtBtm
        '
        Me.TxtBtm.Location = New System.Drawing.Point(60, 133)
        Me.TxtBtm.Name = "TxtBtm"
        Me.TxtBtm.Size = New System.Drawing.Size(61, 19)
        Me.TxtBtm.TabIndex = 3
        '
        'TxtTop
        '
        Me.TxtTop.Location = New System.Drawing.Point(57, 11)
        Me.TxtTop.Name = "TxtTop"
        Me.TxtTop.Size = New System.Drawing.Size(61, 19)
        Me.TxtTop.TabIndex = 1
        '
        'OptTop
        '
        Me.OptTop.AutoSize = True
        Me.OptTop.Location = New System.Drawing.Point(19, 16)
        Me.OptTop.Name = "OptTop"
        Me.OptTop.Size = New System.Drawing.Size(35, 16)
        Me.OptTop.TabIndex = 0
        Me.OptTop.TabStop = True
        Me.OptTop.Text = "上"
        Me.OptTop.UseVisualStyleBackColor = True
        '
        'OptBtm
        '
        Me.OptBtm.AutoSize = True
        Me.OptBtm.Location = New System.Drawing.Point(19, 134)
        Me.OptBtm.Name = "OptBtm"
        Me.OptBtm.Size = New System.Drawing.Size(35, 16)
        Me.OptBtm.TabIndex = 2
        Me.OptBtm.TabStop = True
        Me.OptBtm.Text = "下"
        Me.OptBtm.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Location = New System.Drawing.Point(12, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(418, 307)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Chkurpiece)
        Me.TabPage8.Controls.Add(Me.ChkPieceNo)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(410, 281)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "加工図"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Chkurpiece
        '
        Me.Chkurpiece.AutoSize = True
        Me.Chkurpiece.Checked = True
        Me.Chkurpiece.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chkurpiece.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Chkurpiece.Location = New System.Drawing.Point(3, 54)
        Me.Chkurpiece.Name = "Chkurpiece"
        Me.Chkurpiece.Size = New System.Drawing.Size(363, 20)
        Me.Chkurpiece.TabIndex = 1
        Me.Chkurpiece.Text = "ＮＣデータに端の裏ピースデータを出さない  "
        Me.Chkurpiece.UseVisualStyleBackColor = True
        '
        'ChkPieceNo
        '
        Me.ChkPieceNo.AutoSize = True
        Me.ChkPieceNo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkPieceNo.Location = New System.Drawing.Point(3, 28)
        Me.ChkPieceNo.Name = "ChkPieceNo"
        Me.ChkPieceNo.Size = New System.Drawing.Size(290, 20)
        Me.ChkPieceNo.TabIndex = 0
        Me.ChkPieceNo.Text = "斜めのピースには全て番号と傾斜を入れる"
        Me.ChkPieceNo.UseVisualStyleBackColor = True
        '
        'FrmFSSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 348)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CombOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmFSSetup"
        Me.Text = "線分割の設定"
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.grpslantpiece.ResumeLayout(False)
        Me.grpslantpiece.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmBox.ResumeLayout(False)
        Me.FrmBox.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PlatePieceThicknessNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnglePieceThicknessNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmUrapiece.ResumeLayout(False)
        Me.FrmUrapiece.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GbRLos.ResumeLayout(False)
        Me.GbRLos.PerformLayout()
        CType(Me.PbTB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbRL.ResumeLayout(False)
        Me.GbRL.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmDrawtype.ResumeLayout(False)
        Me.FrmDrawtype.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GbTBos.ResumeLayout(False)
        Me.GbTBos.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CombOK As Button
    Friend WithEvents CmdCancel As Button
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents Label22 As Label
    Friend WithEvents TxtMagusaTB As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents aibanadjust As CheckBox
    Friend WithEvents btnAllClear As Button
    Friend WithEvents btnAllCheck As Button
    Friend WithEvents ChkLAutoma As CheckedListBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TxtJikuLine2 As TextBox
    Friend WithEvents TxtJikuLine As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents ChkTakingIn As CheckBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkPieceReverse As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents ChkWnd1hole As System.Windows.Forms.CheckBox
    Friend WithEvents OptWinNoClear As System.Windows.Forms.RadioButton
    Friend WithEvents OptWinClear As System.Windows.Forms.RadioButton
    Friend WithEvents FrmBox As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtHasami As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents OptNohasami As System.Windows.Forms.RadioButton
    Friend WithEvents Opthasami As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents undetFscolor As CheckBox
    Friend WithEvents FrmUrapiece As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Optoutside As System.Windows.Forms.RadioButton
    Friend WithEvents Txtthick As System.Windows.Forms.TextBox
    Friend WithEvents Optinside As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Txtminlength As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmbHd As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Txtheri As System.Windows.Forms.TextBox
    Friend WithEvents TxtHpitch As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Txtclear1 As System.Windows.Forms.TextBox
    Friend WithEvents Txtclear0 As System.Windows.Forms.TextBox
    Friend WithEvents Opt2hole As System.Windows.Forms.RadioButton
    Friend WithEvents Opt1hole As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LLine As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbwidth As System.Windows.Forms.ComboBox
    Friend WithEvents btnLineDel As System.Windows.Forms.Button
    Friend WithEvents btnLineAtt As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbLDirection As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents FrmDrawtype As System.Windows.Forms.GroupBox
    Friend WithEvents OptHeimen As System.Windows.Forms.RadioButton
    Friend WithEvents OptJiku As System.Windows.Forms.RadioButton
    Friend WithEvents TxtOldstreet As System.Windows.Forms.TextBox
    Friend WithEvents TxtPackno As System.Windows.Forms.TextBox
    Friend WithEvents TxtLimitDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtYoungName As System.Windows.Forms.TextBox
    Friend WithEvents TxtStreetName As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrgName As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkColor6 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColor5 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColor4 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColor3 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColor2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColor1 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColor0 As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TxtMagusaRL As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtShutterRL As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtShutterTB As System.Windows.Forms.TextBox
    Friend WithEvents OptTop As System.Windows.Forms.RadioButton
    Friend WithEvents OptBtm As System.Windows.Forms.RadioButton
    Friend WithEvents GbTBos As System.Windows.Forms.GroupBox
    Friend WithEvents GbRL As System.Windows.Forms.GroupBox
    Friend WithEvents OptLeft As System.Windows.Forms.RadioButton
    Friend WithEvents OptRight As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents PlatePieceThicknessLabel As System.Windows.Forms.Label
    Friend WithEvents PlatePieceThicknessNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents AnglePieceThicknessLabel As System.Windows.Forms.Label
    Friend WithEvents AnglePieceThicknessNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents getpiececolor As CheckBox
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents TxtBtm As TextBox
    Friend WithEvents TxtTop As TextBox
    Friend WithEvents chkwindowcolour As CheckBox
    Friend WithEvents Label33 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents TxtLengthErr As TextBox
    Friend WithEvents TabPage8 As TabPage
    Friend WithEvents ChkPieceNo As CheckBox
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents TxtminDBLength As TextBox
    Friend WithEvents Txtheri2 As TextBox
    Friend WithEvents Chktoosiana As CheckBox
    Friend WithEvents CmbPaint As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As Label
    Friend WithEvents grpslantpiece As GroupBox
    Friend WithEvents Chk2cwangle As CheckBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Txtslantangle As TextBox
    Friend WithEvents Chkjissen As CheckBox
    Friend WithEvents GbRLos As GroupBox
    Friend WithEvents OptLeftos As RadioButton
    Friend WithEvents OptRightos As RadioButton
    Friend WithEvents PbTB As PictureBox
    Friend WithEvents Chkurpiece As CheckBox
    Friend WithEvents txtpiecenet As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtLWidth As TextBox
End Class
