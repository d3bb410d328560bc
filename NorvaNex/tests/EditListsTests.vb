Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Dravarel.MGDS

''' <summary>
''' 編集 (Edit), the object list (対象リスト), the selection list (選択リスト) and the current panel
''' (カレント), on lists.man: layer FS-A (link 1) holds the members 1 FS:C:50:01000mm (RDAI 1, RDSN
''' A, RDNU 2), 2 FS:C:50:02000mm (RDAI 2, RDSN B), 3 FS:K:45:00600mm (RDAI 1, RDNU "-") and 4
''' FS:C:45:00200mm (no attributes, near the origin); layer 下地 (link 2) holds object 5 with a
''' circle (plink 1), a line, a 3-point polyline and a text.
''' </summary>
Public Class EditListsTests

    ''' <summary>
    ''' These are whole object-list rows: layer name, object name, layer link and object link. In
    ''' object mode the selection list adds "(RDSN- RDAI)" after the name, for example "(A- 1)", or
    ''' "(-)" for object 4, so its rows are found with shorter prefixes.
    ''' </summary>
    Private Const Obj1 = "FS-A,FS:C:50:01000mm, 1, 1"
    Private Const Obj2 = "FS-A,FS:C:50:02000mm, 1, 2"
    Private Const Obj5 = "下地,下地:円, 2, 5"

    ''' <summary>
    ''' A user's double-click or key press: the control's protected On(name) raised with e, as
    ''' the control raises it.
    ''' </summary>
    Private Shared Sub Raise(c As Control, name As String, e As EventArgs)
        ' GetMethod looks for the non-public instance method "On" & name whose single parameter is
        ' exactly e's runtime type, so a KeyPressEventArgs reaches OnKeyPress. If nothing matches,
        ' GetMethod returns Nothing and Invoke throws NullReferenceException.
        c.GetType().GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
        ' DoEvents runs the messages the handler posted before the test asserts on the form.
        Application.DoEvents()
    End Sub

    Private Shared Sub PressEnter(c As Control)
        ' ChrW(13) is the carriage return that the Enter key produces in KeyPress.
        Raise(c, "KeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ''' <summary>
    ''' Double-clicks the row of a list that starts with row.
    ''' </summary>
    Private Shared Sub DoubleClickRow(list As ListBox, row As String)
        ' Clearing first leaves only this one row selected in a multi-select list. FindString is a
        ' case-insensitive prefix search that returns -1 when nothing matches, and an index of -1
        ' leaves no row selected.
        list.ClearSelected()
        list.SelectedIndex = list.FindString(row)
        Raise(list, "DoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Highlights the rows of a list that start with one of rows.
    ''' </summary>
    Private Shared Sub Highlight(list As ListBox, ParamArray rows As String())
        list.ClearSelected()
        For Each r In rows
            ' A prefix with no match gives -1, and SetSelected then throws
            ' ArgumentOutOfRangeException.
            list.SetSelected(list.FindString(r), True)
        Next
    End Sub

    ''' <summary>
    ''' Lists the objects matching pattern in the object list (F2, the pattern typed, Enter). Unlike
    ''' ProgramSession.ListObjects it searches with Enter in the pattern box, not F3: the keys of
    ''' the object list are what these tests try.
    ''' </summary>
    Private Shared Sub Search(s As ProgramSession, pattern As String)
        s.Click(s.Form.mnuReferSetup)
        s.Form.Txtlook.Text = pattern
        PressEnter(s.Form.Txtlook)
    End Sub

    Private Shared Function Rows(list As ListBox) As String()
        Return list.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' The CAD selection: "llink,vlink" in object mode, "llink,vlink,plink" in line mode.
    ''' </summary>
    Private Shared Function Selection() As String()
        Using conv As New Conversation
            conv.Start()
            ' The CAD's selection mode decides which query is read, so the format of the result
            ' follows the CAD, not the form.
            If Cad.GetSelectMode() = SelectionMode.Obj Then
                Dim n = Cad.GetNumSelObj()
                ' Dim o(n) makes n + 1 slots, and Take(n) drops the spare last one. With nothing
                ' selected n is 0 and the result is empty.
                Dim o(n) As Cad.ObjPair
                Cad.GetObjSelections(n, o)
                ' Sorting the strings keeps the asserts independent of the CAD's order. The order
                ' is by text, so "1,10" would come before "1,2".
                Return o.Take(n).Select(Function(x) $"{x.llink},{x.vlink}").OrderBy(Function(x) x).ToArray()
            End If
            Dim m = Cad.GetNumSelPrim()
            Dim p(m) As Cad.PriTriple
            Cad.GetPriSelections(m, p)
            Return p.Take(m).Select(Function(x) $"{x.llink},{x.vlink},{x.plink}").OrderBy(Function(x) x).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Selects only these objects or primitives ("llink,vlink[,plink]") in the CAD window, as the
    ''' user does there.
    ''' </summary>
    Private Shared Sub SelectInCad(ParamArray items As String())
        Using conv As New Conversation
            conv.Start()
            ' Deselecting first means that afterwards exactly the listed items are selected.
            Cad.DeselectAll()
            For Each item In items
                ' "2,5,1" parses to {2, 5, 1}; a part that is not a whole number makes
                ' Integer.Parse throw FormatException.
                Dim k = item.Split(","c).Select(AddressOf Integer.Parse).ToArray()
                Cad.CurLayLink(k(0))
                Cad.CurObjLink(k(1))
                ' A third part makes the primitive current as well, so SelectAdd adds that line;
                ' the tests switch to line mode before passing three parts.
                If k.Length > 2 Then Cad.CurPriLink(k(2))
                Cad.SelectAdd()
            Next
        End Using
    End Sub

    Private Shared Function CadMode() As SelectionMode
        Using conv As New Conversation
            conv.Start()
            Return Cad.GetSelectMode()
        End Using
    End Function

    ''' <summary>
    ''' The drawing as the stand-in saves it, as one text.
    ''' </summary>
    Private Shared Function Saved() As String
        ' Joining with line feeds lets Regex.Matches count occurrences over the whole drawing.
        Return String.Join(vbLf, SavedDrawing())
    End Function

    ''' <summary>
    ''' The saved records of one object, as one text.
    ''' </summary>
    Private Shared Function Records(drawing As String(), vlink As Integer) As String
        Return String.Join(vbLf, ObjectRecords(drawing, vlink))
    End Function

    <Fact>
    Public Sub EditMenuUndoesDeletesCutsCopiesAndPastesTheCadSelection()
        Using s As New ProgramSession("lists.man")
            ' This is object 2's line as written in the saved drawing; counting it shows how many
            ' copies exist.
            Dim line2 = "3000,3500,0 5000,3500,0"
            Search(s, "**")
            Highlight(s.Form.ObjList, Obj2)
            s.Click(s.Form.mnuSelin)
            s.Click(s.Form.mnuCopy)
            ' The user turns the CAD to line mode; after the paste the form follows it.
            Using conv As New Conversation
                conv.Start()
                Cad.SelectPrim()
            End Using
            s.Click(s.Form.mnuPaste)
            ' The paste adds a second line with the same coordinates.
            Assert.Equal(2, Regex.Matches(Saved(), line2).Count)
            Assert.True(s.Form.OptPrim.Checked)

            s.Click(s.Form.mnuUndo)
            ' Undo removes the pasted copy, leaving one.
            Assert.Equal(1, Regex.Matches(Saved(), line2).Count)

            s.Click(s.Form.mnuSelectObject)
            ' Back in object mode, object 2's row is still highlighted, so mnuSelin selects it
            ' again for the cut.
            s.Click(s.Form.mnuSelin)
            s.Click(s.Form.mnuCut)
            Assert.Empty(Records(SavedDrawing(), 2))

            Highlight(s.Form.ObjList, Obj1)
            s.Click(s.Form.mnuSelin)
            s.Click(s.Form.mnuDelete)
            Assert.Empty(Records(SavedDrawing(), 1))
            ' Neither the cut nor the delete showed a message.
            Assert.Empty(s.Dialogs.Messages)

            s.Click(s.Form.mnuDelete)
            ' With the selection gone, Delete shows exactly one message.
            Assert.Contains("nothing is selected", Assert.Single(s.Dialogs.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub DeselectingAClickedMemberDropsItsRowAndItsSelection()
        ' (4000,3500) lies on object 2's line, which runs from x 3000 to 5000 at y 3500, so this
        ' pick hits object 2.
        SetPicks("4000 3500")
        Using s As New ProgramSession("lists.man")
            Search(s, "FS:C:**")
            s.Click(s.Form.mnuSelectAllObject)
            Assert.Contains("FS-A,FS:C:50:02000mm(B- 2), 1, 2", Rows(s.Form.SelList))

            ' The click consumes the pick and drops object 2 from both the list and the CAD
            ' selection.
            s.Click(s.Form.mnuSelectDelete)
            Assert.Equal({"FS-A,FS:C:45:00200mm(-), 1, 4", "FS-A,FS:C:50:01000mm(A- 1), 1, 1"}, Rows(s.Form.SelList))
            Assert.Equal({"1,1", "1,4"}, Selection())

            ' With no pick left the click is cancelled and nothing changes.
            s.Click(s.Form.mnuSelectDelete)
            Assert.Equal(2, s.Form.SelList.Items.Count)
            Assert.Equal({"1,1", "1,4"}, Selection())
        End Using
    End Sub

    <Fact>
    Public Sub FenceSelectsTheObjectsInsideThePolygonClosedByADoubleClick()
        ' The four points enclose object 2's line: x 2900 to 5100 covers 3000 to 5000, and y 3400
        ' to 3700 covers 3500.
        SetPicks("2900 3400", "5100 3400", "5100 3700", "2900 3700", "DoubleClick")
        Using s As New ProgramSession("lists.man")
            s.Click(s.Form.mnuFence)
            Assert.Equal({"FS-A,FS:C:50:02000mm(B- 2), 1, 2"}, Rows(s.Form.SelList))
            Assert.Equal({"1,2"}, Selection())
            Assert.DoesNotContain("SELECTER", Saved())
        End Using
    End Sub

    <Fact>
    Public Sub FenceTakesNineteenVerticesBeforeTheClosingDoubleClick()
        ' Twelve points run along y 3400 from x 2900 to 2900 + 200 × 11 = 5100, then seven run
        ' along y 3700 from 5100 down to 5100 − 366 × 6 = 2904. That makes nineteen vertices, then
        ' the double-click.
        SetPicks(Enumerable.Range(0, 12).Select(Function(i) $"{2900 + 200 * i} 3400").
                 Concat(Enumerable.Range(0, 7).Select(Function(i) $"{5100 - 366 * i} 3700")).Append("DoubleClick").ToArray())
        Using s As New ProgramSession("lists.man")
            s.Click(s.Form.mnuFence)
            Assert.Equal({"FS-A,FS:C:50:02000mm(B- 2), 1, 2"}, Rows(s.Form.SelList))
        End Using
    End Sub

    <Fact>
    Public Sub FenceInLineModeListsTheLinesCrossingTheOutlineClosedByBackspace()
        ' A 200 by 200 square around (4000,3500) crosses object 2's line at x 4000; Backspace
        ' closes it instead of a double-click.
        SetPicks("3900 3400", "4100 3400", "4100 3600", "3900 3600", "Backspace")
        Using s As New ProgramSession("lists.man")
            s.Click(s.Form.mnuSelectPrim)
            s.Click(s.Form.mnuFence)
            ' In line mode rows read layer, object name, /LINE and length, then the three links.
            Assert.Equal({"FS-A,FS:C:50:02000mm/LINE 2000mm, 1, 2, 1", "FS-A,FS:C:50:02000mm/LINE 2000mm, 1, 2, 2"}, Rows(s.Form.SelList))
            Assert.Equal({"1,2,1", "1,2,2"}, Selection())
        End Using
    End Sub

    <Fact>
    Public Sub HighlightedObjectListRowsAreSelectedAsObjectsOrAsTheirLines()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            Highlight(s.Form.ObjList, Obj1, Obj5)
            ' In object mode each highlighted row becomes one object row and one object selection.
            s.Click(s.Form.mnuSelin)
            Assert.Equal({"FS-A,FS:C:50:01000mm(A- 1), 1, 1", Obj5}, Rows(s.Form.SelList))
            Assert.Equal({"1,1", "2,5"}, Selection())

            s.Click(s.Form.mnuSelectPrim)
            Highlight(s.Form.ObjList, Obj1, Obj5)
            s.Click(s.Form.mnuSelin)
            ' In line mode the same two rows expand to their primitives: object 1's two lines and
            ' object 5's four primitives, six in all.
            Assert.Equal(6, s.Form.SelList.Items.Count)
            Assert.Contains("下地,下地:円LINE pt=3  628mm,2,5,1", Rows(s.Form.SelList))
            Assert.Contains("下地,下地:円TEXT,2,5,4", Rows(s.Form.SelList))
            Assert.Equal({"1,1,1", "1,1,2", "2,5,1", "2,5,2", "2,5,3", "2,5,4"}, Selection())
        End Using
    End Sub

    <Fact>
    Public Sub TheWholeObjectListIsSelectedAsObjectsOrAsTheirLines()
        Using s As New ProgramSession("lists.man")
            Search(s, "FS:**")
            s.Click(s.Form.mnuSelectAllObject)
            ' Rows come out in text order, so the 00200mm object comes first.
            Assert.Equal({"FS-A,FS:C:45:00200mm(-), 1, 4", "FS-A,FS:C:50:01000mm(A- 1), 1, 1", "FS-A,FS:C:50:02000mm(B- 2), 1, 2", "FS-A,FS:K:45:00600mm(A- 1), 1, 3"}, Rows(s.Form.SelList))
            Assert.Equal({"1,1", "1,2", "1,3", "1,4"}, Selection())

            s.Click(s.Form.mnuSelectPrim)
            s.Click(s.Form.mnuSelectAllObject)
            Assert.Equal(6, s.Form.SelList.Items.Count)
            Assert.Equal("FS-A,FS:C:45:00200mmLINE pt=2  156mm,1,4,1", s.Form.SelList.Items(0))
            ' The count label shows the number with a leading space, as " 6".
            Assert.Equal(" 6", s.Form.lblselno.Text)
            Assert.Equal(6, Selection().Length)
        End Using
    End Sub

    <Fact>
    Public Sub ReleasingHighlightedSelectionRowsDeselectsThem()
        Using s As New ProgramSession("lists.man")
            Search(s, "FS:C:**")
            s.Click(s.Form.mnuSelectAllObject)
            Highlight(s.Form.SelList, "FS-A,FS:C:50:02000mm")
            s.Click(s.Form.mnuDeselect)
            ' The prefix matched object 2's selection row, which is the one released.
            Assert.Equal({"FS-A,FS:C:45:00200mm(-), 1, 4", "FS-A,FS:C:50:01000mm(A- 1), 1, 1"}, Rows(s.Form.SelList))
            Assert.Equal({"1,1", "1,4"}, Selection())

            ' The CAD switched to line mode under an object-mode list: it is switched back, and
            ' the list stays.
            Using conv As New Conversation
                conv.Start()
                Cad.SelectPrim()
            End Using
            Highlight(s.Form.SelList, "FS-A,FS:C:50:01000mm")
            s.Click(s.Form.mnuDeselect)
            Assert.Equal("MicroGDSを物モードにしてください", Assert.Single(s.Dialogs.Messages))
            Assert.Equal(2, s.Form.SelList.Items.Count)
            Assert.Equal(SelectionMode.Obj, CadMode())

            ' In line mode the rows carry the plink; releasing plink 2 of object 1 leaves only
            ' plink 1.
            s.Click(s.Form.mnuSelectPrim)
            Highlight(s.Form.ObjList, Obj1)
            s.Click(s.Form.mnuSelin)
            Highlight(s.Form.SelList, "FS-A,FS:C:50:01000mmLINE pt=2 1000mm,1,1,2")
            s.Click(s.Form.mnuDeselect)
            Assert.Equal({"FS-A,FS:C:50:01000mmLINE pt=2 1000mm,1,1,1"}, Rows(s.Form.SelList))
            Assert.Equal({"1,1,1"}, Selection())
        End Using
    End Sub

    <Fact>
    Public Sub ObjectSearchListsTheObjectsMatchingThePattern()
        Using s As New ProgramSession("lists.man")
            Search(s, "FS:C:**")
            ' The pattern matches the three FS:C objects, listed in text order, and the count
            ' label reads " 3".
            Assert.Equal({"FS-A,FS:C:45:00200mm, 1, 4", Obj1, Obj2}, Rows(s.Form.ObjList))
            Assert.Equal(" 3", s.Form.lblobjno.Text)
            ' The pattern box is hidden after the Enter search.
            Assert.False(s.Form.Txtlook.Visible)

            ' Leaving an empty pattern gives **; Esc hides it; F3 searches with it.
            s.Click(s.Form.mnuReferSetup)
            s.Form.Txtlook.Text = " "
            Raise(s.Form.Txtlook, "Leave", EventArgs.Empty)
            Assert.Equal("**", s.Form.Txtlook.Text)
            Raise(s.Form.Txtlook, "KeyPress", New KeyPressEventArgs(ChrW(27)))
            Assert.False(s.Form.Txtlook.Visible)
            s.Click(s.Form.mnuShowObject)
            ' With ** all five objects are listed.
            Assert.Equal(5, s.Form.ObjList.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ShowSelectionListsTheCadSelectionAsObjectsOrAsLines()
        Using s As New ProgramSession("lists.man")
            SelectInCad("1,1", "1,4", "2,5")
            s.Click(s.Form.mnuShowSelect)
            ' The list is built from the CAD selection; here object 4's row lacks the "(-)" that
            ' select-all rows carry.
            Assert.Equal({"FS-A,FS:C:45:00200mm, 1, 4", "FS-A,FS:C:50:01000mm(A- 1), 1, 1", Obj5}, Rows(s.Form.SelList))

            s.Click(s.Form.mnuSelectPrim)
            ' After the form is switched to line mode, two primitives of object 5 are selected in
            ' the CAD and listed as lines.
            SelectInCad("2,5,1", "2,5,4")
            s.Click(s.Form.mnuShowSelect)
            Assert.Equal({"下地,下地:円LINE pt=3  628mm,2,5,1", "下地,下地:円TEXT,2,5,4"}, Rows(s.Form.SelList))
            Assert.Equal(" 2", s.Form.lblselno.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReselectingFromTheSelectionListSelectsItsObjectsAgain()
        Using s As New ProgramSession("lists.man")
            Search(s, "FS:C:**")
            s.Click(s.Form.mnuSelectAllObject)
            Using conv As New Conversation
                conv.Start()
                ' The CAD selection is cleared, so the reselect has to come from the list.
                Cad.DeselectAll()
            End Using
            s.Click(s.Form.Menuselfromsellist)
            Assert.Equal({"1,1", "1,2", "1,4"}, Selection())

            s.Click(s.Form.mnuSelectPrim)
            s.Click(s.Form.Menuselfromsellist)
            ' In line mode the reselect refuses with a single message.
            Assert.Equal("物モードになっていません。", Assert.Single(s.Dialogs.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub TheSelectionListIsCopiedToTheObjectList()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            Highlight(s.Form.ObjList, Obj2, Obj5)
            s.Click(s.Form.mnuSelin)
            s.Click(s.Form.MenusellistToObjlist)
            ' The object list is replaced by the selection rows in object-list form, and its count
            ' becomes " 2".
            Assert.Equal({Obj2, Obj5}, Rows(s.Form.ObjList))
            Assert.Equal(" 2", s.Form.lblobjno.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectionModeMenuItemsSwitchTheCadAndClearTheSelectionList()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            s.Click(s.Form.mnuSelectAllObject)
            ' Each mode switch empties the selection list, even right after select-all, and puts
            ' the CAD in the same mode.
            s.Click(s.Form.mnuSelectPrim)
            Assert.True(s.Form.OptPrim.Checked)
            Assert.Empty(Rows(s.Form.SelList))
            Assert.Equal(SelectionMode.Prim, CadMode())

            s.Click(s.Form.mnuSelectAllObject)
            s.Click(s.Form.mnuSelectObject)
            Assert.True(s.Form.OptMode.Checked)
            Assert.Empty(Rows(s.Form.SelList))
            Assert.Equal(SelectionMode.Obj, CadMode())
        End Using
    End Sub

    <Fact>
    Public Sub LineInformationShowsThePrimitivesOfTheCurrentObject()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            ' Double-clicking makes object 5 current, and mnuLineData then describes it.
            DoubleClickRow(s.Form.ObjList, Obj5)
            s.Click(s.Form.mnuLineData)
            Dim text = Assert.Single(s.Dialogs.Messages)
            ' The message gives the origin, each primitive's points as x/y/z separated by tabs,
            ' primitive 4's text, and the primitive count last.
            Assert.Contains("原点( X,Y,Z)=(8000.00,1000.00,0.00)", text)
            Assert.Contains("線番号 2:" & vbTab & " 7000/ 500/ 0," & vbTab & " 9000/ 500/ 0,", text)
            Assert.Contains("線番号 4:" & vbTab & "ABC", text)
            Assert.EndsWith("プリミティブ数: 4", text)
        End Using
    End Sub

    <Fact>
    Public Sub CircleFilterKeepsTheCirclesOfTheSelectedLines()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            s.Click(s.Form.mnuSelectPrim)
            Highlight(s.Form.ObjList, Obj5)
            s.Click(s.Form.mnuSelin)
            s.Click(s.Form.mnuFindCircle)
            ' Only plink 1, the circle, passes the filter, and no message is shown.
            Assert.Equal({"下地,下地:円/LINE 628.318530717959mm, 2, 5, 1"}, Rows(s.Form.SelList))
            Assert.Equal({"2,5,1"}, Selection())
            Assert.Empty(s.Dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnAnObjectListRowOpensItInTheCurrentPanel()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            DoubleClickRow(s.Form.ObjList, Obj1)
            ' The panel shows the layer and object links and names and the part number " 1"; the
            ' attribute list starts on RDAI with its value.
            Assert.Equal({"1", "1", "FS-A", "FS:C:50:01000mm", " 1"}, {s.Form.LayNum.Text, s.Form.objnum.Text, s.Form.LayNa.Text, s.Form.objna.Text, s.Form.Txt_Aiban.Text})
            Assert.Equal("RDAI", s.Form.lstAtt.SelectedItem)
            Assert.Equal(" 1", s.Form.TxtAttVal.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnASelectionRowOpensItAndKeepsItSelected()
        Using s As New ProgramSession("lists.man")
            Search(s, "FS:C:**")
            s.Click(s.Form.mnuSelectAllObject)
            DoubleClickRow(s.Form.SelList, "FS-A,FS:C:50:02000mm")
            Assert.Equal({"2", "FS:C:50:02000mm"}, {s.Form.objnum.Text, s.Form.objna.Text})
            ' Double-clicking a selection row leaves the CAD selection unchanged, in object mode
            ' here and in line mode below.
            Assert.Equal({"1,1", "1,2", "1,4"}, Selection())

            s.Click(s.Form.mnuSelectPrim)
            SelectInCad("2,5,1", "2,5,2")
            s.Click(s.Form.mnuShowSelect)
            DoubleClickRow(s.Form.SelList, "下地,下地:円LINE pt=2")
            ' In line mode the panel also shows the plink, here 2.
            Assert.Equal({"5", "2"}, {s.Form.objnum.Text, s.Form.prmnum.Text})
            Assert.Equal({"2,5,1", "2,5,2"}, Selection())
        End Using
    End Sub

    <Fact>
    Public Sub AttributeIsShownSearchedByValueAndWrittenToEverySelectedObject()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            DoubleClickRow(s.Form.ObjList, Obj2)
            s.Form.lstAtt.SelectedItem = "RDSN"
            ' Choosing RDSN shows its value and its label from the attribute table.
            Assert.Equal("B", s.Form.TxtAttVal.Text)
            Assert.Equal("通り名", s.Form.CmbAttP.SelectedItem)

            s.Form.lstAtt.SelectedItem = "RDAI"
            ' Typing "1" and pressing Enter searches by value. It matches objects 1 and 3, whose
            ' RDAI is stored as " 1", and the matches become the selection.
            s.Form.TxtAttVal.Text = "1"
            PressEnter(s.Form.TxtAttVal)
            Assert.Equal({"FS-A,FS:C:50:01000mm/RDAI= 1, 1, 1", "FS-A,FS:K:45:00600mm/RDAI= 1, 1, 3"}, Rows(s.Form.SelList))
            Assert.Equal({"1,1", "1,3"}, Selection())

            s.Form.lstAtt.SelectedItem = "RDSN"
            s.Form.TxtAttVal.Text = "Z"
            ' With objects 1 and 3 selected, Enter writes Z to both, and object 2 keeps B.
            PressEnter(s.Form.TxtAttVal)
            Assert.Equal({"Z", "B", "Z"}, {1, 2, 3}.Select(Function(v) Att(1, v, "RDSN")))
            Assert.Equal(2, s.Dialogs.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SteelNameTypedWithStarsIsWrittenWithXAndItsWeightsFollow()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            DoubleClickRow(s.Form.ObjList, Obj1)
            s.Click(s.Form.mnuSelin)
            s.Form.lstAtt.SelectedItem = "RDMN"
            ' Stars in the steel name are stored as x, and RDUW and RDSM are filled in after the
            ' name is written.
            s.Form.TxtAttVal.Text = "C-100*50*20*2.3"
            PressEnter(s.Form.TxtAttVal)
            Assert.Equal({"C-100x50x20x2.3", "4.06", "4.06"}, {"RDMN", "RDUW", "RDSM"}.Select(Function(m) Att(1, 1, m)))
        End Using
    End Sub

    <Fact>
    Public Sub EnterInTheNameBoxRenamesEverySelectedObject()
        Using s As New ProgramSession("lists.man")
            Search(s, "FS:C:**")
            s.Click(s.Form.mnuSelectAllObject)
            s.Form.objna.Text = "FSX"
            ' Enter renames every selected object: 1, 2 and 4 become "FSX:", while 3, outside the
            ' FS:C search, keeps its name.
            PressEnter(s.Form.objna)
            Assert.Equal({"FS-A,FSX:, 1, 1", "FS-A,FSX:, 1, 2", "FS-A,FSX:, 1, 4"}, Rows(s.Form.SelList))
            Assert.Equal({"FSX:", "FSX:", "FS:K:45:00600mm", "FSX:"}, {1, 2, 3, 4}.Select(Function(v) Att(1, v, "name")))

            ' A name the CAD refuses leaves the names as they were.
            s.Form.objna.Text = "FS*"
            ' A name with * is refused: the message contains InvalidObjName, and object 1 stays
            ' FSX:.
            PressEnter(s.Form.objna)
            Assert.Contains("InvalidObjName", s.Dialogs.Messages.Last())
            Assert.Equal("FSX:", Att(1, 1, "name"))
        End Using
    End Sub

    <Fact>
    Public Sub PartNumberSearchSelectsZoomsAndColoursTheNextNumber()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            s.Form.Txt_Aiban.Text = "0"
            s.Form.ChkAlready.Checked = True
            ' With ChkAlready checked and 0 entered, Enter finds the next part number, 1, held by
            ' objects 1 and 3.
            PressEnter(s.Form.Txt_Aiban)
            Assert.Equal({Obj1, "FS-A,FS:K:45:00600mm, 1, 3"}, Rows(s.Form.SelList))
            Assert.Equal({"1,1", "1,3"}, Selection())
            Assert.Equal({"FS:C:50:01000mm", " 1"}, {s.Form.objna.Text, s.Form.Txt_Aiban.Text})
            Dim a = ZoomArea()
            ' Averaging a(0) with a(2) and a(1) with a(3) gives the centre of the zoom area,
            ' (1500,1025).
            Assert.Equal({1500.0, 1025.0}, {(a(0) + a(2)) / 2, (a(1) + a(3)) / 2})
            Dim drawing = SavedDrawing()
            ' Both LINE records of object 1, and the one matched in object 3, have 1 in the third
            ' field, while object 2's line has 4 there.
            Assert.Equal(2, Regex.Matches(Records(drawing, 1), "^LINE \d 1 ", RegexOptions.Multiline).Count)
            Assert.Matches("(?m)^LINE 1 1 ", Records(drawing, 3))
            Assert.Matches("(?m)^LINE 1 4 ", Records(drawing, 2))

            ' The search button steps on to 2, held by object 2 alone, and the number box shows "
            ' 2".
            s.Form.Btn_sch.PerformClick()
            Assert.Equal({Obj2}, Rows(s.Form.SelList))
            Assert.Equal(" 2", s.Form.Txt_Aiban.Text)

            s.Form.Btn_sch.PerformClick()
            ' No object has 3, so one message says so, and the box keeps the plain "3".
            Assert.Contains("3は見つけられませんでした", Assert.Single(s.Dialogs.Messages))
            Assert.Equal("3", s.Form.Txt_Aiban.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelButtonStopsARunningLoopWhenTheUserDoesNotGoOn()
        Using s As New ProgramSession("lists.man")
            Search(s, "**")
            s.Click(s.Form.mnuSelectPrim)
            For Each goOn In {True, False}
                ' The answer to the pause question is Yes on the first pass and No on the second.
                s.Dialogs.Answer = Function(f) If(goOn, DialogResult.Yes, DialogResult.No)
                ' The user clicks キャンセル while the loop runs.
                Dim timer As New Timer With {.Interval = 1}
                AddHandler timer.Tick, Sub()
                                           timer.Stop()
                                           s.Form.btn_Cancel.PerformClick()
                                       End Sub
                timer.Start()
                Threading.Thread.Sleep(20)
                s.Click(s.Form.mnuSelectAllObject)
                timer.Dispose()
                ' Going on gives all ten primitive rows; stopping leaves one.
                Assert.Equal(If(goOn, 10, 1), s.Form.SelList.Items.Count)
            Next
            ' A later run goes to its end.
            s.Click(s.Form.mnuSelectAllObject)
            ' A run without Cancel lists ten rows again, and mnuSelin on object 5 then lists its
            ' four primitives. Only the two Cancel clicks asked the question.
            Assert.Equal(10, s.Form.SelList.Items.Count)
            Highlight(s.Form.ObjList, Obj5)
            s.Click(s.Form.mnuSelin)
            Assert.Equal(4, s.Form.SelList.Items.Count)
            Assert.Equal({"一時停止：処理を続けますか？", "一時停止：処理を続けますか？"}, s.Dialogs.Messages)
        End Using
    End Sub

End Class
