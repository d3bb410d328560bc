Imports Dravarel.MGDS

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form


#Region "機能：フレームソードの製品指示を部材指示に移し換える"

    '機能　フレームソードの製品指示を部材指示に移し換える
    Private Sub DecodeProcess()
        '    変数設定
        Dim Onedecode As String
        ' These positions are 1-based InStr results, and 0 means not found. Each later search
        ' starts one past the earlier hit. So when an entry has no "(", the search for Sc2 starts
        ' at position 1, and the location text runs from the start of the entry up to the first
        ' "/".
        Dim Command1 As Integer         '1番目の","の位置
        Dim Command2 As Integer         '2番目の","の位置
        Dim Command3 As Integer         '3番目の","の位置
        Dim Sc1 As Integer              '"("の位置
        Dim Sc2 As Integer              '"/"の位置
        Dim Sc3 As Integer              '")"の位置
        ' Cutp1 is the "(" found from the first comma on. When the entry has none, Cutp1 is set to
        ' Command2, so the command text always stops before a delimiter and its Mid length is
        ' never negative.
        Dim Cutp1 As Integer
        Dim Etc1 As Integer             '他を分割してデータを取得
        ' Etc2 is the "/" that closes the angle run when an "S" was found, and otherwise the first
        ' "/" after the "(". Both Etc2 and Etc3 are 0 when no "(" follows the first comma.
        Dim Etc2 As Integer
        ' Cutp2 is used only when the member is renamed. It marks the colon after which the length
        ' text is written.
        Dim Cutp2 As Integer
        Dim Cutp5 As Integer            '"/H"の位置
        Dim Etc3 As Integer
        ' Index walks SelList in both passes. The main loop compares it with Count - 1 to spot the
        ' last entry, which forces the bound member to be closed and written.
        Dim Index As Integer
        ' PositQty is both the number of filled Posit slots for the current member and the next
        ' slot to write. It returns to 0 when a member is closed.
        Dim PositQty As Integer = 0
        Dim StLocation As Single = 0        '開始点
        ' -1000 keeps the first entry from matching a previous one in the duplicate test.
        Dim OldLocation As Single = -1000
        Dim OldSide As Single = -1000
        Dim EndL As Single = 0              '終了点
        Dim WebData As String = ""          'ウェブ面の加工指示
        Dim FlageData As String = ""        'リップ面の加工指示
        Dim OldCommand As String = ""
        ' OldAngle, OldCommand, OldLocation and OldSide hold the last entry that passed the
        ' duplicate test. The Select branches read these, not the Now values.
        Dim OldAngle As Single
        ' NowLocation and NowSide are parsed again for every entry, including entries that the
        ' duplicate test then skips.
        Dim NowLocation As Single
        Dim NowSide As Single
        Dim Command As String
        ' MainAngle stays 0 unless the entry carries an S run of the required length. Nonzero
        ' values are written with a "rad" suffix on types 4 to 8.
        Dim MainAngle As Single
        Dim OldSylNo As Integer             'レイヤ
        Dim OldObjNo As Integer             'オブジェクト
        ' MainSylNo and MainObjNo form the key of the member an entry belongs to. A change in
        ' either one closes the bound member.
        Dim MainSylNo As Integer
        Dim MainObjNo As Integer
        ' PieceQty and HoleQty are per-member counts. They are written out and used by the
        ' symmetry test. Which commands raise them depends on the member name prefix held in
        ' BuzaiName.
        Dim PieceQty As Integer = 0
        Dim HoleQty As Integer = 0          '孔の数
        ' StFound becomes True once a C entry has been processed for the current member. If it is
        ' still False at write-out, the member gets the missing-start error.
        Dim StFound As Boolean = False
        Dim ObjectName As String = ""
        ' 46 is both the start value and the limit: any web gap below it is stored here and later
        ' becomes a warning.
        Dim WebAreaM As Single = 46
        Dim FlageAreaM As Single = 46
        ' -1000 keeps the first entry on a face from ever counting as near. Its gap is measured
        ' from -1000, so a first entry beyond 2500 already exceeds 3500 in the spacing check.
        Dim NearWeb As Single = -1000
        Dim NearFlage As Single = -1000
        ' 3500 is the spacing limit; the value only grows when a larger gap is seen.
        Dim WebMaxL As Single = 3500
        Dim FlageMaxL As Single = 3500
        ' StTwice and EndTwice only lead to advices. Even then, they are reported only when no
        ' error or warning was reported first.
        Dim StTwice As Boolean = False
        Dim EndTwice As Boolean = False
        ' Detail is the text taken from inside the parentheses. Each command branch may wrap it,
        ' append the angle to it, or blank it as a repeat before it goes into a record.
        Dim Detail As String
        ' OldWebDetail and OldFlageDetail keep the last Detail written on each face, so that a
        ' repeat can be blanked. They are kept per face, so a web detail never blanks a lip one.
        Dim OldWebDetail As String = ""
        Dim OldFlageDetail As String = ""
        ' OldWebNa and OldFlageNa hold the command of the last entry recorded on each face. They
        ' are not reset between members. NearWeb and NearFlage are reset to -1000, so the carried
        ' command cannot affect the closeness or end-edge tests unless a location lies below -954.
        Dim OldWebNa As String = ""
        Dim OldFlageNa As String = ""
        ' BuzaiName is the object name read right after a member is bound, before it is renamed.
        ' Its "FS:C:", "FS:2CC:", "FS:2CB:", "FS:K:" and "FS:2CW:" prefixes choose the record and
        ' count rules for types 0, 1 and 4.
        Dim BuzaiName As String = ""
        ' RdPt is filled once, from RDPT, before the loop starts. Every member in the run is
        ' therefore tested against that one value by the no-hole advice.
        Dim RdPt As String = ""
        ' NearMessage is "!Near!", "!NearHole!" or empty. It is set by each closeness test and
        ' appended to the record by most types. UP, C and E neither set it nor use it.
        Dim NearMessage As String = ""
        Dim RdLg As String = ""
        ' FlageER covers both faces. It is set when a hole, type 1 or type 4 entry sits closer
        ' than 19.5 to the start, or when the last such entry on a face is closer than 19.5 to an
        ' end point.
        Dim FlageER As Boolean = False
        ' ErrFound keeps warnings and advices out once an error message has been put in front of
        ' WebData.
        Dim ErrFound As Boolean
        ' PtData is one record, "offset,command," plus any tag. It is built ahead of time so the
        ' same text can be searched for in a face string and then appended to it.
        Dim PtData As String
        ' Cutp7 and Cutp8 bound the "/P" offset text inside Detail for type 4. Cutp9 is that
        ' offset as an integer, or 0.
        Dim Cutp9 As Integer
        Dim Cutp7 As Integer
        Dim Cutp8 As Integer
        Dim RDSL As String = ""             'リブ/桁番号の摘要
        ' Holds the rounded absolute locations of recorded entries for the current member, used by
        ' the symmetry check. It has 151 slots; one more raises an error that ends the whole run
        ' through ErrProc.
        Dim Posit(150) As Integer           '孔の位置
        ' RevPos1 and RevPos2 are the length minus a stored position, which is where that position
        ' falls when the member is measured from the other end.
        Dim RevPos1 As Integer
        Dim RevPos2 As Integer
        ' CQty counts C entries in the first pass only, so that the first C seeds StLocation and
        ' later ones compare against it.
        Dim CQty As Integer = 0
        ' PrevSide starts at 0 for each member. A same-type neighbour is therefore never tagged on
        ' a member's first entry unless that entry's side is exactly 0.
        Dim PrevSide As Single = 0

        '------------------------------------------
        'エラー時の処理
        On Error GoTo ErrProc
        '------------------------------------------
        OldSylNo = 0
        OldObjNo = 0
        '使用単位
        Dim UnitSet As String = HECad.GetSetUnits()
        ' UnitSet is read once per run and appended, trimmed, after the five-digit length in every
        ' member name.
        UnitSet = Trim(UnitSet)
        'RDPT部材名称の取込み
        Cad.GetAttVal("RDPT", RdPt)
        'RDSL リブ/桁番号の摘要
        Cad.GetAttVal("RDSL", RDSL)

        ' An object name containing "NLErr" ends the run before any entry is read.
        If InStr(HECad.GetCurObjName(), "NLErr") > 0 Then Exit Sub         'ネットワーク穴ならば抜ける
        '開始点(C)の位置を求める
        For Index = 0 To SelList.Items.Count - 1
            ' This first pass reads every entry once and looks only at C commands. It splits the
            ' fields with the same positions as the main loop.
            Onedecode = CStr(SelList.Items(Index))
            Command1 = InStr(Onedecode, ",")
            Command2 = InStr(Command1 + 1, Onedecode, ",")
            Command3 = InStr(Command2 + 1, Onedecode, ",")
            Sc1 = InStr(Onedecode, "(")
            Sc2 = InStr(Sc1 + 1, Onedecode, "/")
            Sc3 = InStr(Sc2 + 1, Onedecode, ")")
            ' InStr raises an error for a start of 0. An entry with no comma at all therefore ends
            ' the run here through ErrProc.
            Cutp1 = InStr(Command1, Onedecode, "(")
            If Cutp1 <= 0 Then
                Cutp1 = Command2
            End If
            ' Without a "(" after the first comma, the command is the whole second field.
            Command = Trim(Mid(Onedecode, Command1 + 1, Cutp1 - Command1 - 1))
            If Command = "C" Then
                ' Location is the number between the first "(" of the entry and the next "/". Val
                ' gives 0 for text that is not numeric.
                NowLocation = CSng(Val(Trim(Mid(Onedecode, Sc1 + 1, Sc2 - Sc1 - 1))))
                ' The first C seeds StLocation, and later ones replace it only when they are
                ' larger. C entries at 10, 25 and 15 leave 25. The scan spans every member in the
                ' list, not just one.
                If CQty > 0 Then
                    If StLocation < NowLocation Then
                        StLocation = NowLocation
                    End If
                Else
                    StLocation = NowLocation
                End If
                CQty = CQty + 1
            End If
        Next

        'ループ
        For Index = 0 To SelList.Items.Count - 1
            ' Each entry is parsed first. It may then close the bound member, and after that it is
            ' folded into whichever member is bound at that point.
            Onedecode = CStr(SelList.Items(Index))
            Command1 = InStr(Onedecode, ",")
            Command2 = InStr(Command1 + 1, Onedecode, ",")
            Command3 = InStr(Command2 + 1, Onedecode, ",")
            Sc1 = InStr(Onedecode, "(")
            Sc2 = InStr(Sc1 + 1, Onedecode, "/")
            Sc3 = InStr(Sc2 + 1, Onedecode, ")")
            Cutp1 = InStr(Command1, Onedecode, "(")
            If Cutp1 > 0 Then
                Etc1 = InStr(Cutp1 + 1, Onedecode, "S")
                If Etc1 > 0 Then
                    Etc2 = InStr(Etc1 + 1, Onedecode, "/")
                Else
                    Etc2 = InStr(Cutp1 + 1, Onedecode, "/")
                End If
                Etc3 = InStr(Cutp1 + 1, Onedecode, ")")
                ' Cutp5 finds "/H" anywhere after the "(", even beyond the closing ")". This is
                ' why the Detail test below also requires Cutp5 to come before Etc3.
                Cutp5 = InStr(Cutp1 + 1, Onedecode, "/H")
            Else
                ' With no "(" after the first comma, every detail marker is 0. The Detail test
                ' below then takes its last branch, and Detail is empty.
                Cutp1 = Command2
                Etc1 = 0
                Etc2 = 0
                Etc3 = 0
                Cutp5 = 0
            End If

            ' The length reaches one past the next comma, but Val stops at the first non-numeric
            ' character, so the comma is ignored.
            MainSylNo = CInt(Val(Trim(Mid(Onedecode, Command2 + 1, Command3 - Command2))))
            ' MainObjNo takes the whole rest of the entry after the third comma. Val ignores any
            ' text that follows the number.
            MainObjNo = CInt(Val(Trim(Mid(Onedecode, Command3 + 1))))
            ' Traced example: "K,0(100/5),2,7" gives command "0", location 100, side 5, layer 2
            ' and object 7. With two commas but no third, the layer text length is negative, and
            ' Mid raises an error that ends the run.
            Command = Trim(Mid(Onedecode, Command1 + 1, Cutp1 - Command1 - 1))
            ' When an entry has a "(" but no later "/", this length is negative. Mid then raises
            ' an error, and the run ends through ErrProc. The side text on the next line fails the
            ' same way when no ")" follows the "/".
            NowLocation = CSng(Val(Trim(Mid(Onedecode, Sc1 + 1, Sc2 - Sc1 - 1))))
            ' Side is the number between that "/" and the next ")". Most commands treat a positive
            ' side as the web and any other value as the lip.
            NowSide = CSng(Val(Trim(Mid(Onedecode, Sc2 + 1, Sc3 - Sc2 - 1))))

            ' Detail is kept only when "/H" appears before the closing ")". When an "S" is
            ' followed by at least six characters before the next "/", that run is read as the
            ' angle and cut out of Detail: "(ab/S0.5236/Hcd)" gives angle 0.5236 and Detail
            ' "ab/Hcd".
            If Etc1 <> 0 And Etc2 - Etc1 > 6 And Cutp5 > 0 And Cutp5 < Etc3 Then
                MainAngle = CSng(Val(Trim(Mid(Onedecode, Etc1 + 1, Etc2 - Etc1 - 1))))
                ' The length Etc1 - Cutp1 - 2 drops both the "S" and the "/" before it. The second
                ' Mid starts at Etc2, so it keeps the "/" that closed the angle run.
                Detail = Trim(Mid(Onedecode, Cutp1 + 1, Etc1 - Cutp1 - 2)) & Mid(Onedecode, Etc2, Etc3 - Etc2)
            ElseIf Cutp1 > 0 And Cutp5 > 0 And Cutp5 < Etc3 Then
                MainAngle = 0
                ' Without an angle the same Detail is built: "(ab/Hcd)" gives "ab/Hcd".
                Detail = Trim(Mid(Onedecode, Cutp1 + 1, Etc2 - Cutp1 - 1)) & Mid(Onedecode, Etc2, Etc3 - Etc2)
            Else
                MainAngle = 0
                Detail = ""
            End If

            ' This block closes the bound member whenever the layer/object pair changes, and also
            ' on the last entry. Entries must therefore arrive grouped by member. A member whose
            ' key shows up again later in the list is closed and then rebound from fresh state
            ' each time.
            If Not (MainSylNo = OldSylNo And MainObjNo = OldObjNo) Or Index = SelList.Items.Count - 1 Then
                ' OldSylNo 0 means no member is bound yet. A member whose layer number parses as 0
                ' therefore never reaches this write-out.
                If OldSylNo <> 0 Then
                    ' On the last entry this block runs before the main Select at the end of the
                    ' loop. The entry is therefore folded into the current member here, before the
                    ' attributes are written.
                    If Index = SelList.Items.Count - 1 And Command = "E" Then
                        ' EndL is measured from StLocation as it stands now. That is still the
                        ' start of the member being closed, because the reset comes later in this
                        ' block.
                        If EndL > 0 Then
                            ' Here any difference after rounding marks a second end line, whereas
                            ' the E case in the main Select allows up to 10.
                            If CInt(EndL) <> CInt(NowLocation - StLocation) Then
                                EndTwice = True
                            End If
                        Else
                            EndL = NowLocation - StLocation
                        End If
                        ' Same end edge rule as the E case: the last web or lip hole, type 1 or
                        ' type 4 must be at least 19.5 from the end.
                        If NowLocation - NearWeb < 19.5 And (OldWebNa = "0" Or OldWebNa = "1" Or OldWebNa = "4") Then
                            FlageER = True
                        ElseIf NowLocation - NearFlage < 19.5 And (OldFlageNa = "0" Or OldFlageNa = "1" Or OldFlageNa = "4") Then
                            FlageER = True
                        End If

                    ElseIf Index < SelList.Items.Count - 1 Or (Command = OldCommand And CInt(NowLocation) = CInt(OldLocation) And CInt(NowSide) = CInt(OldSide)) Then
                        '最後でない、または同じ位置なので何もしない
                    Else
                        '加工の種別によって変化させる
                        OldCommand = Command
                        ' Setting the Old values here also makes the duplicate test after this
                        ' block treat the entry as already processed, so it is not handled a
                        ' second time.
                        OldLocation = NowLocation
                        OldSide = NowSide
                        OldAngle = MainAngle

                        ' These are the same per-command rules as the main Select further down,
                        ' applied to the last entry before the member is written.
                        Select Case OldCommand
                            Case "0"                    '0:孔
                                If OldSide > 0 Then                                         'ウェブ面
                                    ' A gap equal to WebAreaM is not tagged. With WebAreaM at 46,
                                    ' a gap of 46.0 passes and a gap of 45.9 is tagged and becomes
                                    ' the new limit.
                                    If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = "0" Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!NearHole!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    ' The start edge rule uses the start point of the member being
                                    ' closed, because StLocation is reset only after the
                                    ' write-out.
                                    If OldLocation - StLocation < 19.5 Then
                                        FlageER = True
                                    End If
                                    If Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                        If InStr(WebData, PtData) = 0 Then
                                            WebData = WebData & PtData
                                            If InStr(FlageData, PtData) > 0 Then
                                                HoleQty = HoleQty + 1
                                            End If
                                        End If
                                    Else
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                        If InStr(WebData, PtData) = 0 Then
                                            WebData = WebData & PtData
                                            HoleQty = HoleQty + 1
                                        End If
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                    End If
                                    If OldLocation - NearWeb > WebMaxL Then
                                        WebMaxL = OldLocation - NearWeb
                                    End If
                                    NearWeb = OldLocation
                                    OldWebNa = OldCommand
                                Else                                                        'リップ面
                                    ' The lip closeness test uses its own limit and neighbour. A
                                    ' web entry between two lip entries therefore does not break
                                    ' the lip gap.
                                    If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = "0" Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!NearHole!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    If Strings.Left(BuzaiName, 5) = "FS:C:" Or Strings.Left(BuzaiName, 7) = "FS:2CC:" Then
                                        If Detail = OldFlageDetail Then
                                            Detail = ""
                                        Else
                                            OldFlageDetail = Detail
                                        End If
                                        ' With an empty Detail and no tag, a lip hole at offset
                                        ' 120 on these members becomes "120.0,4,".
                                        FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & ",4" & Detail & NearMessage & ","
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                        PieceQty = PieceQty + 1
                                        HoleQty = HoleQty + 1
                                    ElseIf Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                        If InStr(FlageData, PtData) = 0 Then
                                            FlageData = FlageData & PtData
                                            If InStr(WebData, PtData) > 0 Then
                                                HoleQty = HoleQty + 1
                                            End If
                                        End If
                                    Else
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                        If InStr(FlageData, PtData) = 0 Then
                                            FlageData = FlageData & PtData
                                            HoleQty = HoleQty + 1
                                        End If
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                    End If
                                    If OldLocation - NearFlage > FlageMaxL Then
                                        FlageMaxL = OldLocation - NearFlage
                                    End If
                                    NearFlage = OldLocation
                                    OldFlageNa = OldCommand
                                    If OldLocation - StLocation < 19.5 Then
                                        FlageER = True
                                    End If
                                End If

                            Case "1"
                                If OldSide > 0 Then                                         'ウェブ面
                                    If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                        ' For type 1, an earlier type 1 on the same face is tagged
                                        ' only when its side equals PrevSide exactly. Type 0 tags
                                        ' every close hole-to-hole pair, whatever the sides.
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    If Strings.Left(BuzaiName, 7) = "FS:2CW:" Then
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                        If InStr(WebData, PtData) = 0 Then
                                            WebData = WebData & PtData
                                            If InStr(FlageData, PtData) = 0 Then
                                                FlageData = FlageData & PtData
                                                HoleQty = HoleQty + 1
                                            End If
                                        End If
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                    Else
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                        If InStr(WebData, PtData) = 0 Then
                                            WebData = WebData & PtData
                                            If InStr(FlageData, PtData) = 0 Then
                                                HoleQty = HoleQty + 1
                                            End If
                                        End If
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                    End If
                                    If OldLocation - NearWeb > WebMaxL Then
                                        WebMaxL = OldLocation - NearWeb
                                    End If
                                    NearWeb = OldLocation
                                    OldWebNa = OldCommand
                                    If OldLocation - StLocation < 19.5 Then
                                        FlageER = True
                                    End If
                                Else                                                        'リップ面
                                    If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    If Strings.Left(BuzaiName, 7) = "FS:2CW:" Then
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                        If InStr(FlageData, PtData) = 0 Then
                                            FlageData = FlageData & PtData
                                            If InStr(WebData, PtData) = 0 Then
                                                WebData = WebData & PtData
                                                HoleQty = HoleQty + 1
                                            End If
                                        End If
                                    Else
                                        PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                        If InStr(FlageData, PtData) = 0 Then
                                            FlageData = FlageData & PtData
                                            HoleQty = HoleQty + 1
                                        End If
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                    End If
                                    If OldLocation - NearFlage > FlageMaxL Then
                                        FlageMaxL = OldLocation - NearFlage
                                    End If
                                    NearFlage = OldLocation
                                    OldFlageNa = OldCommand
                                    If OldLocation - StLocation < 19.5 Then
                                        FlageER = True
                                    End If
                                End If

                            Case "4"
                                Cutp7 = InStr(Detail, "/P")
                                If Cutp7 > 0 Then
                                    Cutp8 = Len(Detail) + 1
                                    ' The text ends at the next "/" only when more than four
                                    ' characters follow "/P". In "A/P5/X" only three follow, so
                                    ' "5/X" is read, IsNumeric fails, and Cutp9 is 0.
                                    If Cutp8 > Cutp7 + 5 And InStr(Cutp7 + 1, Detail, "/") > 0 Then
                                        Cutp8 = InStr(Cutp7 + 1, Detail, "/")
                                    End If
                                Else
                                    Cutp7 = 1 : Cutp8 = 3
                                End If
                                If IsNumeric(Trim(Mid(Detail, Cutp7 + 2, Cutp8 - Cutp7 - 2))) Then
                                    ' CInt on decimal text rounds half to even. "/P12.5" therefore
                                    ' gives 12, and "/P13.5" gives 14.
                                    Cutp9 = CInt(Trim(Mid(Detail, Cutp7 + 2, Cutp8 - Cutp7 - 2)))
                                Else
                                    Cutp9 = 0
                                End If
                                If OldSide > 0 Then                                         'ウェブ面
                                    If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                        If Not String.IsNullOrEmpty(Detail) Then
                                            Detail = "(" & Detail & ")"
                                        End If
                                    Else
                                        Detail = "(" & Detail & "/S" & Format(OldAngle, "0.00") & "rad)"
                                    End If
                                    If Detail = OldWebDetail Then
                                        Detail = ""
                                    Else
                                        OldWebDetail = Detail
                                    End If
                                    If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    If OldLocation - StLocation < 19.5 Then
                                        FlageER = True
                                    End If
                                    If Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                        If Cutp9 > 0 Then
                                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            Posit(PositQty) = CInt(OldLocation)
                                            PositQty = PositQty + 1
                                        ElseIf Cutp9 < 0 Then
                                            WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            Posit(PositQty) = CInt(OldLocation)
                                            PositQty = PositQty + 1
                                        Else
                                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            Posit(PositQty) = CInt(OldLocation)
                                            PositQty = PositQty + 1
                                        End If
                                    Else
                                        PtData = Format(OldLocation - StLocation, "#####.0") & ",0,"
                                        If Cutp9 > 0 Then
                                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            HoleQty = HoleQty + 2
                                        ElseIf Cutp9 < 0 Then
                                            WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            HoleQty = HoleQty + 2
                                        Else
                                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            HoleQty = HoleQty + 1
                                        End If
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                        PieceQty = PieceQty + 1
                                    End If
                                    If OldLocation - NearWeb > WebMaxL Then
                                        WebMaxL = OldLocation - NearWeb
                                    End If
                                    NearWeb = OldLocation
                                    OldWebNa = OldCommand
                                Else                                                        'リップ面
                                    If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                        If Not String.IsNullOrEmpty(Detail) Then
                                            Detail = "(" & Detail & ")"
                                        End If
                                    Else
                                        Detail = "(" & Detail & "/S" & Format(OldAngle, "0.00") & "rad)"
                                    End If
                                    If Detail = OldFlageDetail Then
                                        Detail = ""
                                    Else
                                        OldFlageDetail = Detail
                                    End If
                                    If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    If OldLocation - StLocation < 19.5 Then
                                        FlageER = True
                                    End If
                                    If Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                        If Cutp9 > 0 Then
                                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            Posit(PositQty) = CInt(OldLocation)
                                            PositQty = PositQty + 1
                                        ElseIf Cutp9 < 0 Then
                                            FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            Posit(PositQty) = CInt(OldLocation)
                                            PositQty = PositQty + 1
                                        Else
                                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            Posit(PositQty) = CInt(OldLocation)
                                            PositQty = PositQty + 1
                                        End If
                                    Else
                                        PtData = Format(OldLocation - StLocation, "#####.0") & ",0,"
                                        If Cutp9 > 0 Then
                                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            HoleQty = HoleQty + 2
                                        ElseIf Cutp9 < 0 Then
                                            FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            HoleQty = HoleQty + 2
                                        Else
                                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                            HoleQty = HoleQty + 1
                                        End If
                                        Posit(PositQty) = CInt(OldLocation)
                                        PositQty = PositQty + 1
                                    End If
                                    PieceQty = PieceQty + 1
                                    If OldLocation - NearFlage > FlageMaxL Then
                                        FlageMaxL = OldLocation - NearFlage
                                    End If
                                    NearFlage = OldLocation
                                    OldFlageNa = OldCommand
                                End If

                            ' When the last entry is a 5 or 6 with a side of 0 or below, it only
                            ' raises the message. The member is still written without it.
                            Case "5", "6"
                                If OldSide > 0 Then                                         'ウェブ面
                                    If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                        If Not String.IsNullOrEmpty(Detail) Then
                                            Detail = "(" & Detail & ")"
                                        End If
                                    Else
                                        ' Types 5 to 8 write the angle with three decimals, so
                                        ' 0.5236 becomes "/S0.524rad". Type 4 writes only two.
                                        Detail = "(" & Detail & "/S" & Format(OldAngle, "0.000") & "rad)"
                                    End If
                                    If Detail = OldWebDetail Then
                                        Detail = ""
                                    Else
                                        OldWebDetail = Detail
                                    End If
                                    If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                    PieceQty = PieceQty + 1
                                    If OldLocation - NearWeb > WebMaxL Then
                                        WebMaxL = OldLocation - NearWeb
                                    End If
                                    NearWeb = OldLocation
                                    OldWebNa = OldCommand
                                Else
                                    'エラー位置を特定できる様にする
                                    ObjectName = HECad.GetCurObjName()
                                    ' The object name and OldObjNo in the message identify the
                                    ' member with the misplaced entry.
                                    MsgBox(ObjectName & Str(OldObjNo) & ":部材の上加工指示の位置が下になっています。", 0 + 0, "DecodeProcess")
                                End If

                            ' Here too a side of 0 counts as misplaced for 7 and 8. The message
                            ' names the member that is about to be written.
                            Case "7", "8"
                                If OldSide < 0 Then                                         'リップ面
                                    If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                        If Not String.IsNullOrEmpty(Detail) Then
                                            Detail = "(" & Detail & ")"
                                        End If
                                    Else
                                        Detail = "(" & Detail & "/S" & Format(OldAngle, "0.000") & "rad)"
                                    End If
                                    If Detail = OldFlageDetail Then
                                        Detail = ""
                                    Else
                                        OldFlageDetail = Detail
                                    End If
                                    If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                    PieceQty = PieceQty + 1
                                    If OldLocation - NearFlage > FlageMaxL Then
                                        FlageMaxL = OldLocation - NearFlage
                                    End If
                                    NearFlage = OldLocation
                                    OldFlageNa = OldCommand
                                Else
                                    ObjectName = HECad.GetCurObjName()
                                    MsgBox(ObjectName & Str(OldObjNo) & ":部材の下加工指示の位置が上になっています。", 0 + 0, "DecodeProcess")
                                End If

                            Case "9"
                                Detail = "(" & Detail & ")"
                                If Detail = OldWebDetail Then
                                    Detail = ""
                                Else
                                    OldWebDetail = Detail
                                End If
                                PieceQty = PieceQty + 1
                                If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                    WebAreaM = OldLocation - NearWeb
                                    NearMessage = "!Near!"
                                ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                    WebAreaM = OldLocation - NearWeb
                                    NearMessage = "!Near!"
                                Else
                                    NearMessage = ""
                                End If
                                WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                                If OldLocation - NearWeb > WebMaxL Then
                                    WebMaxL = OldLocation - NearWeb
                                End If
                                NearWeb = OldLocation
                                OldWebNa = OldCommand

                            Case "A"
                                Detail = "(" & Detail & ")"
                                If Detail = OldFlageDetail Then
                                    Detail = ""
                                Else
                                    OldFlageDetail = Detail
                                End If
                                If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                    FlageAreaM = OldLocation - NearFlage
                                    NearMessage = "!Near!"
                                ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                    FlageAreaM = OldLocation - NearFlage
                                    NearMessage = "!Near!"
                                Else
                                    NearMessage = ""
                                End If
                                FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                                PieceQty = PieceQty + 1
                                If OldLocation - NearFlage > FlageMaxL Then
                                    FlageMaxL = OldLocation - NearFlage
                                End If
                                NearFlage = OldLocation
                                OldFlageNa = OldCommand

                            ' When the last entry is a C, it moves StLocation just before the
                            ' write-out. The error checks and the length then use the new start,
                            ' while offsets already recorded keep the old one.
                            Case "C"                    '開始点
                                If StFound And CInt(OldLocation - StLocation) <> 0 Then
                                    StTwice = True
                                End If
                                StLocation = OldLocation
                                StFound = True

                            Case "E"                    '終了点
                                '2023/06/09 後端間隔が狭く、且つ　部材が短いと２０ミリ未満になる。
                                If EndL > 0 Then
                                    If Math.Abs(CInt(EndL) - CInt(OldLocation - StLocation)) > 10 Then
                                        EndTwice = True
                                    End If
                                Else
                                    EndL = OldLocation - StLocation
                                End If
                                If OldLocation - NearWeb < 19.5 And (OldWebNa = "0" Or OldWebNa = "1" Or OldWebNa = "4") Then
                                    FlageER = True
                                ElseIf OldLocation - NearFlage < 19.5 And (OldFlageNa = "0" Or OldFlageNa = "1" Or OldFlageNa = "4") Then
                                    FlageER = True
                                End If

                            ' When the last entry is HP, nothing is recorded, but PrevSide below
                            ' still takes its side.
                            Case "HP"

                            Case "UP"
                                If OldSide < 0 Then
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & "(" & Detail & "),"
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                Else
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & "(" & Detail & "),"
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                End If

                            ' As the last entry, a web weld raises HoleQty by 1 as well as
                            ' PieceQty. A lip weld raises only PieceQty.
                            Case "PW"
                                If OldSide > 0 Then                                         'ウェブ面
                                    If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                        WebAreaM = OldLocation - NearWeb
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & ",W" & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                    If OldLocation - NearWeb > WebMaxL Then
                                        WebMaxL = OldLocation - NearWeb
                                    End If
                                    NearWeb = OldLocation
                                    OldWebNa = OldCommand
                                    HoleQty = HoleQty + 1
                                    OldWebDetail = ""
                                Else                                                        'リップ面
                                    If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                        FlageAreaM = OldLocation - NearFlage
                                        NearMessage = "!Near!"
                                    Else
                                        NearMessage = ""
                                    End If
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & ",W" & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                    If OldLocation - NearFlage > FlageMaxL Then
                                        FlageMaxL = OldLocation - NearFlage
                                    End If
                                    NearFlage = OldLocation
                                    OldFlageNa = OldCommand
                                    OldFlageDetail = ""
                                End If
                                PieceQty = PieceQty + 1
                        End Select
                        ' PrevSide takes the side even when a 5 to 8 entry was rejected and wrote
                        ' nothing.
                        PrevSide = OldSide
                    End If

                    '部材名称に長さを付ける
                    ObjectName = HECad.GetCurObjName()
                    ' The length replaces everything after the second colon found from the fourth
                    ' character on. "FS:C:AB:old" becomes "FS:C:AB:" plus EndL as at least five
                    ' digits plus UnitSet, so 3000 gives "03000".
                    Cutp2 = InStr(InStr(4, ObjectName, ":") + 1, ObjectName, ":")
                    ' When no colon follows the third character, the outer search starts from
                    ' position 1 and stops at the first colon. So "FS:AB" keeps "FS:" and gets the
                    ' length after it.
                    If Cutp2 > 0 Then
                        If EndL > 0 Then
                            ' Format rounds the Single, so an EndL of 2999.6 gives "03000".
                            ' Lengths of six or more digits are kept in full.
                            ObjectName = Strings.Left(ObjectName, Cutp2) & Format(EndL, "00000") & UnitSet
                        Else
                            ' With no end point, the name takes the RDLG already stored on the
                            ' object; an empty value gives 00000.
                            Cad.GetAttVal("RDLG", RdLg)
                            ' An RdLg such as "2500.0" gives "02500". Text that Val cannot read
                            ' gives "00000".
                            ObjectName = Strings.Left(ObjectName, Cutp2) & Format(Val(RdLg), "00000") & UnitSet
                        End If
                    Else
                        ' A name with no colon at all keeps its old text and gets ":NameErr". Any
                        ' check tag below is appended after it.
                        ObjectName = ObjectName & ":NameErr"
                    End If

                    'エラーのチェック
                    ErrFound = False
                    ' Only the first failing error check is reported. Warnings and advices are
                    ' tested only when no error was found, and again only the first match is
                    ' reported. Each message goes in front of WebData between "#" marks.
                    If Not StFound Then
                        WebData = "#開始点がない#" & WebData
                        ObjectName = ObjectName & ":Error"
                        ErrFound = True
                    ElseIf EndL = 0 Then
                        ' Only an EndL of exactly 0 counts as missing. A negative EndL, from an
                        ' end line before the start, does not trigger this error.
                        WebData = "#終了点がない#" & WebData
                        ObjectName = ObjectName & ":Error"
                        ErrFound = True
                    ElseIf NearWeb - StLocation > EndL + 50.0 Or NearFlage - StLocation > EndL + 50.0 Then
                        ' With EndL at 3000, this error needs the last web or lip entry to lie
                        ' beyond offset 3050. A face with no entries keeps its Near value of -1000
                        ' and stays out of the test.
                        WebData = "#ピースか孔が最後の位置から飛びだしている#" & WebData
                        ObjectName = ObjectName & ":Error"
                        ErrFound = True
                    ElseIf FlageER Then
                        ObjectName = ObjectName & ":Error"
                        WebData = "#端あきが２０ｍｍ未満しかない#" & WebData
                        ErrFound = True
                    End If
                    '警告と助言のチェック
                    If Not ErrFound Then
                        ' When both faces have close gaps, only the web one is reported.
                        If WebAreaM < 46 Then
                            ObjectName = ObjectName & ":Warning"
                            WebData = "#ウェブ面の孔とプレート、または孔と孔の位置が４５ｍｍ未満で接近#" & WebData
                        ElseIf FlageAreaM < 46 Then
                            ObjectName = ObjectName & ":Warning"
                            WebData = "#リップ面下孔とプレート、または下孔と下孔の位置が４５ｍｍ未満で接近#" & WebData
                        ElseIf NearFlage - StLocation < EndL - 50 And NearWeb - StLocation < EndL - 50 Then
                            ' Both faces must end short of the end. With EndL at 3000, a last web
                            ' entry at offset 2940 and no lip entries gives this warning, because
                            ' 2940 < 2950 and the lip value is -1000.
                            ObjectName = ObjectName & ":Warning"
                            WebData = "#終了点の５０ｍｍ未満に孔か溶接がない#" & WebData
                        ElseIf Len(WebData) > 5 And InStr(WebData, ",") > 5 And String.IsNullOrEmpty(FlageData) Or String.IsNullOrEmpty(WebData) And Len(FlageData) > 5 And InStr(FlageData, ",") > 5 Then
                            ' And binds tighter than Or, so this tests each face on its own, while
                            ' the other face is empty. The first comma beyond position 5 means the
                            ' first record's offset is at least 100. "100.0,0," has its comma at 6
                            ' and warns, while "99.5,0," has it at 5 and does not.
                            ObjectName = ObjectName & ":Warning"
                            WebData = "#開始点の１００ｍｍ未満に孔か溶接がない#" & WebData
                        ElseIf EndL > 10000 Then
                            ' An EndL of exactly 10000 passes, and 10000.1 gives the warning.
                            ObjectName = ObjectName & ":Warning"
                            WebData = "#製品の長さが１０ｍを超えている#" & WebData
                        ElseIf StTwice Then
                            ObjectName = ObjectName & ":Advices"
                            WebData = "#開始の切り線が２本以上ある#" & WebData
                        ElseIf EndTwice Then
                            ObjectName = ObjectName & ":Advices"
                            WebData = "#終了の切り線が２本以上ある#" & WebData
                        ElseIf WebMaxL > 3500 And Trim(FlageData) = "" Or FlageMaxL > 3500 And Trim(WebData) = "" Then
                            ' WebMaxL ends above 3500 when some web gap exceeded 3500, the first
                            ' one measured from -1000 included. The advice is given only when the
                            ' other face holds no records at all.
                            ObjectName = ObjectName & ":Advices"
                            WebData = "#孔やピースの間隔が３．５ｍを越えて無い#" & WebData
                        ElseIf InStr(WebData, ",0,") = 0 And InStr(FlageData, ",0,") = 0 And InStr(WebData, ",1,") = 0 And InStr(FlageData, ",1,") = 0 And InStr(WebData, ",4(") = 0 And InStr(FlageData, ",4(") = 0 And RdPt = "通常" Then
                            ' A type 4 record counts as a hole here only when it carries a
                            ' parenthesised detail, because only ",4(" is searched for. The test
                            ' applies only when the RDPT value read at the start equals the
                            ' compared text.
                            WebData = "#孔がない#" & WebData
                            ObjectName = ObjectName & ":Advices"
                        End If
                    End If

                    '部材の属性に書き込む
                    Cad.CurObjName(ObjectName)
                    ' The attributes go to the member still bound from the previous key. The link
                    ' to the next member is made only after this, so these writes must stay ahead
                    ' of CurLayLink and CurObjLink.
                    Cad.AttVal("RDWL", WebData)
                    ' Every record ends with a comma, the last one included. RDWL receives the web
                    ' records with any message in front, and RDHL receives the lip records.
                    Cad.AttVal("RDHL", FlageData)
                    ' Str puts a leading space before a non-negative number, so 3 pieces are
                    ' stored as " 3".
                    Cad.AttVal("RDWN", Str(PieceQty))
                    ' With an end point the computed length is stored. Without one, RDLG keeps its
                    ' previous value.
                    If EndL > 0 Then
                        ' The length keeps one decimal, so 3000 is stored as "3000.0" and 2999.96
                        ' as "3000.0".
                        Cad.AttVal("RDLG", Format(EndL, "#####.0"))
                    Else
                        Cad.GetAttVal("RDLG", RdLg)
                        EndL = CSng(Val(RdLg))
                    End If
                    ' RDLG is read back after the write, so with an end point it holds EndL with
                    ' one decimal, such as "3000.0".
                    Cad.GetAttVal("RDLG", RdLg)
                    ' With two holes and no pieces, the pattern reads the same from either end
                    ' when the first position equals the length minus the second, and RDDR is set
                    ' to a single space. With length 3000, positions 100 and 2900 match.
                    If HoleQty = 2 And PieceQty = 0 Then
                        ' CInt("3000.0") gives 3000. An empty RdLg makes CInt raise an error,
                        ' which ends the run through ErrProc.
                        RevPos1 = CInt(RdLg) - Posit(1)
                        If Posit(0) = RevPos1 Then
                            Cad.AttVal("RDDR", " ")
                        End If
                    ElseIf HoleQty = 4 And PieceQty = 0 And Posit(2) <= MIN_WIMDOW_SIZE Then
                        ' With length 3000 and positions 100, 200, 2800 and 2900, RevPos1 is 200
                        ' and RevPos2 is 100. Both match the first two positions, so RDDR is set,
                        ' provided Posit(2) is within MIN_WIMDOW_SIZE.
                        RevPos1 = CInt(RdLg) - Posit(2)
                        RevPos2 = CInt(RdLg) - Posit(3)
                        If Posit(0) = RevPos2 And Posit(1) = RevPos1 Then
                            Cad.AttVal("RDDR", " ")
                        End If
                    End If
                    ' This runs once for each closed member, after the attribute writes and before
                    ' the next member is bound.
                    ResetWeightAfterDivide()

                    '次の部材に移る
                    OldSylNo = MainSylNo
                    OldObjNo = MainObjNo
                    ' The layer is linked before the object. GetCurObjLink is then compared with
                    ' the object number to confirm the bind.
                    Cad.CurLayLink(OldSylNo)
                    Cad.CurObjLink(OldObjNo)
                    ' A failed link is only reported; the loop carries on.
                    If Cad.GetCurObjLink() <> OldObjNo Then
                        ObjectName = HECad.GetCurObjName()
                        MsgBox(ObjectName & Str(OldObjNo) & ":カレントのオブジェクトを指定できません。", 0 + 0, "DecodeProcess")
                    End If
                    ' BuzaiName drives the FS: prefix rules for every entry of this member.
                    BuzaiName = HECad.GetCurObjName()
                    ' Per-member counters, limits and text return to their start values for the
                    ' next member.
                    StFound = False
                    PieceQty = 0
                    HoleQty = 0
                    StLocation = 0
                    EndL = 0
                    StTwice = False
                    EndTwice = False
                    WebAreaM = 46
                    FlageAreaM = 46
                    NearWeb = -1000
                    NearFlage = -1000
                    WebMaxL = 3500
                    FlageMaxL = 3500
                    WebData = ""
                    FlageData = ""
                    OldWebDetail = ""
                    OldFlageDetail = ""
                    FlageER = False
                    PositQty = 0
                    ' OldCommand, OldLocation and OldSide are not reset here. The next member's
                    ' first entry is therefore skipped by the duplicate test when it repeats the
                    ' last processed command at the same rounded location and side.
                    PrevSide = 0
                Else
                    '最初の部材
                    OldSylNo = MainSylNo
                    OldObjNo = MainObjNo
                    Cad.CurLayLink(OldSylNo)
                    Cad.CurObjLink(OldObjNo)
                    If Cad.GetCurObjLink() <> OldObjNo Then
                        ObjectName = HECad.GetCurObjName()
                        MsgBox(ObjectName & Str(OldObjNo) & ":カレントのオブジェクトを指定できません。", 0 + 0, "DecodeProcess")
                    End If
                    BuzaiName = HECad.GetCurObjName()
                    ' For the first member the duplicate-test fields are reset as well, so its
                    ' first entry is never skipped.
                    StLocation = 0
                    EndL = 0
                    WebData = ""
                    FlageData = ""
                    OldLocation = -1000
                    OldSide = -1000
                    OldCommand = ""
                    PieceQty = 0
                    HoleQty = 0
                    StFound = False
                    WebAreaM = 46
                    FlageAreaM = 46
                    NearWeb = -1000
                    NearFlage = -1000
                    WebMaxL = 3500
                    FlageMaxL = 3500
                    EndTwice = False
                    StTwice = False
                    OldWebDetail = ""
                    OldFlageDetail = ""
                    FlageER = False
                    PrevSide = 0
                End If
            End If

            ' An entry with the same command, rounded location and rounded side as the last
            ' processed one is skipped. CInt rounds half to even, so 99.6 and 100.4 both become
            ' 100 and the second entry is dropped.
            If Not (Command = OldCommand And CInt(NowLocation) = CInt(OldLocation) And CInt(NowSide) = CInt(OldSide)) Then
                '加工の種別によって変化させる
                OldCommand = Command
                OldLocation = NowLocation
                OldSide = NowSide
                OldAngle = MainAngle

                Select Case OldCommand
                    ' Type 0 is a hole. The face follows the sign of the side, and a side of
                    ' exactly 0 goes to the lip.
                    Case "0"                    '0:孔
                        If OldSide > 0 Then                                         'ウェブ面
                            ' WebAreaM holds the smallest web gap found under 46, so a gap is
                            ' tagged only when it is smaller than every earlier one: with gaps of
                            ' 30 then 40, only the 30 is tagged. A neighbour of a different type
                            ' gives "!Near!", and a hole after a hole gives "!NearHole!".
                            If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = "0" Then
                                ' This branch is reached only when the previous web entry was also
                                ' a hole. Every close hole-to-hole pair is tagged, whatever their
                                ' sides.
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!NearHole!"
                            Else
                                NearMessage = ""
                            End If
                            ' An entry closer than 19.5 to the start point is an edge error, so
                            ' 19.6 passes and 19.4 does not.
                            If OldLocation - StLocation < 19.5 Then
                                FlageER = True
                            End If
                            ' On FS:2CB: and FS:K: members a hole counts only when the same record
                            ' is already on the other face, so a pair on both faces counts once.
                            ' These holes are not added to Posit.
                            If Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                ' Hole records carry no near tag, so only WebAreaM keeps the
                                ' closeness result, for the warning. Offsets are written with one
                                ' decimal and no padding: 1234.56 becomes "1234.6".
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                If InStr(WebData, PtData) = 0 Then
                                    WebData = WebData & PtData
                                    If InStr(FlageData, PtData) > 0 Then
                                        HoleQty = HoleQty + 1
                                    End If
                                End If
                            Else
                                ' A record already present at the same formatted offset is neither
                                ' written nor counted again, but its location is still added to
                                ' Posit.
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                If InStr(WebData, PtData) = 0 Then
                                    WebData = WebData & PtData
                                    HoleQty = HoleQty + 1
                                End If
                                ' Posit stores the rounded absolute location, not the offset from
                                ' the start.
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                            End If
                            If OldLocation - NearWeb > WebMaxL Then
                                WebMaxL = OldLocation - NearWeb
                            End If
                            ' NearWeb moves only after the closeness and spacing tests. Each test
                            ' therefore measures from the previous web entry, whatever its type.
                            NearWeb = OldLocation
                            OldWebNa = OldCommand
                        Else                                                        'リップ面
                            ' The lip test mirrors the web one but uses FlageAreaM and NearFlage,
                            ' so lip gaps never affect the web limit.
                            If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = "0" Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!NearHole!"
                            Else
                                NearMessage = ""
                            End If
                            ' On FS:C: and FS:2CC: members a lip hole is written as type 4 with
                            ' its Detail. It counts as both a piece and a hole, and no duplicate
                            ' test is made.
                            If Strings.Left(BuzaiName, 5) = "FS:C:" Or Strings.Left(BuzaiName, 7) = "FS:2CC:" Then
                                If Detail = OldFlageDetail Then
                                    Detail = ""
                                Else
                                    OldFlageDetail = Detail
                                End If
                                ' With an empty Detail and no tag, a lip hole at offset 120 is
                                ' written as "120.0,4,". Any Detail goes in as parsed, without the
                                ' parentheses that type 4 adds.
                                FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & ",4" & Detail & NearMessage & ","
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                                PieceQty = PieceQty + 1
                                HoleQty = HoleQty + 1
                            ElseIf Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                ' Lip holes on FS:2CB: and FS:K: mirror the web rule. Because
                                ' PtData has no tag, a web hole and a lip hole at the same offset
                                ' match, and the pair counts once, whichever face comes first.
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                If InStr(FlageData, PtData) = 0 Then
                                    FlageData = FlageData & PtData
                                    If InStr(WebData, PtData) > 0 Then
                                        HoleQty = HoleQty + 1
                                    End If
                                End If
                            Else
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & ","
                                If InStr(FlageData, PtData) = 0 Then
                                    FlageData = FlageData & PtData
                                    HoleQty = HoleQty + 1
                                End If
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                            End If
                            If OldLocation - NearFlage > FlageMaxL Then
                                FlageMaxL = OldLocation - NearFlage
                            End If
                            NearFlage = OldLocation
                            OldFlageNa = OldCommand
                            If OldLocation - StLocation < 19.5 Then
                                FlageER = True
                            End If
                        End If

                    ' Type 1 records carry the tag inside PtData, for example "250.0,1!Near!,". A
                    ' tagged record and an untagged one at the same offset therefore do not count
                    ' as duplicates.
                    Case "1"
                        If OldSide > 0 Then                                         'ウェブ面
                            If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                ' With sides 5 then 5 a close pair of type 1 is tagged, but with
                                ' sides 5 then 6 it is not.
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            ' On FS:2CW: members a web type 1 record is copied into the lip data
                            ' as well and counted once. If the lip already holds the same record,
                            ' it is not counted again.
                            If Strings.Left(BuzaiName, 7) = "FS:2CW:" Then
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                If InStr(WebData, PtData) = 0 Then
                                    WebData = WebData & PtData
                                    If InStr(FlageData, PtData) = 0 Then
                                        FlageData = FlageData & PtData
                                        HoleQty = HoleQty + 1
                                    End If
                                End If
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                            Else
                                ' The record is not counted when the lip face already holds the
                                ' same record.
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                If InStr(WebData, PtData) = 0 Then
                                    WebData = WebData & PtData
                                    If InStr(FlageData, PtData) = 0 Then
                                        HoleQty = HoleQty + 1
                                    End If
                                End If
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                            End If
                            If OldLocation - NearWeb > WebMaxL Then
                                WebMaxL = OldLocation - NearWeb
                            End If
                            NearWeb = OldLocation
                            OldWebNa = OldCommand
                            ' The start edge test comes after the record is written. It only sets
                            ' FlageER, so the record stays either way.
                            If OldLocation - StLocation < 19.5 Then
                                FlageER = True
                            End If
                        Else                                                        'リップ面
                            If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            ' On FS:2CW: members a lip type 1 is copied into WebData as well.
                            ' Unlike the web branch, this lip branch adds no Posit entry.
                            If Strings.Left(BuzaiName, 7) = "FS:2CW:" Then
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                If InStr(FlageData, PtData) = 0 Then
                                    FlageData = FlageData & PtData
                                    If InStr(WebData, PtData) = 0 Then
                                        WebData = WebData & PtData
                                        HoleQty = HoleQty + 1
                                    End If
                                End If
                            Else
                                PtData = Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & NearMessage & ","
                                If InStr(FlageData, PtData) = 0 Then
                                    FlageData = FlageData & PtData
                                    HoleQty = HoleQty + 1
                                End If
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                            End If
                            If OldLocation - NearFlage > FlageMaxL Then
                                FlageMaxL = OldLocation - NearFlage
                            End If
                            NearFlage = OldLocation
                            OldFlageNa = OldCommand
                            If OldLocation - StLocation < 19.5 Then
                                FlageER = True
                            End If
                        End If

                    ' Cutp9 is worked out once, before the face is chosen, so web and lip records
                    ' use the same offset rule.
                    Case "4"
                        ' Cutp9 is the signed offset written after "/P" in Detail. For "A/P25" it
                        ' is 25, and for "A/P-30" it is -30. Without "/P" the text read is empty,
                        ' so Cutp9 is 0.
                        Cutp7 = InStr(Detail, "/P")
                        If Cutp7 > 0 Then
                            Cutp8 = Len(Detail) + 1
                            ' The offset text ends at the next "/" only when more than four
                            ' characters follow "/P". "A/P125/X" has five, so "125" is read. In
                            ' shorter text the whole rest is read.
                            If Cutp8 > Cutp7 + 5 And InStr(Cutp7 + 1, Detail, "/") > 0 Then
                                Cutp8 = InStr(Cutp7 + 1, Detail, "/")
                            End If
                        Else
                            Cutp7 = 1 : Cutp8 = 3
                        End If
                        If IsNumeric(Trim(Mid(Detail, Cutp7 + 2, Cutp8 - Cutp7 - 2))) Then
                            ' CInt on decimal text rounds half to even, so "/P12.5" gives 12.
                            Cutp9 = CInt(Trim(Mid(Detail, Cutp7 + 2, Cutp8 - Cutp7 - 2)))
                        Else
                            Cutp9 = 0
                        End If
                        If OldSide > 0 Then                                         'ウェブ面
                            ' A zero angle leaves Detail as it is, wrapped in parentheses when not
                            ' empty. Otherwise the angle is appended as "/S" with two decimals and
                            ' "rad": 0.5236 becomes "/S0.52rad".
                            If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                If Not String.IsNullOrEmpty(Detail) Then
                                    Detail = "(" & Detail & ")"
                                End If
                            Else
                                Detail = "(" & Detail & "/S" & Format(OldAngle, "0.00") & "rad)"
                            End If
                            ' A Detail equal to the last one written on this face is blanked, so a
                            ' repeated detail appears only on the first record of a run. A weld on
                            ' the face clears the stored value.
                            If Detail = OldWebDetail Then
                                Detail = ""
                            Else
                                OldWebDetail = Detail
                            End If
                            ' Type 4 is tagged on a close gap to a different type. It is also
                            ' tagged on a close gap to an earlier type 4 whose side equals
                            ' PrevSide.
                            If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            If OldLocation - StLocation < 19.5 Then
                                FlageER = True
                            End If
                            ' For FS:2CB: and FS:K: a nonzero offset adds an extra type 0 record
                            ' at the location plus Cutp9. It is written before or after the main
                            ' record so that offsets stay in ascending order. For example, offset
                            ' 500 with Cutp9 of 25 gives "500.0,4…" followed by "525.0,0,".
                            ' HoleQty does not change.
                            If Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                If Cutp9 > 0 Then
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                ElseIf Cutp9 < 0 Then
                                    ' With a negative offset, the extra record comes first. Offset
                                    ' 500 with Cutp9 of -25 gives "475.0,0," and then "500.0,4…".
                                    WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                Else
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                End If
                                PieceQty = PieceQty + 1
                            Else
                                PtData = Format(OldLocation - StLocation, "#####.0") & ",0,"
                                ' On other members the extra record counts as a second hole, so
                                ' HoleQty rises by 2 when Cutp9 is nonzero and by 1 otherwise.
                                If Cutp9 > 0 Then
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    HoleQty = HoleQty + 2
                                ElseIf Cutp9 < 0 Then
                                    WebData = WebData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    HoleQty = HoleQty + 2
                                Else
                                    WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    HoleQty = HoleQty + 1
                                End If
                                ' One Posit entry and one piece are added whatever Cutp9 is.
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                                PieceQty = PieceQty + 1
                            End If
                            If OldLocation - NearWeb > WebMaxL Then
                                WebMaxL = OldLocation - NearWeb
                            End If
                            NearWeb = OldLocation
                            OldWebNa = OldCommand
                        Else                                                        'リップ面
                            ' The lip branch formats and blanks Detail the same way as the web
                            ' branch, but against OldFlageDetail. A web type 4 and a lip type 4
                            ' with the same detail therefore both print it.
                            If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                If Not String.IsNullOrEmpty(Detail) Then
                                    Detail = "(" & Detail & ")"
                                End If
                            Else
                                Detail = "(" & Detail & "/S" & Format(OldAngle, "0.00") & "rad)"
                            End If
                            If Detail = OldFlageDetail Then
                                Detail = ""
                            Else
                                OldFlageDetail = Detail
                            End If
                            If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            If OldLocation - StLocation < 19.5 Then
                                FlageER = True
                            End If
                            ' Lip type 4 on FS:2CB: and FS:K: adds the same ordered pair of
                            ' records as on the web, and it also leaves HoleQty unchanged.
                            If Strings.Left(BuzaiName, 7) = "FS:2CB:" Or Strings.Left(BuzaiName, 5) = "FS:K:" Then
                                If Cutp9 > 0 Then
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                ElseIf Cutp9 < 0 Then
                                    FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                Else
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    Posit(PositQty) = CInt(OldLocation)
                                    PositQty = PositQty + 1
                                End If
                            Else
                                PtData = Format(OldLocation - StLocation, "#####.0") & ",0,"
                                If Cutp9 > 0 Then
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    HoleQty = HoleQty + 2
                                ElseIf Cutp9 < 0 Then
                                    FlageData = FlageData & Format(OldLocation - StLocation + Cutp9, "#####.0") & ",0,"
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    HoleQty = HoleQty + 2
                                Else
                                    FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                                    HoleQty = HoleQty + 1
                                End If
                                Posit(PositQty) = CInt(OldLocation)
                                PositQty = PositQty + 1
                            End If
                            ' PieceQty rises once for every lip type 4, on any member type.
                            PieceQty = PieceQty + 1
                            If OldLocation - NearFlage > FlageMaxL Then
                                FlageMaxL = OldLocation - NearFlage
                            End If
                            NearFlage = OldLocation
                            OldFlageNa = OldCommand
                        End If

                    ' Types 5 and 6 belong on the web only. An entry with a zero or negative side
                    ' is reported by message and not written.
                    Case "5", "6"
                        ' With no angle, a web type 5 at offset 300 with Detail "ab" is written as
                        ' "300.0,5(ab),". An untagged 5 with the same Detail right after it gives
                        ' "…,5,".
                        If OldSide > 0 Then                                         'ウェブ面
                            If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                If Not String.IsNullOrEmpty(Detail) Then
                                    Detail = "(" & Detail & ")"
                                End If
                            Else
                                ' At three decimals, an angle of 0.5236 is written as
                                ' "/S0.524rad".
                                Detail = "(" & Detail & "/S" & Format(OldAngle, "0.000") & "rad)"
                            End If
                            If Detail = OldWebDetail Then
                                Detail = ""
                            Else
                                OldWebDetail = Detail
                            End If
                            ' A 5 after a 6 counts as a different type here, so any close gap
                            ' between them is tagged.
                            If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                            Posit(PositQty) = CInt(OldLocation)
                            PositQty = PositQty + 1
                            PieceQty = PieceQty + 1
                            If OldLocation - NearWeb > WebMaxL Then
                                WebMaxL = OldLocation - NearWeb
                            End If
                            NearWeb = OldLocation
                            OldWebNa = OldCommand
                        Else
                            'エラー位置を特定できる様にする
                            ObjectName = HECad.GetCurObjName()
                            ' Str puts a leading space before the object number, so object 12
                            ' appears after the name as " 12".
                            MsgBox(ObjectName & Str(OldObjNo) & ":部材の上加工指示の位置が下になっています。", 0 + 0, "DecodeProcess")
                        End If

                    Case "7", "8"
                        ' Types 7 and 8 belong on the lip only and need a negative side. Zero or
                        ' positive is reported by message and not written.
                        If OldSide < 0 Then                                         'リップ面
                            If OldAngle = 0 Or Math.Cos(OldAngle) = 0 Then
                                If Not String.IsNullOrEmpty(Detail) Then
                                    Detail = "(" & Detail & ")"
                                End If
                            Else
                                Detail = "(" & Detail & "/S" & Format(OldAngle, "0.000") & "rad)"
                            End If
                            If Detail = OldFlageDetail Then
                                Detail = ""
                            Else
                                OldFlageDetail = Detail
                            End If
                            If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            ' A lip 7 at offset 80 with an empty Detail and no angle is written as
                            ' "80.0,7,", because an empty Detail equals the empty stored one.
                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                            Posit(PositQty) = CInt(OldLocation)
                            PositQty = PositQty + 1
                            PieceQty = PieceQty + 1
                            If OldLocation - NearFlage > FlageMaxL Then
                                FlageMaxL = OldLocation - NearFlage
                            End If
                            NearFlage = OldLocation
                            OldFlageNa = OldCommand
                        Else
                            ObjectName = HECad.GetCurObjName()
                            MsgBox(ObjectName & Str(OldObjNo) & ":部材の下加工指示の位置が上になっています。", 0 + 0, "DecodeProcess")
                        End If

                    ' Type 9 always goes to the web and type A always to the lip, whatever the
                    ' side value. Both count as pieces.
                    Case "9"
                        ' Type 9 wraps Detail even when it is empty. The first empty detail prints
                        ' as "()", for example "50.0,9(),", and a following one is blanked.
                        Detail = "(" & Detail & ")"
                        If Detail = OldWebDetail Then
                            Detail = ""
                        Else
                            OldWebDetail = Detail
                        End If
                        PieceQty = PieceQty + 1
                        If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                            WebAreaM = OldLocation - NearWeb
                            NearMessage = "!Near!"
                        ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                            WebAreaM = OldLocation - NearWeb
                            NearMessage = "!Near!"
                        Else
                            NearMessage = ""
                        End If
                        ' Type 9 moves NearWeb even when its side is negative, so it still takes
                        ' part in the web gap checks.
                        WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                        Posit(PositQty) = CInt(OldLocation)
                        PositQty = PositQty + 1
                        If OldLocation - NearWeb > WebMaxL Then
                            WebMaxL = OldLocation - NearWeb
                        End If
                        NearWeb = OldLocation
                        OldWebNa = OldCommand

                    Case "A"
                        ' Type A blanks against the lip detail, so a 9 and an A never blank each
                        ' other.
                        Detail = "(" & Detail & ")"
                        If Detail = OldFlageDetail Then
                            Detail = ""
                        Else
                            OldFlageDetail = Detail
                        End If
                        If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                            FlageAreaM = OldLocation - NearFlage
                            NearMessage = "!Near!"
                        ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                            FlageAreaM = OldLocation - NearFlage
                            NearMessage = "!Near!"
                        Else
                            NearMessage = ""
                        End If
                        FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & Detail & NearMessage & ","
                        Posit(PositQty) = CInt(OldLocation)
                        PositQty = PositQty + 1
                        PieceQty = PieceQty + 1
                        If OldLocation - NearFlage > FlageMaxL Then
                            FlageMaxL = OldLocation - NearFlage
                        End If
                        NearFlage = OldLocation
                        OldFlageNa = OldCommand

                    Case "C"                    '開始点
                        ' A second start line at a different rounded location sets StTwice, and
                        ' the later one becomes the start. Offsets are taken from StLocation as
                        ' each entry is processed, so entries handled before it keep offsets
                        ' measured from the earlier start, or from 0.
                        If StFound And CInt(OldLocation - StLocation) <> 0 Then
                            ' With a start at 100, a second C at 100.4 rounds the difference to 0
                            ' and does not count as a second line. A second C at 101 sets StTwice.
                            StTwice = True
                        End If
                        StLocation = OldLocation
                        StFound = True

                    Case "E"                    '終了点
                        '2023/06/09 後端間隔が狭く、且つ　部材が短いと２０ミリ未満になる。
                        If EndL > 0 Then
                            ' A second end line within 10 of the first is accepted, and EndL keeps
                            ' the first value. Any further away sets EndTwice.
                            If Math.Abs(CInt(EndL) - CInt(OldLocation - StLocation)) > 10 Then
                                ' With EndL at 3000, a second end at offset 3008 differs by 8 and
                                ' is accepted. A second end at 3015 differs by 15 and sets
                                ' EndTwice.
                                EndTwice = True
                            End If
                        Else
                            ' EndL is the offset of the end from the start. An end at the start
                            ' point gives 0, which the checks treat as no end point.
                            EndL = OldLocation - StLocation
                        End If
                        ' Only holes, type 1 and type 4 count for the end edge distance. The 19.5
                        ' threshold lets a gap that shows as 20 pass: 19.6 is not flagged.
                        If OldLocation - NearWeb < 19.5 And (OldWebNa = "0" Or OldWebNa = "1" Or OldWebNa = "4") Then
                            FlageER = True
                        ElseIf OldLocation - NearFlage < 19.5 And (OldFlageNa = "0" Or OldFlageNa = "1" Or OldFlageNa = "4") Then
                            FlageER = True
                        End If

                    ' HP entries are accepted but produce no output.
                    Case "HP"

                    Case "UP"
                        ' UP takes its face from the sign of the side. It takes no part in the
                        ' closeness, spacing, edge or count checks.
                        If OldSide < 0 Then
                            ' UP always wraps Detail in parentheses and never blanks a repeat. An
                            ' empty detail at offset 80 gives "80.0,UP(),".
                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & "(" & Detail & "),"
                            Posit(PositQty) = CInt(OldLocation)
                            PositQty = PositQty + 1
                        Else
                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & "," & OldCommand & "(" & Detail & "),"
                            Posit(PositQty) = CInt(OldLocation)
                            PositQty = PositQty + 1
                        End If

                    ' A weld is written as "W" in place of the command. It counts as a piece on
                    ' either face, and it resets the stored detail so that the next detail on that
                    ' face prints in full.
                    Case "PW"
                        If OldSide > 0 Then                                         'ウェブ面
                            If OldLocation - NearWeb < WebAreaM And OldWebNa <> OldCommand Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearWeb < WebAreaM And OldWebNa = OldCommand And OldSide = PrevSide Then
                                WebAreaM = OldLocation - NearWeb
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            ' A web weld at offset 400 after a close neighbour is written as
                            ' "400.0,W!Near!,". Without one it is written as "400.0,W,".
                            WebData = WebData & Format(OldLocation - StLocation, "#####.0") & ",W" & NearMessage & ","
                            Posit(PositQty) = CInt(OldLocation)
                            PositQty = PositQty + 1
                            If OldLocation - NearWeb > WebMaxL Then
                                WebMaxL = OldLocation - NearWeb
                            End If
                            NearWeb = OldLocation
                            OldWebNa = OldCommand
                            OldWebDetail = ""
                        Else                                                        'リップ面
                            If OldLocation - NearFlage < FlageAreaM And OldFlageNa <> OldCommand Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            ElseIf OldLocation - NearFlage < FlageAreaM And OldFlageNa = OldCommand And OldSide = PrevSide Then
                                FlageAreaM = OldLocation - NearFlage
                                NearMessage = "!Near!"
                            Else
                                NearMessage = ""
                            End If
                            FlageData = FlageData & Format(OldLocation - StLocation, "#####.0") & ",W" & NearMessage & ","
                            Posit(PositQty) = CInt(OldLocation)
                            PositQty = PositQty + 1
                            If OldLocation - NearFlage > FlageMaxL Then
                                FlageMaxL = OldLocation - NearFlage
                            End If
                            NearFlage = OldLocation
                            OldFlageNa = OldCommand
                            OldFlageDetail = ""
                        End If
                        PieceQty = PieceQty + 1
                End Select
                ' PrevSide is the side of the last processed entry on either face. Same-type
                ' closeness is flagged only when the side matches it exactly.
                PrevSide = OldSide
            End If
        Next
        ' Exit Sub keeps a normal finish from falling through into the ErrProc message box.
        Exit Sub

ErrProc:
        ' Any runtime error ends the whole run here. Members already written keep their
        ' attributes, and later members are not processed.
        MsgBox(Err.Description, 0 + 0, "通知")
    End Sub
#End Region

End Class
