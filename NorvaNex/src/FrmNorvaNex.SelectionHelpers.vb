' Numbers groups of selected CAD objects, places label text in a free spot, recolours line
' primitives by direction, and moves objects between the CAD selection and the form's list boxes.
' ObjList and SelList hold comma-separated strings whose last two fields are the layer link and
' the object link. The parsing helpers find those fields by counting commas, so text written into
' an entry must not add commas before them. Attribute reads, attribute writes and renames act on
' whichever layer and object were last made current through CurLayLink and CurObjLink, so each
' routine sets both links before touching an object. A layer link and an object link are packed
' into one Long as layer*65536+object to carry a position from one step to the next.
Imports Dravarel.MGDS.Cad

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Collects every selected object into ObjList, then walks that list from last to first.
    ''' Consecutive entries with the same layer/name key and the same trimmed RDWL and RDHL values
    ''' share one group number, counting up from a typed starting value. Every group member is
    ''' marked "C" in RDNU except the first one visited, which receives the member count. RDAI gets
    ''' the group number, clashing older numbers are moved aside and logged in RDPR, and the results
    ''' are listed in SelList.
    ''' </summary>
    Private Sub PutAibanSelection()
        Dim llink, vlink As Integer
        Dim lleline As Long

        Dim newObjName As String
        Dim shift_jis_hanpa As String = ""
        Dim naibu_hanpa As String = ""
        Dim wthick As String = ""
        Dim web_length As String = ""
        Dim hookiriL As String = ""
        Dim viewlayname As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim shaft_no As String = ""
        Dim shaft_attno As String = ""

        Dim aiban, aibanL As String
        Dim plink As Long
        Dim i, j, k, kobetuNum As Integer
        Dim ii, jj, kk, matiaiban, kobetuNum2 As Integer
        Dim indnum As Integer
        Dim num1 As Integer
        Dim LW_old, LH_old, wl1, wl2 As String
        Dim num_check As Integer
        '2012/3/20
        Dim totalkobetsu As Integer
        Dim NiceReturn As String = ""

        ObjList.Items.Clear()
        SelList.Items.Clear()
        System.Windows.Forms.Application.DoEvents()

        '胴縁の選択形状チェック
        Dim nobj As Integer = GetNumSelObj()
        ' ReDim gives nobj+1 slots, but only indexes 0 to nobj-1 are filled and read.
        ReDim selobjlist(nobj)
        GetObjSelections(nobj, selobjlist)
        For i = 0 To nobj - 1
            ' Both links must be current before the name and attribute reads below, since those
            ' calls act on the current object.
            CurLayLink(selobjlist(i).llink)
            CurObjLink(selobjlist(i).vlink)
            llink = GetCurLayLink()
            vlink = GetCurObjLink()
            shaft_no = HECad.GetCurLayName()
            newObjName = HECad.GetCurObjName()

            ' A numbered name such as "FS:C:012" loses its last four characters and becomes
            ' "FS:C", so the key ignores any earlier number suffix.
            If IsNumeric(Microsoft.VisualBasic.Right(newObjName, 3)) Then
                newObjName = Microsoft.VisualBasic.Left(newObjName, Len(newObjName) - 4)
            End If

            ' Example: "FS:2CB" has Left 3 "FS:" and Right 2 "CB", so it becomes "FS:CCB".
            If Microsoft.VisualBasic.Left(newObjName, 4) = "FS:2" Then
                Dim leftMnem As String = Microsoft.VisualBasic.Left(newObjName, 3)
                Dim rightNum As String = Microsoft.VisualBasic.Right(newObjName, Len(newObjName) - 4)
                newObjName = leftMnem & "C" & rightNum
            End If

            GetAttVal("RDPA", shift_jis_hanpa)    '72:シフトJISコード(上)
            ' Converted to hex digits, so this value can carry no comma into the list entry.
            ReverseCharCode(shift_jis_hanpa)
            GetAttVal("RDWD", naibu_hanpa)  '372:内部　ハンパ
            GetAttVal("RDWL", wthick)   '75:胴縁厚
            GetAttVal("RDHL", web_length)   '76:ウエブ長
            GetAttVal("RDSL", hookiriL) '77:フック切り大
            GetAttVal("RDMN", viewlayname)  '10020:社内用見た目重量
            GetAttVal("RDSN", shaft_attno)  '10000
            ReverseCharCode(shaft_attno)
            '読み出した属性値を短くする。(空白あり)
            naibu_hanpa = Trim(naibu_hanpa)
            ' Commas become "#" here because entries are later split by counting commas.
            ChangeComma(wthick)
            ChangeComma(web_length)
            ChangeComma(viewlayname)

            ' Red Clear Code
            Dim currObjClear As String = ""
            GetAttVal("ROBJ", currObjClear)
            ' The flag field is "1" only when ROBJ holds two or more characters, otherwise "0".
            If Len(currObjClear) > 1 Then
                NiceReturn = "1"
            Else
                NiceReturn = "0"
            End If

            ' The entry format is layer,key/view/thickness/length/flag,layer link,object link. Str
            ' puts a leading space before non-negative numbers, which the parsing below trims.
            ObjList.Items.Add(shaft_no & "," & Trim(shaft_attno) & Trim(shift_jis_hanpa) & newObjName & "/" & Trim(viewlayname) & "/" & wthick & "/" & web_length & "/" & NiceReturn & "," & Str(llink) & "," & Str(vlink))

            '合番付けはリンクでの指定なので,リンク変数にリンク名を入れる、同一合番の時、同じ　かどうか。
            plink = llink * 65536 + vlink
        Next
        System.Windows.Forms.Application.DoEvents()
        lblobjno.Text = Str(ObjList.Items.Count)
        'オブジェクトの選択状態をクリア
        DeselectAll()

        '========胴縁の総本数　2012/3/20
        totalkobetsu = 0
        '=========

        '================ 文字によるマーク付け　2012/3/5
        '=========2012/3/20　開始 ===========

        'まず、初期値を聞く、
        shift_jis_hanpa = InputBox("合番の初期値を入力してください。", "選択胴縁の合番付け", "1")

        'まず初期値を取り込み
        num_check = CInt(If(IsNumeric(Trim(shift_jis_hanpa)), Val(shift_jis_hanpa), 1))
        '合番付けの最小
        k = 1000
        '合番付けされる、総数は
        jj = ObjList.Items.Count + num_check

        ' The last entry seeds the comparison because the loop runs backwards, so the first pass
        ' always matches this entry and opens the first group.
        j = ObjList.Items.Count - 1
        aibanL = CStr(ObjList.Items.Item(j))
        ' For "L1,key/..., 3, 17", kk is the second comma and ii the third, so the field between
        ' them is the layer link 3 and the text after ii is the object link 17.
        kk = InStr(InStr(aibanL, ",") + 1, aibanL, ",")       ' 2番目の , 位置
        ii = InStr(kk + 1, aibanL, ",")                          ' 3番目の , 位置

        indnum = CInt(Mid(aibanL, kk + 1, ii - kk - 1))
        num1 = CInt(Mid(aibanL, ii + 1))

        ' Example: layer 3 and object 17 pack to 3*65536+17 = 196625; \65536 gives back 3 and Mod
        ' 65536 gives back 17, which holds while object links stay below 65536.
        lleline = indnum * 65536 + num1
        aibanL = Microsoft.VisualBasic.Left(aibanL, ii - 1)
        kobetuNum = 0
        llink = indnum
        vlink = num1
        CurLayLink(llink)
        CurObjLink(vlink)
        GetAttVal("RDWD", LW_old)  '内部ハンパ
        GetAttVal("RDWL", wthick)   '寸法DBの胴縁長
        GetAttVal("RDHL", web_length)   'フック切り大


        '属性RDAI以外で同じかどうか
        '全ての角材の属性をチェックするため、比較する角材の大きさをかえて チェック
        GetAttVal("RDWI", LH_old)
        Dim kakuzai_h As String = ""
        GetAttVal("RDHI", kakuzai_h)   '内部ハンパ高

        wl1 = Trim(wthick)
        wl2 = Trim(web_length)
        kobetuNum2 = ObjList.Items.Count
        ' Visits indexes Count-1 down to 0; the decrement comes first, so index 0 is the last one
        ' handled.
        Do While kobetuNum2 > 0
            kobetuNum2 = kobetuNum2 - 1
            aiban = CStr(ObjList.Items.Item(kobetuNum2))
            kk = InStr(InStr(aiban, ",") + 1, aiban, ",")       ' 2番目の , 位置
            ii = InStr(kk + 1, aiban, ",")                          ' 3番目の , 位置

            indnum = CInt(Trim(Mid(aiban, kk + 1, ii - kk - 1)))
            num1 = CInt(Trim(Mid(aiban, ii + 1)))

            plink = indnum * 65536 + num1
            aiban = Microsoft.VisualBasic.Left(aiban, ii - 1)
            llink = indnum
            vlink = num1
            CurLayLink(llink)
            CurObjLink(vlink)
            GetAttVal("RDWD", LW_old)  '内部ハンパ
            GetAttVal("RDWL", wthick)   '寸法DBの胴縁長
            GetAttVal("RDHL", web_length)   'フック切り大


            '属性RDAI以外で同じかどうか
            '全ての角材の属性をチェックするため、比較する角材の大きさをかえて チェック
            GetAttVal("RDWI", LH_old)
            GetAttVal("RDHI", kakuzai_h)   '内部ハンパ高

            wthick = Trim(wthick)
            web_length = Trim(web_length)
            ' The key is everything before the third comma, that is the layer name plus the built
            ' name text; lengths are compared with the previous entry, not with the group head.
            If aiban = aibanL And wl1 = wthick And wl2 = web_length Then

                ' A provisional mark; the head's own "C" is replaced by the count when its group
                ' closes.
                AttVal("RDNU", "C")
                kobetuNum = kobetuNum + 1
                '2012/3/22
                '胴縁の長さ、フック切り大が同じであれば

                If kobetuNum2 = 0 Then
                    ' At index 0 no later entry can close this group, so the count is written to
                    ' the head now.
                    totalkobetsu = totalkobetsu + kobetuNum

                    llink = lleline \ 65536
                    vlink = lleline Mod 65536
                    CurLayLink(llink)
                    CurObjLink(vlink)
                    LW_old = Str(kobetuNum)
                    AttVal("RDNU", LW_old)

                    ' Makes this entry current again, so the RDAI handling and renaming below
                    ' apply to it and not to the head.
                    llink = plink \ 65536
                    vlink = plink Mod 65536
                    CurLayLink(llink)
                    CurObjLink(vlink)
                    newObjName = HECad.GetCurObjName()
                End If
            Else
                ' A mismatch closes the previous group: its count goes to its head, this entry
                ' becomes the new head with count 1, and the group number rises by one from the
                ' typed value, or from 1 when the answer was not numeric, such as an empty one
                ' from a cancelled box.
                num_check = num_check + 1
                totalkobetsu = totalkobetsu + kobetuNum

                llink = lleline \ 65536
                vlink = lleline Mod 65536
                CurLayLink(llink)
                CurObjLink(vlink)
                LW_old = Str(kobetuNum)
                AttVal("RDNU", LW_old)

                kobetuNum = 1

                lleline = plink
                llink = plink \ 65536
                vlink = plink Mod 65536
                CurLayLink(llink)
                CurObjLink(vlink)
                newObjName = HECad.GetCurObjName()

                ' A last entry that starts its own group is a group of one, so "1" is written
                ' directly.
                If kobetuNum2 = 0 Then
                    LW_old = Str(kobetuNum)
                    AttVal("RDNU", LW_old)
                    totalkobetsu = totalkobetsu + kobetuNum

                End If

            End If
            wl1 = wthick
            wl2 = web_length

            GetAttVal("RDAI", shift_jis_hanpa)

            ' Only numeric RDAI values are compared; any other value takes the current number.
            If IsNumeric(shift_jis_hanpa) Then
                '  先頭から現在までの間で、RDAIの属性の値が指定合番値と一致する
                '  オブジェクトがあった場合,値が異なった場合に,現在の番号より大きい場合
                '  一番小さい定数を設定する。（忘れ物をみつける）
                matiaiban = CInt(Trim(shift_jis_hanpa))

                ' Example: the current group is 4 and the object already holds 2, so RDAI becomes
                ' jj, the old number is logged in RDPR and the name gets the suffix ":004". A
                ' stored 4 is left alone, and a stored 7 lowers k to 7 if k is larger.
                If matiaiban < num_check Then
                    ' 重複しないユニークな番号を設定する部分
                    LW_old = Str(jj)
                    AttVal("RDAI", LW_old)


                    GetAttVal("RDPR", s2)    '500バイトまで、
                    ' The history is restarted instead of grown once it reaches 50 characters.
                    If Len(s2) >= 50 Then
                        s2 = ""
                    End If
                    s2 = "旧番" + Str(matiaiban) + " " + Now() + "," + s2
                    AttVal("RDPR", s2)

                    ' ヘッダースに番号マークする
                    '2012/3/21
                    '2012/6/6
                    newObjName = HECad.GetCurObjName()
                    If IsNumeric(Microsoft.VisualBasic.Right(newObjName, 3)) Then
                        newObjName = Microsoft.VisualBasic.Left(newObjName, Len(newObjName) - 4)
                    End If
                    ' Format gives three digits, so group 4 becomes ":004", the same four
                    ' characters the suffix check strips.
                    newObjName = newObjName & ":" & Format(num_check, "000")
                    CurObjName(newObjName)

                    ' jj starts at entry count plus the typed value, above every group number this
                    ' run can reach: with 10 entries starting at 1, group numbers stay at or below
                    ' 10 while moved numbers start at 11.
                    jj = jj + 1
                ElseIf matiaiban > num_check Then
                    ' k keeps the smallest existing number above the current one, starting from
                    ' 1000 when none is found.
                    If matiaiban < k Then
                        k = matiaiban
                    End If
                End If
            Else
                '現在の属性値から、次の数字を設定する　･･･全くない場合
                LW_old = Str(num_check)
                AttVal("RDAI", LW_old)
                newObjName = HECad.GetCurObjName()

                If IsNumeric(Microsoft.VisualBasic.Right(newObjName, 3)) Then
                    newObjName = Microsoft.VisualBasic.Left(newObjName, Len(newObjName) - 4)
                End If
                newObjName = newObjName & ":" & Format(num_check, "000")
                ' Names containing "NLErr" keep their name even though RDAI is set.
                If InStr(newObjName, "NLErr") = 0 Then
                    CurObjName(newObjName)
                End If
            End If

            shaft_no = HECad.GetCurLayName()
            newObjName = HECad.GetCurObjName()  'ヘッダースに,おかれた文字を含める　2012/3/5
            ' The display entry keeps the layer and object links as its last two fields, so
            ' SelectAddSelList and SetCurrentObject can find them again.
            SelList.Items.Add(shaft_no & "," & newObjName & "/" & "合番" & Format(num_check, "000") & "/" & "個数" & Str(kobetuNum) & "," & Str(llink) & "," & Str(vlink))
            'オブジェクトを選択
            SelectAdd()
            aibanL = aiban

        Loop
        '=========2012/3/20　終了 ===========
        System.Windows.Forms.Application.DoEvents()
        lblselno.Text = Str(SelList.Items.Count)
        RegenText()

        ' The last group number has reached a number that an object left unchanged in this run
        ' already held, so the two may now share a number.
        If num_check >= k Then
            MsgBox("すでに割り当てられていた合番より現在の最終の合番の方が大きくなり、番号が２重になっています。" & vbLf & vbCr & _
                       "合番：" & Str(k) & "以上のすでに割り当てられていた合番を確認して下さい。")
        End If

        ' Each visited entry adds one SelList line, and each closed group adds its member count to
        ' totalkobetsu; when the two disagree, the forward check below lists suspect objects
        ' instead.
        If totalkobetsu <> SelList.Items.Count Then
            MsgBox("胴縁の個数があいません" & vbLf & vbCr & _
                   "次に選択される合番の胴縁の本数を確認してください", MsgBoxStyle.OkOnly, "合番付け")
            DeselectAll()
            SelList.Items.Clear()
            kobetuNum = 1
            ' Forward order meets each group's "C" members before its head, so kobetuNum equals
            ' the group size at the head: indexes 0 and 1 hold "C" and index 2 holds 3, which
            ' counts 1, 2, 3 and matches.
            For i = 0 To ObjList.Items.Count - 1
                aiban = CStr(ObjList.Items.Item(i))
                kk = InStr(InStr(aiban, ",") + 1, aiban, ",")       ' 2番目の , 位置
                ii = InStr(kk + 1, aiban, ",")                          ' 3番目の , 位置

                indnum = CInt(Trim(Mid(aiban, kk + 1, ii - kk - 1)))
                jj = Trim(Mid(aiban, ii + 1))

                plink = indnum * 65536 + jj
                llink = indnum
                vlink = jj
                CurLayLink(llink)
                CurObjLink(vlink)
                GetAttVal("RDAI", shift_jis_hanpa)
                GetAttVal("RDNU", s1)
                If Trim(s1) = "C" Then
                    kobetuNum = kobetuNum + 1
                Else
                    If IsNumeric(s1) Then
                        ' Heads whose count disagrees, and entries with neither "C" nor a number,
                        ' are selected and listed.
                        If Val(s1) <> kobetuNum Then
                            SelectAdd()
                            viewlayname = HECad.GetCurLayName()
                            newObjName = HECad.GetCurObjName()
                            SelList.Items.Add(viewlayname & "," & newObjName & "," & Str(llink) & "," & Str(vlink))
                        End If
                    Else
                        SelectAdd()
                        viewlayname = HECad.GetCurLayName()
                        newObjName = HECad.GetCurObjName()
                        SelList.Items.Add(viewlayname & "," & newObjName & "," & Str(llink) & "," & Str(vlink))

                    End If
                    kobetuNum = 1

                End If

            Next
        End If
        WindowRedraw(0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Tries up to twelve spots around mypos and moves mypos to the first one where a small
    ''' triangle catches at most one primitive; mypos stays unchanged if no spot qualifies. It then
    ''' creates the aiban text there and sets its colour, justification "BC" and character style.
    ''' </summary>
    Private Shared Sub PutBestPosition(ByRef aiban As String, ByRef mypos As Vector)
        'findBestPlaceToPut
        Const home_length As Double = 126 '標準のより茅片の高さ(ウェブスリットも含めて)
        Dim llink, vlink As Integer
        Dim kaku(2) As Vector
        Dim gheight, gwidth As Double

        Dim n As Integer

        ' The current links are saved because the polygon selection below may change them, and
        ' they are restored before the text is created.
        llink = GetCurLayLink()
        vlink = GetCurObjLink()
        gheight = 3.5  '配置テキストの大きさを考慮する
        gwidth = 3.5
        Dim axesScale As Double = HECad.GetSetAxesScale()

        kaku(0) = mypos
        kaku(1) = mypos
        kaku(2) = mypos
        n = 1

        ' Rows come in threes (middle, left, right). Cases 2, 3, 5, 6, 8, 9, 11 and 12 change only
        ' x, so they reuse the y set by their row's first case.
        Do While n < 13
            Select Case n
                Case 1
                    kaku(0).x = mypos.x
                    kaku(0).y = mypos.y + gheight / 2 * axesScale
                Case 2
                    kaku(0).x = mypos.x - gwidth * axesScale
                Case 3
                    kaku(0).x = mypos.x + gwidth * axesScale
                Case 4
                    kaku(0).x = mypos.x
                    kaku(0).y = mypos.y + gheight * 1.5 * axesScale
                Case 5
                    kaku(0).x = mypos.x - gwidth * axesScale
                Case 6
                    kaku(0).x = mypos.x + gwidth * axesScale
                Case 7
                    kaku(0).x = mypos.x
                    ' Example at scale 1 from (100,200): case 1 gives y=201.75, case 4 gives
                    ' y=205.25, case 7 gives y=200-3.5-63=133.5, and case 10 gives y=131.75.
                    kaku(0).y = mypos.y - gheight * axesScale - home_length / 2
                Case 8
                    kaku(0).x = mypos.x - gwidth * axesScale
                Case 9
                    kaku(0).x = mypos.x + gwidth * axesScale
                Case 10
                    kaku(0).x = mypos.x
                    kaku(0).y = mypos.y - gheight * 1.5 * axesScale - home_length / 2
                Case 11
                    kaku(0).x = mypos.x - gwidth * axesScale
                Case 12
                    kaku(0).x = mypos.x + gwidth * axesScale

            End Select
            ' The triangle has its apex at the candidate point and a top edge 2*gwidth wide lying
            ' gheight above it, both in scaled units.
            kaku(1).x = kaku(0).x - gwidth * axesScale
            kaku(1).y = kaku(0).y + gheight * axesScale
            kaku(2).x = kaku(0).x + gwidth * axesScale
            kaku(2).y = kaku(0).y + gheight * axesScale

            SetSelPoly(3, kaku)
            Dravarel.MGDS.Cad.SelectPoly(2)
            ' Zero or one selected primitive counts as free space.
            If GetNumSelPrim() <= 1 Then
                mypos = kaku(0)
                Exit Do
            End If
            n = n + 1
        Loop

        CurLayLink(llink)
        CurObjLink(vlink)

        '上のルーチンは空いている場所を検出する。
        'テキストを旨に応じて書く

        CreateText(aiban, mypos)
        SetColour(CadColor.Aiban)
        SetJust("BC")
        SetCharStyle("ゴシック50")
    End Sub

    ''' <summary>
    ''' Makes each selected object current and runs ResetWeightMulti on it; with nothing selected it
    ''' does nothing.
    ''' </summary>
    Private Sub ResetWeight()
        Dim kobetuNum As Integer
        Dim n As Integer

        n = GetNumSelObj()
        If n > 0 Then
            ReDim selobjlist(n)
            GetObjSelections(n, selobjlist)
            For kobetuNum = 0 To n - 1
                CurLayLink(selobjlist(kobetuNum).llink)
                CurObjLink(selobjlist(kobetuNum).vlink)
                Call ResetWeightMulti()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces each character with the hex form of 32767 minus its Asc code, so "A" (65) becomes
    ''' 32702, or "7FBE"; the result holds only hex digits.
    ''' </summary>
    Private Shared Sub ReverseCharCode(ByRef tmp1 As String)
        Dim i As Integer
        Dim shift_code As Integer
        Dim tempstr As String = ""
        For i = 1 To Len(tmp1)
            shift_code = Asc(Mid(tmp1, i, 1))
            tempstr = tempstr + Hex(32767 - shift_code)
        Next i
        tmp1 = tempstr
    End Sub

    ''' <summary>
    ''' Leaves blank or all-space values unchanged; otherwise "1,5" becomes "1#5".
    ''' </summary>
    Private Shared Sub ChangeComma(ByRef tmp1 As String)

        '読み出した属性値の中で、"，"を"＃"にする。（表示用）
        Dim spell As String
        Dim tempstr As String = ""

        If Trim(tmp1) <> "" Then
            For i As Integer = 1 To Len(tmp1)
                spell = Mid(tmp1, i, 1)
                If spell = "," Then
                    tempstr = tempstr + "#"
                Else
                    tempstr = tempstr + spell
                End If
            Next i
            tmp1 = tempstr
        End If
    End Sub

    ''' <summary>
    ''' Reselects every object listed in SelList, reading the links after the second and third
    ''' commas of each entry.
    ''' </summary>
    Private Sub SelectAddSelList()
        Dim kobetuNum As Integer
        Dim spell As String
        Dim llink, vlink As Integer
        For kobetuNum = 0 To SelList.Items.Count - 1
            spell = CStr(SelList.Items.Item(kobetuNum))
            llink = InStr(InStr(spell, ",") + 1, spell, ",")       ' 2番目の , 位置
            vlink = InStr(llink + 1, spell, ",")                ' 3番目の , 位置
            ' The length taken here still includes the third comma; Val reads only the leading
            ' number, so the comma is ignored.
            CurLayLink(Val(Trim(Mid(spell, llink + 1, vlink - llink))))
            CurObjLink(Val(Trim(Mid(spell, vlink + 1))))
            ' Objects already selected are skipped, so only missing ones are added.
            If IsCurObjSelected() = 0 Then
                SelectAdd()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes current the layer and object whose links follow the second and third commas of an
    ''' entry, and returns False when either comma is absent. A runtime error shows its description
    ''' in a message box and leaves through Notthing.
    ''' </summary>
    Private Shared Function SetCurrentObject(spell As String) As Boolean
        'カレントオブジェクトのセット
        '成否をBOOL値で返す。
        On Error GoTo ErrHandler

#Disable Warning BC42105 ' 関数がすべてのパスで値を返すわけではありません
#Disable Warning BC42106 ' 関数がすべてのパスで値を返すわけではありません
        SetCurrentObject = True
        Dim llink, vlink As Integer
        llink = InStr(InStr(spell, ",") + 1, spell, ",")       ' 2番目の , 位置
        vlink = InStr(llink + 1, spell, ",")                ' 3番目の , 位置
        If llink = 0 Or vlink = 0 Then
            Return False
        End If
        CurLayLink(Val(Trim(Mid(spell, llink + 1, vlink - llink - 1))))
        CurObjLink(Val(Trim(Mid(spell, vlink + 1))))
Notthing: Exit Function

ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "通知")
        Resume Notthing
#Enable Warning BC42106 ' 関数がすべてのパスで値を返すわけではありません
#Enable Warning BC42105 ' 関数がすべてのパスで値を返すわけではありません
    End Function

    ''' <summary>
    ''' Works like SetCurrentObject for entries with one more field, reading the layer, object and
    ''' primitive links after the second, third and fourth commas, as in "a,b, 3, 17, 5".
    ''' </summary>
    Private Shared Function SetCurrentPrimitive(spell As String) As Boolean
        'カレントプリミティブのセット
        '成否をBOOL値で返す。
        On Error GoTo ErrHandler

#Disable Warning BC42105 ' 関数がすべてのパスで値を返すわけではありません
#Disable Warning BC42106 ' 関数がすべてのパスで値を返すわけではありません
        SetCurrentPrimitive = True
        Dim llink, vlink, plink As Integer
        llink = InStr(InStr(spell, ",") + 1, spell, ",")       ' 2番目の , 位置
        vlink = InStr(llink + 1, spell, ",")                ' 3番目の , 位置
        plink = InStr(vlink + 1, spell, ",")                ' 4番目の , 位置
        If vlink = 0 Or plink = 0 Then
            Return False
        End If
        CurLayLink(Val(Trim(Mid(spell, llink + 1, vlink - llink - 1))))
        CurObjLink(Val(Trim(Mid(spell, vlink + 1, plink - vlink - 1))))
        CurPriLink(Val(Trim(Mid(spell, plink + 1))))
Notthing: Exit Function

ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "通知")
        Resume Notthing
#Enable Warning BC42106 ' 関数がすべてのパスで値を返すわけではありません
#Enable Warning BC42105 ' 関数がすべてのパスで値を返すわけではありません
    End Function

    ''' <summary>
    ''' Recolours the long line primitives of FS:C:, FS:K: and FS:2CB: objects listed in SelList,
    ''' depending on whether each line's first point lies above the object's hook point, then clears
    ''' SelList.
    ''' </summary>
    Private Sub SetWebDirection(attVal As String)
        Dim isRightOriented As Boolean

        ' 属性パラメータをチェック
        Select Case attVal
            ' 右, 上, R and U select the first colouring; 左, 下, L and D select the reverse. Anything
            ' else stops before any change.
            Case "右", "上", "R", "U"
                isRightOriented = True
            Case "左", "下", "L", "D"
                isRightOriented = False
            Case Else
                MsgBox("右、左、上、下、R,L,U,D,のどれかで指定してください")
                Return
        End Select

        ' Cleared before the loop, so only a change made while DoEvents runs can end it early.
        loopfinish = False
        SelectPrim()

        ' リストからすべてのオブジェクトを選択
        For kobetuNum As Integer = 0 To SelList.Items.Count - 1
            SetCurrentObject(CStr(SelList.Items.Item(kobetuNum)))
            Dim currentObjname As String = HECad.GetCurObjName()
            ' Objects whose names contain none of these three markers are left untouched.
            If InStr(currentObjname, "FS:C:") > 0 Or InStr(currentObjname, "FS:K:") > 0 Or InStr(currentObjname, "FS:2CB:") > 0 Then
                Dim AngleSetting As Vector = HECad.GetCurObjAxes()
                ' The x of the axes is zeroed before SetAxesAngle; the other components keep the
                ' object's own values.
                AngleSetting.x = 0

                SetAxesAngle(AngleSetting)

                Dim vAxes As Vector = HECad.GetCurObjHook()
                ' Atan(1)*4 is pi, so left or down turns the x axis angle half a turn, while right
                ' or up sets it to 0.
                AngleSetting.x = If(isRightOriented, 0, Math.Atan(1) * 4)
                CurObjAxes(AngleSetting)

                If PrimScan("E") Then
                    Do
                        If HECad.IsCurPriTypeLine() Then
                            Dim lineLength As Double

                            ' AngleSetting is reused here to receive the line's first point.
                            GetCurPriPt(1, AngleSetting)
                            lineLength = HECad.GetCurPriLen()
                            ' Each line is selected only for the SetColour calls and removed again
                            ' afterwards, so the selection does not build up.
                            SelectAdd()
                            ' Lines shorter than processMinDBLength keep their colour. Longer ones
                            ' get 7 or 4 by side, swapped when the direction is not
                            ' right-oriented.
                            If AngleSetting.y > vAxes.y And lineLength >= processMinDBLength Then
                                If isRightOriented Then
                                    SetColour(7)
                                Else
                                    SetColour(4)
                                End If
                            ElseIf lineLength >= processMinDBLength Then
                                If isRightOriented Then
                                    SetColour(4)
                                Else
                                    SetColour(7)
                                End If
                            End If

                            ' Select Cancel
                            SelectRemove()
                        End If
                    Loop While PrimNext()
                End If
            End If
            ' Runs at indexes 0, 31, 62 and so on, keeping the window responsive and checking for
            ' a stop request.
            If kobetuNum Mod 31 = 0 Then
                System.Windows.Forms.Application.DoEvents()
                If loopfinish = True Then Exit For
            End If

        Next
        ' SelectObject follows the SelectPrim call made before the loop.
        SelectObject()
        ' リスト管理クリア
        SelList.Items.Clear()

    End Sub

    ''' <summary>
    ''' Selects the current object if needed and lists it in SelList with the value of attribute
    ''' mnem, keeping its links as the last two fields.
    ''' </summary>
    Private Sub TxtAttValFindOutSingle(mnem As String)
        Dim llink, vlink As Integer
        Dim attval As String = ""

        If IsCurObjSelected() = 0 Then
            SelectAdd()
        End If
        llink = GetCurLayLink()
        vlink = GetCurObjLink()
        Dim viewLayerName = HECad.GetCurLayName()
        Dim newObjName = HECad.GetCurObjName()
        GetAttVal(mnem, attval)
        SelList.Items.Add(viewLayerName & "," & newObjName & "/" & mnem & "=" & attval & "," & Str(llink) & "," & Str(vlink))
    End Sub

    '/// <summary>
    '/// メンバー変数の初期化処理
    '/// </summary>
    '/// <remarks>ドキュメントオープンから必要な場合に呼び出される</remarks>
    Private Sub InitializeDocAndForm(fullPath As String, docID As String)
        ' Mnemonics are defined before the selection mode is read and before the form is
        ' initialised for the document.
        Mnem.Define()
        ' カレントドキュメントに変更があった場合も呼ぶ
        Dim m As Dravarel.MGDS.SelectionMode = Dravarel.MGDS.Cad.GetSelectMode()
        SetRadioButtonsBySelectionMode(m)
        InitializeForm(fullPath, docID)
    End Sub

End Class
