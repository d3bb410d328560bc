Imports System.Reflection
Imports Dravarel.MGDS

''' <summary>
''' Answers the modal dialogs the program shows while a test runs. A timer on the test's thread
''' hands each open modal form (message box, input box, file dialog or the program's own dialogs)
''' to Answer, which closes it with a result, or returns DialogResult.None after it has filled and
''' clicked what it needs. File dialogs take the next path of Files. The texts of the message boxes
''' are kept in Messages.
''' </summary>
Public NotInheritable Class DialogAnswerer
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 50}
    Private ReadOnly _seen As New HashSet(Of Form)

    Public Property Answer As Func(Of Form, DialogResult)
    Public ReadOnly Property Files As New Queue(Of String)
    Public ReadOnly Property Messages As New List(Of String)

    Public Sub New(Optional answer As Func(Of Form, DialogResult) = Nothing)
        Me.Answer = If(answer, AddressOf AcceptButtonResult)
        AddHandler _timer.Tick, AddressOf Tick
        _timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not f.Modal OrElse Not f.Visible OrElse f.IsDisposed Then Continue For
            Dim first = _seen.Add(f)
            If first AndAlso f.GetType().Name = "MessageBoxForm" Then Messages.Add(MessageText(f))
            If f.GetType().Name = "DialogForm" Then
                If first Then ChooseFile(f, Files.Dequeue())
                Continue For
            End If
            Dim result = Answer(f)
            If result <> DialogResult.None Then f.DialogResult = result
        Next
    End Sub

    Private Shared Function MessageText(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
    End Function

    ''' <summary>
    ''' Types the path into the file dialog's name box and clicks Open (or Save).
    ''' </summary>
    Private Shared Sub ChooseFile(f As Form, path As String)
        f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
    End Sub

    ''' <summary>
    ''' Closes a dialog as its accept button would, a message box with OK or Yes; a Retry/Cancel
    ''' box (materials.csv missing) with Cancel, so it is not retried for ever.
    ''' </summary>
    Public Shared Function AcceptButtonResult(f As Form) As DialogResult
        Dim buttons = f.Controls.OfType(Of Button)().Select(Function(b) b.Text).ToList()
        If buttons.Contains("Retry") Then Return DialogResult.Cancel
        If f.AcceptButton IsNot Nothing AndAlso f.AcceptButton.DialogResult <> DialogResult.None Then Return f.AcceptButton.DialogResult
        Return If(buttons.Contains("Yes"), DialogResult.Yes, DialogResult.OK)
    End Function

    ''' <summary>
    ''' An answer that types text into a dialog's first text box (an input box's), then accepts it.
    ''' </summary>
    Public Shared Function Typing(text As String) As Func(Of Form, DialogResult)
        Return Function(f)
                   Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                   If box IsNot Nothing Then box.Text = text
                   Return AcceptButtonResult(f)
               End Function
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class

''' <summary>
''' The program as a user runs it, behind the licence check: the test's licensed init file, the
''' main form shown (Load and Shown run) and, given a drawing, ファイル ▸ 開く with that drawing
''' chosen in the file dialog. Dispose closes the form (the init file and the steel catalogue are
''' written) and every drawing still open in the CAD.
''' </summary>
Public NotInheritable Class ProgramSession
    Implements IDisposable

    Public ReadOnly Property Form As FrmNorvaNex
    Public ReadOnly Property Dialogs As New DialogAnswerer()
    Public ReadOnly Property DrawingPath As String

    Public Sub New(Optional drawing As String = Nothing, Optional configure As Action = Nothing)
        WriteLicensedInitFile(configure)
        WriteSteelCatalogue()
        Dialogs.Messages.Clear()
        _Form = New FrmNorvaNex()
        Form.Show()
        Application.DoEvents()
        If drawing IsNot Nothing Then
            _DrawingPath = CopyDrawing(drawing)
            Dialogs.Files.Enqueue(DrawingPath)
            Form.mnuOpen.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Clicks a menu item and lets the form process what the click left queued.
    ''' </summary>
    Public Sub Click(item As ToolStripMenuItem)
        item.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Lists the drawing's objects matching pattern in the object list: 検索条件の設定 (F2), the
    ''' pattern typed, 対象ﾘｽﾄの検索 (F3).
    ''' </summary>
    Public Sub ListObjects(pattern As String)
        Click(Form.mnuReferSetup)
        Form.Txtlook.Text = pattern
        Click(Form.mnuShowObject)
    End Sub

    ''' <summary>
    ''' Lists the objects matching pattern and selects all rows (対象ﾘｽﾄの全部を選択, F7) or, given
    ''' names, highlights the rows of those names and selects them (対象ﾘｽﾄの選択, F5), as a user
    ''' does before a job.
    ''' </summary>
    Public Sub SelectObjects(pattern As String, ParamArray names As String())
        ListObjects(pattern)
        If names.Length = 0 Then
            Click(Form.mnuSelectAllObject)
        Else
            Form.ObjList.ClearSelected()
            For Each name In names
                Form.ObjList.SetSelected(Form.ObjList.Items.Cast(Of String)().ToList().FindIndex(Function(r) r.Split(","c)(1) = name), True)
            Next
            Click(Form.mnuSelin)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
        Using conv As New Conversation
            conv.Start()
            Dim id As String = Nothing
            While Cad.GetSessionCount() > 0 AndAlso Cad.DocFirst(id)
                Cad.CloseFile(Save.DoNotSave)
            End While
        End Using
        Dialogs.Dispose()
    End Sub
End Class

''' <summary>
''' Files of the test run: the home folder (the program's Documents folder under Mono) and the
''' test drawings copied beside the test assembly.
''' </summary>
Public Module TestFiles

    Public ReadOnly Property Home As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End Get
    End Property

    Public ReadOnly Property InitFilePath As String
        Get
            Return Path.Combine(Home, "NorvaNex.INI")
        End Get
    End Property

    ''' <summary>
    ''' A fresh copy of a test drawing in a folder of its own, so the program's output files
    ''' (written beside the drawing) start from nothing.
    ''' </summary>
    Public Function CopyDrawing(name As String) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "norvanex-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim target = Path.Combine(dir, name)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Drawings", name), target)
        Return target
    End Function

    Public Sub DeleteReadOnly(path As String)
        If File.Exists(path) Then
            File.SetAttributes(path, FileAttributes.Normal)
            File.Delete(path)
        End If
    End Sub

    ''' <summary>
    ''' The steel catalogue an installed program has (else every start asks about it): the built-in
    ''' table, where there is none.
    ''' </summary>
    Public Sub WriteSteelCatalogue()
        If File.Exists(Path.Combine(Home, "materials.csv")) Then Return
        Dim catalogue As New Materials()
        Using New DialogAnswerer(Function(f) DialogResult.Cancel)
            catalogue.Load()
        End Using
        catalogue.Save()
    End Sub

    ''' <summary>
    ''' The test's own licensed state: an init file with the defaults for the test's user, whose
    ''' password is what CorrectPassword gives for the user's serial and install date.
    ''' </summary>
    Public Sub WriteLicensedInitFile(Optional configure As Action = Nothing)
        DeleteReadOnly(InitFilePath)
        OpenInitFile(InitializationFileOperation.Create)
        userName = "試験鉄工所"
        userSerialNumber = CalcMyId(userName, installDate, "")
        userPassword = Trim(Str(CorrectPassword(userSerialNumber, installDate)))
        workPath = Home
        ncPath = Home
        If configure IsNot Nothing Then configure()
        OpenInitFile(InitializationFileOperation.Write)
    End Sub

End Module

''' <summary>
''' The drawing in the CAD as the tests read and set it behind the program's back.
''' </summary>
Public Module TestCad

    ''' <summary>
    ''' An attribute of an object, or its name for the mnemonic "name".
    ''' </summary>
    Public Function Att(llink As Integer, vlink As Integer, mnem As String) As String
        Using conv As New Conversation
            conv.Start()
            Cad.CurObject(llink, vlink)
            If mnem = "name" Then Return HECad.GetCurObjName()
            Dim v As String = Nothing
            Cad.GetAttVal(mnem, v)
            Return v
        End Using
    End Function

    Public Sub SetAtt(llink As Integer, vlink As Integer, mnem As String, value As String)
        Using conv As New Conversation
            conv.Start()
            Cad.CurObject(llink, vlink)
            If mnem = "name" Then Cad.CurObjName(value) Else Cad.AttVal(mnem, value)
        End Using
    End Sub

    ''' <summary>
    ''' The picks the user makes in the CAD window, one a line.
    ''' </summary>
    Public Sub SetPicks(ParamArray picks As String())
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllLines(file, picks)
        Environment.SetEnvironmentVariable("CADSTUB_PICKS", file)
    End Sub

    ''' <summary>
    ''' The view the CAD window shows, as its zoom area.
    ''' </summary>
    Public Function ZoomArea() As Double()
        Dim a(3) As Double
        Using conv As New Conversation
            conv.Start()
            Cad.GetZoomArea(a(0), a(1), a(2), a(3))
        End Using
        Return a
    End Function

    ''' <summary>
    ''' The records of the active drawing, saved and read back in the stand-in's format.
    ''' </summary>
    Public Function SavedDrawing() As String()
        Dim name As String = Nothing
        Using conv As New Conversation
            conv.Start()
            Cad.DocSave()
            Cad.DocGetCurName(name)
        End Using
        Return File.ReadAllLines(name)
    End Function

    ''' <summary>
    ''' The saved records of one object: its OBJECT line and the lines after it up to the next
    ''' object or layer.
    ''' </summary>
    Public Function ObjectRecords(drawing As String(), vlink As Integer) As String()
        Return drawing.SkipWhile(Function(l) Not l.StartsWith("OBJECT " & vlink & " ")).
            TakeWhile(Function(l, i) i = 0 OrElse Not l.StartsWith("OBJECT ") AndAlso Not l.StartsWith("LAYER ")).ToArray()
    End Function

