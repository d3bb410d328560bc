Imports Dravarel.MGDS

''' <summary>
''' 加工 ▸ CADデータに加工図出力: each member of the selection list is drawn into a column of
''' a page drawing (a new document), past four pages a plate list follows, the piece record files
''' are written and the pages plotted. machining.man holds numbered members; its head says which.
''' </summary>
Public Class MachiningDrawingTests

    Private NotInheritable Class Page
        Public Name As String
        Public ReadOnly Texts As New List(Of (Text As String, At As Cad.Vector))
        Public ReadOnly Lines As New List(Of Cad.Vector())

        Public Function Has(text As String) As Boolean
            Return Texts.Any(Function(t) Trim(t.Text) = text)
        End Function
    End Class

    Private NotInheritable Class Run
        Public Pages As List(Of Page)
        Public Messages As List(Of String)
        Public ActiveDocument, Rdpr As String
        Public PieceRecords, DefaultPieceRecords As String()
    End Class

    Private Shared ReadOnly DefaultPieceRecordFile As String = Path.Combine(Home, "default.pcs")

    ''' <summary>
    ''' The job on the whole drawing, run once for the tests that read it.
    ''' </summary>
    Private Shared ReadOnly AllMembers As New Lazy(Of Run)(
        Function()
            File.Delete(DefaultPieceRecordFile)
            Using s As New ProgramSession("machining.man")
                s.SelectObjects("FS:**")
                s.Click(s.Form.mnuoutputSketch)
                Dim r As New Run With {.Messages = s.Dialogs.Messages, .Rdpr = Att(1, 1, "RDPR")}
                Using conv As New Conversation
                    conv.Start()
                    Cad.DocGetCurName(r.ActiveDocument)
                End Using
                r.Pages = ReadPages()
                r.PieceRecords = File.ReadAllLines(Path.ChangeExtension(s.DrawingPath, ".pcs"))
                r.DefaultPieceRecords = File.ReadAllLines(DefaultPieceRecordFile)
                Return r
            End Using
        End Function)

    ''' <summary>
    ''' The documents opened after the drawing, read through the library.
    ''' </summary>
    Private Shared Function ReadPages() As List(Of Page)
        Dim pages As New List(Of Page)
        Using conv As New Conversation
            conv.Start()
            Dim id As String = Nothing
            Cad.DocFirst(id)
            While Cad.DocNext(id)
                Dim p As New Page
                Cad.GetSetWndName(p.Name)
                If Cad.ObjectScanArea("E", "**", -100000.0, 100000.0, 100000.0, -100000.0) Then
                    Do
                        If Cad.PrimScan("E") Then
                            Do
                                Dim type As String = Nothing, text As String = Nothing
                                Cad.GetCurPriType(type)
                                Dim points(Cad.GetCurPriNP() - 1) As Cad.Vector
                                For i = 0 To points.Length - 1
                                    Cad.GetCurPriPt(i + 1, points(i))
                                Next
                                If type = "TEXT" Then
                                    Cad.GetCurPriText(text)
                                    p.Texts.Add((text, points(0)))
                                Else
                                    p.Lines.Add(points)
                                End If
                            Loop While Cad.PrimNext()
                        End If
                    Loop While Cad.ObjectNext()
                End If
                pages.Add(p)
            End While
        End Using
        Return pages
    End Function

    ''' <summary>
    ''' A member's outline: a closed rectangle as wide as its cross section (C-75 lying flat, 567)
    ''' and reaching down most of the page.
    ''' </summary>
    Private Shared Function IsMemberOutline(line As Cad.Vector()) As Boolean
        Return line.Length = 5 AndAlso line(0).Equals(line(4)) AndAlso
               Math.Abs(line.Max(Function(v) v.x) - line.Min(Function(v) v.x) - 567) < 1 AndAlso
               line.Max(Function(v) v.y) - line.Min(Function(v) v.y) > 8000
    End Function

    <Fact>
    Public Sub MembersComeOutAsPageDrawingsAPlateListAndPieceRecords()
        Dim r = AllMembers.Value
        Assert.Empty(r.Messages)
        Assert.EndsWith("machining.man", r.ActiveDocument)
        Assert.StartsWith("出図", r.Rdpr)

        ' Page 1: the page header, then members 1 and 2, each with its outline, its positions on
        ' both faces, the numbers of its plates and its header along the column, all on the page.
        Dim first = r.Pages(0)
        Assert.Equal("試験工事 A- 1 001page", first.Name)
        Assert.Contains(first.Texts, Function(t) t.Text.StartsWith("  試験工事") AndAlso t.Text.Contains("A通り") AndAlso
                                                 t.Text.Contains("納期=2026/12/24    塗装=錆止    Page.001"))
        Assert.Equal(2, first.Lines.Where(AddressOf IsMemberOutline).Count())
        For Each label In {"100", "1150", "2200", "600", "p:2", "p:4", "1700", "900", "p:1",
                          "合番", "A- 1", "A- 2", "型鋼名", "C-75x45x15x2.3", "通常", "P1", "φ18", "2300mm", "←左"}
            Assert.True(first.Has(label), label)
        Next
        Assert.All(first.Texts, Sub(t) Assert.True(t.At.x > 0, t.Text))

        ' The plate list: a cell for each type counted, none for the built-in RP nobody uses.
        Dim plates = r.Pages.Last()
        Assert.Equal("試験工事 A- 9 007page", plates.Name)
        Assert.Contains(plates.Texts, Function(t) t.Text.Contains("A通り  プレートリスト   納期=2026/12/24   Page.007"))
        Assert.Equal({"P:1", "P:2", "P:4", "P:5"},
                     plates.Texts.Select(Function(t) t.Text).Where(Function(t) t.StartsWith("P:")))
        Assert.True(plates.Has("4個"))

        Assert.Equal({"L 50/W 90/H 30/P 0, 1", "PL 6/W 90/H 30/P 0, 4", "RP 6/W 60/H 30/P 0, 0",
                      "PL 6/W 90/H 30/P 60, 1", "PL 6/W 60/H 30/P 0, 1"}, r.PieceRecords)
        Assert.Equal(r.PieceRecords.Select(Function(l) l.Substring(0, l.IndexOf(","))), r.DefaultPieceRecords)
    End Sub

    <Fact>
    Public Sub PagesBreakForProcessedMembersFullColumnsSteelAndPackingAndHeadersCountTheMaterials()
        Dim r = AllMembers.Value
        ' 2 and 3 have no process type: 2 shares page 1 with 1, 3 starts a page as the two columns
        ' are full, 4 as its steel differs; 5 (まぐさ) joins 4; 6 and 7 are processed; 9 is packed
        ' apart.
        Dim members = r.Pages.Take(6).Select(
            Function(p) String.Join(" ", p.Texts.Select(Function(t) t.Text).Where(Function(t) t.StartsWith("A- "))))
        Assert.Equal({"A- 1 A- 2", "A- 3", "A- 4 A- 5", "A- 6", "A- 7", "A- 9"}, members)

        ' RDNU pieces, as 本(台) with the pieces of one set when the member has a lintel (ROBJ) or
        ' a 2-material steel: 5 has its lintel piece, 6 is 2CW and its 3D partner has a lintel, 7
        ' is 2CW.
        Assert.True(r.Pages(0).Has("2本"))
        Assert.True(r.Pages(2).Has("2本(1台)"))
        Assert.True(r.Pages(3).Has("3本(1台)"))
        Assert.True(r.Pages(4).Has("2本(1台)"))
    End Sub

    <Fact>
    Public Sub APlateTypePastTheHundredthIsReportedAndNotCounted()
        File.WriteAllLines(DefaultPieceRecordFile,
                           Enumerable.Range(1, 99).Select(Function(i) "PL 9/W " & i & "/H 30/P 0").Append("PL 6/W 90/H 30/P 0"))
        Using s As New ProgramSession("machining.man")
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuoutputSketch)
            ' Member 1's left plate, member 2's angle piece and 5's lintel piece are new types.
            Assert.Equal({"合番A- 1", "合番A- 2", "合番A- 5"},
                         s.Dialogs.Messages.Select(Function(m) m.Substring(0, m.IndexOf("の"))))
            Dim records = File.ReadAllLines(Path.ChangeExtension(s.DrawingPath, ".pcs"))
            Assert.Equal(100, records.Length)
            Assert.Equal("PL 6/W 90/H 30/P 0, 4", records.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ADefaultPlateFileIsReadUpToItsHundredthLine()
        File.WriteAllLines(DefaultPieceRecordFile, Enumerable.Range(1, 101).Select(Function(i) "PL 9/W " & i & "/H 30/P 0"))
        Using s As New ProgramSession("machining.man")
            s.SelectObjects("FS:**")
            s.Click(s.Form.mnuoutputSketch)
            Assert.Equal(100, File.ReadAllLines(Path.ChangeExtension(s.DrawingPath, ".pcs")).Length)
        End Using
    End Sub

    <Fact>
    Public Sub UpToFourPagesGetNoPlateListAndNoPieceRecords()
        File.Delete(DefaultPieceRecordFile)
        Using s As New ProgramSession("machining.man")
            s.SelectObjects("FS:C:45:**")
            s.Click(s.Form.mnuoutputSketch)
            Assert.Equal({"試験工事 A- 1 001page", "試験工事 A- 3 002page"}, ReadPages().Select(Function(p) p.Name))
            Assert.False(File.Exists(Path.ChangeExtension(s.DrawingPath, ".pcs")))
            Assert.False(File.Exists(DefaultPieceRecordFile))
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptySelectionListIsRefused()
        Using s As New ProgramSession("machining.man")
            s.Click(s.Form.mnuoutputSketch)
            Assert.Equal({"選択リストになにもありません"}, s.Dialogs.Messages)
            Assert.Empty(ReadPages())
        End Using
    End Sub

End Class
