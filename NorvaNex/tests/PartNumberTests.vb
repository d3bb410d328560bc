Imports Dravarel.MGDS

''' <summary>
''' 加工: sorting the furring strips (仕分け), their part numbers (合番) and dimension marks, on
''' sorting.man: members A1..A3 (layer FS-A, links 1..3) and C (layer FS-B, link 6) are alike, B
''' (FS-A, link 4) differs, as line division and piece attachment leave them.
''' </summary>
Public Class PartNumberTests

    ''' <summary>
    ''' The saved records of one object's primitives (no OBJECT or ATT line).
    ''' </summary>
    Private Shared Function Records(drawing As String(), vlink As Integer) As String()
        ' Skipping the first record drops the OBJECT line, and the filter drops its ATT lines,
        ' leaving only primitives.
        Return ObjectRecords(drawing, vlink).Skip(1).Where(Function(l) Not l.StartsWith("ATT ")).ToArray()
    End Function

    ''' <summary>
    ''' Sorting all fills hole, length, direction and name attributes on every member and leaves the
    ''' selection list empty.
    ''' </summary>
    <Fact>
    Public Sub SortingAllDecodesTheHolesPiecesLengthAndBoltsOfEveryMember()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            For Each m In {(1, 1), (1, 2), (1, 3), (2, 6)}
                ' 40 in from each end of a 2300 member gives the positions 40 and 2300 - 40 =
                ' 2260.
                Assert.Equal("40.0,1,2260.0,1,", Att(m.Item1, m.Item2, "RDWL"))
                Assert.Equal("", Att(m.Item1, m.Item2, "RDHL"))
                Assert.Equal("2", Att(m.Item1, m.Item2, "RDHN"))
                ' Two holes alike from either end: no arrow direction.
                Assert.Equal(" ", Att(m.Item1, m.Item2, "RDDR"))
            Next
            ' B: 1800 - 40 = 1760 for the end holes, plus a kind 4 position at 900 from its lip
            ' piece, so RDHN counts 2 + 1 = 3.
            Assert.Equal("40.0,1,1760.0,1,", Att(1, 4, "RDWL"))
            Assert.Equal("900.0,4,", Att(1, 4, "RDHL"))
            Assert.Equal(" 1", Att(1, 4, "RDWN"))
            Assert.Equal("3", Att(1, 4, "RDHN"))
            Assert.Equal("左", Att(1, 4, "RDDR"))
            Assert.Equal("1800.0", Att(1, 4, "RDLG"))
            ' The name records the length as five digits in millimetres.
            Assert.Equal("FS:C:50:01800mm", Att(1, 4, "name"))
            Assert.Empty(s.Form.SelList.Items)
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SortingTheSelectedSortsOnlyTheMembersInTheSelectionList()
        Using s As New ProgramSession("sorting.man")
            s.ListObjects("FS:**")
            ' The object list is sorted: B (1, 4) first, then A1..A3, then C.
            s.Form.ObjList.SetSelected(0, True)
            s.Form.ObjList.SetSelected(1, True)
            s.Click(s.Form.mnuSelin)
            s.Click(s.Form.mnuAibanSelect)
            Assert.Equal("900.0,4,", Att(1, 4, "RDHL"))
            Assert.Equal("40.0,1,2260.0,1,", Att(1, 1, "RDWL"))
            ' A2 was not sorted, so its RDWL keeps the unsorted " 0" and C's RDHN keeps " 2",
            ' where sorting writes "2".
            Assert.Equal(" 0", Att(1, 2, "RDWL"))
            Assert.Equal(" 2", Att(2, 6, "RDHN"))
        End Using
    End Sub

    <Fact>
    Public Sub NumberingAllGivesAlikeMembersOneNumberAndTheCountToOne()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            s.Click(s.Form.mnuAiban)
            ' C gets 1, A's group 2 and B 3, and each name gains the number as ":00n".
            Assert.Equal({" 2", " 2", " 2", " 3", " 1"}, {Att(1, 1, "RDAI"), Att(1, 2, "RDAI"), Att(1, 3, "RDAI"), Att(1, 4, "RDAI"), Att(2, 6, "RDAI")})
            Assert.Equal({"C", "C", " 3", " 1", " 1"}, {Att(1, 1, "RDNU"), Att(1, 2, "RDNU"), Att(1, 3, "RDNU"), Att(1, 4, "RDNU"), Att(2, 6, "RDNU")})
            Assert.Equal("FS:C:50:02300mm:002", Att(1, 1, "name"))
            Assert.Equal("FS:C:50:01800mm:003", Att(1, 4, "name"))
            Assert.Equal("FS:C:50:02300mm:001", Att(2, 6, "name"))
            ' Numbering all fills the selection list with all five members.
            Assert.Equal(5, s.Form.SelList.Items.Count)
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub NumberingAllMovesAnOlderLowerNumberToAFreshOneAndKeepsItInTheHistory()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            SetAtt(1, 4, "RDAI", " 1")
            SetAtt(1, 4, "name", "FS:C:50:01800mm:001")
            s.Click(s.Form.mnuAiban)
            ' RDAI becomes " 6" while the name ends in 003, so the two are not required to agree.
            Assert.Equal(" 6", Att(1, 4, "RDAI"))
            Assert.Matches("^旧番 1 .+,未$", Att(1, 4, "RDPR"))
            Assert.Equal("FS:C:50:01800mm:003", Att(1, 4, "name"))
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub NumberingAllKeepsAHigherNumberAndWarnsWhenItIsGivenTwice()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            SetAtt(2, 6, "RDAI", " 2")
            s.Click(s.Form.mnuAiban)
            Assert.Equal(" 2", Att(2, 6, "RDAI"))
            ' A's group still gets 2, the same as C's kept 2, so the warning reads "2以上".
            Assert.Equal(" 2", Att(1, 1, "RDAI"))
            Assert.Equal(" 3", Att(1, 4, "RDAI"))
            Dim m = Assert.Single(s.Dialogs.Messages)
            Assert.Contains("番号が２重", m)
            Assert.Contains("合番： 2以上", m)
        End Using
        ' The last number handed out (B's 3) meets the number C keeps.
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            SetAtt(2, 6, "RDAI", " 3")
            s.Click(s.Form.mnuAiban)
            Assert.Equal({" 3", " 3"}, {Att(2, 6, "RDAI"), Att(1, 4, "RDAI")})
            Assert.Contains("合番： 3以上", Assert.Single(s.Dialogs.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub NumberingMovesTheOlderNumberOfAGroupsFirstMemberAndGivesTheRestTheGroupsNumber()
        ' A3, the first of A1..A3 met, holds an older 1: C keeps 1, A1 and A2 get A's number.
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            SetAtt(1, 3, "RDAI", " 1")
            s.Click(s.Form.mnuAiban)
            Assert.Equal({" 1", " 2", " 2", " 3"}, {Att(2, 6, "RDAI"), Att(1, 1, "RDAI"), Att(1, 2, "RDAI"), Att(1, 4, "RDAI")})
        End Using
        Using s As New ProgramSession("sorting.man")
            ' The typed 5 answers the start-number prompt of numbering the selected.
            s.Dialogs.Answer = DialogAnswerer.Typing("5")
            s.Click(s.Form.mnuAibanAll)
            SetAtt(1, 3, "RDAI", " 1")
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuPutAibanSelect)
            ' The same move happens from the entered start: C 5, A's group 6, B 7.
            Assert.Equal({" 5", " 6", " 6", " 7"}, {Att(2, 6, "RDAI"), Att(1, 1, "RDAI"), Att(1, 2, "RDAI"), Att(1, 4, "RDAI")})
        End Using
    End Sub

    <Fact>
    Public Sub NumberingTheSelectedStartsAtTheEnteredNumber()
        Using s As New ProgramSession("sorting.man")
            s.Dialogs.Answer = DialogAnswerer.Typing("5")
            s.Click(s.Form.mnuAibanAll)
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuPutAibanSelect)
            Assert.Equal({" 5", " 6", " 6", " 6", " 7"}, {Att(2, 6, "RDAI"), Att(1, 1, "RDAI"), Att(1, 2, "RDAI"), Att(1, 3, "RDAI"), Att(1, 4, "RDAI")})
            ' A3 as group head carries the count 3, and the name takes the new number 007.
            Assert.Equal(" 3", Att(1, 3, "RDNU"))
            Assert.Equal("FS:C:50:01800mm:007", Att(1, 4, "name"))
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ClearingTheNumbersOfTheSelectedKeepsTheOldNumberInTheHistory()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            s.Click(s.Form.mnuAiban)
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuAibanClear)
            Assert.Equal(" ", Att(1, 4, "RDAI"))
            Assert.Matches("^旧番 3 .+,未$", Att(1, 4, "RDPR"))
            Assert.Equal("FS:C:50:01800mm", Att(1, 4, "name"))
            Assert.Equal("FS:C:50:02300mm", Att(2, 6, "name"))
        End Using
    End Sub

    <Fact>
    Public Sub KeepingPartNumbersOnlyCopiesTheNumberTextsIntoANewDrawing()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            s.Click(s.Form.mnuAiban)
            s.Click(s.Form.mnuSelectPrim)
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuAibanleave)
            Dim drawing = SavedDrawing()
            Assert.Single(drawing, Function(l) l.StartsWith("OBJECT "))
            Assert.Contains("OBJECT 1 ""aiban"" 0,0,0 0,0,0 50", drawing)
            Dim prims = Records(drawing, 1)
            ' Field 5, split on quotes, is the text itself: the numbers 3, 2, 2, 2, 1 of the five
            ' members.
            Assert.Equal({" 3", " 2", " 2", " 2", " 1"}, prims.Where(Function(l) l.StartsWith("TEXT ")).Select(Function(l) l.Split(""""c)(5)))
            Assert.Equal({"LINE 6 1 ""DEFAULT"" 0,0,0 500,0,0", "LINE 7 1 ""DEFAULT"" 0,500,0 0,0,0"}, prims.Where(Function(l) l.StartsWith("LINE ")))
        End Using
    End Sub

    <Fact>
    Public Sub DimensionMarksGoToEachMemberCountedOnceWithinItsFrame()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuAibanAll)
            s.Click(s.Form.mnuAiban)
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuAddmeasure)
            Dim drawing = SavedDrawing()
            ' A1 and A2 count as "C" in their group of three: only the head A3 is marked.
            Assert.Equal(2, s.Dialogs.Messages.Where(Function(m) m.Contains("同じ物が複数あるうちの１本です")).Count())
            ' A1 keeps its 7 records because it gets no marks.
            Assert.Equal(7, Records(drawing, 1).Length)
            Dim a3 = Records(drawing, 3)
            ' A3 gets a number template, a frame from 950,1400 to 6850,3650, and its hole marks.
            Assert.Contains(a3, Function(l) l.Contains("^(DSN)-^(DAI)") AndAlso l.Contains("-200,3490,0"))
            Assert.Contains("LINE 10 8 ""DEFAULT"" 950,1400,0 6850,1400,0 6850,3650,0 950,3650,0 950,1400,0", a3)
            Assert.Contains("TEXT 16 8 ""ゴシック18"" ""BL"" 1190,2750,0 "" 40""", a3)
            Assert.Contains("LINE 17 8 ""DEFAULT"" 1190,2695,0 ~1 1190,2655,0 ~1 1190,2695,0", a3)
            ' B's lip piece: its UP mark sits beside its mark line, inside the frame.
            Dim up = Records(drawing, 4).Single(Function(l) l.EndsWith("""\""UP\""""")).Split(" "c)(5).Split(","c)
            ' The UP text's insertion point, field 5 of the record, is rounded before comparing.
            Assert.Equal({1800.0, 3325.0}, {Math.Round(CDbl(up(0))), Math.Round(CDbl(up(1)))})
        End Using
    End Sub

    <Fact>
    Public Sub DimensionMarksStopAtARotatedMember()
        Using s As New ProgramSession("sorting.man")
            s.SelectObjects("FS:**")
            Using conv As New Conversation
                conv.Start()
                Cad.CurLayLink(2)
                Cad.CurObjLink(6)
                Cad.CurObjAxes(New Cad.Vector(0, 0, Math.PI / 2))
            End Using
            s.Click(s.Form.mnuAddmeasure)
            Assert.Contains("座標の回転角度が合っていない", Assert.Single(s.Dialogs.Messages))
            ' A3 still has its 7 original records, so no marks were added to it.
            Assert.Equal(7, Records(SavedDrawing(), 3).Length)
        End Using
    End Sub

    <Fact>
    Public Sub TheJobsOnTheSelectedAskForASelection()
        Using s As New ProgramSession("sorting.man")
            For Each item In {s.Form.mnuAibanSelect, s.Form.mnuPutAibanSelect, s.Form.mnuAibanClear, s.Form.mnuAibanleave, s.Form.mnuAddmeasure}
                s.Click(item)
            Next
            Assert.Equal({"仕分けをする胴縁を選択してください。", "合番をつける胴縁を選択してください。", "合番を消す胴縁を選択してください。",
                          "線が選択されていないか、線の数が８０００本を越えているため取り扱いできません", "選択リストになにもありません"}, s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TheObjectJobsRefuseInLineMode()
        Using s As New ProgramSession("sorting.man")
            s.Click(s.Form.mnuSelectPrim)
            For Each item In {s.Form.mnuAiban, s.Form.mnuAibanSelect, s.Form.mnuPutAibanSelect, s.Form.mnuAibanClear}
                s.Click(item)
            Next
            Assert.Equal({"オブジェクト（物体）モードにしてください。", "オブジェクト（物）モードを選択してください。",
                          "オブジェクト（物）モードを選択してください。", "オブジェクト（物）モードを選択してください。"}, s.Dialogs.Messages)
            Assert.Equal(" ", Att(1, 1, "RDAI"))
        End Using
    End Sub

End Class
