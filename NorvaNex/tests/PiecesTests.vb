Imports Dravarel.MGDS

''' <summary>
''' The piece jobs (ピース): axis pieces, joint (neko) pieces, piece offset,
''' piece deletion, direct mounting on the axis, welded parts and brace centre
''' holes, on FS members as line division leaves them (Drawings/pieces.man, pieces-neko.man).
''' </summary>
Public Class PiecesTests

    ''' <summary>
    ''' The lines of an object in world coordinates, one "colour x1,y1 x2,y2 ..." a line.
    ''' </summary>
    Private Shared Function Lines(llink As Integer, vlink As Integer) As String()
        Dim result As New List(Of String)
        Using conv As New Conversation
            conv.Start()
            Cad.SetAxesOrg(New Cad.Vector(0, 0, 0))
            Cad.SetAxesAngle(New Cad.Vector(0, 0, 0))
            Cad.CurObject(llink, vlink)
            If Cad.PrimScan("E") Then
                Do
                    If HECad.GetCurPriType() = "LINE" Then
                        Cad.ResetPrim()
                        Dim s = CStr(Cad.GetSetColour())
                        For i = 1 To Cad.GetCurPriNP()
                            Dim p = HECad.GetCurPriPt(i)
                            s &= String.Format(" {0:0.#},{1:0.#}", p.x, p.y)
                        Next
                        result.Add(s)
                    End If
                Loop While Cad.PrimNext()
            End If
        End Using
        Return result.ToArray()
    End Function

    ''' <summary>
    ''' Lists the objects matching criteria and selects every row highlighted (対象ﾘｽﾄの選択, F5),
    ''' not with 全部を選択 (F7) as ProgramSession.SelectObjects does: in object mode F5 lists the
    ''' objects by name alone, where F7 adds their "(RDSN-RDAI)", and the piece jobs read those rows.
    ''' </summary>
    Private Shared Sub SelectEveryRow(s As ProgramSession, criteria As String)
        s.ListObjects(criteria)
        For i = 0 To s.Form.ObjList.Items.Count - 1
            s.Form.ObjList.SetSelected(i, True)
        Next
        s.Click(s.Form.mnuSelin)
    End Sub

    ''' <summary>
    ''' Lines picked in the CAD window (primitive mode).
    ''' </summary>
    Private Shared Sub PickLines(llink As Integer, vlink As Integer, ParamArray plinks As Integer())
        Using conv As New Conversation
            conv.Start()
            For Each p In plinks
                Cad.CurPrimitive(llink, vlink, p)
                Cad.SelectAdd()
            Next
        End Using
    End Sub

    Private Const Member = "FS:C:45:02300mm"
    Private Const MemberWithPieces = "FS:C:45:01000mm"

    <Fact>
    Public Sub AxisPiecesMoveTheMarkedLinesIntoTheMemberAndCopyThoseAcrossIt()
        Using s As New ProgramSession("pieces.man")
            SelectEveryRow(s, Member)
            s.Click(s.Form.mnujikuPiece)

            Assert.Equal({"7 3700,1245 6000,1245", "4 3700,1200 6000,1200",
                          "6 4000,1235 4000,1245", "6 3710,1222.5 5990,1222.5",
                          "6 5000,1235 5000,1255", "6 4300,1217.5 4300,1227.5"}, Lines(1, 1))
            Assert.Equal({"6 4300,1217.5 4300,1227.5", "6 5000,1235 5000,1255",
                          "6 5500,1100 5500,1300", "6 4000,1300 4000,1320"}, Lines(1, 2))
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AxisPiecesInLineModeArePastedIntoThePickedMember()
        SetPicks("4850 1245", "Cancel")
        Using s As New ProgramSession("pieces.man")
            s.Form.OptPrim.Checked = True
            SelectEveryRow(s, "軸")
            s.Click(s.Form.mnujikuPiece)
            Assert.Equal(Lines(1, 2), Lines(1, 1).Skip(2))
            Assert.Equal(6, Lines(1, 2).Length)

            ' A cancelled pick pastes nothing.
            s.Click(s.Form.mnujikuPiece)
            Assert.Equal(8, Lines(1, 1).Length)
        End Using
    End Sub

    <Fact>
    Public Sub NekoPiecesAreAnglesOfTheAngleThicknessOnTheNeighboursWithHolesInTheMember()
        Using s As New ProgramSession("pieces-neko.man")
            SelectEveryRow(s, "FS:**")
            s.Click(s.Form.mnuNekoPiece)

            ' The member is cut back by its clearance (RDCR 5) at both ends, and the end lines
            ' and hole marks are drawn in it.
            Assert.Equal({"7 1005,1045 1995,1045", "4 1005,1000 1995,1000",
                          "6 1995,1000 1995,1045", "6 1970,1057 1970,1033",
                          "6 1005,1000 1005,1045", "6 1030,1057 1030,1033"}, Lines(1, 1))
            ' An angle piece, 4.5 thick with a 50 leg, on each neighbour.
            Assert.Equal("6 1000,1045 1050,1045 1050,1049.5 1004.5,1049.5 1004.5,1095 1000,1095 1000,1052.5 1004.5,1045 1009,1045 1030,1045 1030,1049.5", Lines(1, 2)(2))
            Assert.Equal("6 2000,1045 1950,1045 1950,1049.5 1995.5,1049.5 1995.5,1095 2000,1095 2000,1052.5 1995.5,1045 1991,1045 1970,1045 1970,1049.5", Lines(1, 3)(2))
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WithPlatePiecesOnlyTheNekoPiecesArePlatesOfThePlateThickness()
        Using s As New ProgramSession("pieces-neko.man")
            Try
                s.Dialogs.Answer = Function(f)
                                       If TypeOf f Is PieceSettingsForm Then DirectCast(f, PieceSettingsForm).PlatePieceOnlyRadioButton.Checked = True
                                       Return DialogAnswerer.AcceptButtonResult(f)
                                   End Function
                s.Click(s.Form.PieceSettingsToolStripMenuItem)
                SelectEveryRow(s, "FS:**")
                s.Click(s.Form.mnuNekoPiece)

                Assert.Equal("6 1000,1045 1050,1045 1050,1054 1000,1054 1000,1037.5 1009,1045 1030,1045 1030,1054", Lines(1, 2)(2))
            Finally
                ProcessPieceKind = PieceKind.AngleOrPlate
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PieceOffsetMovesTheSelectedPiecesToTheEnteredDepth()
        Using s As New ProgramSession("pieces.man")
            s.Dialogs.Answer = DialogAnswerer.Typing("80")
            s.Form.OptPrim.Checked = True
            PickLines(2, 4, 5, 7)
            s.Click(s.Form.mnuOffset)

            Using conv As New Conversation
                conv.Start()
                For Each p In {1, 5, 7}
                    Cad.CurPrimitive(2, 4, p)
                    Assert.Equal(If(p = 1, 0.0, 80.0), HECad.GetCurPriPt(1).z)
                Next
            End Using
            Assert.Equal("ピースオフセット", Att(2, 4, "RDPT"))
        End Using
    End Sub

    <Fact>
    Public Sub DeletePiecesCutsThePieceLinesOfTheListedMembersOnYes()
        Using s As New ProgramSession("pieces.man")
            SelectEveryRow(s, MemberWithPieces)
            s.Click(s.Form.mnuDelPiece)

            Assert.Equal({"選択のピースを削除しますか"}, s.Dialogs.Messages)
            Assert.Equal({"7 1005,3045 1995,3045", "4 1005,3000 1995,3000", "3 1005,2950 1995,2950"}, Lines(2, 4))
            Assert.Single(s.Form.SelList.Items)
        End Using
    End Sub

    <Fact>
    Public Sub DeletePiecesKeepsThemOnNoAndOnCancel()
        Using s As New ProgramSession("pieces.man")
            For Each answer In {DialogResult.No, DialogResult.Cancel}
                s.Dialogs.Answer = Function(f) answer
                SelectEveryRow(s, MemberWithPieces)
                s.Click(s.Form.mnuDelPiece)
                Assert.Equal(7, Lines(2, 4).Length)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DirectMountingRenamesTheSelectedMembersGpWithTheEnteredClearances()
        Using s As New ProgramSession("pieces.man")
            s.Dialogs.Answer = Function(f)
                                   Dim setup = TryCast(f, FrmFSSetup)
                                   If setup Is Nothing Then Return DialogAnswerer.AcceptButtonResult(f)
                                   setup.Txtclear0.Text = "8"
                                   setup.Txtclear1.Text = "12"
                                   setup.CombOK.PerformClick()
                                   Return DialogResult.None
                               End Function
            SelectEveryRow(s, "FS:**")
            s.Click(s.Form.mnuJikuDirect)

            For Each m In {(1, 1), (2, 4)}
                Assert.Equal("GP:", Att(m.Item1, m.Item2, "name"))
                Assert.Equal("8", Att(m.Item1, m.Item2, "RDCR"))
                Assert.Equal("12", Att(m.Item1, m.Item2, "RDC2"))
            Next
            ' The settings' L-line table, hidden in this dialog, is kept.
            Assert.Equal(12, maxLLine)
            Assert.Empty(s.Form.SelList.Items)
            Assert.Equal("FS-B,GP:, 2, 4", s.Form.ObjList.Items(s.Form.ObjList.Items.Count - 1))
        End Using
    End Sub

    <Fact>
    Public Sub WeldedPartsAreMovedIntoThePickedMember()
        SetPicks("4850 1245")
        Using s As New ProgramSession("pieces.man")
            s.Form.OptPrim.Checked = True
            SelectEveryRow(s, "溶接")
            s.Click(s.Form.mnuWelding)

            Assert.Contains("3 4500,1150 4600,1150", Lines(1, 1))
            Assert.Empty(Lines(1, 3))
            Assert.Empty(s.Dialogs.Messages)
        End Using

        ' A pick ended with Return leaves the lines where they were.
        SetPicks("Return")
        Using s As New ProgramSession("pieces.man")
            Dim before = Lines(1, 3)
            s.Form.OptPrim.Checked = True
            SelectEveryRow(s, "溶接")
            s.Click(s.Form.mnuWelding)

            Assert.Equal(before, Lines(1, 3))
        End Using
    End Sub

    ''' <summary>
    ''' Answers the draw dialog with one hole at each end and a filler mark every filler.
    ''' </summary>
    Private Shared Function DrawDialog(filler As String) As Func(Of Form, DialogResult)
        Return Function(f)
                   Dim draw = TryCast(f, FrmVrsDraw)
                   If draw Is Nothing Then Return DialogAnswerer.AcceptButtonResult(f)
                   draw.Txttanbu0.Text = "1"
                   draw.Txttanbu3.Text = filler
                   draw.Optfr0.Checked = True
                   draw.CmdOK.PerformClick()
                   Return DialogResult.None
               End Function
    End Function

    <Fact>
    Public Sub BraceCentreHolesAreDrawnFromTheDialogsValues()
        Using s As New ProgramSession("pieces.man")
            s.Dialogs.Answer = DrawDialog("600")
            SelectEveryRow(s, Member)
            s.Click(s.Form.mnuDrawCenterHole)

            ' One hole 18 across at each end, 25 (RDHH) in, on the row 54 % down the member; a
            ' filler mark every 600 or so between them, but none where a piece line crosses the
            ' row (4300, 5500).
            Assert.Equal({"7 3700,1245 6000,1245", "4 3700,1200 6000,1200",
                          "6 5975,1233.3 5975,1208.1", "6 5987.6,1220.7 5962.4,1220.7", "6 5966,1220.7 5984,1220.7 5966,1220.7",
                          "6 3725,1233.3 3725,1208.1", "6 3737.6,1220.7 3712.4,1220.7", "6 3716,1220.7 3734,1220.7 3716,1220.7",
                          "6 4850,1208.1 4850,1233.3"}, Lines(1, 1))
        End Using
    End Sub

    <Fact>
    Public Sub BraceCentreHolesAreSetInByRdhhOverTheMembersScale()
        Using s As New ProgramSession("pieces.man")
            SetAtt(1, 1, "RDSL", "2")
            s.Dialogs.Answer = DrawDialog("600")
            SelectEveryRow(s, Member)
            s.Click(s.Form.mnuDrawCenterHole)
            ' 25 / 2 in from each end.
            Assert.Contains("6 3712.5,1233.3 3712.5,1208.1", Lines(1, 1))
            Assert.Contains("6 5987.5,1233.3 5987.5,1208.1", Lines(1, 1))
        End Using
    End Sub

    <Fact>
    Public Sub BraceCentreHoleMarksGoOnAfterALineOnAnotherLayerCrossesTheRow()
        Using s As New ProgramSession("pieces.man")
            s.Dialogs.Answer = DrawDialog("300")
            SelectEveryRow(s, Member)
            s.Click(s.Form.mnuDrawCenterHole)

            ' Marks every 281.25 from the right, none where a piece line (5500, 4300) or the brace
            ' on FS-B (5150) crosses the row, and on after the brace.
            Assert.Equal({"6 4850,1208.1 4850,1233.3", "6 4568.8,1208.1 4568.8,1233.3", "6 4006.3,1208.1 4006.3,1233.3"}, Lines(1, 1).Skip(8))
        End Using
    End Sub

    <Fact>
    Public Sub PieceJobsSayWhatIsMissing()
        Using s As New ProgramSession("pieces.man")
            s.Click(s.Form.mnujikuPiece)
            s.Click(s.Form.mnuDrawCenterHole)
            s.Click(s.Form.mnuOffset)
            s.Click(s.Form.mnuWelding)
            s.Form.OptPrim.Checked = True
            s.Click(s.Form.mnuNekoPiece)
            Assert.Equal({"選択リストに軸ピースの孔を取り付けたいオブジェクトを選択してください",
                          "選択リストに物をいれてください。",
                          "プリミティブモードで対象のピースを選択してください",
                          "線モードを選択してください",
                          "オブジェクトモードを選択してください。"}, s.Dialogs.Messages)
        End Using
    End Sub

End Class
