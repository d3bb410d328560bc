Imports System.Reflection
Imports Dravarel.MGDS

''' <summary>
''' The view and window commands (画面). The CAD window is not rebuilt: the stand-in records the
''' view each command asks for, and the tests read it back as the zoom area.
''' </summary>
Public Class ViewTests

    ''' <summary>
    ''' Makes a drawing object current, as a click on it in the CAD window does.
    ''' </summary>
    Private Shared Sub MakeCurrent(llink As Integer, vlink As Integer)
        Using conv As New Conversation
            conv.Start()
            Cad.CurLayLink(llink)
            Cad.CurObjLink(vlink)
        End Using
    End Sub

    <Fact>
    Public Sub ViewCommandsShowTheDrawingTheCurrentMemberThePreviousViewAndThePickedCentre()
        SetPicks("1200 0")
        Using s As New ProgramSession("view.man")
            s.Click(s.Form.mnuFullPicture)
            Assert.Equal({0.0, 900, 2400, 0}, ZoomArea())

            MakeCurrent(1, 1)
            s.Click(s.Form.mnuCurrentZoom)
            Assert.Equal({0.0, 100, 1000, 0}, ZoomArea())

            s.Click(s.Form.mnuLastView)
            Assert.Equal({0.0, 900, 2400, 0}, ZoomArea())

            s.Click(s.Form.mnuRedraw)
            Assert.Equal({0.0, 900, 2400, 0}, ZoomArea())

            s.Click(s.Form.mnuMoveMousePoint)
            Assert.Equal({0.0, 450, 2400, -450}, ZoomArea())
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WindowArrangementsAreAccepted()
        Using s As New ProgramSession("view.man")
            For Each item In {s.Form.mnuWindowCascade, s.Form.mnuWindowTile, s.Form.mnuWindowIcons, s.Form.mnuWindowMInimize}
                s.Click(item)
            Next
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub KeysPanTheViewAndZoomToTheEndOfTheCurrentMember()
        Using s As New ProgramSession("view.man")
            s.Click(s.Form.mnuFullPicture)
            PressKey(s.Form, Keys.Right Or Keys.Shift Or Keys.Alt)
            Assert.Equal({1200.0, 900, 3600, 0}, ZoomArea())

            PressKey(s.Form, Keys.Home Or Keys.Shift Or Keys.Alt)
            Assert.Equal({-1.0, 1, 1, -1}, ZoomArea())

            ' The right 100 of the member, widened by the 20% margin.
            MakeCurrent(1, 1)
            PressKey(s.Form, Keys.Right Or Keys.Control Or Keys.Alt)
            Dim a = ZoomArea()
            Assert.Equal(950.0, (a(0) + a(2)) / 2, 6)
            Assert.Equal(120.0, a(2) - a(0), 6)
        End Using
    End Sub

    ''' <summary>
    ''' A key pressed while the main form is active (KeyPreview passes it to the form's KeyDown).
    ''' </summary>
    Private Shared Sub PressKey(form As Form, keyData As Keys)
        form.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {New KeyEventArgs(keyData)})
    End Sub

End Class
