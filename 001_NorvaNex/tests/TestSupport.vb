Imports System.Reflection
Imports Dravarel.MGDS

''' <summary>
''' Answers the modal dialogs the program shows while a test runs. A timer on the test's thread
''' hands each open modal form (message box, input box or dialog) to the test's answer function;
''' the texts of the message boxes are kept in Messages.
''' </summary>
Public NotInheritable Class DialogAnswerer
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 50}
    Private ReadOnly _answer As Func(Of Form, DialogResult)
    Private ReadOnly _seen As New HashSet(Of Form)

    Public ReadOnly Property Messages As New List(Of String)

    ''' <summary>
    ''' answer returns the result the form is closed with, or DialogResult.None to leave it open
    ''' (after the test function has itself filled or clicked what it needs).
    ''' </summary>
    Public Sub New(answer As Func(Of Form, DialogResult))
        _answer = answer
        AddHandler _timer.Tick, AddressOf Tick
        _timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            If _seen.Add(f) AndAlso f.GetType().Name = "MessageBoxForm" Then Messages.Add(MessageText(f))
            Dim result = _answer(f)
            If result <> DialogResult.None Then f.DialogResult = result
        Next
    End Sub

    Public Shared Function MessageText(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
    End Function

    ''' <summary>
    ''' Closes every dialog with OK (a message box with its first answer).
    ''' </summary>
    Public Shared Function AcceptAll() As DialogAnswerer
        Return New DialogAnswerer(Function(f) If(f.AcceptButton IsNot Nothing, f.AcceptButton.DialogResult, DialogResult.OK))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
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
    ''' The test's own licensed state: an init file with the defaults for the test's user, whose
    ''' password is what CorrectPassword gives for the user's serial and install date.
    ''' </summary>
    Public Sub WriteLicensedInitFile(Optional configure As Action = Nothing)
        DeleteReadOnly(InitFilePath)
        OpenInitFile(InitializationFileOperation.Create)
        userName = "試験鉄工所"
        installDate = CStr(Now)
        userSerialNumber = CalcMyId(userName, installDate, "")
        userPassword = Trim(Str(CorrectPassword(userSerialNumber, installDate)))
        workPath = Home
        ncPath = Home
        If configure IsNot Nothing Then configure()
        OpenInitFile(InitializationFileOperation.Write)
    End Sub

End Module
