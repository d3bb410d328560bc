' Turns the members on the form's selection list into machining drawings and plots them, and holds
' the menu handlers that fill the list, close documents and change output settings. Main checks
' the list and clears the form's loopfinish flag. A chain of wrappers then sets the caption, opens
' a CAD conversation, reselects and rewrites the list, shows the progress bar and records the
' distributed drawing's id in myDocId before Func runs. Func loads the plate table, draws each
' member into page documents, draws the plate list and plots every page window. Attributes are
' read in the distributed drawing and drawn into the current page document, so the code switches
' documents with Cad.DocFind before each kind of access.
Imports Dravarel.MGDS
Imports System.IO
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6


Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A pair of non-negative counts. The constructor assigns through the properties, so it runs
    ''' the same range check and throws ArgumentOutOfRangeException, named after the property, for a
    ''' negative count.
    ''' </summary>
    Structure Bolts
        Private _ShortBolt As Integer
        Private _LongBolt As Integer
        Public Sub New(ByVal shortBolt As Integer, ByVal longBolt As Integer)
            Me.ShortBolt = shortBolt
            Me.LongBolt = longBolt
        End Sub
        Public Property ShortBolt() As Integer
            Get
                Return _ShortBolt
            End Get
            Set(ByVal Value As Integer)
                ' Zero is accepted; only negative values are rejected.
                If Value < 0 Then
                    Throw New ArgumentOutOfRangeException("ShortBolt")
                End If
                _ShortBolt = Value
            End Set
        End Property
        Public Property LongBolt() As Integer
            Get
                Return _LongBolt
            End Get
            Set(ByVal Value As Integer)
                If Value < 0 Then
                    Throw New ArgumentOutOfRangeException("LongBolt")
                End If
                _LongBolt = Value
            End Set
        End Property
        ''' <summary>
        ''' Adds componentwise through Add, so both spellings give the same result, for example
        ''' (2,1) + (3,0) = (5,1); the sum passes the constructor's range check again.
        ''' </summary>
        Public Shared Operator +(left As Bolts, right As Bolts) As Bolts
            Return Add(left, right)
        End Operator
        Public Shared Function Add(left As Bolts, right As Bolts) As Bolts
            Return New Bolts(left.ShortBolt + right.ShortBolt,
                             left.LongBolt + right.LongBolt)
        End Function
        ''' <summary>
        ''' A zero long count prints only the short count, so (5,0) gives "5" and (5,2) gives "5,2";
        ''' a pair with no long count and one with a zero long count print alike.
        ''' </summary>
        Public Overloads Overrides Function ToString() As String
            If LongBolt = 0 Then
                Return String.Format("{0}", ShortBolt)
            Else
                Return String.Format("{0},{1}", ShortBolt, LongBolt)
            End If
        End Function
    End Structure

    Partial Public Class OutputSketch

        ''' <summary>
        ''' Set by Converse from HECad.GetSetData at the start of each run.
        ''' </summary>
        Dim currentFileName As String

        ' outputSketch6 の頃は プレートの種類 50以下でもOK サイズが90の時は約80種類でも大丈夫なのだが、
        ' plates(100) としないとエラーになる。 正確にはいくつなら大丈夫か　・・・80くらい？（未確認）
        Const limitOfPlateCount As Integer = 100

        ''' <summary>
        ''' Each table has indices 0 to limitOfPlateCount, but entries are filled from index 1 up to
        ''' maxplate, so index 0 stays unused. The type strings come one per line from default.pcs
        ''' in My Documents, or from three built-in types when that file is absent.
        ''' </summary>
        ReadOnly platetype(limitOfPlateCount) As String       ' plate kanrichou

        ''' <summary>
        ''' Number of filled plate entries, which is also the highest used index. It is passed ByRef
        ''' to CountPlate and, through CompoOutput, on to CompoOutputLoop, so changes they make land
        ''' in this field.
        ''' </summary>
        Dim maxplate As Integer = 0
        ''' <summary>
        ''' ForEachSelListItems counts into platecount but hands CountPlate a fresh zero array in
        ''' place of tmpplatecount, so only CompoOutput's plates reach tmpplatecount.
        ''' </summary>
        ReadOnly platecount(limitOfPlateCount) As Integer     ' plate suturyou in rebal
        ReadOnly tmpplatecount(limitOfPlateCount) As Integer

        ' デフォルトプレートのファイル名
        Private Shared ReadOnly defaultPieceRecordFileName As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "default.pcs")

        Const Cm As Double = 567.0F                 '５６７mm カラム設置間隔
        Const C1400 As Integer = 1814               ' 間隔１４００ｍｍ

        ' ニゲ描画ピッチ
        Const nigePitch = 80

        ' まぐさ、胴縁 定寸サイズ（スケジュールライン）
        Const C350 = 847
        Const C430 = 927
        Const C510 = 1007



        ''' <summary>
        ''' <see cref="FrmNorvaNex.SelList"/> 内の複数の加工図を出力する・・
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Main(ByVal form As FrmNorvaNex)

            ' Runs before any check, so it runs even when the list is empty.
            CheckPassword()

            ' With an empty list the run stops here: nothing is drawn and loopfinish keeps its old
            ' value.
            If form.SelList.Items.Count = 0 Then
                MsgBox("選択リストになにもありません")

                Exit Sub
            End If

            ' Both the drawing loop and the plot loop read this flag after Application.DoEvents,
            ' so setting it during the run stops them at the next member or document.
            form.loopfinish = False 'ループ中断?

            ChangeFormText(form)
        End Sub

        ''' <summary>
        ''' The Finally restores the saved caption even when Converse throws.
        ''' </summary>
        Private Sub ChangeFormText(ByVal form As FrmNorvaNex)
            Dim saveText = form.Text
            Try
                form.Text = "CADデータに加工図出力 実行中"

                Converse(form)
            Finally
                form.Text = saveText
            End Try
        End Sub

        ''' <summary>
        ''' The order matters: the CAD selection must be rebuilt from the list before
        ''' SortFSInfoOnSelList, which clears the list and refills it from that selection. DoEvents
        ''' lets the form repaint before the progress bar is shown.
        ''' </summary>
        Private Sub Converse(ByVal form As FrmNorvaNex)
            Using conversation As New Conversation
                conversation.Start()

                'set currentFileName
                currentFileName = HECad.GetSetData()

                '选择FS选择清单里的所有members
                SelectFSBySelList(form)

                '在选择清单上排序信息
                SortFSInfoOnSelList(form)

                ' Needed to update ProgressBar
                Application.DoEvents()

                '进度指示器
                ShowProgressBar(form)
            End Using

        End Sub


        ''' <summary>
        ''' 选择FS选择清单里的所有members
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub SelectFSBySelList(ByVal form As FrmNorvaNex)
            ' Deselecting first leaves only the objects that SelectAddSelList adds in the
            ' selection.
            Cad.DeselectAll()

            form.SelectAddSelList()
        End Sub

        ''' <summary>
        ''' 在选择清单上排序信息
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub SortFSInfoOnSelList(ByVal form As FrmNorvaNex)
            ' The list is rebuilt from the CAD selection. Objects whose name does not start with
            ' "FS:" or "GP:", and objects whose RDNU is "C", are left out.
            form.SelList.Items.Clear()
            ' With nothing selected the array has one element, the loop does not run, the list
            ' stays empty and the label shows " 0", since Str puts a leading space before
            ' non-negative numbers.
            Dim nsel As Integer = Cad.GetNumSelObj

            ' 全ての選択アイテムのリンクをselobjlistに放り込む
            form.selobjlist = New Cad.ObjPair(nsel) {}
            ' Kept on the form in form.selobjlist; each pair is made current in the loop below.
            Cad.GetObjSelections(nsel, form.selobjlist)

            '処理開始
            For i As Integer = 0 To nsel - 1
                '选择FS选择清单里的一个member    ※renken選択お破り対策
                Cad.CurLayLink(form.selobjlist(i).llink)        ' 再現性の無い連番のオブジェクトリンクを直接選択
                Cad.CurObjLink(form.selobjlist(i).vlink)

                ' The links are read back after the pair is made current, and these are the values
                ' written into the list entry.
                Dim llink As Integer = Cad.GetCurLayLink()      ' ここで取得
                Dim vlink As Integer = Cad.GetCurObjLink()

                Dim layName = HECad.GetCurLayName()
                Dim objname As String = HECad.GetCurObjName()
                If ((Strings.Left(objname, 3) = "FS:") Or (Strings.Left(objname, 3) = "GP:")) Then  ' 2/25
                    'memberを获得信息

                    '钢管桩名称
                    Dim rdpa As String = Nothing                    '  "Rdpa"から"rdpa"に変更２０１８・０９・１４
                    Cad.GetAttVal("RDPA", rdpa)

                    '奇数列名称
                    Dim rdmn As String = Nothing
                    Cad.GetAttVal("RDMN", rdmn)

                    '偶数列名称
                    Dim rdsn As String = Nothing
                    Cad.GetAttVal("RDSN", rdsn)

                    '合番
                    Dim rdai As String = Nothing
                    Cad.GetAttVal("RDAI", rdai)

                    ' Get the line number
                    Dim rdnu As String = Nothing
                    Cad.GetAttVal("RDNU", rdnu)

                    '長さ
                    Dim rdlg As String = Nothing
                    Cad.GetAttVal("RDLG", rdlg)

                    '跳过COMPO member
                    '非表示目印
                    If rdnu <> "C" Then
                        ' Entry layout is "layer,key,llink,vlink". The key is the trimmed RDSN,
                        ' RDPA, "/", RDAI right-aligned in six characters, the trimmed RDMN, "/",
                        ' then 12000 minus the length in five digits. For example, RDAI "12" gives
                        ' "    12" and RDLG "3500" gives "08500", so compared as text a longer
                        ' member comes first. RDLG must convert with CInt. Str gives the links a
                        ' leading space, as in " 17".
                        form.SelList.Items.Add( _
                        layName & "," & _
                        Trim(rdsn) & rdpa & "/" & _
                        Space(6 - Len(rdai)) & rdai & _
                        Trim(rdmn) & "/" & _
                        Format(12000 - CInt(rdlg), "00000") & "," & _
                        Str(llink) & "," & _
                        Str(vlink) _
                        )
                    End If

                End If
            Next i

            '选择清单显示框的数目
            form.lblselno.Text = Str(form.SelList.Items.Count)
        End Sub

        ''' <summary>
        ''' Called once per run from Func, so each run starts from a reset table. Dir returns ""
        ''' when the file is absent, and the three built-in types are used instead.
        ''' </summary>
        Private Sub SetPlatesInfo()
            If Dir(defaultPieceRecordFileName) <> "" Then
                'config
                ReadDefaultPieceRecordFile()
            Else
                ' if file open error
                InitializePlatesInfo()
            End If
        End Sub

        ''' <summary>
        ''' Reads one plate type per line into indices 1 to 100 and zeroes both counts of each. An
        ''' empty file leaves maxplate at 0. Entries past the new maxplate keep values from an
        ''' earlier run but lie outside the range maxplate bounds.
        ''' </summary>
        Private Sub ReadDefaultPieceRecordFile()
            ' INPUT PUT FILE
            Dim ff As Integer
            Try
                ff = FreeFile()
                FileOpen(ff, defaultPieceRecordFileName, OpenMode.Input)

                maxplate = 0 'kanrichou

                Do Until EOF(ff) = True
                    Dim tmpd As String
                    tmpd = LineInput(ff) ' take one line

                    maxplate += 1 ' set next

                    ' A 101st line stops the read with maxplate held at 100. Exit Sub inside Try
                    ' still runs the Finally, so the file is closed.
                    If maxplate = 101 Then maxplate = 100 : Exit Sub ' check

                    platetype(maxplate) = tmpd
                    platecount(maxplate) = 0
                    tmpplatecount(maxplate) = 0
                Loop
            Finally
                FileClose(ff)
            End Try
        End Sub

        ''' <summary>
        ''' Three default types, each written as kind/W/H/P. The "/P" figure is read as the hole
        ''' pitch, here 0, as ForEachSelListItems reads it from plate specs.
        ''' </summary>
        Private Sub InitializePlatesInfo()
            platetype(1) = "L 50/W 90/H 30/P 0"
            platecount(1) = 0
            tmpplatecount(1) = 0

            platetype(2) = "PL 6/W 90/H 30/P 0"
            platecount(2) = 0
            tmpplatecount(2) = 0

            platetype(3) = "RP 6/W 60/H 30/P 0"
            platecount(3) = 0
            tmpplatecount(3) = 0

            maxplate = 3
        End Sub

        ''' <summary>
        ''' The bar is sized to the list count, and ForEachSelListItems sets Value to at most Count
        ''' - 1. The Finally hides the bar even when drawing or plotting throws.
        ''' </summary>
        Private Sub ShowProgressBar(ByVal form As FrmNorvaNex)
            Try
                form.SetupProgressBar(form.SelList.Items.Count)

                SaveDistributedDrawingDocument(form)
            Finally
                form.TeardownProgressBar() 'プログレスバーの無効化
            End Try
        End Sub

        Private Sub SaveDistributedDrawingDocument(ByVal form As FrmNorvaNex)
            Using docSaver As New ActiveDocumentStateSaver
                ' myDocId keeps the id of the document active when the saver is created, the
                ' distributed drawing. ForEachSelListItems and CompoOutput switch back to it to
                ' read each member. The saver is disposed when Func returns or throws.
                myDocId = docSaver.DocumentId

                Func(form)
            End Using
        End Sub

        ''' <summary>
        ''' Steps run in a fixed order. The first page document must be open and its id in docid2
        ''' before drawing, and the plate table must be reset before counting. All pages must exist
        ''' before PrintMachiningDrawingDocuments walks the open documents.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Maintainability", "CA1506")>
        Private Sub Func(ByVal form As FrmNorvaNex)
            ' 1ページ目の加工図を描く白紙の図面を開く
            CadOperation.CadCreateBlankManFile()

            Dim docid2 As String = ""
            ' docid2 starts as this blank page. ForEachSelListItems replaces it with each new
            ' page's id, so DrawPlateList receives the last page.
            Cad.DocGetCurID(docid2)

            '钢板信息
            SetPlatesInfo()

            ' ForEachSelListItems leaves in these what DrawPlateList takes, in the same order.
            Dim constructionName As String = Nothing        ' 工事名
            Dim thruName As String = Nothing                ' 通り名
            Dim aiban As String = Nothing                   ' 合番
            Dim dueDate As String = Nothing                 ' 納期

            Dim kks As Integer = 0                          ' プレート記号を読む位置
            Dim kkrad As Integer = 0
            Dim holep As Integer = 0                        ' 孔ピッチ
            Dim holeh As Integer = 0                        ' 端あき

            Dim cv As Cad.Vector = Nothing                  ' 作図位置
            Dim options As String = Nothing                 ' 文字の配置

            Dim inip As Cad.Vector = Nothing                ' ページの始点
            Dim leftp As Cad.Vector = Nothing               ' ページ枠の左上
            Dim rightp As Cad.Vector = Nothing              ' ページ枠の右下

            Dim itaatu As String = Nothing                  ' 板厚

            Dim holewide As String = Nothing                ' 孔径

            ' Starting at 0 makes the first member draw on the blank page opened above instead of
            ' opening another.
            Dim pagecnt As Integer = 0                      ' 加工図のページ数

            ForEachSelListItems(form, docid2, constructionName, thruName, aiban, dueDate, kks, kkrad, holep, holeh, cv, options,
                                inip, leftp, rightp, itaatu, holewide, pagecnt)

            DrawPlateList(docid2, constructionName, thruName, aiban, dueDate, kks, kkrad, holep, holeh, cv, options,
                                      inip, leftp, rightp, itaatu, holewide, pagecnt)

            ' pagecnt only sizes the progress bar here; the page loop does not stop at it.
            PrintMachiningDrawingDocuments(form, pagecnt)

            ' Runs after plotting, also when plotting is cancelled at the dialog.
            ResetAngleAndScale()

        End Sub

        ''' <summary>
        ''' Draws each member of the selection list into a column of a page drawing (a blank
        ''' document per page, the first one opened by Func): the page header, the member's
        ''' header, its cross section, outline and processing marks, and the members composed
        ''' onto it (CompoOutput). Plates met on the way are counted into the plate table. The
        ''' ByRef parameters are left holding what DrawPlateList takes: the last member's names,
        ''' plate thickness and hole size, the page frame and the page count. kks, kkrad, holep,
        ''' holeh, cv, options and inip are working values there as here.
        ''' </summary>
        Private Sub ForEachSelListItems(ByVal form As FrmNorvaNex, ByRef docid2 As String,
                                        ByRef constructionName As String, ByRef thruName As String,
                                        ByRef aiban As String, ByRef dueDate As String,
                                        ByRef kks As Integer, ByRef kkrad As Integer, ByRef holep As Integer, ByRef holeh As Integer,
                                        ByRef cv As Cad.Vector, ByRef options As String, ByRef inip As Cad.Vector,
                                        ByRef leftp As Cad.Vector, ByRef rightp As Cad.Vector,
                                        ByRef itaatu As String, ByRef holewide As String,
                                        ByRef pagecnt As Integer)
            ' Only the page metrics and CurrentX/CurrentY are used; nothing is printed.
            Dim prt As New Printer

            ' ページ枠: 左上と右下
            leftp = New Cad.Vector(prt.ScaleLeft, prt.ScaleTop + prt.ScaleHeight, 0)
            ' In these page units the top edge has the larger y (ScaleTop + ScaleHeight), and
            ' lower items on the page have smaller y values.
            rightp = New Cad.Vector(prt.ScaleLeft + prt.ScaleWidth, prt.ScaleTop, 0)

            Dim yhi As Single                       ' ページ上端 (PrintHeader)
            Dim ylo As Single = prt.ScaleTop        ' ページ下端
            Dim linenum As Integer = 0              ' ページ内の列。0 で新しいページ
            Dim lastpacking As String = ""
            Dim lastmaterial As String = ""
            Dim plop As Integer = 1

            For i As Integer = 0 To form.SelList.Items.Count - 1
                ' i never exceeds Count - 1, which stays within the Maximum set by
                ' ShowProgressBar.
                form.ProgressBar.Value = i
                Application.DoEvents()
                ' A cancel handled during DoEvents stops before the next member. Pages already
                ' drawn are still counted in pagecnt and later plotted.
                If form.loopfinish Then
                    Exit For
                End If

                Dim myllink As Integer, myvlink As Integer
                ' Parses the llink and vlink numbers written at the end of the list entry.
                GetMyLLinkVLink(CStr(form.SelList.Items(i)), myllink, myvlink)

                ' Attributes and geometry are read in the distributed drawing.
                Cad.DocFind(False, myDocId)
                Cad.DocResynch()
                Cad.CurLayLink(myllink)
                Cad.CurObjLink(myvlink)

                Dim objname As String = HECad.GetCurObjName()
                Dim number As String = HECad.GetAttributeOrDefault("RDNU")
                Dim length As String = HECad.GetAttributeOrDefault("RDLG")
                ' A skipped member changes no column, page, last packing or last material, so the
                ' next member is compared with the last one that was drawn.
                If Not IsValidNumberAndLength(number, length) Then
                    Continue For
                End If
                constructionName = HECad.GetAttributeOrDefault("RCN4")
                thruName = HECad.GetAttributeOrDefault("RDSN")
                aiban = HECad.GetAttributeOrDefault("RDAI")
                dueDate = HECad.GetAttributeOrDefault("RDLD")
                Dim paint As String = HECad.GetAttributeOrDefault("RDPI")
                Dim packing As String = HECad.GetAttributeOrDefault("RDPA")
                Dim beamType As String = HECad.GetAttributeOrDefault("RDMN")
                Dim processType As String = HECad.GetAttributeOrDefault("RDPT")
                Dim arrowDirection As String = HECad.GetAttributeOrDefault("RDDR")
                Dim direction As String = HECad.GetAttributeOrDefault("RDLC")
                Dim compono As String = HECad.GetAttributeOrDefault("ROBJ")
                Dim compo2no As String = HECad.GetAttributeOrDefault("R3DN")
                Dim rdwi As String = HECad.GetAttributeOrDefault("RDWI")
                Dim rdhi As String = HECad.GetAttributeOrDefault("RDHI")
                ' itaatu and holewide are overwritten by each drawn member, so DrawPlateList
                ' receives the last member's values.
                itaatu = HECad.GetAttributeOrDefault("RDHT")
                holewide = HECad.GetAttributeOrDefault("RDHW")
                ' The web face list goes right of the member and the lip face list left; for 左 and
                ' 下 they trade sides, as in CompoOutputLoop.
                Dim webDirection As String = HECad.GetAttributeOrDefault("RDWD")
                Dim rightList As String = HECad.GetAttributeOrDefault(If(webDirection = "左" Or webDirection = "下", "RDHL", "RDWL"))
                Dim leftList As String = HECad.GetAttributeOrDefault(If(webDirection = "左" Or webDirection = "下", "RDWL", "RDHL"))

                UpdateRdpr()

                ' The hook and the smaller x of the first line's ends, in the member's own axes, as
                ' CompoOutput reads them.
                CadOperation.SetMyAngleAndScale()
                Dim hook As Cad.Vector = HECad.GetCurObjHook()
                Cad.SelectPrim()
                Cad.CurPriLink(1)
                ' The first primitive's smaller end x is used with the hook to place the member's
                ' end on the page.
                Dim minX As Single = CSng(Math.Min(HECad.GetCurPriPt(1).x, HECad.GetCurPriPt(2).x))
                Cad.SelectObject()

                ' From here on, drawing goes into the current page document.
                Cad.DocFind(False, docid2)
                Cad.DocResynch()

                ' 改ページ
                If ShouldStartNewPage(packing, lastpacking, beamType, lastmaterial, linenum, prt, processType, rdwi, rdhi) Then
                    ' A forced break resets the column to 0, and the block below then starts a
                    ' page.
                    linenum = 0
                End If
                If linenum = 0 Then
                    ' Only pages after the first open a new blank document, and that document's id
                    ' replaces docid2.
                    If pagecnt > 0 Then
                        CadOperation.CadCreateBlankManFile()
                        Cad.DocGetCurID(docid2)
                    End If
                    pagecnt += 1
                    SetXmlStyles()
                    PrintHeader(yhi, constructionName, thruName, aiban, dueDate, paint, linenum, prt, cv, options, pagecnt, inip)
                End If

                ' The column, counted from the right, and the member's centre line.
                Dim xlo As Single = GetXLo(linenum, prt)
                ' The column runs from xlo to xhi, and the member and its cross section are
                ' centred on xorg.
                Dim xhi As Single = GetXHi(xlo)
                Dim xorg As Single = (xlo + xhi) / 2
                ' The member goes below the cross sections (down to yhi - 1700) and the plate
                ' figures CompoOutputLoop puts up to 850 above its top. Its hook, at the middle of
                ' the member, lands on yw as in CompoOutputLoop, and the scale leaves 850 below.
                Dim ytop As Single = yhi - 1700 - 850
                Dim yw As Single = (ytop + ylo) / 2 - 850
                Dim myscale As Single = (ytop - ylo - 3400) / CSng(Val(length))
                Dim yend As Single = yw - myscale * (minX - CSng(hook.x))
                ' List value 0 is at the minX end; the marks are drawn 850 below the point given.
                Dim ybase As Single = yend + 850

                ' 断面図
                Dim flange As Double = MachiningDrawingDocument.DrawCrossSection(objname, xorg, yhi, beamType, direction, CharStyleName.Measurement)

                ' 外形
                Cad.DeselectAll()
                ' Outline is a rectangle 2 * flange wide, from yend down by myscale * length,
                ' drawn as one closed path.
                Cad.SetLineStyle("DEFAULT")
                cv.x = xorg - flange
                cv.y = yend
                Cad.MoveTo(cv)
                cv.x = xorg + flange
                Cad.LineTo(cv)
                cv.y = yend - myscale * CSng(Val(length))
                Cad.LineTo(cv)
                cv.x = xorg - flange
                Cad.LineTo(cv)
                cv.y = yend
                Cad.LineTo(cv)

                ' 加工位置: "value,code," pairs after the last "#"
                Dim movept As Integer = 0
                ' Two passes: the right list first, then the left; movept is shared by both.
                For Each onRight As Boolean In {True, False}
                    Dim side As String = If(onRight, rightList, leftList)
                    ' Only text after the last "#" is used, and with no "#" InStrRev gives 0 and
                    ' the whole string is kept. Pairs are read at even indices up to Length - 2,
                    ' so a trailing odd element is ignored. "a#120,1,300,5," splits into five
                    ' items and yields the pairs at 0 and 2. An empty list yields none.
                    Dim list() As String = Mid(side, InStrRev(side, "#") + 1).Split(","c)
                    Dim lastPlate As String = ""
                    For k As Integer = 0 To list.Length - 2 Step 2
                        ' A non-numeric value skips its whole pair.
                        If Not IsNumeric(list(k)) Then
                            Continue For
                        End If
                        ' xpos is the position along the member: ybase minus the list value times
                        ' myscale.
                        Dim xpos As Single = ybase - CSng(list(k)) * myscale
                        ' Text is the value rounded half away from zero, so 120.5 prints as "121".
                        Dim tmppos As String = CStr(Math.Round(Val(list(k)), MidpointRounding.AwayFromZero))
                        Dim tmpprc As String = list(k + 1)
                        Dim textStr As String = Nothing
                        Cad.DeselectAll()
                        Cad.SetCharStyle(CharStyleName.Measurement)
                        If onRight Then
                            DrawSunpou2(cv, options, xorg, xpos, tmppos, tmpprc, objname, textStr, flange)
                        Else
                            DrawSunpou(cv, options, xorg, xpos, tmppos, tmpprc, objname, textStr, flange)
                        End If

                        ' A bare plate code 4..9 or A repeats the last bracketed plate of the list.
                        Dim repeated As Boolean = Len(tmpprc) = 1 AndAlso InStr("456789A", tmpprc) > 0 AndAlso Len(lastPlate) > 2
                        ' Example: lastPlate "5(PL 6/W 90)" with code "7" gives "7(PL 6/W 90)",
                        ' since Mid from 2 drops the leading code.
                        If repeated Then
                            tmpprc &= Mid(lastPlate, 2)
                        End If
                        ' kks and kkrad are the positions of "(" and of the first ")" after it;
                        ' both must be found for a plate to be drawn and counted.
                        kks = InStr(tmpprc, "(")
                        kkrad = InStr(kks + 1, tmpprc, ")")
                        If kks > 0 And kkrad > 0 Then
                            lastPlate = tmpprc
                            ' platep is the text between the brackets.
                            Dim platep As String = Mid(tmpprc, kks + 1, kkrad - kks - 1)
                            ' A slant over 0.1 rad is left out of the type, as in CompoOutputLoop.
                            Dim slant As Integer = InStr(platep, "S")
                            ' Example: "PL 6/W 90/S0.2rad" has "S" at 11 and 0.2 > 0.1, so
                            ' Left(platep, 9) gives "PL 6/W 90", cutting the "/" before "S" as
                            ' well. A slant of 0.05 stays in the type.
                            If slant > 1 AndAlso InStr(platep, "rad") > slant AndAlso Math.Abs(Val(Mid(platep, slant + 1))) > 0.1 Then
                                platep = Strings.Left(platep, slant - 2)
                            End If
                            ' Val reads the leading number after "/P", so "…/H 30/P 45" gives 45;
                            ' with no "/P" the pitch is 0.
                            holep = If(InStr(platep, "/P") > 0, CInt(Val(Mid(platep, InStr(platep, "/P") + 2))), 0)
                            ' 6 and 8 put the plate above the line, the others below.
                            Dim above As Boolean = tmpprc.StartsWith("6") Or tmpprc.StartsWith("8")
                            ' Side and the above flag pick one of four nige routines: 2
                            ' right-above, plain right-below, 4 left-above, 3 left-below.
                            If onRight And above Then
                                DrawNige2(holep, cv, xorg, xpos, movept, flange)
                            ElseIf onRight Then
                                DrawNige(holep, cv, xorg, xpos, movept, flange)
                            ElseIf above Then
                                DrawNige4(holep, cv, xorg, xpos, movept, flange)
                            Else
                                DrawNige3(holep, cv, xorg, xpos, movept, flange)
                            End If
                            ' Counted as CompoOutputLoop counts, but kept out of the per-piece
                            ' counts its plate summaries print.
                            CountPlate(PlateTypeName(platep, objname, holep), plop, maxplate, platetype, platecount, New Integer(limitOfPlateCount) {}, thruName, aiban)
                            ' A repeated code draws its nige and is counted, but does not get a
                            ' piece name.
                            If Not repeated Then
                                DrawPieceName(CharStyleName.Piece, plop, If(onRight, GetPieceNamePositionRight(tmpprc, xorg, xpos, flange), GetPieceNamePositionLeft(tmpprc, xorg, xpos, flange)))
                            End If
                        End If
                    Next
                Next

                ' まぐさ・短い胴縁 (ROBJ)
                If InStr(compono, ",") > 0 Then
                    ' A comma in ROBJ means composed members follow. ytop is passed as
                    ' CompoOutput's yhi, and the page's yhi, as an Integer, is passed as the
                    ' cross-section y.
                    CompoOutput(form, ytop, ylo, myscale, xorg, compono, prt, processType, myDocId, docid2, CInt(yhi), maxplate, platetype, platecount, tmpplatecount, plop, myllink, myvlink)
                End If

                ' 数量の台数. AddMaterialsCountFor3D reads the 3D partner in the distributed drawing
                ' and leaves it current, so it and the member header come after CompoOutput, which
                ' needs the main member current.
                Dim materialsCount As Integer = GetMaterialsCount(beamType)
                AddMaterialsCountForMagusa(compono, materialsCount)
                ' AddMaterialsCountFor3D reads in the distributed drawing, so that document is
                ' made current first.
                Cad.DocFind(False, myDocId)
                Cad.DocResynch()
                AddMaterialsCountFor3D(compo2no, materialsCount)

                ' The member header runs along the column, in axes turned as in PrintHeader.
                Cad.DocFind(False, docid2)
                Cad.DocResynch()
                ' The header is written with the axes turned and then reset, so the next member's
                ' drawing is not rotated.
                CadSetAxesAngle_90Degree()
                PrintHeader2(thruName, aiban, holewide, ylo, yhi, beamType, packing, compono, number, length, materialsCount, arrowDirection, processType, xhi)
                CadSetAxesAngleReset()
                Cad.DrawExtent()
                Cad.SaveView()

                ' The next member takes the next column, and its packing and material are compared
                ' with these.
                linenum += 1
                lastpacking = packing
                lastmaterial = beamType
            Next i
        End Sub

        ''' <summary>
        ''' Every open document is visited, and only those whose window name contains "page" are
        ''' plotted. Cancelling PlotSetup plots nothing and leaves the progress bar as it is.
        ''' </summary>
        Public Shared Sub PrintMachiningDrawingDocuments(form As FrmNorvaNex, pagecnt As Integer)
            ' 有効なアクティブウィンドウにする。
            AppActivate(HECad.GetTitle())

            '加工図の印刷
            If Cad.PlotSetup() = Windows.Forms.DialogResult.OK Then 'modal
                Try
                    form.SetupProgressBar(pagecnt)

                    Dim cnt As Integer = 0
                    Dim docname As String = Nothing
                    ' DocFirst and DocNext make each open document current in turn, and the loop
                    ' ends when DocNext returns False.
                    If Cad.DocFirst(docname) Then
                        Do
                            HECad.DocActivate()

                            Cad.DocResynch() ' For ED 2012/08/17

                            ' InStr compares case-sensitively under the default Option Compare
                            ' Binary, so "Page" would not match.
                            If InStr(HECad.GetSetWndName(), "page") >= 1 Then

                                Try
                                    Cad.PlotViewEx("scale=0")
                                Catch ex As ApiException When ex.ErrorOccurred(AppErrorType.MGDS, AppError.PrintFailed)
                                    Throw
                                End Try

                                ' cnt counts plotted pages only, not every visited document.
                                cnt = cnt + 1 'ページ数カウント用

                                ' Pages beyond the bar's Maximum are still plotted; only the bar
                                ' stops moving, so Value never leaves its range.
                                If form.ProgressBar.Maximum >= cnt Then
                                    form.ProgressBar.Value = cnt
                                End If
                                Application.DoEvents()

                            End If

                            ' Checked for every document, plotted or not.
                            If form.loopfinish Then
                                Exit Do
                            End If
                        Loop While Cad.DocNext(docname)

                    End If
                Finally
                    'DocFirst ・・・ 先頭の処理を終えシートが開く。開かれたすべてのchildformに順次フォーカスを当てる
                    'DocNext  ・・・ 次のMDIchildForm

                    form.TeardownProgressBar() 'プログレスバーの無効化
                End Try

            End If

        End Sub

        ''' <summary>
        ''' Both values must be non-blank, so "A" to "B" breaks the page but "" to "B" does not.
        ''' </summary>
        Private Shared Function ShouldStartNewPage1(packing As String, lastpacking As String) As Boolean
            Return packing <> lastpacking And Trim(packing) <> "" And Trim(lastpacking) <> ""
        End Function

        Private Shared Function ShouldStartNewPage2(beamType As String, lastmaterial As String) As Boolean
            Return beamType <> lastmaterial And Trim(beamType) <> "" And Trim(lastmaterial) <> ""
        End Function

        ''' <summary>
        ''' Example: ScaleWidth 16000 gives 3.14, so a member at column 4 breaks the page and
        ''' columns 0 to 3 share one page.
        ''' </summary>
        Private Shared Function ShouldStartNewPage3(linenum As Integer, prt As Printer) As Boolean
            Return linenum > prt.ScaleWidth / 5100.0F
        End Function

        ''' <summary>
        ''' A member with any other non-empty process type starts a page of its own unless it is
        ''' already in column 0.
        ''' </summary>
        Private Shared Function ShouldStartNewPage4(linenum As Integer, processType As String) As Boolean
            Return Not String.IsNullOrEmpty(processType) And processType <> "まぐさ" And processType <> "胴縁合成" And linenum > 0
        End Function

        ''' <summary>
        ''' A 3D-composed member starts a new page once two columns are in use.
        ''' </summary>
        Private Shared Function ShouldStartNewPage5(linenum As Integer, rdwi As String, rdhi As String) As Boolean
            Return IsComposited3D(rdwi, rdhi) AndAlso linenum > 1
        End Function

        ''' <summary>
        ''' OrElse stops at the first true test, so the later tests run only when the earlier ones
        ''' are false.
        ''' </summary>
        Private Shared Function ShouldStartNewPage(packing As String, lastpacking As String, beamType As String, lastmaterial As String, linenum As Integer, prt As Printer, processType As String, rdwi As String, rdhi As String) As Boolean
            Return ShouldStartNewPage1(packing, lastpacking) OrElse
                   ShouldStartNewPage2(beamType, lastmaterial) OrElse
                   ShouldStartNewPage3(linenum, prt) OrElse
                   ShouldStartNewPage4(linenum, processType) OrElse
                   ShouldStartNewPage5(linenum, rdwi, rdhi)
        End Function

        ''' <summary>
        ''' maxplate comes ByRef from the instance field, so CompoOutputLoop's changes reach the
        ''' field. The main member is made current again by its links because drawing changed the
        ''' current document and object. Only InvalidObjectLinkException is handled, and other
        ''' exceptions skip the final SelectObject.
        ''' </summary>
        Private Shared Sub CompoOutput(form As FrmNorvaNex, yhi As Double, ylo As Double, myscale As Single, xorg As Single, compono As String, ByRef prt As Printer, tmpc As String, docid As String, docid2 As String, sectionY As Integer, ByRef maxplate As Integer, platetype As String(), platecount As Integer(), tmpplatecount As Integer(), plop As Integer, myllink As Integer, myvlink As Integer)
            Dim pos1 As Integer, pos2 As Integer, pos3 As Integer
            Dim pt1 As Cad.Vector, pt2 As Cad.Vector
            Dim minX As Single, halfWidth As Single
            Dim rdwd As String = ""

            Cad.DocFind(False, docid)
            Cad.DocResynch()
            CadOperation.SetMyAngleAndScale()

            Dim hook As Cad.Vector = HECad.GetCurObjHook()

            Cad.SelectPrim()
            Cad.CurLayLink(myllink)
            Cad.CurObjLink(myvlink)
            Cad.CurPriLink(1)
            Cad.GetCurPriPt(1, pt1)
            Cad.GetCurPriPt(2, pt2)
            minX = If(pt1.x < pt2.x, CSng(pt1.x), CSng(pt2.x))

            Cad.GetAttVal("RDWD", rdwd)

            Dim objName As String = HECad.GetCurObjName()
            pos1 = InStr(objName, ":")
            pos2 = InStr(pos1 + 1, objName, ":")
            pos3 = InStr(pos2 + 1, objName, ":")
            ' Half width is the field between the second and third ":" of the object name, halved.
            ' For example, "FS:A:100:B" gives pos1 3, pos2 5, pos3 9, "100", and so 50.
            halfWidth = CInt(Mid(objName, pos2 + 1, pos3 - pos2 - 1)) / 2

            Try
                CompoOutputLoop(yhi, ylo, myscale, xorg, compono, prt, tmpc, docid, docid2, sectionY, maxplate, platetype, platecount, tmpplatecount, plop, hook, pos1, pos2, pos3, pt1, pt2, minX, halfWidth, rdwd)
            Catch ex As InvalidObjectLinkException
                ' The main member is made current to read RDSN and RDAI for the message, and the
                ' saver returns the previous current object afterwards.
                Using New CurrentObjectStateSaver()
                    Cad.CurObject(myllink, myvlink)
                    Dim rdsn As String = HECad.GetAttributeOrDefault("RDSN", "")
                    Dim rdai As String = HECad.GetAttributeOrDefault("RDAI", "")
                    Dim message As String = String.Format(
                        "主胴縁 (合番 {0}-{1}) のまぐさあるいは短い胴縁が存在しません。" & vbCrLf &
                        "問題を解決後、加工図を出しなおしてください。" & vbCrLf & vbCrLf &
                        "解決方法" & vbCrLf &
                        "・(3方向合成した場合はそのファイルで)まぐさの合成をし直す" & vbCrLf &
                        "・属性データの「合成」から問題のリンク番号を削除する" & vbCrLf & vbCrLf &
                        "情報" & vbCrLf &
                        "・主胴縁のオブジェクトリンク: {2}, {3}" & vbCrLf &
                        "・存在しないまぐさのオブジェクトリンク: {4}, {5}",
                        rdsn, rdai, myllink, myvlink, ex.Link.llink, ex.Link.vlink)
                    Dim caption As String = "まぐさ・短い胴縁のエラー"
                    form.ActiveMsgBox(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Using
            End Try

            Cad.SelectObject()
        End Sub

    End Class


    ''' <summary>
    ''' 選択リストから選択を行い大梁伏図へスクロールする
    '''  無限ループバグ修正済 2014/11/17
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Menuselfromsellist_Click(sender As System.Object, e As System.EventArgs) Handles Menuselfromsellist.Click
        ' Object mode is required; in the other mode only a message is shown and nothing is
        ' selected.
        Using a As New Conversation
            a.Start() 'これがないとリストから選出の時にICONIC内エラー無限ループ
            Cad.DeselectAll()
            '物モードになっているか確認後、リストから選択を行う
            If Me.OptMode.Checked Then
                'リストにカーソルを合わせてから選択とする  Rep7.6.2 Rep8.1 >
                Cad.SelectObject()
                SelectAddSelList()
            Else
                MsgBox("物モードになっていません。")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 選択されている鋼管杭に関連する部品を選択し、選択リストに追加         ※renken選択お破り対策
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub MnuFindMagusa_Click(sender As System.Object, e As System.EventArgs) Handles mnuFindMagusa.Click
        Try
            Dim tmp As String
            Dim tmp2 As String = ""

            'RenkenDataが入力されていない場合にはそのまま返る
            If cadLinkUseFlag = False Then
                ' Returns at once when cadLinkUseFlag is False, before the list is cleared.
                Exit Sub
            End If

            '選択リストに複数のmemberがある場合
            If OptMode.Checked = True And ObjList.Items.Count > 0 Then

                '選択リストをクリアする
                SelList.Items.Clear()

                Dim a As Integer, b As Integer, LLINK As Integer, k As Integer, L As Integer, j As Integer, c As Integer
                Using conversation As New Conversation
                    conversation.Start()
                    Cad.DeselectAll()

                    '進捗状況インジケータの設定
                    SetupProgressBar(ObjList.Items.Count)

                    For i As Integer = 0 To ObjList.Items.Count - 1
                        tmp = DirectCast(ObjList.Items(i), String)
                        '外周桁のLINK情報の取得
                        a = InStr(InStr(tmp, ",") + 1, tmp, ",")
                        b = InStr(a + 1, tmp, ",")
                        ' The llink field follows the second comma and the vlink field the third.
                        ' Mid keeps the trailing comma, and Val stops reading there.
                        Cad.CurLayLink(Val(Trim(Mid(tmp, a + 1, b - a))))
                        Cad.CurObjLink(Val(Trim(Mid(tmp, b + 1))))

                        '外周桁の（外周桁・大梁・間柱・筋交・縦軸・靴・腰）オブジェクトLINK情報を取得し選択へ

                        Cad.GetAttVal("ROBJ", tmp2)

                        ' ROBJ holds "llink,vlink," pairs. Example: "5,7,5,9," gives (5,7) with k
                        ' moving to 4, then (5,9) with k moving to 8. The loop ends when no comma
                        ' follows k, as L = 0 shows.
                        If Len(tmp2) > 2 Then
                            k = 0
                            Do
                                'k以降 ROBJ属性情報が２つ以上ある場合
                                L = InStr(k + 1, tmp2, ",")
                                j = InStr(L + 1, tmp2, ",")
                                If L = 0 Then Exit Do
                                LLINK = Val(Trim(Mid(tmp2, k + 1, L - k)))
                                c = Val(Trim(Mid(tmp2, L + 1, j - L)))
                                k = j

                                Cad.CurLayLink(LLINK)
                                Cad.CurObjLink(c)

                                ' 選択中、一旦外してしまうため選択の追加
                                AddObjectToSelList()

                                Try
                                    ' If adding fails, object selection is switched on and the add
                                    ' is tried once more; a second failure propagates.
                                    Cad.SelectAdd()
                                Catch ex As ApiException
                                    Cad.SelectObject()
                                    Cad.SelectAdd()
                                End Try
                            Loop
                        End If

                        ' i stays within the Maximum of ObjList.Items.Count set above.
                        ProgressBar.Value = i

                    Next i
                End Using

                lblselno.Text = Str(SelList.Items.Count)

                '進捗状況インジケータとレコード件数表示の無効化
                TeardownProgressBar()

            End If

        Catch ex As Exception
            ' Shows the full exception text, with its stack trace, and then rethrows.
            Dump(ex)
            Throw
        End Try

    End Sub
    Private Sub MnuCloseFile_Click(sender As System.Object, e As System.EventArgs) Handles mnuCloseFile.Click
        Try

            Using conversation As New Conversation
                conversation.Start()
                ' The current document is closed without saving. The caption then follows
                ' whichever document becomes current, or returns to the program title with the
                ' menu disabled when none are left.
                Cad.CloseFile(Save.DoNotSave)
                Dim Docname As String = Nothing
                If Not Cad.DocFirst(Docname) Then
                    Me.Text = Program.Title
                    mnuCloseFile.Enabled = False
                Else
                    Dim name As String = Nothing
                    Cad.DocGetCurName(name)
                    Me.Text = Path.GetFileName(name)
                End If
            End Using

        Catch ex As ApiException
            ' CAD API errors are reported with the failing function's name and not rethrown; any
            ' other exception is shown and rethrown.
            ActiveMsgBox(String.Format("{0} in {1}", ex.Message, ex.ApiFunction))
        Catch ex As Exception
            Dump(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' エラー・スタックトレース出力ダイアログ
    ''' </summary>
    ''' <param name="ex"></param>
    ''' <remarks></remarks>
    Private Sub Dump(ByVal ex As Exception)
        ActiveMsgBox(ex.ToString)
    End Sub

    Private Function ActiveMsgBox(text As String, Optional caption As String = "normebex", Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional icon As MessageBoxIcon = MessageBoxIcon.None, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional options As MessageBoxOptions = Nothing) As DialogResult
        ' Activating first makes the message box appear in front of this form, which owns it.
        Activate()
        Return MessageBox.Show(Me, text, caption, buttons, icon, defaultButton, options)
    End Function

    'Form を有効にする（Activate だけだと親Form まで有効にされてしまっているため）
    Private Sub SetupProgressBar(ByVal maximum As Integer)
        ' Maximum is set before Value is reset to 0, so Value stays within the new range,
        ' including a Maximum of 0.
        Enabled = True
        ProgressBar.Visible = True
        ProgressBar.Minimum = 0
        ProgressBar.Maximum = maximum
        ProgressBar.Value = 0
    End Sub

    Private Sub TeardownProgressBar()
        ' Value is reset while the bar is hidden, so the next SetupProgressBar starts from 0.
        ProgressBar.Value = 0
        ProgressBar.Visible = False
        Enabled = True
    End Sub

    Private Sub FontsSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FontsSettingsToolStripMenuItem.Click
        Dim fontnames As String() = Fonts.GetInstalledFontNames().ToArray()
        Dim cur = New FontSettings(printerFontName, mdFontSize1, mdFontSize2, mdFontSize3)
        Dim def = FontSettings.Default
        Using settingsForm = New OutputSettingsForm(fontnames, cur, def)
            ' Cancelling leaves the font name and all three sizes unchanged; OK copies all four
            ' from the dialog.
            If settingsForm.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            printerFontName = settingsForm.UserFontSettings.Name
            mdFontSize1 = settingsForm.UserFontSettings.Size1
            mdFontSize2 = settingsForm.UserFontSettings.Size2
            mdFontSize3 = settingsForm.UserFontSettings.Size3
        End Using
    End Sub


    Private Sub PieceSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PieceSettingsToolStripMenuItem.Click
        Using pieceSettingsForm = New PieceSettingsForm()
            With pieceSettingsForm
                ' Init radio button
                Select Case ProcessPieceKind

                    Case PieceKind.AngleOrPlate
                        .AnglePieceOrPlatePieceRadioButton.Checked = True

                    Case PieceKind.PlateOnly
                        .PlatePieceOnlyRadioButton.Checked = True

                    ' Any other PieceKind value throws before the dialog is shown.
                    Case Else
                        Throw New InvalidOperationException()

                End Select

                ' Cancelling leaves ProcessPieceKind unchanged, and so does OK with neither radio
                ' button checked.
                If .ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If

                ' Update settings from form 
                If .PlatePieceOnlyRadioButton.Checked Then
                    ProcessPieceKind = PieceKind.PlateOnly
                End If
                If .AnglePieceOrPlatePieceRadioButton.Checked Then
                    ProcessPieceKind = PieceKind.AngleOrPlate
                End If

            End With
        End Using
    End Sub


    Private Sub DebugInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DebugInfoToolStripMenuItem.Click

    End Sub

End Class