End Module

''' <summary>
''' What a print job put on paper: cups-pdf writes each job as a PDF in /root/PDF.
''' </summary>
Public Module Printouts

    ''' <summary>
    ''' Waits until the print queue is empty, then returns the newest PDF written since the given
    ''' time whose text holds mark (any, without a mark), or Nothing.
    ''' </summary>
    Public Function PrintedPdf(since As Date, Optional mark As String = "") As String
        Dim deadline = Date.Now.AddSeconds(60)
        Do While Run("lpstat", "-o") <> "" AndAlso Date.Now < deadline
            Threading.Thread.Sleep(200)
        Loop
        Return New DirectoryInfo("/root/PDF").GetFiles("*.pdf").Where(Function(f) f.LastWriteTime >= since).
            OrderByDescending(Function(f) f.LastWriteTime).Select(Function(f) f.FullName).
            FirstOrDefault(Function(f) PdfText(f, "-layout").Contains(mark))
    End Function

    ''' <summary>
    ''' The text of a PDF as pdftotext gives it with the options (-layout: pages end in a form feed).
    ''' </summary>
    Public Function PdfText(pdf As String, options As String) As String
        Return Run("pdftotext", options & " """ & pdf & """ -")
    End Function

    Private Function Run(file As String, args As String) As String
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

End Module
