Imports System.Text.RegularExpressions

''' <summary>
''' 加工: NC data (NCデータ), nesting from stock lengths (定尺からの取合い) and the text output of
''' the member list, on nc.man after sorting and numbering: A1..A3 (layer FS-A, links 1..3, A1
''' composed into B), B (FS-A, link 4), C (FS-B, link 6), the K section K (FS-B, link 7) and the
''' double member D, 2CB (FS-B, link 8).
''' </summary>
Public Class NcAndNestingTests

    ''' <summary>
    ''' nc.man sorted and numbered (RDAI: A 4, B 5, C 2, K 3, D 1; A1 and A2 counted "C"), its
    ''' FS: members listed and all selected.
    ''' </summary>
    Private Shared Function Numbered() As ProgramSession
        ' Opens nc.man, then sorts all members before numbering them, the same order the
        ' part-number tests use, and finally selects every FS member so that the NC, nesting and
        ' text jobs find a filled selection list.
        Dim s As New ProgramSession("nc.man")
        s.Click(s.Form.mnuAibanAll)
        s.Click(s.Form.mnuAiban)
        ' Without this selection each job only reports that its list is empty, as the password
        ' test at the end shows.
        s.SelectObjects("FS:**")
        Return s
    End Function

    ''' <summary>
    ''' Checks the whole NC output: one file per section index, each with the same header, packing
    ''' records and end marker, and the attributes written back to the members.
    ''' </summary>
    <Fact>
    Public Sub NcDataWritesOneFilePerSectionWithThePackingsAndTheMembersRecords()
        Using s = Numbered()
            Dim dir = Path.GetDirectoryName(s.DrawingPath)
            ' The name handed to the save dialog gets a two-digit section index in front, so
            ' SITE.bzd becomes 03SITE.bzd for C and 2CB, and 01SITE.BKD for K.
            s.Dialogs.Files.Enqueue(Path.Combine(dir, "SITE.bzd"))
            s.Click(s.Form.mnuNCout)
            ' Ordinal ordering fixes the compared order; the directory holds only these three
            ' outputs and the drawing itself.
            Assert.Equal({"01SITE.BKD", "03SITE.MCA", "03SITE.bzd", "nc.man"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
            Dim head = {"#", "# 部材データ", "#"}
            Dim packings = {"X,0,NX201ﾖｳｾﾂ,", "X,1,NX201ｷﾘｱﾅ,", "X,2,NX202ｷﾘｱﾅ,", "#"}
            Dim tail = {"#", "E,****データ終了****,"}
            ' C-100x50x20x2.3 and 2CB-100x100x2.3 share section index 3.
            Dim bzd = File.ReadAllLines(Path.Combine(dir, "03SITE.bzd"))
            ' The first line carries the job and paint text, so it is matched loosely and the
            ' remaining lines are compared exactly.
            Assert.Matches("^#,NX2024-081出図.+錆止め$", bzd(0))
            ' Each B record gives length, count and mark, followed by its M position records: a
            ' 2300 member gets 40 and 2300 - 40 = 2260, and B (1800) also gets its 900 position
            ' with kind 4.
            Assert.Equal(head.Concat({"Z,3,"}).Concat(packings).Concat({
                "B,2300.000000,1,A,4=,0,", "M,40.000000,0,", "M,2260.000000,0,",
                "B,1800.000000,1,左<  A,5=,0,", "M,40.000000,0,", "M,1760.000000,0,", "M,900.000000,4,",
                "B,2300.000000,3,A, 4,1,", "M,40.000000,0,", "M,2260.000000,0,",
                "B,2000.000000,1,A,1+,0,", "M,40.000000,0,", "M,1960.000000,0,", "B,2000.000000,1,A,1+,0,",
                "B,2300.000000,1,A, 2,1,", "M,40.000000,0,", "M,2260.000000,0,"}).Concat(tail), bzd.Skip(1))
            ' K is alone in section 0, and its M records carry a second coordinate of 25.
            Dim bkd = File.ReadAllLines(Path.Combine(dir, "01SITE.BKD"))
            Assert.Equal(head.Concat({"Z,0,"}).Concat(packings).Concat({
                "B,1500.000000,1,A,3+,2,", "M,40.000000,25.000000,0,1,", "M,1460.000000,25.000000,0,1,"}).Concat(tail), bkd.Skip(1))
            Assert.Equal(Enumerable.Repeat("50.000000 0.000000", 6), File.ReadAllLines(Path.Combine(dir, "03SITE.MCA")).Skip(11).Take(6))
            ' A1 went out with B as welded and is "C" again.
            Assert.Equal({"C", "0"}, {Att(1, 1, "RDNU"), Att(1, 1, "RDWN")})
            ' Every member that went out has an RDPR history beginning with "NC", while A2,
            ' counted "C" and not composed, keeps the bare "未" checked below.
            For Each m In {(1, 1), (1, 3), (1, 4), (2, 6), (2, 7), (2, 8)}
                Assert.Matches("^NC.+,未$", Att(m.Item1, m.Item2, "RDPR"))
            Next
            Assert.Equal("未", Att(1, 2, "RDPR"))
        End Using
    End Sub

    ''' <summary>
    ''' A refused section or position is reported, and the rest still goes out.
    ''' </summary>
    <Fact>
    Public Sub NcDataReportsSectionsAndPositionsTheMachineCannotTake()
        Using s = Numbered()
            Dim dir = Path.GetDirectoryName(s.DrawingPath)
            ' K gets a section that the machine's section file does not list.
            SetAtt(2, 7, "RDMN", "K-40x40x2.3")
            ' A hole at 1900 lies past the end of B, which is 1800 long.
            SetAtt(1, 4, "RDHL", "1900.0,4,")
            s.Dialogs.Files.Enqueue(Path.Combine(dir, "SITE.bzd"))
            s.Click(s.Form.mnuNCout)
            Assert.Contains(s.Dialogs.Messages, Function(m) m.StartsWith("FS:K:50:01500mm:003(A- 3)のK-40x40x2.3は加工機の型鋼ファイルにありません。"))
            Assert.Contains("FS:C:50:01800mm:005 4の加工位置が異常です。(位置＝ 1900)", s.Dialogs.Messages)
            ' K was the only member in section 0, so refusing it leaves no BKD file at all.
            Assert.False(File.Exists(Path.Combine(dir, "01SITE.BKD")))
            Dim bzd = File.ReadAllLines(Path.Combine(dir, "03SITE.bzd"))
            ' B is still written, but without the position the machine cannot take.
            Assert.Contains("B,1800.000000,1,左<  A,5=,0,", bzd)
            Assert.DoesNotContain(bzd, Function(l) l.StartsWith("M,1900"))
            Assert.Matches("^NC.+,未$", Att(2, 7, "RDPR"))
        End Using
    End Sub

    <Fact>
    Public Sub NcDataTakesAMemberWithoutPackingAndKeepsALinkedMembersOwnCount()
        Using s = Numbered()
            Dim dir = Path.GetDirectoryName(s.DrawingPath)
            ' A1, linked to B, counted on its own; B with no packing.
            SetAtt(1, 1, "RDNU", " 2")
            ' An empty packing must not keep B out of the file.
            SetAtt(1, 4, "RDPA", "")
            s.Dialogs.Files.Enqueue(Path.Combine(dir, "SITE.bzd"))
            s.Click(s.Form.mnuNCout)
            ' The count set on A1 survives the job, unlike the default case where it is reset to
            ' "C".
            Assert.Equal({" 2", "0"}, {Att(1, 1, "RDNU"), Att(1, 1, "RDWN")})
            Assert.Contains("B,1800.000000,1,左<  A,5=,0,", File.ReadAllLines(Path.Combine(dir, "03SITE.bzd")))
        End Using
    End Sub

    ''' <summary>
    ''' packs.man carries thirteen packing kinds, one more than the twelve the warning names.
    ''' </summary>
    <Fact>
    Public Sub NcDataWarnsOfMoreThanTwelvePackingKinds()
        Using s As New ProgramSession("packs.man")
            s.SelectObjects("FS:**")
            Dim dir = Path.GetDirectoryName(s.DrawingPath)
            s.Dialogs.Files.Enqueue(Path.Combine(dir, "SITE.bzd"))
            s.Click(s.Form.mnuNCout)
            Assert.Contains(s.Dialogs.Messages, Function(m) m.StartsWith("梱包の数が１２種類を越えているので"))
            ' The warning does not drop any kind: all 13 X records are still written.
            Assert.Equal(13, File.ReadAllLines(Path.Combine(dir, "03SITE.bzd")).Count(Function(l) l.StartsWith("X,")))
        End Using
    End Sub

    ''' <summary>
    ''' Nesting with the default answers, which keep the ten metre limit.
    ''' </summary>
    <Fact>
    Public Sub NestingCutsTheSelectedFromStockLengthsWritesTheMixFileAndPrintsTheList()
        Using s = Numbered()
            ' The start time is taken so the PDF printed by this job can be found afterwards.
            Dim start = Date.Now
            s.Click(s.Form.mnuSorting)
            ' Each mix line gives the section and stock, the pieces with their part numbers, what
            ' is left, then layer and link: 4 × 2300 = 9200 leaves 800 of 10000; 2000 + 2000 +
            ' 1800 = 5800 leaves 4200; 6000 - 1500 leaves 4500.
            Assert.Equal({"C-100x50x20x2.3/定尺10m:001, 2300(A- 2)+ 2300(A- 4)+ 2300(A- 4)+ 2300(A- 4)  残 800, 2, 6",
                          "C-100x50x20x2.3/定尺10m:002, 2000(A- 1)+ 2000(A- 1)+ 1800(A- 5)  残 4200, 2, 8",
                          "K-50x50x2.3/定尺06m:003, 1500(A- 3)  残* 4500, 2, 7"}, File.ReadAllLines(Path.ChangeExtension(s.DrawingPath, ".mix")))
            ' RDST holds each member's stock number, which matches the numbers on the mix lines.
            Assert.Equal({" 1", " 1", " 1", " 2", " 1", " 3", " 2"}, {(1, 1), (1, 2), (1, 3), (1, 4), (2, 6), (2, 7), (2, 8)}.Select(Function(m) Att(m.Item1, m.Item2, "RDST")))
            Assert.Equal(" 2", Att(2, 8, "RDSt"))
            ' The object list keeps what the first pass left for the second.
            Assert.Equal({"K-50x50x2.3,01500 , 2, 7"}, s.Form.ObjList.Items.Cast(Of String)())
            ' Collapsing runs of whitespace makes the layout-mode text comparable regardless of
            ' column spacing.
            Dim printed = Regex.Replace(PdfText(PrintedPdf(start), "-layout"), "\s+", " ")
            Assert.Contains("NX2024-0815工区 A通り 納期=2024/05/31 塗装=錆止め 梱包=1 Page. 1", printed)
            Assert.Contains("ファイル名：" & s.DrawingPath & " C-100x50x20x2.3 実質総延長： 15,001mm K-50x50x2.3 実質総延長： 1,500mm", printed)
            Assert.Contains("C-100x50x20x2.3 定尺： 6m 1本 定尺：10m 1本 定尺総延長 = 16,000mm K-50x50x2.3 定尺： 2m 1本 定尺総延長 = 2,000mm", printed)
        End Using
    End Sub

    ''' <summary>
    ''' Answering No to the question with a No button lifts the ten metre limit; every other dialog
    ''' is cancelled.
    ''' </summary>
    <Fact>
    Public Sub NestingWithoutTheTenMetreLimitCutsFromTwelveMetreStock()
        Using s = Numbered()
            s.Dialogs.Answer = Function(f) If(f.Controls.OfType(Of Button)().Any(Function(b) b.Text = "No"), DialogResult.No, DialogResult.Cancel)
            s.Click(s.Form.mnuSorting)
            ' 4 × 2300 + 2000 = 11200 leaves 800 of 12000, and 2000 + 1800 = 3800 leaves 8200.
            Assert.Equal({"C-100x50x20x2.3/定尺12m:001, 2300(A- 2)+ 2300(A- 4)+ 2300(A- 4)+ 2300(A- 4)+ 2000(A- 1)  残 800, 2, 6",
                          "C-100x50x20x2.3/定尺12m:002, 2000(A- 1)+ 1800(A- 5)  残 8200, 2, 8",
                          "K-50x50x2.3/定尺06m:003, 1500(A- 3)  残* 4500, 2, 7"}, File.ReadAllLines(Path.ChangeExtension(s.DrawingPath, ".mix")))
            ' D stays in stock 2, but its RDSt changes from " 2" to " 1".
            Assert.Equal({" 2", " 1"}, {Att(2, 8, "RDST"), Att(2, 8, "RDSt")})
        End Using
    End Sub

    <Fact>
    Public Sub TextOutputWritesThirtyLinesForEachMemberNotCountedC()
        Using s = Numbered()
            s.Click(s.Form.mnuScadule)
            Dim lines = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(s.DrawingPath), "NX2024-0815工区A.fsp"))
            ' The file is cut into blocks of 30 lines, one block per member.
            Dim members = Enumerable.Range(0, lines.Length \ 30).Select(Function(i) lines.Skip(i * 30).Take(30).ToArray()).ToArray()
            ' 150 lines = 5 members × 30: A1 and A2, counted "C", are left out.
            Assert.Equal(150, lines.Length)
            Assert.Equal({"FS:C:50:02300mm:004", "FS:C:50:01800mm:005", "FS:2CB:100:02000mm:001", "FS:C:50:02300mm:002", "FS:K:50:01500mm:003"}, members.Select(Function(m) m(24)))
            ' B's block shows the values sorting decoded, its count, its dates, and its name and
            ' number again near the end.
            Assert.Equal({"NX2024-0815工区", "C-100x50x20x2.3", "左", "A", " 5", " 1", "上", "40.0,1,1760.0,1,", "900.0,4,", "1.00000",
                          "1", "未", "通常", "1800.0", "4.06", "2024/05/31", "16.65", "錆止め", " 1", "",
                          "", "", "", "", "FS:C:50:01800mm:005", "試験鉄工所", "5", "", "", ""}, members(1))
        End Using
    End Sub

    <Fact>
    Public Sub TheJobsAskForMembersFirstAndNcDataForThePassword()
        Using s As New ProgramSession("nc.man")
            ' The stored password is saved and then cleared, so the first job must ask for it.
            Dim password = userPassword
            Dim asked = 0
            userPassword = ""
            s.Dialogs.Answer = Function(f)
                                   Dim key = TryCast(f, FrmKey)
                                   If key Is Nothing Then Return DialogAnswerer.AcceptButtonResult(f)
                                   ' Only the first key dialog is answered; OK on it is expected
                                   ' to set userPassword again, and any later dialog returns None.
                                   If asked = 0 Then key.TxtPwd.Text = password : key.CmdOK.PerformClick()
                                   asked += 1
                                   Return DialogResult.None
                               End Function
            Dim before = s.Dialogs.Messages.Count
            For Each item In {s.Form.mnuNCout, s.Form.mnuSorting, s.Form.mnuScadule}
                s.Click(item)
            Next
            ' At least one job asked for the password, and the typed value ended up back in
            ' userPassword.
            Assert.NotEqual(0, asked)
            Assert.Equal(password, userPassword)
            ' With nothing selected, each job reports in the order it was clicked.
            Assert.Equal({"選択リストにＮＣデータを作成する胴縁を入れてください。", "取り合いをかける胴縁を選択してください。",
                          "選択リストにテキスト出力する胴縁を入れてください。"}, s.Dialogs.Messages.Skip(before))
        End Using
    End Sub

End Class
