Imports System.Drawing
Imports System.Reflection
Imports Dravarel.MGDS

''' <summary>
''' Start and exit, the File menu and the settings dialogs, through FrmNorvaNex.
''' </summary>
Public Class StartFileSettingsTests

    ''' <summary>
    ''' An answer that hands each dialog of type T once to act, which fills, clicks and closes it as
    ''' a user would (one it leaves open is cancelled), and accepts every other box. act runs from
    ''' the message loop, outside the answerer's timer, so the timer answers the boxes its clicks
    ''' bring up.
    ''' </summary>
    Private Shared Function OnDialog(Of T As Form)(act As Action(Of T)) As Func(Of Form, DialogResult)
        ' Each dialog instance is handed to act only once. The answerer's timer keeps offering the
        ' same open form until it closes, and Add returns False for a form already seen, so later
        ' polls just return None instead of queuing act a second time.
        Dim done As New HashSet(Of Form)
        ' DialogAnswerer calls this for each form it finds. A result other than None is used to
        ' close that form; None leaves it open for act to finish.
        Return Function(f)
                   Dim d = TryCast(f, T)
                   ' Forms of any other type, such as message boxes and input boxes, get the
                   ' result of their accept button, so every box that act's clicks bring up is
                   ' accepted.
                   If d Is Nothing Then Return DialogAnswerer.AcceptButtonResult(f)
                   ' BeginInvoke posts act onto the dialog's message loop, so it runs after this
                   ' function has returned to the timer. The timer is then free to answer the
                   ' boxes that act's clicks raise while act is still running.
                   If done.Add(f) Then d.BeginInvoke(Sub()
                                                         ' Runs on the UI thread with the dialog fully shown,
                                                         ' so act can read controls, click buttons and set
                                                         ' DialogResult as a user would.
                                                         act(d)
                                                         ' A dialog act left open (a check failed) is cancelled, so the test goes on.
                                                         If d.DialogResult = DialogResult.None Then d.DialogResult = DialogResult.Cancel
                                                     End Sub)
                   ' None holds the dialog open. Only act, or the cancel after it, closes a dialog
                   ' of type T.
                   Return DialogResult.None
               End Function
    End Function

    ''' <summary>
    ''' Starts the program on the init file as it is, as a user starts it.
    ''' </summary>
    Private Shared Function StartProgram() As FrmNorvaNex
        ' Show raises Load at once, but Shown is posted to the message queue. DoEvents pumps that
        ' queue, so whatever the form does on Shown has happened before the form is returned.
        Dim form As New FrmNorvaNex()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Find with True searches nested containers too. Single throws when the name is missing or
    ''' appears twice, and DirectCast throws when the control is of another type, so a renamed or
    ''' retyped control fails the test at once.
    ''' </summary>
    Private Shared Function Control(Of T As Control)(f As Form, name As String) As T
        Return DirectCast(f.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Lists the file names, without directories, of the documents open in the CAD, in the order
    ''' DocFirst and DocNext give them. id carries the walk from one call to the next, and the list
    ''' is empty when DocFirst finds none.
    ''' </summary>
    Private Shared Function OpenDrawings() As List(Of String)
        Dim names As New List(Of String)
        Dim id As String = Nothing
        ' The Cad calls are made inside a started Conversation; Using ends it even if a call
        ' throws.
        Using conv As New Conversation
            conv.Start()
            If Cad.DocFirst(id) Then
                Do
                    Dim name As String = Nothing
                    Cad.DocGetCurName(name)
                    ' GetFileName drops the directory, so tests can compare against bare names
                    ' such as the drawing's file name.
                    names.Add(Path.GetFileName(name))
                Loop While Cad.DocNext(id)
            End If
        End Using
        Return names
    End Function

    ''' <summary>
    ''' Runs the first-start path end to end, then a second start, to show that the name and PIN
    ''' written the first time are read back.
    ''' </summary>
    <Fact>
    Public Sub FirstStartCreatesTheInitFileAndAsksForTheNameAndThePin()
        ' A first start: no init file, and no user name in the fresh process.
        WriteSteelCatalogue()
        ' Without an init file the program takes its first-start path: it reports the missing
        ' file, asks for the company name and shows FrmKey.
        DeleteReadOnly(InitFilePath)
        userName = Nothing
        ' vendorFrameShown starts as True, so the later False assertion holds only if the handler
        ' really ran and found FraSuper hidden.
        Dim keyShown = False, vendorFrameShown = True
        Dim answer = OnDialog(Sub(k As FrmKey)
                                  keyShown = True
                                  vendorFrameShown = k.FraSuper.Visible
                                  ' The PIN the vendor would tell the user for the ID shown.
                                  k.TxtPwd.Text = Trim(Str(CorrectPassword(k.LBLID.Text, installDate)))
                                  k.CmdOK.PerformClick()
                              End Sub)
        ' This outer answer fills the input box and then hands every form, that box included, to
        ' the OnDialog answer, which accepts it or passes FrmKey to the handler.
        Using dialogs As New DialogAnswerer(Function(f)
                                                ' The input box for the company name.
                                                Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                                                ' The type test matches a plain Form only and not a
                                                ' derived one such as FrmKey, so only the input box
                                                ' gets the name typed into it.
                                                If f.GetType() Is GetType(Form) AndAlso box IsNot Nothing Then box.Text = "試験鉄工所"
                                                Return answer(f)
                                            End Function)
            Dim form = StartProgram()
            ' Messages holds the text of each box in the order it was answered: the missing-file
            ' notice, then the confirmation of the entered name.
            Assert.Equal({"初期設定ファイルが見つかりません。", "登録会社名は、試験鉄工所でよろしいですか？"}, dialogs.Messages)
            Assert.True(keyShown)
            Assert.False(vendorFrameShown)
            Assert.Equal(Program.Title, form.Text)
            Assert.True(form.ファイルToolStripMenuItem.Available)
            ' With no drawing bound, only the File menu is available, and within it only Open and
            ' window search are enabled.
            Assert.False(form.mnuEdit.Available OrElse form.mnuDivideLine.Available OrElse form.mnuPiece.Available OrElse
                         form.mnucomposition.Available OrElse form.mnuProcess.Available OrElse form.mnuZoom.Available)
            Assert.False(form.mnuSave.Enabled OrElse form.mnuSaveAs.Enabled OrElse form.mnuCreateFile.Enabled OrElse
                         form.mnuPrint.Enabled OrElse form.mnuCloseFile.Enabled)
            Assert.True(form.mnuOpen.Enabled AndAlso form.mnuWinScan.Enabled)
            ' The PIN written on the first start is kept to compare with the one read on the
            ' second.
            Dim pin = userPassword
            form.Close()

            ' The next start reads the name and the PIN back and passes the check without asking.
            keyShown = False
            ' Clearing both values means the later assertions can only pass if the second start
            ' reads them from the init file.
            userName = "" : userPassword = ""
            StartProgram().Close()
            Assert.False(keyShown)
            Assert.Equal("試験鉄工所", userName)
            Assert.Equal(pin, userPassword)
            ' The count is still 2, so the second start raised no box of its own.
            Assert.Equal(2, dialogs.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FrmKeyRefusesAWrongPin()
        ' The init file is written with a license before FrmKey is shown on its own.
        WriteLicensedInitFile()
        Dim result As DialogResult
        Using dialogs As New DialogAnswerer(OnDialog(Sub(k As FrmKey)
                                                         ' Adding one modulo 10000 always gives a different
                                                         ' PIN of at most four digits. For example 1234
                                                         ' becomes 1235, and 9999 wraps to 0.
                                                         k.TxtPwd.Text = Trim(Str((CorrectPassword(k.LBLID.Text, installDate) + 1) Mod 10000))
                                                         k.CmdOK.PerformClick()
                                                         ' Read straight after the click, while the dialog is
                                                         ' still being answered, so it is the result the
                                                         ' refusal set.
                                                         result = k.DialogResult
                                                     End Sub))
            ' FrmKey is shown directly rather than through a program start, so the Cancel result
            ' is only checked here and does not end the run.
            Using key As New FrmKey
                key.LBLID.Text = userSerialNumber
                key.ShowDialog()
            End Using
            ' Cancel is what makes CheckPassword write the init file and end the program.
            Assert.Equal(DialogResult.Cancel, result)
            Assert.Equal({"パスワードをご確認ください"}, dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TheSteelCatalogueIsLoadedOnShownAndSavedOnClosing()
        ' The catalogue file is written before the session starts, so the program finds it when it
        ' loads the catalogue.
        Dim csv = Path.Combine(Home, "materials.csv")
        ' A header row followed by two section rows, each a name and a unit weight in kg/m.
        File.WriteAllLines(csv, {"型鋼名,単位重量(kg/m)", "C-99x45x15x2.3,4.5", "L-40x40x3,1.83"})
        Dim beamTypes As String() = Nothing
        Using session As New ProgramSession()
            ' Reading the width combo's items shows which sections were loaded. Cancel leaves
            ' every setting unchanged.
            session.Dialogs.Answer = OnDialog(Sub(d As FrmFSSetup)
                                                  beamTypes = d.cmbwidth.Items.Cast(Of String)().ToArray()
                                                  d.DialogResult = DialogResult.Cancel
                                              End Sub)
            session.Click(session.Form.mnuDivideFsSU)
            ' The file is deleted while the session is still open, so a file present after the
            ' Using block can only have been written as the program closed.
            File.Delete(csv)
        End Using
        ' Only the two rows below the header become section names, in file order.
        Assert.Equal({"C-99x45x15x2.3", "L-40x40x3"}, beamTypes)
        ' The catalogue is written back without its header row.
        Assert.Equal({"C-99x45x15x2.3,4.5", "L-40x40x3,1.83"}, File.ReadAllLines(csv))
        ' Later sessions start from the built-in catalogue again.
        File.Delete(csv)
    End Sub

    <Fact>
    Public Sub ExitSavesTheWindowBoundsAndTheCadWindowIntoTheInitFile()
        ' Disposing the session closes the program, and closing writes the current bounds into the
        ' init file.
        Using session As New ProgramSession("filemenu.man")
            session.Form.Bounds = New Rectangle(30, 40, 640, 480)
        End Using
        ' Zeroing two of the values first shows that the read below really restores them.
        fsWindowLeft = 0 : gdsWindowRight = 0
        ' Read loads the init file back into the shared window fields.
        Assert.True(OpenInitFile(InitializationFileOperation.Read))
        ' Right and bottom are stored as edges, not as sizes: 30+640 gives 670 and 40+480 gives
        ' 520.
        Assert.Equal({30, 40, 670, 520}, {fsWindowLeft, fsWindowTop, fsWindowRight, fsWindowBottom})
        ' The stand-in's CAD window.
        Assert.Equal({0, 0, 1024, 768}, {gdsWindowLeft, gdsWindowTop, gdsWindowRight, gdsWindowBottom})

        ' The next start puts the window back there.
        Using dialogs As New DialogAnswerer()
            ' A plain DialogAnswerer accepts any box the start might raise.
            Dim form = StartProgram()
            Assert.Equal(New Rectangle(30, 40, 640, 480), form.Bounds)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SavedBoundsTooSmallAreRefused()
        ' configure runs before the program starts. A saved right edge of 150 makes saved bounds
        ' the program refuses, so it warns and leaves the form at the origin.
        Using session As New ProgramSession(configure:=Sub() fsWindowRight = 150)
            Assert.Equal({"以前の画面の設定が間違っています。"}, session.Dialogs.Messages)
            Assert.Equal(Point.Empty, session.Form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub OpenBindsTheFormToTheDrawingAndDefinesTheMnemonics()
        Using session As New ProgramSession("filemenu.man")
            Dim form = session.Form
            Assert.Empty(session.Dialogs.Messages)
            ' Once a drawing is bound, the caption is the drawing's file name.
            Assert.Equal("filemenu.man", form.Text)
            Assert.True(form.mnuEdit.Available AndAlso form.mnuDivideLine.Available AndAlso form.mnuPiece.Available AndAlso
                        form.mnucomposition.Available AndAlso form.mnuProcess.Available AndAlso form.mnuZoom.Available)
            Assert.True(form.mnuSave.Enabled AndAlso form.mnuCloseFile.Enabled)
            ' workPath follows the directory of the opened drawing.
            Assert.Equal(Path.GetDirectoryName(session.DrawingPath), workPath)
            Assert.True(cadLinkUseFlag)
            Using conv As New Conversation
                conv.Start()
                Dim id As String = Nothing
                ' myDocId must hold the id of the document the CAD reports as current, so the form
                ' talks to that drawing.
                Cad.DocGetCurID(id)
                Assert.Equal(id, myDocId)
                ' Each of the 41 is defined (GetMnemDefLV throws on one that is not).
                Dim prompts = New Mnemonics().Items.Select(Function(m)
                                                               Dim t As AttributeType, n, min, max As Integer, prompt As String = Nothing, words As String = Nothing
                                                               Cad.GetMnemDefLV(m.Name, t, n, min, max, prompt, words)
                                                               Return prompt
                                                           End Function).ToArray()
                Assert.Equal(41, prompts.Length)
                ' Prompts keep the order of Mnemonics.Items.
                Assert.Equal("合番", prompts(0))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EveryTopMenuIsPlacedAtTheFirstStartsWidthAndAtNarrowerSavedBounds()
        ' The first run uses the first-start width; the second runs with a saved right edge of
        ' 300, narrower than the default.
        For Each configure As Action In {Nothing, Sub() fsWindowRight = 300}
            Using session As New ProgramSession("filemenu.man", configure)
                ' Main placement means no top menu was pushed into the overflow.
                Assert.All(session.Form.MenuStrip1.Items.Cast(Of ToolStripItem)(), Sub(item) Assert.Equal(ToolStripItemPlacement.Main, item.Placement))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SaveWritesTheDrawing()
        Using session As New ProgramSession("filemenu.man")
            ' The fresh copy carries no MNEM lines, so the lines found after saving come from the
            ' mnemonics defined on open.
            Assert.DoesNotContain(File.ReadAllLines(session.DrawingPath), Function(l) l.StartsWith("MNEM"))
            session.Click(session.Form.mnuSave)
            Assert.Empty(session.Dialogs.Messages)
            ' 41 MNEM lines, the same count as the mnemonics checked on open.
            Assert.Equal(41, File.ReadAllLines(session.DrawingPath).Count(Function(l) l.StartsWith("MNEM")))
            Assert.Equal("filemenu.man", session.Form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheDrawingUnderTheNewName()
        Using session As New ProgramSession("filemenu.man")
            Dim target = Path.Combine(Path.GetDirectoryName(session.DrawingPath), "copy.man")
            ' The queued path answers the save dialog in place of a user.
            session.Dialogs.Files.Enqueue(target)
            session.Click(session.Form.mnuSaveAs)
            Assert.Empty(session.Dialogs.Messages)
            ' A line of the drawing's contents, which shows the drawing itself was written to the
            ' new file.
            Assert.Contains("LINE 2 7 ""DEFAULT"" 0,550,0 3000,550,0", File.ReadAllLines(target))
            Assert.Equal("copy.man", session.Form.Text)
            ' Only the copy stays open, so Save As rebinds the one document rather than opening a
            ' second.
            Assert.Equal({"copy.man"}, OpenDrawings())
        End Using
    End Sub

    <Fact>
    Public Sub NewOpensABlankDrawingAtScale50()
        Using session As New ProgramSession("filemenu.man")
            ' The new drawing becomes the current document beside the bound one, which is why two
            ' are open.
            session.Click(session.Form.mnuCreateFile)
            Assert.Empty(session.Dialogs.Messages)
            Assert.Equal(2, OpenDrawings().Count)
            Using conv As New Conversation
                conv.Start()
                Dim name As String = Nothing
                Cad.DocGetCurName(name)
                Assert.StartsWith("Untitled", Path.GetFileName(name))
                ' Checked through a Conversation, since the scale belongs to the new current
                ' document.
                Assert.Equal(50.0, HECad.GetSetAxesScale())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PrintScreenPlotsTheCadWindow()
        Using session As New ProgramSession("filemenu.man")
            ' No message means plotting raised no error box.
            session.Click(session.Form.mnuPrint)
            Assert.Empty(session.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WindowSearchOffersTheOpenDrawingsAndBindsThePickedOne()
        Using session As New ProgramSession("filemenu.man")
            ' A second copy is opened through Open, so the CAD holds two documents to choose from.
            Dim second = CopyDrawing("filemenu.man")
            session.Dialogs.Files.Enqueue(second)
            session.Click(session.Form.mnuOpen)
            Dim firstId As String = Nothing
            Using conv As New Conversation
                conv.Start()
                ' The first document in the CAD's list, which is the one index 0 of the dialog is
                ' expected to stand for.
                Cad.DocFirst(firstId)
            End Using
            ' Clearing the binding means a later match with firstId can only come from window
            ' search.
            myDocId = ""
            Dim offered As String() = Nothing
            session.Dialogs.Answer = OnDialog(Sub(d As FrmWinScan)
                                                  offered = d.LstWinName.Items.Cast(Of String)().ToArray()
                                                  ' The first click comes with nothing selected and
                                                  ' raises the prompt to pick a document; the second
                                                  ' comes after index 0 is selected and binds it.
                                                  d.Button2.PerformClick()
                                                  d.LstWinName.SelectedIndex = 0
                                                  d.Button2.PerformClick()
                                              End Sub)
            session.Click(session.Form.mnuWinScan)
            Assert.Equal(2, offered.Length)
            ' The one message is the prompt from the click with no selection.
            Assert.Equal({"同期するドキュメントを選択してください。"}, session.Dialogs.Messages)
            Assert.Equal(firstId, myDocId)
            ' The caption names the first drawing again after binding.
            Assert.Equal("filemenu.man", session.Form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WindowSearchBindsTheOnlyDrawingAndSaysWhenThereIsNone()
        Using session As New ProgramSession()
            ' With no document open, window search only reports that there is none.
            session.Click(session.Form.mnuWinScan)
            Assert.Equal({"同期するためのドキュメントが一つも開かれていません。"}, session.Dialogs.Messages)

            ' A drawing the user opened in the CAD itself.
            Dim drawing = CopyDrawing("filemenu.man")
            Using conv As New Conversation
                conv.Start()
                ' The drawing is opened in the CAD directly, not through the program's Open.
                Cad.OpenFile(drawing)
            End Using
            session.Click(session.Form.mnuWinScan)
            ' Still one message, so with a single document open it was bound without asking.
            Assert.Single(session.Dialogs.Messages)
            Assert.True(session.Form.mnuEdit.Available)
            Assert.Equal(Path.GetDirectoryName(drawing), workPath)
        End Using
    End Sub

    <Fact>
    Public Sub FontSettingsKeepTheChosenFontAndSizesInTheInitFile()
        Dim shown As String = Nothing, defaults As String = Nothing, chosen As String = Nothing
        ' The preset font and first size have to show in the dialog when it opens.
        Using session As New ProgramSession(configure:=Sub()
                                                           printerFontName = "IPAGothic"
                                                           mdFontSize1 = 7
                                                       End Sub)
            session.Dialogs.Answer = OnDialog(Sub(d As OutputSettingsForm)
                                                  Dim font = Control(Of ComboBox)(d, "FontsComboBox")
                                                  Dim sizes = {1, 2, 3}.Select(Function(i) Control(Of NumericUpDown)(d, $"Font{i}NumericUpDown")).ToArray()
                                                  ' Captured before Default is clicked, so it shows
                                                  ' the values the dialog loaded.
                                                  shown = $"{font.Text} {sizes(0).Value}"
                                                  ' Default resets the font and all three sizes; they
                                                  ' are read straight afterwards.
                                                  Control(Of Button)(d, "DefaultButton").PerformClick()
                                                  defaults = $"{font.Text} {sizes(0).Value} {sizes(1).Value} {sizes(2).Value}"
                                                  ' The first font in the list is used, whatever fonts
                                                  ' the machine has.
                                                  chosen = CStr(font.Items(0))
                                                  font.Text = chosen
                                                  sizes(0).Value = 6.25D
                                                  sizes(1).Value = 4.5D
                                                  sizes(2).Value = 3.5D
                                                  ' Setting OK closes the dialog the way the OK button
                                                  ' would.
                                                  d.DialogResult = DialogResult.OK
                                              End Sub)
            session.Click(session.Form.FontsSettingsToolStripMenuItem)
        End Using
        Assert.Equal("IPAGothic 7", shown)
        Assert.Equal("ＭＳ ゴシック 5.5 4 3", defaults)
        ' Cleared so that the values read next can only come from the init file.
        printerFontName = "" : mdFontSize1 = 0
        Assert.True(OpenInitFile(InitializationFileOperation.Read))
        ' The sizes come back with their fractions, so 6.25 is stored and read exactly.
        Assert.Equal({chosen, "6.25", "4.5", "3.5"}, {printerFontName, CStr(mdFontSize1), CStr(mdFontSize2), CStr(mdFontSize3)})
    End Sub

    <Fact>
    Public Sub CloseClosesTheDrawingWithoutSaving()
        Using session As New ProgramSession("filemenu.man")
            Dim second = CopyDrawing("filemenu.man")
            ' The copy is renamed so the two open drawings have different names.
            File.Move(second, Path.Combine(Path.GetDirectoryName(second), "other.man"))
            session.Dialogs.Files.Enqueue(Path.Combine(Path.GetDirectoryName(second), "other.man"))
            session.Click(session.Form.mnuOpen)

            ' The first Close closes the drawing opened last; the first stays bound and Close
            ' stays enabled.
            session.Click(session.Form.mnuCloseFile)
            Assert.Equal({"filemenu.man"}, OpenDrawings())
            Assert.Equal("filemenu.man", session.Form.Text)
            Assert.True(session.Form.mnuCloseFile.Enabled)

            ' Closing the last drawing puts the caption back to the title and disables Close.
            session.Click(session.Form.mnuCloseFile)
            Assert.Empty(OpenDrawings())
            Assert.Equal(Program.Title, session.Form.Text)
            Assert.False(session.Form.mnuCloseFile.Enabled)
            Assert.Empty(session.Dialogs.Messages)
            ' The drawing was closed without saving, so it still has no MNEM lines.
            Assert.DoesNotContain(File.ReadAllLines(session.DrawingPath), Function(l) l.StartsWith("MNEM"))
        End Using
    End Sub

    <Fact>
    Public Sub VersionInformationShowsTheTitle()
        Using session As New ProgramSession("filemenu.man")
            session.Click(session.Form.バージョン情報ToolStripMenuItem)
            Assert.Single(session.Dialogs.Messages)
            ' The single box's text contains the program title.
            Assert.Contains(Program.Title, session.Dialogs.Messages(0))
        End Using
    End Sub

    ''' <summary>
    ''' The settings FrmFSSetup shows, as name=value: the process* fields and properties of Module1
    ''' (processLWidth, which OK derives from the L-line table, left out), the colour and Auto-run
    ''' bits, the L-line count and the packing number.
    ''' </summary>
    Private Shared Function ProcessSettings() As String()
        ' Module1 is found by name through reflection. Static fields and properties are read
        ' alike, private ones included.
        Dim m = GetType(FrmNorvaNex).Assembly.GetType("NorvaNex.Module1")
        Dim flags = BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim values = m.GetFields(flags).Select(Function(f) (f.Name, f.GetValue(Nothing))).
            Concat(m.GetProperties(flags).Select(Function(p) (p.Name, p.GetValue(Nothing))))
        ' Names are matched case-insensitively, so both the process* fields and the Process*
        ' properties are kept; processLWidth is the one exception.
        Return values.
            Where(Function(v) (v.Name.StartsWith("process", StringComparison.OrdinalIgnoreCase) AndAlso v.Name <> "processLWidth") OrElse
                              {"undetColor", "autoCheck", "maxLLine", "PackingNum"}.Contains(v.Name)).
            Select(Function(v) v.Name & "=" & If(TypeOf v.Item2 Is Array, String.Join("|", DirectCast(v.Item2, Array).Cast(Of Object)), Convert.ToString(v.Item2))).
            ToArray()
    End Function

    ''' <summary>
    ''' Every setting FrmFSSetup shows, away from its default.
    ''' </summary>
    Private Shared Sub OtherSettings()
        ' Passed as configure, so these run before the program starts. Every value differs from
        ' its default, so a setting the dialog fails to show or to return changes across OK.
        processProject = "B工事" : processStreetName = "C3" : processYoungDirection = "C2" : processOldStreet = "C4"
        PackingNum = "P7" : processTopName = "北" : processBtmName = "南"
        ' Built from today's date, so the stored date stays the same number of days ahead whenever
        ' the test runs.
        processLimitDate = Today.AddDays(20).ToShortDateString() : processPaint = "K5621"
        processClearance = 6 : process2HoleClearance = 11 : processAnataka = "30" : processAnataka2 = "21"
        process2HolePitch = "55" : processMinLength = 600 : processBackPlatePosition = BackPlatePosition.Outside
        processThickness = "4" : ProcessPlateThickness.From(9D) : ProcessAngleThickness.From(5.5D)
        processUseDualPieceClearance = False : processDualPieceClearance = 3 : processWinClear = False
        processHd = "18" : processMinJikuPieceLength = 8 : processMaxJikuPieceLength = 70
        processShutterTB = "210" : processShutterRL = "510" : processMagusaTB = "220" : processMagusaRL = "320"
        processLowerNumberedDirection = ElevationHorizontalDirection.Rightward
        processPlanVerticalDirection = PlanVerticalDirection.Downward
        processPlanHorizontalDirection = PlanHorizontalDirection.Rightward
        processDrawingType = DrawingType.Plan : processPieceHole = HoleType.TwoHole
        processIncludeOtherLayers = True : processIsWindowSingleHole = False : processUndetFSColor = 0
        processIncludeOnlyPieceColor = True : processIsPieceReversed = True : processAibanAdjust = 0
        ' processPieceNo of -1 and undetColor of 5 are set here only to differ from the defaults.
        processGetWindowColor = 0 : processPieceNo = -1 : undetColor = 5 : processLengthErr = "25"
        processIs2cwAnglePiece = True : processMinDBLength = 120 : autoCheck = 5
        processEnableThroughHole = True : processSlantAngle = 4 : processOnlyConvertSolidLines = False
        processUraPiece = 0 : processPieceNet = "30"
        ' The L-line table in the order of the dialog's sorted list.
        processLLine(7) = "100_縦_2CB-100x100x2.3" : processLLine(8) = "100_縦_K-100x100x2.3"
    End Sub

    <Fact>
    Public Sub SettingsDialogShowsEverySettingAndOkKeepsThem()
        Using session As New ProgramSession("filemenu.man", AddressOf OtherSettings)
            ' A name=value snapshot taken before the dialog opens.
            Dim before = ProcessSettings()
            ' OK is clicked with nothing changed, so every field must come back exactly as it went
            ' in.
            session.Dialogs.Answer = OnDialog(Sub(d As FrmFSSetup) d.CombOK.PerformClick())
            session.Click(session.Form.mnuDivideFsSU)
            Assert.Empty(session.Dialogs.Messages)
            Assert.Equal(before, ProcessSettings())
        End Using
    End Sub

    <Fact>
    Public Sub TheLLineTableTakesRowsWithinTheWidthLimitsAndLosesDeletedOnes()
        Using session As New ProgramSession("filemenu.man", AddressOf OtherSettings)
            session.Dialogs.Answer = OnDialog(Sub(d As FrmFSSetup)
                                                  ' The L-line controls are on the second tab.
                                                  d.TabControl1.SelectedTab = d.TabPage2
                                                  d.CmbLDirection.SelectedIndex = 0
                                                  d.cmbwidth.Text = "C-100x50x20x2.3"
                                                  ' 5 is below the minimum of 6, and 301 and 1e10 are
                                                  ' above 300, so all three are refused with a
                                                  ' message. Only 80 is added.
                                                  For Each width In {"5", "301", "1e10", "80"}
                                                      d.TxtLWidth.Text = width
                                                      d.btnLineAtt.PerformClick()
                                                  Next
                                                  ' Rows are written with the width padded to three
                                                  ' characters, so 30 appears as " 30".
                                                  d.LLine.SelectedItem = " 30_縦_C-60x30x10x2.3"
                                                  d.btnLineDel.PerformClick()
                                                  d.CombOK.PerformClick()
                                              End Sub)
            session.Click(session.Form.mnuDivideFsSU)
            ' One message for each refused width, in the order they were entered.
            Assert.Equal({"幅の数値が6未満です。", "幅の数値が300を超えています。", "幅の数値が300を超えています。"}, session.Dialogs.Messages)
            ' The table ends with 12 rows after one row is added and one deleted.
            Assert.Equal(12, maxLLine)
            ' The new row sits in the table at its width's place.
            Assert.Equal(" 80_縦_C-100x50x20x2.3", processLLine(5))
            ' processLWidth is derived from the rows on OK, in row order: 80 takes its place among
            ' the other widths, and 30 is gone.
            Assert.Equal({45, 50, 60, 65, 75, 80, 96}, processLWidth.Take(7).ToArray())
        End Using
        ' Clearing the row in memory and reading it back shows that OK wrote the table to the init
        ' file.
        processLLine(5) = ""
        Assert.True(OpenInitFile(InitializationFileOperation.Read))
        Assert.Equal({" 45_縦_C-75x45x15x2.3", " 80_縦_C-100x50x20x2.3"}, {processLLine(0), processLLine(5)})
    End Sub

    <Fact>
    Public Sub OkAsksForWhatIsMissingOrWrong()
        Dim results As New List(Of DialogResult)
        Using session As New ProgramSession("filemenu.man", AddressOf OtherSettings)
            session.Dialogs.Answer = OnDialog(Sub(d As FrmFSSetup)
                                                  ' An empty project name is refused; DialogResult
                                                  ' stays None, so the dialog stays open for the next
                                                  ' try.
                                                  d.TxtPrgName.Text = ""
                                                  d.CombOK.PerformClick()
                                                  results.Add(d.DialogResult)
                                                  d.TxtPrgName.Text = "B工事"
                                                  ' A clearance that is not a number is refused the
                                                  ' same way.
                                                  d.Txtclear0.Text = "5mm"
                                                  d.CombOK.PerformClick()
                                                  results.Add(d.DialogResult)
                                                  d.Txtclear0.Text = "5"
                                                  ' Checking all seven colours would leave no colour
                                                  ' to detect, and OK refuses that.
                                                  For Each c In {d.ChkColor0, d.ChkColor1, d.ChkColor2, d.ChkColor3, d.ChkColor4, d.ChkColor5, d.ChkColor6}
                                                      c.Checked = True
                                                  Next
                                                  d.CombOK.PerformClick()
                                                  results.Add(d.DialogResult)
                                              End Sub)
            session.Click(session.Form.mnuDivideFsSU)
            ' Only the third try closes the dialog with OK.
            Assert.Equal({DialogResult.None, DialogResult.None, DialogResult.OK}, results.ToArray())
            Assert.Equal({"工事名をいれてください。", "1孔クリアランスの数値を正しく入れてください。", "すべての色を非検出にすることはできません"}, session.Dialogs.Messages)
            ' The refused colours are not stored.
            Assert.NotEqual(&H7F, undetColor)
        End Using
    End Sub

    <Fact>
    Public Sub TheReducedSettingsFormPassesItsOwnValuesAndKeepsTheLLineTable()
        Dim shown As String = Nothing
        Dim result As DialogResult
        Using session As New ProgramSession("filemenu.man")
            ' A copy of the rows in use, taken before the reduced form opens.
            Dim lines = processLLine.Take(maxLLine).ToArray()
            session.Dialogs.Answer = OnDialog(Sub(d As FrmFSSetup)
                                                  ' Records the caption, whether two groups are
                                                  ' visible, whether the street name can be edited,
                                                  ' and the project name the form shows.
                                                  shown = $"{d.Text} {d.GbRL.Visible} {d.FrmDrawtype.Visible} {d.TxtStreetName.Enabled} {d.TxtPrgName.Text}"
                                                  d.CombOK.PerformClick()
                                                  result = d.DialogResult
                                              End Sub)
            ' This menu item opens FrmFSSetup in its reduced form.
            session.Click(session.Form.mnuJikuDirect)
            Assert.Equal("軸に直接取り付け設定　初期値の入力 False False False Ａ工事", shown)
            Assert.Equal(DialogResult.OK, result)
            ' After OK the program asks for the axis line to be put in the selection list.
            Assert.Equal({"胴縁を直接取り付ける軸の線を選択リストに入れてください"}, session.Dialogs.Messages)
            ' The reduced form leaves the L-line table as it was.
            Assert.Equal(lines, processLLine.Take(maxLLine).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub PieceSettingsRoundTripThePieceKind()
        Dim shown As New List(Of Boolean)
        Using session As New ProgramSession("filemenu.man")
            ' Set before the dialog opens, so the first round should show AngleOrPlate selected.
            ProcessPieceKind = PieceKind.AngleOrPlate
            session.Dialogs.Answer = OnDialog(Sub(d As PieceSettingsForm)
                                                  shown.Add(d.AnglePieceOrPlatePieceRadioButton.Checked)
                                                  ' Plate-only is chosen and OK stores it in
                                                  ' ProcessPieceKind.
                                                  d.PlatePieceOnlyRadioButton.Checked = True
                                                  Control(Of Button)(d, "OKButton").PerformClick()
                                              End Sub)
            session.Click(session.Form.PieceSettingsToolStripMenuItem)
            Assert.Equal(PieceKind.PlateOnly, ProcessPieceKind)
            session.Dialogs.Answer = OnDialog(Sub(d As PieceSettingsForm)
                                                  shown.Add(d.AnglePieceOrPlatePieceRadioButton.Checked)
                                                  ' The second round switches back, so both kinds are
                                                  ' set through the dialog.
                                                  d.AnglePieceOrPlatePieceRadioButton.Checked = True
                                                  Control(Of Button)(d, "OKButton").PerformClick()
                                              End Sub)
            session.Click(session.Form.PieceSettingsToolStripMenuItem)
            Assert.Equal(PieceKind.AngleOrPlate, ProcessPieceKind)
        End Using
        ' The first round showed AngleOrPlate selected; the second showed plate-only as stored by
        ' the first.
        Assert.Equal({True, False}, shown)
    End Sub

End Class
