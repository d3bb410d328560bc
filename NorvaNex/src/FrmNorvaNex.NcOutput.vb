Option Strict Off
Option Explicit On
Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    '' ----出図データ作成------

    Private Sub MnuNCout_Click(sender As Object, e As EventArgs) Handles mnuNCout.Click
        ' Builds one machining data file per section index from the listed FS members. Files stay
        ' open for the whole list and are closed together at the end. The drawing attributes are
        ' updated along the way.
        Dim afullpath As String
        ' wpath holds the chosen folder without a trailing separator. afullpath is rebuilt from it
        ' around the "--" placeholder name, so each section file can later stamp its two-digit
        ' index into that spot.
        Dim wpath As String
        Dim defName As String
        ' inode is reused in turn as the backslash search position in the default name, the index
        ' over the CAD selection and the index over the list items in the output pass. cpos is
        ' likewise reused for separator positions, parse positions in RDWL and RDHL, and the
        ' ".BZD" position, so its value carries nothing from one block to the next.
        Dim inode As Integer, cpos As Integer
        Dim k As Integer, kloop As Integer
        ' S9 is the VB file number of the section file being written. It starts at -1, and after a
        ' failed lookup it still holds the previous file's number. Sno1Flg, not S9, decides
        ' whether a member's records may be written.
        Dim S9 As Integer
        Dim tpos As Integer, vpos As Integer
        Dim itemStr As String
        Dim number As String = ""
        Dim hyoka As String = ""
        Dim buzKIG As String = ""
        Dim buhanh As String = ""
        Dim buzu As String = ""
        Dim H_buzNO As String = ""
        Dim ksNO As String = ""
        Dim ATpos As String = ""
        Dim buzufu1 As String = ""
        Dim naibu As String = ""
        Dim tougi As String = ""
        Dim Busize As String = ""
        Dim コメント As String = ""
        Dim 第一孔位置 As String = ""
        Dim 出図情報 As String = ""
        Dim By_JOU_hassei As String = ""
        Dim 加工位置2 As String = ""
        Dim 加工位置3 As String = ""
        ' CNTL2 is the weld state in the output pass. cloop holds the position of the comma that
        ' ends a position field while a list is parsed.
        Dim CNTL2 As Integer, cloop As Integer
        ' wariN is the position text of one item and CRtougi its code, which is mapped before
        ' writing. tokuK is the whole list being parsed, so one loop body serves every attribute
        ' list.
        Dim wariN As String, CRtougi As String, tokuK As String
        Dim CNTL As Integer
        ' EN is the parsed position and is used only for the range check; the written position is
        ' formatted again from wariN. strO is the member length read from RDLG, and it is also the
        ' upper bound of that check.
        Dim EN As Single, strO As Single
        Dim BusizeU As String
        ' Each of the six C-family tables has 14 entries, indices 0 to 13. Row k holds the same
        ' depth and thickness in every table; for instance, row 5 is depth 120 with 2.3 in the C,
        ' 2CB and 2CC tables and in all three 2CW tables. That shared row is the section index
        ' that names the file and selects the settings values at the end.
        Dim Busizeアナ(13) As String
        Dim Busizeアナ1(13) As String
        Dim Busizeアナ4(13) As String
        Dim Busizeアナ2(13) As String
        Dim Busizeアナ3(13) As String
        Dim Busizeアナ5(13) As String
        ' Busizeアナ6 is sized 0 to 32 to line up with 型鋼ファイル番号1, but only indices 14 to 32 are
        ' filled. The K search starts at 14, so the unset low slots are never compared.
        Dim Busizeアナ6(32) As String
        ' There is one slot per section index: 0 to 13 for the C family and 14 to 32 for K
        ' sections. A slot holds an open VB file number or -1. Both the final loop and the Catch
        ' walk all 33 slots to close what is open.
        Dim 型鋼ファイル番号1(32) As Integer
        Dim Sno1Flg As Boolean = False
        ' Both distances stay 0 until a K section has been looked up. They are written into every
        ' K machining record of that section.
        Dim 軸端距離 As Double, 第2孔位置 As Double
        Dim outFile As String
        ' strbuf is the header text of a new file. Temp holds the flag part of one K record, and
        ' an empty Temp means that record is not written.
        Dim Temp As String, strbuf As String
        ' Holds the package names with their weld suffix. At most 13 are stored, in slots 0 to 12.
        ' Once 13 names exist, the search also reads slot 13, which is never filled, and slot 14
        ' is never touched.
        Dim 内部品名(14) As String
        Dim naibuCnt As Integer, j As Integer
        ' したSIZE holds the last package name handled, so a run of members with the same name skips
        ' the search. It is reset to "" wherever a fresh search has to be forced.
        Dim したSIZE As String
        Dim hitFlg As Boolean = False
        Dim pS As Integer, pE As Integer
        Dim fileTitle As String = ""
        ' ROBJ出図 is one parent's ROBJ and ROBJ累積 joins the ROBJ values of all parents. ROBJ子累積
        ' records the pairs whose RDNU was switched from "C" to " 1", so the Finally can switch
        ' exactly those back.
        Dim ROBJ出図 As String = ""
        Dim ROBJ累積 As String = ""
        Dim ROBJ子累積 As String = ""
        ' rpos, rpos1 and rpos2 walk a comma-separated pair list. rLay and rObj are the layer link
        ' and object link parsed from one pair.
        Dim rpos As Integer, rpos1 As Integer, rpos2 As Integer, rLay As Integer, rObj As Integer
        Dim subSize As String = ""
        ' 型鋼VB6対応 is set True at the start of each parsed item and turned False by a position out
        ' of range. It gates the main record of that item.
        Dim 型鋼VB6対応 As Boolean = False
        Dim Mizo As String = ""
        Dim htusyu As String = ""
        Dim loc1 As Integer, loc2 As Integer
        Dim lname As String, rse As String, obj_name1 As String
        Dim mo As Integer

        CheckPassword()

        If SelList.Items.Count = 0 Then
            MsgBox("選択リストにＮＣデータを作成する胴縁を入れてください。")
            Exit Sub
        End If

        '中止フラグOFF
        loopfinish = False

        ' The title is set back to editFilename after the conversation block, both on the normal
        ' path and when the dialog is cancelled.
        Text = "ＮＣデータ出力 実行中"

        ' Only exact text equality counts as a match in the lookup. A section written with other
        ' spacing or case, such as "C-100X50X20X2.3", is reported as missing.
        Busizeアナ(0) = "C-75x45x15x1.6"
        Busizeアナ(1) = "C-75x45x15x2.3"
        Busizeアナ(2) = "C-100x50x20x1.6"
        Busizeアナ(3) = "C-100x50x20x2.3"
        Busizeアナ(4) = "C-100x50x20x3.2"
        Busizeアナ(5) = "C-120x60x20x2.3"
        Busizeアナ(6) = "C-120x60x20x3.2"
        Busizeアナ(7) = "C-125x50x20x2.3"
        Busizeアナ(8) = "C-125x50x20x3.2"
        Busizeアナ(9) = "C-150x50x20x2.3"
        Busizeアナ(10) = "C-150x50x20x3.2"
        Busizeアナ(11) = "C-150x65x20x2.3"
        Busizeアナ(12) = "C-150x65x20x3.2"
        Busizeアナ(13) = "C-150x75x20x3.2"

        ' In each 2CB row the second dimension is twice the flange of the C row at the same index.
        ' For example, row 7 pairs C-125x50 with 2CB-125x100, and row 11 pairs C-150x65 with
        ' 2CB-150x130.
        Busizeアナ1(0) = "2CB-75x90x1.6"
        Busizeアナ1(1) = "2CB-75x90x2.3"
        Busizeアナ1(2) = "2CB-100x100x1.6"
        Busizeアナ1(3) = "2CB-100x100x2.3"
        Busizeアナ1(4) = "2CB-100x100x3.2"
        Busizeアナ1(5) = "2CB-120x120x2.3"
        Busizeアナ1(6) = "2CB-120x120x3.2"
        Busizeアナ1(7) = "2CB-125x100x2.3"
        Busizeアナ1(8) = "2CB-125x100x3.2"
        Busizeアナ1(9) = "2CB-150x100x2.3"
        Busizeアナ1(10) = "2CB-150x100x3.2"
        Busizeアナ1(11) = "2CB-150x130x2.3"
        Busizeアナ1(12) = "2CB-150x130x3.2"
        Busizeアナ1(13) = "2CB-150x150x3.2"

        ' Together with the two 2CW tables below, this gives three accepted widths per row, such
        ' as 96, 99 and 94 for depth 75. Any of them maps to the same row index and so to the same
        ' output file.
        Busizeアナ4(0) = "2CW-75x96x1.6"
        Busizeアナ4(1) = "2CW-75x96x2.3"
        Busizeアナ4(2) = "2CW-100x106x1.6"
        Busizeアナ4(3) = "2CW-100x106x2.3"
        Busizeアナ4(4) = "2CW-100x106x3.2"
        Busizeアナ4(5) = "2CW-120x126x2.3"
        Busizeアナ4(6) = "2CW-120x126x3.2"
        Busizeアナ4(7) = "2CW-125x106x2.3"
        Busizeアナ4(8) = "2CW-125x106x3.2"
        Busizeアナ4(9) = "2CW-150x106x2.3"
        Busizeアナ4(10) = "2CW-150x106x3.2"
        Busizeアナ4(11) = "2CW-150x136x2.3"
        Busizeアナ4(12) = "2CW-150x136x3.2"
        Busizeアナ4(13) = "2CW-150x156x3.2"

        ' The 2CC rows repeat the dimensions of the 2CB rows at the same index. Only the prefix
        ' differs, and the prefix later picks the output branch.
        Busizeアナ2(0) = "2CC-75x90x1.6"
        Busizeアナ2(1) = "2CC-75x90x2.3"
        Busizeアナ2(2) = "2CC-100x100x1.6"
        Busizeアナ2(3) = "2CC-100x100x2.3"
        Busizeアナ2(4) = "2CC-100x100x3.2"
        Busizeアナ2(5) = "2CC-120x120x2.3"
        Busizeアナ2(6) = "2CC-120x120x3.2"
        Busizeアナ2(7) = "2CC-125x100x2.3"
        Busizeアナ2(8) = "2CC-125x100x3.2"
        Busizeアナ2(9) = "2CC-150x100x2.3"
        Busizeアナ2(10) = "2CC-150x100x3.2"
        Busizeアナ2(11) = "2CC-150x130x2.3"
        Busizeアナ2(12) = "2CC-150x130x3.2"
        Busizeアナ2(13) = "2CC-150x150x3.2"

        Busizeアナ3(0) = "2CW-75x99x1.6"
        Busizeアナ3(1) = "2CW-75x99x2.3"
        Busizeアナ3(2) = "2CW-100x109x1.6"
        Busizeアナ3(3) = "2CW-100x109x2.3"
        Busizeアナ3(4) = "2CW-100x109x3.2"
        Busizeアナ3(5) = "2CW-120x129x2.3"
        Busizeアナ3(6) = "2CW-120x129x3.2"
        Busizeアナ3(7) = "2CW-125x109x2.3"
        Busizeアナ3(8) = "2CW-125x109x3.2"
        Busizeアナ3(9) = "2CW-150x109x2.3"
        Busizeアナ3(10) = "2CW-150x109x3.2"
        Busizeアナ3(11) = "2CW-150x139x2.3"
        Busizeアナ3(12) = "2CW-150x139x3.2"
        Busizeアナ3(13) = "2CW-150x159x3.2"

        Busizeアナ5(0) = "2CW-75x94x1.6"
        Busizeアナ5(1) = "2CW-75x94x2.3"
        Busizeアナ5(2) = "2CW-100x104x1.6"
        Busizeアナ5(3) = "2CW-100x104x2.3"
        Busizeアナ5(4) = "2CW-100x104x3.2"
        Busizeアナ5(5) = "2CW-120x124x2.3"
        Busizeアナ5(6) = "2CW-120x124x3.2"
        Busizeアナ5(7) = "2CW-125x104x2.3"
        Busizeアナ5(8) = "2CW-125x104x3.2"
        Busizeアナ5(9) = "2CW-150x104x2.3"
        Busizeアナ5(10) = "2CW-150x104x3.2"
        Busizeアナ5(11) = "2CW-150x134x2.3"
        Busizeアナ5(12) = "2CW-150x134x3.2"
        Busizeアナ5(13) = "2CW-150x154x3.2"

        ' The K index also picks the end distance and the second-hole distance in the Select Case
        ' below, through kloop - 13.
        Busizeアナ6(14) = "K-50x50x2.3"
        Busizeアナ6(15) = "K-50x50x3.2"
        Busizeアナ6(16) = "K-60x60x2.3"
        Busizeアナ6(17) = "K-75x45x2.3"
        Busizeアナ6(18) = "K-75x75x2.3"
        Busizeアナ6(19) = "K-75x75x3.2"
        Busizeアナ6(20) = "K-100x50x2.3"
        Busizeアナ6(21) = "K-100x50x3.2"
        Busizeアナ6(22) = "K-100x100x2.3"
        Busizeアナ6(23) = "K-100x100x3.2"
        Busizeアナ6(24) = "K-100x100x4.5"
        Busizeアナ6(25) = "K-100x100x6.0"
        Busizeアナ6(26) = "K-125x75x2.3"
        Busizeアナ6(27) = "K-125x75x3.2"
        Busizeアナ6(28) = "K-125x125x3.2"
        Busizeアナ6(29) = "K-125x125x4.5"
        Busizeアナ6(30) = "K-150x75x3.2"
        Busizeアナ6(31) = "K-150x150x3.2"
        Busizeアナ6(32) = "K-150x150x4.5"
        ' BusizeU is the previous member's section. Because it starts at "", a first member with
        ' an empty RDMN skips the lookup, keeps Sno1Flg False and is reported as missing.
        BusizeU = "" ' Stringのクリア

        ' -1 marks an index with no open file.
        For inode = 0 To 32
            型鋼ファイル番号1(inode) = -1
        Next

        ' All CAD calls, including the restore loop after the dialog, run inside this
        ' conversation.
        Using env1 As New Dravarel.MGDS.Conversation() : env1.Start() 'VB2005上では必要！！
            ' The Catch closes the section files and rethrows, and the Finally undoes the
            ' linked-member marks. Both run inside the conversation, before it is disposed.
            Try
            ' S9 starts at -1, so no real file number is held before the first lookup.
            S9 = -1
            ' The dialog's default name is processStreetName when it is set, and "NCData"
            ' otherwise.
            defName = If(String.IsNullOrEmpty(processStreetName), "NCData", processStreetName)

            ' Long default names are cut back to the part after the last backslash. When there is
            ' no backslash, cpos keeps its starting value of 0 and the whole name is kept.
            If Len(defName) > 12 Then
                ' Example: "C:\Jobs\Street12345" has backslashes at 3 and 8, so cpos ends at 8 and
                ' the name becomes "Street12345". The search starts at position 2, so a backslash
                ' in position 1 is not seen.
                inode = 1
                Do
                    inode = InStr(inode + 1, defName, "\")
                    If inode <= 0 Then Exit Do
                    cpos = inode
                Loop
                defName = Microsoft.VisualBasic.Right(defName, Len(defName) - cpos)

            End If
            ' The dialog opens in ncPath, which holds the folder of the last confirmed save.
            Using filedlg As New SaveFileDialog
                filedlg.InitialDirectory = ncPath

                Application.DoEvents()

                filedlg.FileName = defName  '中に名前を入れる
                ' The filter the user picks is not read afterwards. The kind of file comes from
                ' the section instead: K files are forced to ".BKD", and settings files are
                ' written only when ".BZD" appears in the path.
                filedlg.Filter = "*.bzd|*.bzd|*.BKD|*.BKD" ' Filterプロパティの部分 
                Application.DoEvents()
                ' On Cancel nothing is listed, opened or changed, and the Finally finds ROBJ累積
                ' empty.
                If filedlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    '保存ボタン   実行していい場合
                    afullpath = filedlg.FileName
                    ' Finds the last folder separator. Everything left of it is the folder and everything
                    ' right of it is the file name.
                    pS = 0
                    Do
                        ' The search uses the platform's DirectorySeparatorChar, a backslash on
                        ' Windows, which matches the backslash used when the path is rebuilt
                        ' below.
                        pE = InStr(pS + 1, afullpath, IO.Path.DirectorySeparatorChar)
                        If pE = 0 Then Exit Do
                        pS = pE
                    Loop
                    ' ncPath keeps the chosen folder without its trailing backslash, and it is
                    ' used as the start folder of the next dialog.
                    ncPath = Microsoft.VisualBasic.Left(afullpath, pS - 1)
                    ' Example: "D:\NC\SITE.bzd" has its last separator at 6, giving ncPath "D:\NC"
                    ' and fileTitle "SITE.bzd".
                    fileTitle = Mid(afullpath, pS + 1)
                    ' Names longer than 10 characters lose their first two, so adding "--" keeps
                    ' the length. Example: "ABCDEFGHIJ.bzd" becomes "--CDEFGHIJ.bzd".
                    If Len(fileTitle) > 10 Then
                        fileTitle = Microsoft.VisualBasic.Right(fileTitle, Len(fileTitle) - 2)
                    End If
                    ' A short name is kept whole. Example: "NCData.bzd" has 10 characters, so
                    ' nothing is cut, and it becomes "--NCData.bzd".
                    fileTitle = "--" & fileTitle
                    wpath = ncPath
                    ' A three-character folder is joined without an added backslash.
                    If Len(wpath) = 3 Then
                        afullpath = wpath & fileTitle   'ドライブ名 パス名 ファイル名
                    Else
                        afullpath = wpath & "\" & fileTitle   'ドライブ名 パス名 ファイル名
                    End If
                    ' naibuCnt counts the package names collected in the first pass and later
                    ' becomes the last used index.
                    naibuCnt = 0
                    j = 0
                    したSIZE = ""

                    ' The list is rebuilt from the current drawing selection. The check at the
                    ' start only required the old list to be non-empty.
                    SelList.Items.Clear()
                    ' The array is created with upper bound selCount, one element more than the
                    ' loop reads, and GetObjSelections fills it.
                    Dim selCount As Integer = Dravarel.MGDS.Cad.GetNumSelObj()
                    selobjlist = New Dravarel.MGDS.Cad.ObjPair(selCount) {}
                    Dravarel.MGDS.Cad.GetObjSelections(selCount, selobjlist)

                    ' First pass: each selected FS object is listed with its links, its linked
                    ' members are listed and counted, and its package name is collected.
                    For inode = 0 To selCount - 1
                        Dravarel.MGDS.Cad.CurLayLink(selobjlist(inode).llink)
                        Dravarel.MGDS.Cad.CurObjLink(selobjlist(inode).vlink)
                        ' loc1 and loc2 read the current links back after they were set. Those
                        ' values go into the list entry, so the output pass can return to the same
                        ' object.
                        loc1 = Dravarel.MGDS.Cad.GetCurLayLink()
                        loc2 = Dravarel.MGDS.Cad.GetCurObjLink()
                        lname = HECad.GetCurLayName()

                        ' An object whose name does not start with "FS:" is skipped entirely. It
                        ' is not listed, its links are not followed and its package name is not
                        ' collected.
                        If Microsoft.VisualBasic.Left(HECad.GetCurObjName(), 3) = "FS:" Then
                            ''' ----部材データの抽出---------
                            Dravarel.MGDS.Cad.GetAttVal("RDNU", buhanh) : Dravarel.MGDS.Cad.GetAttVal("RDMN", buzu)
                            Dravarel.MGDS.Cad.GetAttVal("RDSN", H_buzNO) : Dravarel.MGDS.Cad.GetAttVal("RDAI", ksNO)
                            Dravarel.MGDS.Cad.GetAttVal("RDWN", By_JOU_hassei)
                            Dravarel.MGDS.Cad.GetAttVal("RCN4", number)

                            ' naibu gets RDPA here and becomes the package name once a suffix is
                            ' appended.
                            Dravarel.MGDS.Cad.GetAttVal("RDPA", naibu) : Dravarel.MGDS.Cad.GetAttVal("ROBJ", ROBJ出図)

                            ' A member counts as welded when RDWN is above 0, when it is a 2CB,
                            ' 2CW or 2CC section, or when ROBJ lists linked members. 1 - CNTL then
                            ' puts 0 for welded and 1 otherwise into the list entry.
                            If Val(By_JOU_hassei) > 0 Or Microsoft.VisualBasic.Left(buzu, 4) = "2CB-" Or Microsoft.VisualBasic.Left(buzu, 4) = "2CW-" Or Microsoft.VisualBasic.Left(buzu, 4) = "2CC-" Or Len(Trim(ROBJ出図)) > 1 Then
                                CNTL = 1
                                ' Because of the suffix, welded and non-welded members that share
                                ' one RDPA count as two package names.
                                naibu = naibu & "ﾖｳｾﾂ"
                            Else
                                CNTL = 0
                                naibu = naibu & "ｷﾘｱﾅ"
                            End If
                            ' Members marked "C" enter the list only through a parent's ROBJ. Only
                            ' sections starting with "C-", "2CB-", "2CW-", "2CC-" or "K-" are
                            ' listed.
                            If buhanh <> "C" Then
                                ' The C-family branch and the K branch add the same text. A
                                ' section of any other form, or an empty RDMN, is not listed.
                                If Microsoft.VisualBasic.Left(buzu, 2) = "C-" Or Microsoft.VisualBasic.Left(buzu, 4) = "2CB-" Or Microsoft.VisualBasic.Left(buzu, 4) = "2CW-" Or Microsoft.VisualBasic.Left(buzu, 4) = "2CC-" Then
                                    ' List entry: layer name, then mark/flag/4-digit number, then
                                    ' layer link and object link. For example the second field may
                                    ' read "12/0/0003". Later loops read the links from the third
                                    ' and fourth fields.
                                    SelList.Items.Add(lname & "," & Trim(H_buzNO) & "/" & Format(1 - CNTL, "0") & "/" & Format(Val(Trim(ksNO)), "0000") & "," & Str(loc1) & "," & Str(loc2)) '部材登録

                                ElseIf Microsoft.VisualBasic.Left(buzu, 2) = "K-" Then
                                    SelList.Items.Add(lname & "," & Trim(H_buzNO) & "/" & Format(1 - CNTL, "0") & "/" & Format(Val(Trim(ksNO)), "0000") & "," & Str(loc1) & "," & Str(loc2))

                                End If
                            End If

                            ' Linked members are listed with the parent's mark and number, and
                            ' always with flag 0.
                            If Len(ROBJ出図) > 1 Then
                                ' CNTL is forced to 1, so 1 - CNTL writes flag 0 for every linked
                                ' member, whatever the parent's own state was.
                                rpos = 0
                                CNTL = 1
                                ' ROBJ holds "layer,object," pairs; each turn reads two numbers
                                ' and moves past two commas. Example: "12,5,12,7," gives (12,5)
                                ' and then (12,7). The loop ends when no comma is left.
                                Do
                                    rpos1 = InStr(rpos + 1, ROBJ出図, ",")
                                    rpos2 = InStr(rpos1 + 1, ROBJ出図, ",")
                                    If rpos1 = 0 Then Exit Do
                                    ' The field taken by Mid includes its closing comma, where Val
                                    ' stops. Example for "12,5,": rpos1 = 3 and rpos2 = 5, so Mid
                                    ' gives "12," and "5,", which parse as 12 and 5.
                                    rLay = CInt(Val(Trim(Mid(ROBJ出図, rpos + 1, rpos1 - rpos))))
                                    rObj = CInt(Val(Trim(Mid(ROBJ出図, rpos1 + 1, rpos2 - rpos1))))
                                    rpos = rpos2

                                    ' This moves the current CAD object away from the parent. The
                                    ' parent values needed below were read before.
                                    Dravarel.MGDS.Cad.CurLayLink(rLay)
                                    Dravarel.MGDS.Cad.CurObjLink(rObj)
                                    rse = HECad.GetCurLayName()
                                    ' subSize, Mizo and htusyu are read from the linked member,
                                    ' not from the parent.
                                    Dravarel.MGDS.Cad.GetAttVal("RDMN", subSize)
                                    Dravarel.MGDS.Cad.GetAttVal("RDWN", Mizo)
                                    ' Each time a linked member is listed, its RDWN count goes up
                                    ' by one. The output pass then sees Val(RDWN) > 0 and treats
                                    ' it as welded. The restore loop after the dialog subtracts
                                    ' one for each occurrence of the same pair, so RDWN returns to
                                    ' its old value only when both loops read the same pairs.
                                    Mizo = CStr(CInt(Val(Mizo)) + 1)
                                    ' The counter is written back before RDNU is read, so it also
                                    ' rises for a linked member whose RDNU is not "C" and which is
                                    ' not listed. A member named in two parents' ROBJ rises twice
                                    ' and, when marked "C", is listed twice.
                                    Dravarel.MGDS.Cad.AttVal("RDWN", Mizo)
                                    Dravarel.MGDS.Cad.GetAttVal("RDNU", htusyu)

                                    ' Only linked members marked "C" are added from here.
                                    If htusyu = "C" Then
                                        If Microsoft.VisualBasic.Left(subSize, 2) = "C-" Or Microsoft.VisualBasic.Left(subSize, 4) = "2CB-" Or Microsoft.VisualBasic.Left(subSize, 4) = "2CW-" Or Microsoft.VisualBasic.Left(subSize, 4) = "2CC-" Then
                                            ' The entry carries the linked member's own layer name
                                            ' and links but the parent's mark and number. In the
                                            ' output pass it is therefore reached through its own
                                            ' links.
                                            SelList.Items.Add(rse & "," & Trim(H_buzNO) & "/" & Format(1 - CNTL, "0") & "/" & Format(Val(Trim(ksNO)), "0000") & "," & Str(rLay) & "," & Str(rObj)) '部材登録

                                        ElseIf Microsoft.VisualBasic.Left(subSize, 2) = "K-" Then
                                            SelList.Items.Add(rse & "," & Trim(H_buzNO) & "/" & Format(1 - CNTL, "0") & "/" & Format(Val(Trim(ksNO)), "0000") & "," & Str(rLay) & "," & Str(rObj))

                                        End If
                                    End If
                                Loop
                                ' Pairs from all parents are joined end to end, so each ROBJ value
                                ' must end with a comma. Without it, the last object of one value
                                ' and the first layer of the next run together into one number.
                                ROBJ累積 = ROBJ累積 & ROBJ出図
                            End If
                            If naibu <> したSIZE Then
                                hitFlg = False

                                ' Collects distinct package names with their suffix, at most 13 of
                                ' them (indices 0 to 12). したSIZE skips the search when a member
                                ' repeats the previous member's name.
                                For j = 0 To naibuCnt
                                    ' The loop also reads the unfilled slot at naibuCnt. It cannot
                                    ' match, because naibu always ends in a suffix.
                                    If 内部品名(j) = naibu Then
                                        hitFlg = True
                                        Exit For
                                    End If
                                Next j

                                ' With naibuCnt = 12, the thirteenth name goes into slot 12 and
                                ' naibuCnt becomes 13. From then on, new names are dropped.
                                If hitFlg = False AndAlso naibuCnt < 13 Then
                                    内部品名(naibuCnt) = naibu
                                    naibuCnt = naibuCnt + 1
                                End If

                            End If
                            したSIZE = naibu
                        End If
                    Next inode

                    ' This second walk over the accumulated pairs runs after every parent has been
                    ' listed. It readies the linked members for the output pass.
                    If Len(ROBJ累積) > 1 Then
                        rpos = 0
                        Do
                            rpos1 = InStr(rpos + 1, ROBJ累積, ",")
                            rpos2 = InStr(rpos1 + 1, ROBJ累積, ",")
                            If rpos1 = 0 Then Exit Do
                            rLay = CInt(Val(Trim(Mid(ROBJ累積, rpos + 1, rpos1 - rpos))))
                            rObj = CInt(Val(Trim(Mid(ROBJ累積, rpos1 + 1, rpos2 - rpos1))))
                            rpos = rpos2

                            Dravarel.MGDS.Cad.CurLayLink(rLay)
                            Dravarel.MGDS.Cad.CurObjLink(rObj)
                            ' Linked members carry RDNU "C", which keeps them out of the first
                            ' pass and out of the output pass. Setting " 1" here lets the output
                            ' pass write their records. The restore loop after the dialog sets "C"
                            ' back.
                            Dravarel.MGDS.Cad.GetAttVal("RDNU", htusyu)
                            ' A pair that appears twice in ROBJ累積 is recorded only once in
                            ' ROBJ子累積. On its second visit RDNU already reads " 1".
                            If htusyu = "C" Then
                                Dravarel.MGDS.Cad.AttVal("RDNU", " 1")
                                ' Each entry is wrapped in commas, such as ",12,5,". The integers
                                ' are joined without Str, so no space enters, and the restore step
                                ' searches for exactly this form.
                                ROBJ子累積 = ROBJ子累積 & "," & rLay & "," & rObj & ","
                            End If

                        Loop
                    End If

                    Application.DoEvents()

                    ' Str puts a leading space before the count shown in the label.
                    lblselno.Text = Str(SelList.Items.Count)

                    ' From here inode indexes SelList in the output pass.
                    inode = 0
                    したSIZE = ""
                    ' Shown once 13 names were collected. Further names were not stored, and their
                    ' members take the last index.
                    If naibuCnt >= 13 Then
                        MsgBox("梱包の数が１２種類を越えているので、選択する梱包の種類を分けてください" & vbCrLf &
               "とりあえずデータは出ますが梱包が入らない部分のデータはピタイチで第一孔がでません。")
                    End If
                    ' From here on naibuCnt is the last used index and the upper bound for the X
                    ' records and the package search. With no names it stays 0, and one X record
                    ' with an empty name is written.
                    If naibuCnt > 0 Then
                        ' Example: three collected names leave naibuCnt at 3, which becomes 2, so
                        ' the X records and the package search cover 0 to 2.
                        naibuCnt = naibuCnt - 1
                    End If
                    ' Second pass: each list item is made current, read, matched against the
                    ' section tables and written into its section's file. The list count is read
                    ' again on every turn.
                    Do While inode < SelList.Items.Count
                        itemStr = DirectCast(SelList.Items(inode), String)
                        ' tpos is the second comma and vpos the third, so the layer link is the
                        ' third field and the object link the fourth. The leading space that Str()
                        ' added is removed by Trim and Val.
                        tpos = InStr(InStr(itemStr, ",") + 1, itemStr, ",")
                        vpos = InStr(tpos + 1, itemStr, ",")
                        Dravarel.MGDS.Cad.CurLayLink(CInt(Val(Trim(Mid(itemStr, tpos + 1, vpos - tpos)))))
                        Dravarel.MGDS.Cad.CurObjLink(CInt(Val(Trim(Mid(itemStr, vpos + 1)))))
                        ' obj_name1 names the member in each message box below.
                        obj_name1 = HECad.GetCurObjName()

                        ' In this pass several variables hold other attributes than in the first
                        ' pass: buhanh is RDAI, buzu is RDNU and ksNO is RDWL.
                        Dravarel.MGDS.Cad.GetAttVal("RDDR", hyoka)
                        Dravarel.MGDS.Cad.GetAttVal("RDSN", buzKIG)
                        ' "E" becomes "_E" before it goes into the B records and messages, so the
                        ' padding check below counts it as 2 characters.
                        If buzKIG = "E" Then buzKIG = "_E"
                        Dravarel.MGDS.Cad.GetAttVal("RDAI", buhanh)
                        Dravarel.MGDS.Cad.GetAttVal("RDNU", buzu)
                        Dravarel.MGDS.Cad.GetAttVal("RDWL", ksNO)
                        Dravarel.MGDS.Cad.GetAttVal("RDHL", ATpos)
                        Dravarel.MGDS.Cad.GetAttVal("RDPA", buzufu1)
                        Dravarel.MGDS.Cad.GetAttVal("RDPR", tougi)
                        Dravarel.MGDS.Cad.GetAttVal("RDLG", コメント)
                        Dravarel.MGDS.Cad.GetAttVal("RDWN", By_JOU_hassei)

                        Dravarel.MGDS.Cad.GetAttVal("RDMN", Busize)
                        ' naibu and buzufu1 both read RDPA. naibu gets the suffix for the package
                        ' search, while buzufu1 is cut down to one letter.
                        Dravarel.MGDS.Cad.GetAttVal("RDPA", naibu)

                        Dravarel.MGDS.Cad.GetAttVal("RDLD", 第一孔位置)
                        Dravarel.MGDS.Cad.GetAttVal("RDPI", 出図情報)

                        ' Members still marked "C" get no machining records, but they still
                        ' receive the RDPR stamp below.
                        If buzu <> "C" Then '' 2009/10/19 追加

                            ' Val reads only the leading number of RDLG, so "3000mm" gives 3000
                            ' and text without a number gives 0. With 0, every positive position
                            ' fails the range check.
                            strO = CSng(Val(コメント))
                            ' The section lookup runs only when the section differs from the
                            ' previous item, so a run of members of one section reuses S9 and
                            ' Sno1Flg. A failed lookup therefore repeats its message for every
                            ' member in that run.
                            If Busize <> BusizeU Then
                                ' Sno1Flg and kloop start fresh for this lookup. kloop counts the
                                ' tries, so the C search stops after 14 indices.
                                Sno1Flg = False
                                kloop = 0
                                ' k is not reset between lookups. The search starts at the last
                                ' matched index, wraps from 13 back to 0 and tries all 14 indices.
                                ' The six C-family tables share this index, so "C-100x50x20x2.3"
                                ' and "2CB-100x100x2.3" (both index 3) write into the same file.
                                Do
                                    ' All six tables are compared at the same index, so a single
                                    ' pass over the indices covers every C-family name.
                                    If Busizeアナ(k) = Busize Or
                                       Busizeアナ1(k) = Busize Or
                                       Busizeアナ4(k) = Busize Or
                                       Busizeアナ2(k) = Busize Or
                                       Busizeアナ3(k) = Busize Or
                                       Busizeアナ5(k) = Busize Then
                                        ' An index seen before reuses its open file. All members
                                        ' of one section index therefore go to one file, even when
                                        ' they are spread over several runs in the list.
                                        If 型鋼ファイル番号1(k) > -1 Then
                                            S9 = 型鋼ファイル番号1(k)
                                            Sno1Flg = True

                                        Else                               'カットファイルを作成

                                            ' FreeFile gives the next unused VB file number, and
                                            ' that number stays in use until the final loop or the
                                            ' Catch closes it.
                                            S9 = FreeFile()

                                            outFile = afullpath
                                            ' The "--" placeholder is overwritten in place with
                                            ' the two-digit index, so the name keeps its length.
                                            ' Example: "--SITE.bzd" with k = 3 becomes
                                            ' "03SITE.bzd".
                                            Mid(outFile, InStr(outFile, "--"), 2) = Format(k, "00") 'ファイル名を作る
                                            ' OpenMode.Output creates the file, or truncates an
                                            ' existing file of the same name.
                                            FileOpen(S9, outFile, OpenMode.Output)  '型鋼ファイルをCreate
                                            ' The header uses the first 10 characters of RCN4 from
                                            ' the last FS object read in the first pass, not from
                                            ' the current member. It also carries the current time
                                            ' and this member's RDPI.
                                            strbuf = Microsoft.VisualBasic.Left(number, 10) & "出図" & DateTime.Now & 出図情報

                                            ' Print adds no line end of its own, so the explicit
                                            ' vbCrLf ends each line.
                                            Print(S9, "#," & strbuf & vbCrLf)
                                            Print(S9, "#" & vbCrLf)
                                            Print(S9, "# 部材データ" & vbCrLf)
                                            Print(S9, "#" & vbCrLf)
                                            ' Z record carries the section index; the X records
                                            ' list the package names with their index, and the B
                                            ' records refer back to them through j.
                                            Print(S9, "Z," & Format(k, "#0") & "," & vbCrLf)

                                            ' The same X block goes into every file and lists all
                                            ' collected package names, not only those of this
                                            ' section.
                                            For j = 0 To naibuCnt
                                                ' Each package name is prefixed with the first 4
                                                ' characters of RCN4.
                                                Print(S9, "X," & Format(j, "#0") & "," & Microsoft.VisualBasic.Left(number, 4) & 内部品名(j) & "," & vbCrLf)
                                            Next j
                                            Print(S9, "#" & vbCrLf)

                                            型鋼ファイル番号1(k) = S9
                                            Sno1Flg = True
                                        End If
                                        ' Leaving the loop here keeps k on the matched index,
                                        ' where the next lookup starts.
                                        Exit Do
                                    End If
                                    k = k + 1
                                    ' Example: with k = 12 and no match at 12 or 13, k wraps to 0
                                    ' and the search continues from there until kloop passes 13.
                                    If k > 13 Then k = 0
                                    kloop = kloop + 1
                                Loop While kloop <= 13
                                ' K sections use indices 14 to 32 of the shared file-number array,
                                ' so their handles never share a slot with the C family.
                                If Sno1Flg = False Then
                                    ' This K search is reached only when no C-family table
                                    ' matched.
                                    kloop = 14
                                    Do
                                        If Busizeアナ6(kloop) = Busize Then
                                            ' End distance and second-hole distance per K section,
                                            ' keyed by kloop - 13. Example: index 17,
                                            ' "K-75x45x2.3", gives case 4, that is 37.5 and 22.5.
                                            ' The values stay set until another K section is
                                            ' looked up.
                                            Select Case kloop - 13
                                                Case 1 : 軸端距離 = 25 : 第2孔位置 = 25
                                                Case 2 : 軸端距離 = 25 : 第2孔位置 = 25
                                                Case 3 : 軸端距離 = 30 : 第2孔位置 = 30
                                                Case 4 : 軸端距離 = 37.5 : 第2孔位置 = 22.5
                                                Case 5 : 軸端距離 = 37.5 : 第2孔位置 = 37.5
                                                Case 6 : 軸端距離 = 37.5 : 第2孔位置 = 37.5
                                                Case 7 : 軸端距離 = 50 : 第2孔位置 = 25
                                                Case 8 : 軸端距離 = 50 : 第2孔位置 = 25
                                                Case 9 : 軸端距離 = 50 : 第2孔位置 = 50
                                                Case 10 : 軸端距離 = 50 : 第2孔位置 = 50
                                                Case 11 : 軸端距離 = 50 : 第2孔位置 = 50
                                                Case 12 : 軸端距離 = 50 : 第2孔位置 = 50
                                                Case 13 : 軸端距離 = 62.5 : 第2孔位置 = 37.5
                                                Case 14 : 軸端距離 = 62.5 : 第2孔位置 = 37.5
                                                Case 15 : 軸端距離 = 62.5 : 第2孔位置 = 62.5
                                                Case 16 : 軸端距離 = 62.5 : 第2孔位置 = 62.5
                                                Case 17 : 軸端距離 = 75 : 第2孔位置 = 62.5
                                                Case 18 : 軸端距離 = 75 : 第2孔位置 = 75
                                                Case 19 : 軸端距離 = 75 : 第2孔位置 = 75
                                            End Select

                                            ' An open K file is reused in the same way as a
                                            ' C-family file.
                                            If 型鋼ファイル番号1(kloop) > -1 Then
                                                S9 = 型鋼ファイル番号1(kloop)
                                                Sno1Flg = True
                                            Else                               'カットファイルを作成

                                                S9 = FreeFile()

                                                outFile = afullpath
                                                ' Example: "K-50x50x2.3" sits at index 14 and gets
                                                ' file "01". Its last four characters are replaced
                                                ' by ".BKD", while its Z record below carries kloop
                                                ' - 14, which is 0.
                                                Mid(outFile, InStr(outFile, "--"), 2) = Format(kloop - 13, "00") 'ファイル名を作る
                                                ' Example: "01SITE.bzd" has 10 characters, so cpos =
                                                ' 7 and the name becomes "01SITE.BKD".
                                                cpos = Len(outFile) - 3
                                                Mid(outFile, cpos, 4) = ".BKD"
                                                FileOpen(S9, outFile, OpenMode.Output)  '型鋼ファイルをCreate
                                                strbuf = Microsoft.VisualBasic.Left(number, 10) & "出図" & DateTime.Now & 出図情報

                                                Print(S9, "#," & strbuf & vbCrLf)
                                                Print(S9, "#" & vbCrLf)
                                                Print(S9, "# 部材データ" & vbCrLf)
                                                Print(S9, "#" & vbCrLf)
                                                Print(S9, "Z," & Format(kloop - 14, "#0") & "," & vbCrLf)

                                                For j = 0 To naibuCnt
                                                    Print(S9, "X," & Format(j, "#0") & "," & Microsoft.VisualBasic.Left(number, 4) & 内部品名(j) & "," & vbCrLf)
                                                Next j
                                                Print(S9, "#" & vbCrLf)

                                                型鋼ファイル番号1(kloop) = S9
                                                Sno1Flg = True
                                            End If
                                            Exit Do
                                        End If
                                        kloop = kloop + 1

                                    Loop While kloop <= 32
                                End If
                                ' BusizeU is updated whether or not a file was found, so the
                                ' following members of the same section are not looked up again.
                                ' Clearing したSIZE then makes the package search run for the first
                                ' member after a section change.
                                BusizeU = Busize
                                したSIZE = ""
                            End If

                            If Sno1Flg = False Then
                                ' The member gets no records, but the RDPR stamp below is still
                                ' written for it.
                                MsgBox(obj_name1 & "(" & buzKIG & "-" & buhanh & ")の" & Busize & "は加工機の型鋼ファイルにありません。" & vbLf & vbCr & "この部材はキャンセルして次に進みます")
                            Else
                                ' CNTL2 is 0 for welded members and 1 otherwise, the reverse of
                                ' CNTL in the first pass. A non-numeric RDWN counts as not welded.
                                ' The suffix is added to the freshly read RDPA so the name can
                                ' match the list collected in the first pass.
                                If IsNumeric(By_JOU_hassei) Then
                                    If Val(By_JOU_hassei) > 0 Or Microsoft.VisualBasic.Left(Busize, 4) = "2CB-" Or Microsoft.VisualBasic.Left(Busize, 4) = "2CW-" Or Microsoft.VisualBasic.Left(Busize, 4) = "2CC-" Then
                                        CNTL2 = 0
                                        naibu = naibu & "ﾖｳｾﾂ"
                                    Else
                                        CNTL2 = 1
                                        naibu = naibu & "ｷﾘｱﾅ"
                                    End If
                                Else
                                    CNTL2 = 1
                                    naibu = naibu & "ｷﾘｱﾅ"
                                End If

                                If naibu <> したSIZE Then
                                    hitFlg = False
                                    For j = 0 To naibuCnt
                                        If 内部品名(j) = naibu Then
                                            hitFlg = True
                                            Exit For
                                        End If
                                    Next j
                                    ' A name not among the collected ones, for instance one past
                                    ' the 13-entry limit, gets the last collected index. When the
                                    ' name equals the previous member's, the search is skipped and
                                    ' j keeps the previous index.
                                    If hitFlg = False Then
                                        j = naibuCnt                    '書込ファイル名
                                    End If
                                End If
                                したSIZE = naibu

                                ' Any other RDDR value passes through unchanged and is used as the
                                ' side mark as it stands.
                                If hyoka = "上" Then hyoka = "UP"
                                If hyoka = "下" Then hyoka = "BL"
                                ' This applies only to members of length 300 or more with a
                                ' non-empty side mark, and only while mark and number together are
                                ' under 5 characters. The number is right-aligned after "<" (">"
                                ' for K sections) so that mark, spaces and number fill four
                                ' characters. Example: "UP" and "5" give "UP< 5".
                                If Len(hyoka) + Len(buzKIG) < 5 And Val(コメント) >= 300 And Len(Trim(hyoka)) > 0 Then
                                    If Microsoft.VisualBasic.Left(Busize, 2) = "K-" Then

                                        ' The lengths are taken before Trim, so spaces in RDDR or
                                        ' RDSN reduce the padding. Example for a K member: "BL"
                                        ' and "12" give "BL>12" with no space.
                                        buzKIG = Trim(hyoka) & ">" & Space(4 - Len(hyoka) - Len(buzKIG)) & Trim(buzKIG)
                                    Else
                                        buzKIG = Trim(hyoka) & "<" & Space(4 - Len(hyoka) - Len(buzKIG)) & Trim(buzKIG)

                                    End If
                                End If

                                ' Keeps only a final lower-case ASCII letter (a to z) of RDPA, and
                                ' only when buhanh is shorter than 4 characters. Otherwise the
                                ' suffix is empty. Example: "P3b" gives "b".
                                buzufu1 = If(Len(buzufu1) > 0 AndAlso Asc(Microsoft.VisualBasic.Right(buzufu1, 1)) >= 97 AndAlso Asc(Microsoft.VisualBasic.Right(buzufu1, 1)) <= 122 And Len(buhanh) < 4, Microsoft.VisualBasic.Right(buzufu1, 1), "")

                                If Microsoft.VisualBasic.Left(Busize, 2) = "C-" Then
                                    ' A welded C member gets "=" after buhanh. A member with a
                                    ' letter suffix gets a space instead.
                                    If CNTL2 = 0 And Len(Trim(buhanh)) < 4 Then
                                        ' Example: buhanh "A1" on a welded member becomes "A1=".
                                        ' With four or more characters, nothing is appended.
                                        buhanh = Trim(buhanh) & "="
                                    ElseIf buzufu1 <> "" And Len(Trim(buhanh)) < 4 Then
                                        buhanh = Trim(buhanh) & " "
                                    End If

                                    ' B record: length with six decimals, RDNU as a whole number,
                                    ' the mark, buhanh with suffix, and the package index j.
                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & buhanh & buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ

                                    ' Positions in RDWL start after the second "#". Without a
                                    ' second "#", cpos becomes 0 and parsing starts at the
                                    ' beginning of the text.
                                    cpos = InStr(ksNO, "#")                'ｶｯﾄ位置範囲名計算 tani= 上下
                                    cpos = InStr(cpos + 1, ksNO, "#")
                                    ' tokuK receives the list being parsed, so the same loop body
                                    ' reads RDWL here and RDHL further down.
                                    tokuK = ksNO
                                    ' Each turn reads "position,code" and leaves cpos on the comma
                                    ' after the code, or one past the end. Example after the
                                    ' second "#": "1200,1,3500,9" gives M,1200,0, then M,3500,5
                                    ' and M,3500,6.
                                    Do
                                        型鋼VB6対応 = True
                                        ' A list without a comma after its last code still ends
                                        ' cleanly. cpos becomes one past the end, and the next
                                        ' search finds nothing.
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        ' wariN is the text between the previous code's comma and
                                        ' the next comma.
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        ' mo is the object link shown in the messages, which is
                                        ' the current list item.
                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        ' A non-numeric position ends this list for the member,
                                        ' and later items in the list are not written.
                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If

                                        EN = CSng(Val(wariN))
                                        ' A position below 0 or past the member length is reported
                                        ' and its record left out, but parsing goes on with the
                                        ' next item.
                                        If EN < 0 Or EN > strO Then
                                            ' The message shows the parsed position. The item's
                                            ' code is still read afterwards, so parsing stays in
                                            ' step with the list.
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        ' Without a trailing comma, the code runs to the end of
                                        ' the text.
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' In this RDWL list, 9 gives two records, 5 and then 6; W
                                        ' gives 5 and 1 gives 0. Any other code is written with
                                        ' its first character unchanged.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "9" Then
                                            CRtougi = "5"
                                            ' The extra record is printed before the range flag is
                                            ' tested, so it is written even for a position that
                                            ' was reported.
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & ",5," & vbCrLf)
                                            CRtougi = "6"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "5"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        End If
                                        If 型鋼VB6対応 = True Then
                                            ' Only the first character of the mapped code is
                                            ' written.
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                        End If
                                    Loop
                                    ' RDHL has no "#" prefix and is parsed from its start.
                                    tokuK = ATpos
                                    ' cpos starts at 0, so the first field begins at position 1.
                                    cpos = 0
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' In the RDHL list of C sections, A and 0 become 4, W
                                        ' becomes 7 and 1 becomes 0. These mapped 4s are what the
                                        ' end rule below tests.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "A" Then
                                            CRtougi = "4"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "7"

                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "0" Then
                                            CRtougi = "4"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        End If


                                        ' When processUraPiece is -1, code-4 holes within 75 of
                                        ' either end are left out. Example: on a member of length
                                        ' 3000, a hole at 2950 is 50 from the end and is dropped.
                                        If Not (processUraPiece = -1 And (EN <= 75 Or strO - EN <= 75) And Microsoft.VisualBasic.Left(CRtougi, 1) = "4") Then
                                            If 型鋼VB6対応 = True Then
                                                Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                            End If
                                        End If
                                    Loop

                                ElseIf Microsoft.VisualBasic.Left(Busize, 4) = "2CB-" Then
                                    ' For 2CB, 2CW, 2CC and K members, "+" is appended whatever
                                    ' the weld state, as long as buhanh is shorter than four
                                    ' characters.
                                    If Len(Trim(buhanh)) < 4 Then buhanh = Trim(buhanh) & "+"
                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & Trim(buhanh) & buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ
                                    cpos = InStr(ksNO, "#")                'ｶｯﾄ位置範囲名計算 tani= 上下
                                    cpos = InStr(cpos + 1, ksNO, "#")
                                    tokuK = ksNO
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' In the RDWL list of 2CB sections, 9 gives 5 and then 6,
                                        ' W gives 5, and 1 and 4 both give 0.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "9" Then
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & ",5," & vbCrLf)
                                            CRtougi = "6"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "5"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "4" Then
                                            CRtougi = "0"
                                        End If
                                        If 型鋼VB6対応 = True Then
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                        End If
                                    Loop
                                    ' A second, identical B record comes before the RDHL positions
                                    ' of two-piece sections.
                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & Trim(buhanh) & buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ
                                    ' The RDHL list of 2CB sections is parsed from its start,
                                    ' after the second B record.
                                    tokuK = ATpos
                                    cpos = 0
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' In the RDHL list of 2CB sections, code A gives two
                                        ' records, 6 and then 5.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "7" Then
                                            CRtougi = "5"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "8" Then
                                            CRtougi = "6"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "A" Then
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & ",6," & vbCrLf)
                                            CRtougi = "5"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "5"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "4" Then
                                            CRtougi = "0"
                                        End If
                                        If 型鋼VB6対応 = True Then
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                        End If
                                    Loop
                                ElseIf Microsoft.VisualBasic.Left(Busize, 4) = "2CW-" Then
                                    ' A 2CW member gets a B record, its RDWL list, a second B
                                    ' record and its RDHL list. No end rule is applied.
                                    If Len(Trim(buhanh)) < 4 Then buhanh = Trim(buhanh) & "+"
                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & Trim(buhanh) &
                                          buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ
                                    cpos = InStr(ksNO, "#")                'ｶｯﾄ位置範囲名計算 tani= 上下
                                    cpos = InStr(cpos + 1, ksNO, "#")
                                    tokuK = ksNO
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' In the RDWL list of 2CW sections, 5 becomes 7, 6 becomes
                                        ' 8 and 9 becomes 4.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "5" Then
                                            CRtougi = "7"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "6" Then
                                            CRtougi = "8"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "9" Then
                                            CRtougi = "4"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "7"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "0" Then
                                            CRtougi = "4"
                                        End If
                                        If 型鋼VB6対応 = True Then
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                        End If
                                    Loop
                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & Trim(buhanh) &
                                          buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ
                                    tokuK = ATpos
                                    cpos = 0
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' In the RDHL list of 2CW sections, A and 0 become 4, W
                                        ' becomes 7 and 1 becomes 0.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "A" Then
                                            CRtougi = "4"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "7"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "0" Then
                                            CRtougi = "4"
                                        End If
                                        If 型鋼VB6対応 = True Then
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                        End If
                                    Loop
                                ElseIf Microsoft.VisualBasic.Left(Busize, 4) = "2CC-" Then
                                    ' 2CC members map their codes like C members but write two B
                                    ' records, like the other two-piece sections.
                                    If Len(Trim(buhanh)) < 4 Then buhanh = Trim(buhanh) & "+"
                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & Trim(buhanh) &
                                          buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ
                                    cpos = InStr(ksNO, "#")                'ｶｯﾄ位置範囲名計算 tani= 上下
                                    cpos = InStr(cpos + 1, ksNO, "#")
                                    tokuK = ksNO
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' The RDWL mapping of 2CC sections matches that of C
                                        ' sections: 9 gives 5 and then 6, W gives 5 and 1 gives 0.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "9" Then
                                            CRtougi = "5"
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & ",5," & vbCrLf)
                                            CRtougi = "6"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "5"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        End If
                                        If 型鋼VB6対応 = True Then
                                            Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                        End If
                                    Loop

                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & Trim(buhanh) &
                                          buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ
                                    tokuK = ATpos
                                    cpos = 0
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' The RDHL mapping of 2CC sections also matches that of C
                                        ' sections: A and 0 become 4, W becomes 7 and 1 becomes 0.
                                        If Microsoft.VisualBasic.Left(CRtougi, 1) = "A" Then
                                            CRtougi = "4"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "W" Then
                                            CRtougi = "7"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "0" Then
                                            CRtougi = "4"
                                        ElseIf Microsoft.VisualBasic.Left(CRtougi, 1) = "1" Then
                                            CRtougi = "0"
                                        End If
                                        ' Same end rule as for C sections, with 26 instead of 75.
                                        If Not (processUraPiece = -1 And (EN <= 26 Or strO - EN <= 26) And Microsoft.VisualBasic.Left(CRtougi, 1) = "4") Then
                                            If 型鋼VB6対応 = True Then
                                                Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Microsoft.VisualBasic.Left(CRtougi, 1) & "," & vbCrLf) ''1.8 20101215　変更
                                            End If
                                        End If
                                    Loop
                                ElseIf Microsoft.VisualBasic.Left(Busize, 2) = "K-" Then
                                    ' A K member writes one B record, then four position lists:
                                    ' RDWL and RDHL with the end distance, then 加工位置2 and 加工位置3
                                    ' with the second-hole distance.
                                    If Len(Trim(buhanh)) < 4 Then buhanh = Trim(buhanh) & "+"
                                    Print(S9, "B," & Format(strO, "####0.000000") & "," & Format(Val(buzu), "###") & "," & Trim(buzKIG) & "," & Trim(buhanh) &
                                          buzufu1 & "," & Format(j, "#0") & "," & vbCrLf) '板定義データ
                                    cpos = InStr(ksNO, "#")                'ｶｯﾄ位置範囲名計算 tani= 上下
                                    cpos = InStr(cpos + 1, ksNO, "#")
                                    tokuK = ksNO
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        ' An out-of-range item writes nothing here, including the
                                        ' extra records of codes 4 and A.
                                        If 型鋼VB6対応 = True Then
                                            ' K records carry the position, the end distance and
                                            ' two flags. Codes 4 and A write three records.
                                            ' Example for "K-50x50x2.3" (end distance 25) with
                                            ' code 4 at 1000: M,1000.000000,25.000000,0,2, then
                                            ' 0,3 and then 0,0.
                                            Select Case Microsoft.VisualBasic.Left(CRtougi, 1)  'Ｋ形鋼
                                                Case "0"
                                                    Temp = ",0,0,"
                                                Case "1"
                                                    Temp = ",0,1,"
                                                Case "4"
                                                    Temp = ",0,2," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,3," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,0,"
                                                Case "5"
                                                    Temp = ",0,3,"
                                                Case "6"
                                                    Temp = ",0,2,"
                                                Case "7"
                                                    Temp = ",1,5,"
                                                Case "8"
                                                    Temp = ",1,4,"
                                                Case "9"
                                                    Temp = ",0,2,"
                                                Case "A"
                                                    Temp = ",0,2," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,3," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,0,"
                                                Case "W"
                                                    Temp = ",0,2,"
                                                ' Codes outside this list write nothing.
                                                Case Else
                                                    Temp = ""
                                            End Select
                                            If Temp <> "" Then Print(S9,
                                                "M," & Format(Val(wariN), "####0.000000") &
                                                "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                        End If
                                    Loop
                                    ' The RDHL list of K sections is parsed from its start, using
                                    ' the same end distance.
                                    tokuK = ATpos
                                    cpos = 0
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        If 型鋼VB6対応 = True Then
                                            ' In the RDHL list, codes 0 and 1 write nothing.
                                            Select Case Microsoft.VisualBasic.Left(CRtougi, 1)  'Ｋ形鋼
                                                Case "0"
                                                    Temp = ""
                                                Case "1"
                                                    Temp = ""
                                                ' In this list, code 4 gives three records, 1,4 then
                                                ' 1,5 then 0,0. Code A gives two, 1,4 then 1,5.
                                                Case "4"
                                                    Temp = ",1,4," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",1,5," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,0,"
                                                Case "5"
                                                    Temp = ",0,3,"
                                                Case "6"
                                                    Temp = ",0,2,"
                                                Case "7"
                                                    Temp = ",1,5,"
                                                Case "8"
                                                    Temp = ",1,4,"
                                                Case "9"
                                                    Temp = ",1,4,"
                                                Case "A"
                                                    Temp = ",1,4," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",1,5,"
                                                Case "W"
                                                    Temp = ",1,4,"
                                                Case Else
                                                    Temp = ""
                                            End Select
                                            If Temp <> "" Then Print(S9,
                                                "M," & Format(Val(wariN), "####0.000000") &
                                                "," & Format(軸端距離, "####0.000000") & Temp & vbCrLf)
                                        End If
                                    Loop
                                    ' 加工位置2 is parsed with the two-"#" rule of RDWL, and its
                                    ' records carry 第2孔位置 instead of the end distance.
                                    cpos = InStr(加工位置2, "#")                'ｶｯﾄ位置範囲名計算 tani= 上下
                                    cpos = InStr(cpos + 1, 加工位置2, "#")
                                    tokuK = 加工位置2
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        If 型鋼VB6対応 = True Then
                                            ' Here code 4 gives 0,6, 0,7 and then 0,1, and A gives
                                            ' 0,6 then 0,7. Code 0 gives 0,1, and code 1 writes
                                            ' nothing.
                                            Select Case Microsoft.VisualBasic.Left(CRtougi, 1)  'Ｋ形鋼
                                                Case "0"
                                                    Temp = ",0,1,"
                                                Case "1"
                                                    Temp = ""
                                                Case "4"
                                                    Temp = ",0,6," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,7," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,1,"
                                                Case "5"
                                                    Temp = ",0,7,"
                                                Case "6"
                                                    Temp = ",0,6,"
                                                Case "7"
                                                    Temp = ",1,7,"
                                                Case "8"
                                                    Temp = ",1,6,"
                                                Case "9"
                                                    Temp = ",0,6,"
                                                Case "A"
                                                    Temp = ",0,6," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,7,"
                                                Case "W"
                                                    Temp = ",0,6,"
                                                Case Else
                                                    Temp = ""
                                            End Select
                                            If Temp <> "" Then Print(S9,
                                                "M," & Format(Val(wariN), "####0.000000") &
                                                "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                        End If
                                    Loop
                                    ' cpos is not reset here, so parsing begins after the position
                                    ' where the 加工位置2 loop stopped, with no "#" search.
                                    tokuK = 加工位置3
                                    Do
                                        型鋼VB6対応 = True
                                        cloop = InStr(cpos + 1, tokuK, ",")
                                        If cloop = 0 Then Exit Do     '項目が無
                                        wariN = Mid(tokuK, cpos + 1, cloop - cpos - 1)

                                        mo = Dravarel.MGDS.Cad.GetCurObjLink()

                                        If Not IsNumeric(wariN) Then
                                            MsgBox(obj_name1 & Str(mo) & ":数値に変換されない文字があります。" & vbCrLf & tokuK)
                                            Exit Do
                                        End If
                                        EN = CSng(Val(wariN))
                                        If EN < 0 Or EN > strO Then
                                            MsgBox(obj_name1 & Str(mo) & "の加工位置が異常です。(位置＝" & Str(EN) & ")")
                                            型鋼VB6対応 = False
                                        End If
                                        cpos = InStr(cloop + 1, tokuK, ",")
                                        If cpos = 0 Then cpos = Len(tokuK) + 1
                                        CRtougi = Mid(tokuK, cloop + 1, cpos - cloop - 1)
                                        If 型鋼VB6対応 = True Then
                                            ' In this list codes 0, 1 and 9 write nothing. Code 4
                                            ' gives 1,8, 1,9 and 0,1, and A gives 1,8 then 1,9.
                                            Select Case Microsoft.VisualBasic.Left(CRtougi, 1)  'Ｋ形鋼
                                                Case "0"
                                                    Temp = ""
                                                Case "1"
                                                    Temp = ""
                                                Case "4"
                                                    Temp = ",1,8," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",1,9," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",0,1,"
                                                Case "5"
                                                    Temp = ",0,9,"
                                                Case "6"
                                                    Temp = ",0,8,"
                                                Case "7"
                                                    Temp = ",1,9,"
                                                Case "8"
                                                    Temp = ",1,8,"
                                                Case "9"
                                                    Temp = ""
                                                Case "A"
                                                    Temp = ",1,8," : Print(S9, "M," & Format(Val(wariN), "####0.000000") & "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                                    Temp = ",1,9,"
                                                Case "W"
                                                    Temp = ",1,8,"
                                                Case Else
                                                    Temp = ""
                                            End Select
                                            If Temp <> "" Then Print(S9,
                                                "M," & Format(Val(wariN), "####0.000000") &
                                                "," & Format(第2孔位置, "####0.000000") & Temp & vbCrLf)
                                        End If

                                    Loop
                                End If
                            End If
                        End If

                        ' RDPR keeps a running history of stamps and is cleared once it reaches 50
                        ' characters. Every list item gets "NC" plus the current time, including
                        ' items that were skipped. The stamp goes to the current object, which is
                        ' this list item.
                        If Len(tougi) >= 50 Then tougi = ""
                        ' The newest stamp goes in front. The history grows by one stamp per run
                        ' until it reaches 50 characters, then restarts with just the new stamp.
                        ' Now is formatted by the current culture.
                        tougi = "NC" & Now & "," & tougi
                        Dravarel.MGDS.Cad.AttVal("RDPR", tougi)

                        inode += 1
                    Loop
                    ' Every opened section file gets the trailer and is closed here, whether it
                    ' was opened for a C or a K section.
                    k = 0
                    Do
                        If 型鋼ファイル番号1(k) > -1 Then
                            S9 = 型鋼ファイル番号1(k)
                            Print(S9, "#" & vbCrLf)
                            ' Each open file ends with a "#" line and the E record before it is
                            ' closed.
                            Print(S9, "E,****" & "データ終了" & "****," & vbCrLf)

                            FileClose(S9)

                            ' UCase keeps the length, so the position found in the upper-case copy
                            ' points to the same place in afullpath.
                            cpos = InStr(UCase(afullpath), ".BZD") ''2.0b 20110426　追加
                            ' A settings file is written only for the C-family indices 0 to 13,
                            ' and only when the chosen path contains ".BZD" in any letter case. It
                            ' takes the same two-digit prefix and the ".MCA" extension.
                            If cpos > 0 And k < 14 Then
                                outFile = afullpath
                                ' Example: "D:\NC\--SITE.bzd" with k = 3 becomes
                                ' "D:\NC\03SITE.MCA".
                                Mid(outFile, cpos, 4) = ".MCA"

                                ' FreeFile may hand back the number that was just closed.
                                S9 = FreeFile()

                                Mid(outFile, InStr(outFile, "--"), 2) = Format(k, "00") 'ファイル名を作る

                                FileOpen(S9, outFile, OpenMode.Output)
                                ' These eleven lines are the same in every settings file. Only the
                                ' value block below depends on k.
                                Print(S9, "0 4" & vbCrLf)
                                Print(S9, "1 5" & vbCrLf)
                                Print(S9, "2 2" & vbCrLf)
                                Print(S9, "3 3" & vbCrLf)
                                Print(S9, "4 10" & vbCrLf)
                                Print(S9, "5 6" & vbCrLf)
                                Print(S9, "6 7" & vbCrLf)
                                Print(S9, "7 8" & vbCrLf)
                                Print(S9, "8 9" & vbCrLf)
                                Print(S9, "9 4" & vbCrLf)
                                Print(S9, "10 4" & vbCrLf)
                                ' Each value is half the first dimension of the sections at those
                                ' indices. For example, indices 2 to 4 are the 100-series, and 100
                                ' / 2 = 50. Each value is written on six lines.
                                Select Case k
                                    Case 0, 1
                                        Print(S9, "37.500000 0.000000" & vbCrLf)
                                        Print(S9, "37.500000 0.000000" & vbCrLf)
                                        Print(S9, "37.500000 0.000000" & vbCrLf)
                                        Print(S9, "37.500000 0.000000" & vbCrLf)
                                        Print(S9, "37.500000 0.000000" & vbCrLf)
                                        Print(S9, "37.500000 0.000000" & vbCrLf)
                                    Case 2, 3, 4
                                        Print(S9, "50.000000 0.000000" & vbCrLf)
                                        Print(S9, "50.000000 0.000000" & vbCrLf)
                                        Print(S9, "50.000000 0.000000" & vbCrLf)
                                        Print(S9, "50.000000 0.000000" & vbCrLf)
                                        Print(S9, "50.000000 0.000000" & vbCrLf)
                                        Print(S9, "50.000000 0.000000" & vbCrLf)
                                    Case 5, 6
                                        Print(S9, "60.000000 0.000000" & vbCrLf)
                                        Print(S9, "60.000000 0.000000" & vbCrLf)
                                        Print(S9, "60.000000 0.000000" & vbCrLf)
                                        Print(S9, "60.000000 0.000000" & vbCrLf)
                                        Print(S9, "60.000000 0.000000" & vbCrLf)
                                        Print(S9, "60.000000 0.000000" & vbCrLf)
                                    Case 7, 8
                                        Print(S9, "62.500000 0.000000" & vbCrLf)
                                        Print(S9, "62.500000 0.000000" & vbCrLf)
                                        Print(S9, "62.500000 0.000000" & vbCrLf)
                                        Print(S9, "62.500000 0.000000" & vbCrLf)
                                        Print(S9, "62.500000 0.000000" & vbCrLf)
                                        Print(S9, "62.500000 0.000000" & vbCrLf)
                                    Case 9 To 13
                                        Print(S9, "75.000000 0.000000" & vbCrLf)
                                        Print(S9, "75.000000 0.000000" & vbCrLf)
                                        Print(S9, "75.000000 0.000000" & vbCrLf)
                                        Print(S9, "75.000000 0.000000" & vbCrLf)
                                        Print(S9, "75.000000 0.000000" & vbCrLf)
                                        Print(S9, "75.000000 0.000000" & vbCrLf)
                                End Select
                                ' The file ends with a zero value and an empty line.
                                Print(S9, "0.000000" & vbCrLf)
                                Print(S9, "" & vbCrLf)
                                FileClose(S9)
                            End If
                        End If

                        ' Slots 14 to 32 are closed above but get no settings file.
                        k += 1
                    Loop While k <= 32
                End If
            End Using
            Catch
                ' On any exception, every slot that still holds a number is closed before the
                ' exception goes on. The Finally then undoes the linked-member marks.
                For k = 0 To 32
                    If 型鋼ファイル番号1(k) > -1 Then FileClose(型鋼ファイル番号1(k))
                Next
                ' Throw without an argument passes on the original exception with its stack trace.
                Throw
            Finally
            ' Undoes the temporary marks on every linked member. RDNU goes back to "C" where it was
            ' "C", and RDWN drops by one for each time the pair appears in the accumulated text.
            ' The accumulated text is only filled after a confirmed save, so nothing happens here
            ' when the dialog was cancelled.
            If Len(ROBJ累積) > 1 Then
                ' The pairs are parsed exactly as in the first pass, so the restore visits the
                ' same members the same number of times.
                rpos = 0
                Do
                    rpos1 = InStr(rpos + 1, ROBJ累積, ",")
                    rpos2 = InStr(rpos1 + 1, ROBJ累積, ",")
                    If rpos1 = 0 Then Exit Do
                    rLay = CInt(Val(Trim(Mid(ROBJ累積, rpos + 1, rpos1 - rpos))))
                    rObj = CInt(Val(Trim(Mid(ROBJ累積, rpos1 + 1, rpos2 - rpos1))))
                    rpos = rpos2
                    Dravarel.MGDS.Cad.CurLayLink(rLay)
                    Dravarel.MGDS.Cad.CurObjLink(rObj)
                    ' The leading comma keeps matches exact. Example: ",2,5," is not found inside
                    ' ",12,5,", because a "1" stands before the "2".
                    If InStr(ROBJ子累積, "," & rLay & "," & rObj & ",") > 0 Then Dravarel.MGDS.Cad.AttVal("RDNU", "C")
                    Dravarel.MGDS.Cad.GetAttVal("RDWN", Mizo)
                    ' CInt is applied to the current text, so RDWN must still be numeric here.
                    ' Each occurrence of the pair subtracts one.
                    Mizo = CStr(CInt(Mizo) - 1)
                    Dravarel.MGDS.Cad.AttVal("RDWN", Mizo)
                Loop
            End If
            End Try
        End Using

        ' Restores the window title that was changed at the start.
        Text = editFilename
    End Sub

End Class
