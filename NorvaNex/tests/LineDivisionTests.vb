Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' 線分割 (line division): dividing furring strips, cutting a line, the web direction
''' and colours of members and the automatic run, on Drawings/divide.man.
''' </summary>
Public Class LineDivisionTests

    ''' <summary>
    ''' The saved records of each object of the drawing as the CAD holds it now, by object name;
    ''' the OBJECT record comes first.
    ''' </summary>
    Private Shared Function Saved() As Dictionary(Of String, List(Of String))
        ' A single pass over SavedDrawing: an OBJECT line opens a new list and a LAYER line closes
        ' it, so lines before the first OBJECT, and lines from a LAYER line up to the next OBJECT,
        ' belong to no object.
        Dim objects As New Dictionary(Of String, List(Of String))
        Dim current As List(Of String) = Nothing
        For Each line In SavedDrawing()
            If line.StartsWith("OBJECT ") Then
                current = New List(Of String)
                ' Splitting on the double quote puts the name at index 1, so OBJECT 14
                ' "FS:C:50:03000mm" gives FS:C:50:03000mm; a repeated name replaces the earlier
                ' list instead of joining it.
                objects(line.Split(""""c)(1)) = current
            ElseIf line.StartsWith("LAYER ") Then
                current = Nothing
            End If
            ' The add comes after the branch, so the OBJECT line is the first entry of its own
            ' list, which the tests read as element 0.
            If current IsNot Nothing Then current.Add(line)
        Next
        Return objects
    End Function

    <Fact>
    Public Sub DivideFsCutsEachAcceptedPairIntoANamedMemberWithItsAttributesLabelAndDirection()
        ' The street name and project are set before the session runs; they come back below as the
        ' RDSN value A and the RCN4 value 試験工事.
        Using s As New ProgramSession("divide.man", Sub()
                                                        processStreetName = "A"
                                                        processProject = "試験工事"
                                                    End Sub)
            s.SelectObjects("**", "下地")
            s.Click(s.Form.mnuDivideFs)
            ' Saved is read after the click, so it holds the drawing as the division left it.
            Dim d = Saved()

            Assert.Empty(s.Dialogs.Messages)
            ' Skip(1) drops the OBJECT record, leaving the four lines of 下地 that did not become
            ' members.
            Assert.Equal({"LINE 3 4 ""DEFAULT"" 0,2000,0 2500,2000,0", "LINE 4 7 ""DEFAULT"" 0,2040,0 2500,2040,0",
                          "LINE 5 4 ""DEFAULT"" 4000,500,0 4080,500,0", "LINE 6 4 ""DEFAULT"" 4000,1000,0 4500,1000,0 4500,1500,0"},
                         d("下地").Skip(1))
            ' Web 7 above: web 上, no turn about x; the lower numbers run leftward, so y is π.
            Dim c50 = d("FS:C:50:03000mm")
            ' The insertion point is the middle of the member: 3000 long gives x 1500, and the
            ' lines at y 500 and 550 give y 525.
            Assert.Equal("OBJECT 14 ""FS:C:50:03000mm"" 1500,525,0 0,3.1415926535897931,0 1", c50(0))
            ' Only LINE records are compared, so TEXT and ATT records may sit anywhere among them.
            Assert.Equal({"LINE 1 7 ""DEFAULT"" 0,550,0 3000,550,0", "LINE 2 4 ""DEFAULT"" 0,500,0 3000,500,0"}, c50.Where(Function(r) r.StartsWith("LINE")))
            ' Exactly one label is wanted; it is matched by its font and anchor prefix and its
            ' ^(DAI) ending, which leaves its position unchecked.
            Assert.Single(c50, Function(r) r.StartsWith("TEXT 3 8 ""ゴシック50"" ""BC"" ") AndAlso r.EndsWith("""^(DAI)"""))
            ' Each entry joins the attribute name and value with the quote, space, quote that
            ' separates them in an ATT record, so one Contains check covers both; the values agree
            ' as 4.06 × 3.0 = 12.18 for RDUW and RDSM.
            For Each att As String In {"RDWD"" ""上", "RDMN"" ""C-100x50x20x2.3", "RDLG"" ""3000.0", "RDSN"" ""A", "RCN4"" ""試験工事",
                             "RDLC"" ""縦", "RDUW"" ""4.06", "RDSM"" ""12.18", "RDPT"" ""通常", "RDWN"" "" 0", "RDHN"" "" 2", "RDYD"" ""左"}
                Assert.Contains("ATT """ & att & """", c50)
            Next
            ' The count fixes the whole attribute set at 41, so an extra or missing attribute
            ' fails even when the twelve above are present.
            Assert.Equal(41, c50.Where(Function(r) r.StartsWith("ATT")).Count())
            ' Web 7 below: web 下 and the member turned half about x.
            Dim c45 = d("FS:C:45:02000mm")
            ' Like the 3000 member, the 2000-long one has its insertion x at the middle, 1000,
            ' with π about x added to π about y.
            Assert.Equal("OBJECT 15 ""FS:C:45:02000mm"" 1000,1222.5,0 3.1415926535897931,3.1415926535897931,0 1", c45(0))
            Assert.Contains("ATT ""RDWD"" ""下""", c45)
            Assert.Contains("ATT ""RDMN"" ""C-75x45x15x2.3""", c45)
            ' The two new members replace 下地 in the selection list, each shown with its object
            ' number, 15 and 14.
            Assert.Equal({"FS-A,FS:C:45:02000mm, 1, 15", "FS-A,FS:C:50:03000mm, 1, 14"}, s.Form.SelList.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub TheLLineTableDecidesTheMemberTypeAndTheSettingsExcludeColoursAndDashedLines()
        ' Colour 2 excluded; labels at the fixed place, 200 left of and 30 above the member's hook.
        Using s As New ProgramSession("divide.man", Sub()
                                                        ' Both settings are applied in the setup callback,
                                                        ' so they are in force before the menu item runs.
                                                        undetColor = 4
                                                        processAibanAdjust = 0
                                                    End Sub)
            s.SelectObjects("**", "下地2")
            s.Click(s.Form.mnuDivideFs)
            Dim d = Saved()

            Assert.Contains("ATT ""RDMN"" ""K-100x100x2.3""", d("FS:K:100:03000mm"))
            ' The label at 1300,5080 puts the member's hook at 1500,5050, since 1300 + 200 = 1500
            ' and 5080 − 30 = 5050.
            Assert.Contains("TEXT 3 8 ""ゴシック50"" ""BC"" 1300,5080,0 ""^(DAI)""", d("FS:K:100:03000mm"))
            Assert.Contains("ATT ""RDMN"" ""2CB-100x100x2.3""", d("FS:2CB:100:02500mm"))
            Assert.Contains("ATT ""RDHR"" ""2""", d("FS:2CB:100:02500mm"))
            Assert.Contains("ATT ""RDMN"" ""2CW-75x96x2.3""", d("FS:2CW:96:02000mm"))
            ' The middle line of the 2CB pair, the colour-2 pair and the dashed pair stay.
            Assert.Equal({4, 8, 9, 10, 11}.Select(Function(p) "LINE " & p), d("下地2").Skip(1).Select(Function(r) String.Join(" ", r.Split(" "c).Take(2))))
        End Using
    End Sub

    <Fact>
    Public Sub CancelStopsTheDivisionAfterTheLineInHand()
        Using s As New ProgramSession("divide.man")
            Dim maximum As Integer
            ' Every dialog gets its accept button except the pause question, which gets No, so the
            ' cancel ends the run instead of resuming it.
            s.Dialogs.Answer = Function(f) If(s.Dialogs.Messages.LastOrDefault() = "一時停止：処理を続けますか？", DialogResult.No, DialogAnswerer.AcceptButtonResult(f))
            ' The cancel is posted through BeginInvoke when the progress bar appears, so it is
            ' clicked from the message loop while the division is under way and after the bar's
            ' maximum is set.
            AddHandler s.Form.ProgressBar.VisibleChanged, Sub()
                                                              ' The handler also fires when the bar is hidden at
                                                              ' the end; returning then keeps a second cancel from
                                                              ' being posted.
                                                              If Not s.Form.ProgressBar.Visible Then Return
                                                              s.Form.BeginInvoke(Sub()
                                                                                     maximum = s.Form.ProgressBar.Maximum
                                                                                     s.Form.btn_Cancel.PerformClick()
                                                                                 End Sub)
                                                          End Sub
            s.SelectObjects("**", "下地")
            s.Click(s.Form.mnuDivideFs)
            Dim d = Saved()

            ' A maximum of 8 equals the eight lines of 下地 that the selection test counts, so the
            ' bar counts lines.
            Assert.Equal(8, maximum)
            Assert.False(s.Form.ProgressBar.Visible)
            Assert.Equal("divide.man", s.Form.Text)
            ' The first pair is a member, without the closing count of its neighbours; the rest stays.
            Assert.Contains("ATT ""RDWN"" ""0""", d("FS:C:50:03000mm"))
            Assert.False(d.ContainsKey("FS:C:45:02000mm"))
            ' Seven records are the OBJECT record plus six lines, because two of the eight lines
            ' went into the first member.
            Assert.Equal(7, d("下地").Count)
        End Using
    End Sub

    <Fact>
    Public Sub DivideFsInLineModePutsTheSelectedLinesIntoOneDBObject()
        Using s As New ProgramSession("divide.man")
            ' OptPrim turns on line mode, where the selected lines of 切断 go into one object and
            ' are not paired.
            s.Form.OptPrim.Checked = True
            s.SelectObjects("**", "切断")
            s.Form.objna.Text = "FS:C:50:03000mm"
            s.Click(s.Form.mnuDivideFs)
            Dim d = Saved()

            ' DB: holds five records, its OBJECT record and the four lines that left 切断, so 切断
            ' keeps only its OBJECT record.
            Assert.Equal(5, d("DB:").Count)
            Assert.Single(d("切断"))
            Assert.Empty(s.Form.SelList.Items)
            ' In line mode the new object is listed in ObjList, and SelList is left empty.
            Assert.Contains("FS-A,DB:, 1, 14", s.Form.ObjList.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub DivideFsWantsExactlyOneObjectInTheSelectionList()
        Using s As New ProgramSession("divide.man")
            ' The first click has nothing selected and the second has 下地*, which matches more than
            ' one object; each refusal adds its own message, in that order.
            s.Click(s.Form.mnuDivideFs)
            s.SelectObjects("下地*")
            s.Click(s.Form.mnuDivideFs)

            Assert.Equal({"選択ボタンで選択リストに変換するオブジェクトを指定してください", "変換するオブジェクトは１つにしてください"}, s.Dialogs.Messages)
            ' 下地 still has its eight lines, so neither refusal changed the drawing.
            Assert.Equal(8, Saved()("下地").Count - 1)
        End Using
    End Sub

    ''' <summary>
    ''' The LINE records of an object with their coordinates rounded to 1e-6.
    ''' </summary>
    Private Shared Function Lines(records As List(Of String)) As String()
        ' Only numbers with a decimal point, and optionally an exponent, are rounded to six
        ' places; adding 0 turns a rounded −0 into 0 so it prints as 0. Plain integers are left as
        ' they are written.
        Return records.Where(Function(r) r.StartsWith("LINE")).Select(Function(r) Regex.Replace(r, "-?\d+\.\d+(e-?\d+)?", Function(m) (Math.Round(Double.Parse(m.Value, CultureInfo.InvariantCulture), 6) + 0).ToString(CultureInfo.InvariantCulture))).ToArray()
    End Function

    <Fact>
    Public Sub CutLineLeavesTwiceTheClearanceOpenWhicheverWayTheLineRuns()
        ' Three clicks use the six picks. Every cut leaves 5 on each side of its point; on the
        ' diagonal from 0,10000 to 3000,14000, which runs 3:4, that is 3 in x and 4 in y around
        ' 1500,12000.
        SetPicks("1000 9000", "1200 9000", "1000 9500", "2000 9500", "1500 12000", "1500 12000")
        Using s As New ProgramSession("divide.man")
            For n = 1 To 3
                s.Click(s.Form.mnuCutFs)
            Next

            Assert.Equal({"LINE 1 4 ""DEFAULT"" 0,9000,0 1195,9000,0", "LINE 2 4 ""DEFAULT"" 3000,9500,0 2005,9500,0",
                          "LINE 3 4 ""DEFAULT"" 0,10000,0 1497,11996,0", "LINE 4 4 ""DEFAULT"" 5000,9000,0 6000,9000,0 6000,9500,0",
                          "LINE 5 4 ""DEFAULT"" 1205,9000,0 3000,9000,0", "LINE 6 4 ""DEFAULT"" 0,9500,0 1995,9500,0",
                          "LINE 7 4 ""DEFAULT"" 1503,12004,0 3000,14000,0"}, Lines(Saved()("切断")))
        End Using
    End Sub

    <Fact>
    Public Sub CutLineLeavesTheLineForAPointOffItANonNumericClearanceOrAThreePointLine()
        SetPicks("1000 9000", "3500 9000", "1000 9000", "1500 9000", "5500 9000")
        Using s As New ProgramSession("divide.man")
            ' Every clearance prompt is answered by typing x, which is not a number.
            s.Dialogs.Answer = DialogAnswerer.Typing("x")
            For n = 1 To 3
                s.Click(s.Form.mnuCutFs)
            Next

            ' Five records, the OBJECT record and the four original lines, show that none of the
            ' three clicks cut anything.
            Assert.Equal(5, Saved()("切断").Count)
        End Using
    End Sub

    <Fact>
    Public Sub ReverseWebFlipsRdwdTurnsTheMemberAndSwapsTheWebAndLipColours()
        Using s As New ProgramSession("divide.man")
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuReverseWeb)
            Dim d = Saved()

            Assert.Equal({"OBJECT 10 ""FS:C:50:02800mm"" 11400,525,0 3.1415926535897931,0,0 1", "ATT ""RDWD"" ""下""",
                          "LINE 1 7 ""DEFAULT"" 10000,500,0 12800,500,0", "LINE 2 4 ""DEFAULT"" 10000,550,0 12800,550,0",
                          "LINE 3 6 ""DEFAULT"" 10000,560,0 10050,560,0"}, d("FS:C:50:02800mm"))
            ' Only the two C members end with π about x; the L and K members keep a rotation of
            ' 0,0,0.
            Assert.Equal({"OBJECT 11 ""FS:L:45:01800mm"" 10900,1222.5,0 0,0,0 1", "ATT ""RDWD"" ""右""",
                          "LINE 1 4 ""DEFAULT"" 10000,1200,0 11800,1200,0", "LINE 2 7 ""DEFAULT"" 10000,1245,0 11800,1245,0"}, d("FS:L:45:01800mm"))
            Assert.Equal({"OBJECT 12 ""FS:K:100:02600mm"" 11300,2050,0 0,0,0 1", "ATT ""RDWD"" ""上""",
                          "LINE 1 4 ""DEFAULT"" 10000,2000,0 12600,2000,0", "LINE 2 7 ""DEFAULT"" 10000,2100,0 12600,2100,0"}, d("FS:K:100:02600mm"))
            Assert.Equal("OBJECT 13 ""FS:C:50:01500mm"" 10750,3025,0 3.1415926535897931,0,0 1", d("FS:C:50:01500mm")(0))
            Assert.Contains("ATT ""RDWD"" ""下""", d("FS:C:50:01500mm"))
            ' The one confirmation asked is the C-type question, which the default answerer
            ' accepts.
            Assert.Equal({"選択リスト中のＣ型鋼ウェブ方向を反転しますか"}, s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReverseWebAndWebColourWantASelectionObjectModeAndConfirmation()
        Using s As New ProgramSession("divide.man")
            s.Click(s.Form.mnuReverseWeb)
            s.Click(s.Form.mnuGiveWebColor)
            s.SelectObjects("FS:**")
            ' From here every dialog is cancelled, so both confirmations are refused.
            s.Dialogs.Answer = Function(f) DialogResult.Cancel
            s.Click(s.Form.mnuReverseWeb)
            s.Click(s.Form.mnuGiveWebColor)
            ' Line mode with an FS object selected gives the message asking for object mode.
            s.Form.OptPrim.Checked = True
            s.SelectObjects("FS:**", "FS:L:45:01800mm")
            s.Click(s.Form.mnuReverseWeb)

            Assert.Equal({"選択リストにウェブ方向を反転する胴縁を入れてください。", "選択リストに色を変更する胴縁を入れてください。",
                          "選択リスト中のＣ型鋼ウェブ方向を反転しますか", "選択リスト中のＣ型鋼の線色を変更しますか", "物（オブジェクト）モードにしてください。"},
                         s.Dialogs.Messages)
            ' The FS objects must equal the file from OBJECT 10 on, with lines starting with #
            ' dropped, so none of the five refusals changed them.
            Assert.Equal(File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Drawings", "divide.man")).
                             SkipWhile(Function(l) Not l.StartsWith("OBJECT 10 ")).Where(Function(l) Not l.StartsWith("#")),
                         Saved().Where(Function(o) o.Key.StartsWith("FS:")).SelectMany(Function(o) o.Value))
        End Using
    End Sub

    <Fact>
    Public Sub WebColourRecoloursTheWebAndLipFromRdwdAndFlagsAnUnknownDirection()
        Using s As New ProgramSession("divide.man")
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuGiveWebColor)
            Dim d = Saved()

            Assert.Equal({"LINE 1 4 ""DEFAULT"" 10000,500,0 12800,500,0", "LINE 2 7 ""DEFAULT"" 10000,550,0 12800,550,0",
                          "LINE 3 6 ""DEFAULT"" 10000,560,0 10050,560,0"}, Lines(d("FS:C:50:02800mm")))
            Assert.Equal({"LINE 1 7 ""DEFAULT"" 10000,1200,0 11800,1200,0", "LINE 2 4 ""DEFAULT"" 10000,1245,0 11800,1245,0"}, Lines(d("FS:L:45:01800mm")))
            ' The letter form L is accepted as a direction, and it is kept as written in RDWD.
            Assert.Contains("ATT ""RDWD"" ""L""", d("FS:L:45:01800mm"))
            Assert.Equal({"LINE 1 4 ""DEFAULT"" 10000,3000,0 11500,3000,0", "LINE 2 7 ""DEFAULT"" 10000,3050,0 11500,3050,0"}, Lines(d("FS:C:50:01500mm")))
            ' The C member with an unreadable direction gets an RDWL attribute carrying the
            ' message, while its lines stay in colours 4 and 7.
            Assert.Contains("ATT ""RDWL"" ""右、左、上、下、R,L,U,D,のどれかで指定してください""", d("FS:C:50:01500mm"))
        End Using
    End Sub

    <Fact>
    Public Sub AutoDivideRunsTheTickedStepsInOrderDivisionThenSave()
        ' 1 Or 2048 is 2049, which ticks two steps, and this run needs both of them.
        Using s As New ProgramSession("divide.man", Sub() autoCheck = 1 Or 2048)
            s.SelectObjects("**", "下地")
            s.Click(s.Form.mnuAutoDivide)

            ' The file on disk is read, not Saved, so both members being there shows that the save
            ' ran after the division.
            Dim onDisk = File.ReadAllLines(s.DrawingPath)
            Assert.Contains(onDisk, Function(l) l.StartsWith("OBJECT 14 ""FS:C:50:03000mm"""))
            Assert.Contains(onDisk, Function(l) l.StartsWith("OBJECT 15 ""FS:C:45:02000mm"""))
            Assert.Equal("divide.man", s.Form.Text)
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AutoDivideStopsAfterACancelledStepAndWantsATickedStep()
        Using s As New ProgramSession("divide.man", Sub() autoCheck = 1 Or 2048)
            s.Dialogs.Answer = Function(f) If(s.Dialogs.Messages.LastOrDefault() = "一時停止：処理を続けますか？", DialogResult.No, DialogAnswerer.AcceptButtonResult(f))
            AddHandler s.Form.ProgressBar.VisibleChanged, Sub()
                                                              ' A cancel is posted every time the bar appears, so
                                                              ' whichever step shows the bar is stopped.
                                                              If s.Form.ProgressBar.Visible Then s.Form.BeginInvoke(Sub() s.Form.btn_Cancel.PerformClick())
                                                          End Sub
            s.SelectObjects("**", "下地")
            s.Click(s.Form.mnuAutoDivide)
            ' The file on disk still equals the original, so no save followed the cancelled step,
            ' although the CAD already holds the first member.
            Assert.Equal(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Drawings", "divide.man")), File.ReadAllText(s.DrawingPath))
            Assert.Contains("FS:C:50:03000mm", Saved().Keys)

            ' With autoCheck 0 no step is ticked, so the run stops at once and its message is the
            ' last one.
            autoCheck = 0
            s.Click(s.Form.mnuAutoDivide)
            Assert.Equal("チェックされている項目がありません", s.Dialogs.Messages.Last())
        End Using
    End Sub

End Class
