Imports Dravarel.MGDS

''' <summary>
''' The printed lists: the selection list, the member list and its .sum file, the cutting and
''' hole detail list and the packing list, each read back from the PDF it printed.
''' printlists.man holds FS members as sorting and numbering leave them.
''' </summary>
Public Class PrintedListsTests

    ''' <summary>
    ''' Clicks a list's menu item and returns the printed pages, found by a text only that list
    ''' prints.
    ''' </summary>
    Private Function Print(s As ProgramSession, item As ToolStripMenuItem, mark As String) As String()
        Dim since = Date.Now
        s.Click(item)
        Assert.Empty(s.Dialogs.Messages)
        pdf = PrintedPdf(since, mark)
        Assert.NotNull(pdf)
        Dim pages = PdfText(pdf, "-layout").Split(ChrW(12))
        Return pages.Take(pages.Length - 1).ToArray()
    End Function

    ' The PDF printed last.
    Private pdf As String

    ''' <summary>
    ''' The lines of a page with text, trimmed.
    ''' </summary>
    Private Shared Function Lines(page As String) As String()
        Return page.Split({vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim()).Where(Function(l) l <> "").ToArray()
    End Function

    <Fact>
    Public Sub SelectionListPrintsEachRowOnALineUnderTheHeader()
        Using s As New ProgramSession("printlists.man")
            s.SelectObjects("FS:**")
            Dim pages = Print(s, s.Form.mnuWarning, s.DrawingPath)

            Assert.Single(pages)
            Dim l = Lines(pages(0))
            Assert.Matches("^加工情報 +" & Text.RegularExpressions.Regex.Escape(s.DrawingPath) & " +Page\.1$", l(0))
            Assert.Equal({"FS-A,FS:C:45:01500mm:003(A- 3), 1, 4", "FS-A,FS:C:45:01800mm:Warning:002(A- 2), 1, 3",
                          "FS-A,FS:C:45:02300mm:001(A- 1), 1, 1", "FS-A,FS:C:45:02300mm:001(A- 1), 1, 2",
                          "FS-A,FS:C:50:03000mm:004(A- 4), 1, 5"}, l.Skip(1).ToArray())
            ' One blank line after the header, then the rows one to a line, the longer one too:
            ' the tops of the header and the rows lie 2, 1, 1, 1, 1 line heights apart.
            Dim tops = Text.RegularExpressions.Regex.Matches(PdfText(pdf, "-bbox"), "yMin=""([\d.]+)"".*>(加工情報|FS-A,)").Cast(Of Text.RegularExpressions.Match).Select(Function(m) CDbl(m.Groups(1).Value)).ToArray()
            Assert.Equal({2.0, 1, 1, 1, 1}, tops.Skip(1).Select(Function(y, i) Math.Round((y - tops(i)) / (tops(3) - tops(2)), 2)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub MemberListPrintsAPageAPackingWithSubtotalsAndTotalsAndWritesTheSumFile()
        Using s As New ProgramSession("printlists.man")
            s.SelectObjects("FS:**")
            Dim pages = Print(s, s.Form.mnuProcessList, s.DrawingPath)

            Assert.Equal(2, pages.Length)
            Dim p1 = Lines(pages(0)), p2 = Lines(pages(1))
            Assert.Matches("^試験工事 +A通り +納期=2027/01/20 +塗装=錆止め +梱包=P1 +Page\. 1$", p1(0))
            Assert.Equal("ファイル名：" & s.DrawingPath, p1(1))
            Assert.Equal("C-75x45x15x2.3", p1(2))
            ' The group of two prints once with its count; the "C" member is left out.
            Assert.Matches("^<-右方向 +A- 1 +2300\.0mm +2本 +切孔 +19\.64Kg$", p1(3))
            Assert.Matches("^<-左方向 +A- 2 +1800\.0mm +1本 +ﾋﾟｰｽ=2 +7\.70Kg$", p1(4))
            Assert.Matches("^<-右方向 +A- 3 +1500\.0mm +1本 +切孔 +6\.41Kg$", p1(5))
            Assert.Matches("^-+$", p1(6))
            Assert.Matches("^小計 +7900\.0mm +4本 +ﾋﾟｰｽ=2 +33\.75Kg ﾎﾞﾙﾄ=10$", p1(7))
            Assert.Equal(8, p1.Length)

            Assert.Matches("梱包=P2 +Page\. 2$", p2(0))
            Assert.Equal("C-100x50x20x2.3", p2(2))
            Assert.Matches("^<-右方向 +A- 4 +3000\.0mm +1本 +切孔 +12\.19Kg$", p2(3))
            Assert.Matches("^小計 +3000\.0mm +1本 +ﾋﾟｰｽ=0 +12\.19Kg ﾎﾞﾙﾄ=3$", p2(5))
            Assert.Matches("^計:C-75x45x15x2\.3 +7,900\.0mm +4本 +ﾋﾟｰｽ=2 +33\.75Kg +ﾎﾞﾙﾄ=10$", p2(6))
            Assert.Matches("^計:C-100x50x20x2\.3 +3,000\.0mm +1本 +ﾋﾟｰｽ=0 +12\.19Kg +ﾎﾞﾙﾄ=3$", p2(7))
            Assert.Matches("^合計 +総延長= 10,900\.0mm +総重量= 45\.94Kg$", p2(8))
            Assert.Matches("^全 2Page +出図：.+ +試験鉄工所$", p2(9))

            ' Per type: project, street, section, length, count, weight, pieces, bolts, right
            ' bolts, due date, paint, and the share of units with pieces (1 of 4 = 25 of 100).
            Dim sum = File.ReadAllLines(Path.ChangeExtension(s.DrawingPath, ".sum"))
            Assert.StartsWith("#物件名" & vbTab & "通り名" & vbTab & "型鋼名", sum(0))
            Assert.Equal({String.Join(vbTab, "試験工事", "A", "C-75x45x15x2.3", "7,900.0", "4", "33.75", " 2", " 10", " 0", "2027/01/20", "錆止め", " 25"),
                          String.Join(vbTab, "試験工事", "A", "C-100x50x20x2.3", "3,000.0", "1", "12.19", " 0", " 3", " 0", "2027/01/20", "錆止め", " 0")},
                         sum.Skip(1).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub CuttingListPrintsTheMembersWithoutPiecesWithHolesAndStampsThem()
        Using s As New ProgramSession("printlists.man")
            s.SelectObjects("FS:**")
            Dim pages = Print(s, s.Form.mnuCutAndHolelist, "＊＊＊加工データ")

            Assert.Equal(2, pages.Length)
            Dim p1 = Lines(pages(0))
            Assert.Matches("^試験工事 +A通り +納期=2027/01/20 +塗装=錆止め +梱包=P1 +Page\. 1$", p1(0))
            Assert.Matches("^＊＊＊加工データ +切断、孔あけのみ＊＊＊$", p1(1))
            Assert.Equal("C-75x45x15x2.3", p1(2))
            Assert.Matches("^<-右 A- 1 +2300\.0mm 2本 孔 100\.0,2200\.0, +->$", p1(3))
            Assert.Matches("^<-右 A- 3 +1500\.0mm 1本 孔 100\.0,1400\.0, +->$", p1(4))
            ' One subtotal for the section's two rows; packing P2 starts a page of its own.
            Assert.Matches("^小計 +6100\.0mm +3本 +26\.1Kg$", p1(6))
            Assert.Equal(7, p1.Length)
            Dim p2 = Lines(pages(1))
            Assert.Matches("梱包=P2 +Page\. 2$", p2(0))
            Assert.Equal("C-100x50x20x2.3", p2(2))
            Assert.Matches("^<-右 A- 4 +3000\.0mm 1本 孔 120\.0,1500\.0,2880\.0, +->$", p2(3))
            Assert.Matches("^小計 +3000\.0mm +1本 +12\.2Kg$", p2(5))
            Assert.Matches("^合計 +総延長= 9,100\.0mm +総重量= 38\.23Kg$", p2(6))
            Assert.Matches("^全 2Page +出図：.+ +試験鉄工所$", p2(7))

            ' The printed group head has its cut stamped in its history; the rest keep theirs.
            Assert.Equal({"切断", "未", "未", "切断", "切断"}, Enumerable.Range(1, 5).Select(Function(v) Strings.Left(Att(1, v, "RDPR"), 2)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub PackingListPrintsEachGroupWithItsCountUnderItsPacking()
        Using s As New ProgramSession("printlists.man")
            s.SelectObjects("FS:**")
            Dim pages = Print(s, s.Form.mnuPackingList, s.DrawingPath)

            Assert.Single(pages)
            Dim p = Lines(pages(0))
            Assert.Matches("^試験工事 +A通り +納期=2027/01/20 +塗装=錆止め +梱包=P1 +Page\. 1$", p(0))
            Assert.Matches("^ファイル名：" & Text.RegularExpressions.Regex.Escape(s.DrawingPath) & " +＊＊＊梱包リスト", p(1))
            Assert.Equal("梱包番号:P1", p(2))
            Assert.Matches("^C-75x45x15x2\.3 +A-1 +2300\.0mm\(全 2本\) +2本$", p(3))
            Assert.Matches("^C-75x45x15x2\.3 +A-2 +1800\.0mm\(全 1本\) +1本$", p(4))
            Assert.Matches("^C-75x45x15x2\.3 +A-3 +1500\.0mm\(全 1本\) +1本$", p(5))
            Assert.Matches("^------梱包P1 +小計 +4本$", p(6))
            Assert.Equal("梱包番号:P2", p(7))
            Assert.Matches("^C-100x50x20x2\.3 +A-4 +3000\.0mm\(全 1本\) +1本$", p(8))
            Assert.Matches("^------梱包P2 +小計 +1本$", p(9))
            Assert.Equal(10, p.Length)
            ' The counts stand in one column, a group's as well.
            Assert.Single(pages(0).Split(vbLf(0)).Where(Function(x) x.Contains("mm(全")).Select(Function(x) x.TrimEnd().Length).Distinct())
        End Using
    End Sub

    <Fact>
    Public Sub ALongListGoesOnOnANewPageUnderItsHeaderAndPageNumber()
        Using s As New ProgramSession("printlists-long.man")
            s.SelectObjects("FS:**")
            ' The selection list: 30 rows a page.
            Dim pages = Print(s, s.Form.mnuWarning, s.DrawingPath)
            Assert.Equal(2, pages.Length)
            Assert.Equal({31, 23}, pages.Select(Function(p) Lines(p).Length).ToArray())
            Assert.EndsWith("Page.2", Lines(pages(1))(0))
            Assert.Equal("FS-B,FS:C:45:01620mm:031(B-31), 1, 31", Lines(pages(1))(1))

            ' The member list: a page break once the page is nearly full repeats the header and
            ' the section; the section's subtotal comes at its end.
            pages = Print(s, s.Form.mnuProcessList, s.DrawingPath)
            Assert.Equal(2, pages.Length)
            Dim p1 = Lines(pages(0)), p2 = Lines(pages(1))
            Assert.Matches("^<-方向 +B-49 ", p1.Last())
            Assert.Matches("^B通り .+Page\. 2$", p2(0))
            Assert.Equal("C-75x45x15x2.3", p2(2))
            Assert.Matches("^<-方向 +B-50 ", p2(3))
            Assert.Matches("^小計 +79560\.0mm +52本 ", p2(7))
            Assert.StartsWith("全 2Page", p2.Last())
        End Using
    End Sub

    <Fact>
    Public Sub TheListsAskForMembersFirst()
        Using s As New ProgramSession("printlists.man")
            For Each item In {s.Form.mnuWarning, s.Form.mnuProcessList, s.Form.mnuCutAndHolelist, s.Form.mnuPackingList}
                s.Click(item)
            Next
            ' With rows in the selection list but nothing selected in the drawing.
            For Each item In {s.Form.mnuProcessList, s.Form.mnuCutAndHolelist, s.Form.mnuPackingList}
                s.SelectObjects("FS:**")
                Using conv As New Conversation
                    conv.Start()
                    Cad.DeselectAll()
                End Using
                s.Click(item)
            Next
            ' With rows in the selection list but the drawing closed in the CAD.
            s.SelectObjects("FS:**")
            Using conv As New Conversation
                conv.Start()
                Cad.CloseFile(Save.DoNotSave)
            End Using
            s.Click(s.Form.mnuWarning)
            Assert.Equal({"選択リストになにも入っていません", "選択リストに印刷したい胴縁を入れてください。", "選択リストに印刷したい胴縁を入れてください。", "選択リストに印刷したい胴縁を入れてください。",
                          "印刷する胴縁を選択状態にしてください", "印刷する胴縁を選択状態にしてください", "印刷する胴縁を選択状態にしてください"}, s.Dialogs.Messages.Take(7))
            Assert.EndsWith(" in Cad.GetSetData", s.Dialogs.Messages.Last())
        End Using
    End Sub

End Class
