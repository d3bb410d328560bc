' Plans how the selected CAD members are cut from stock lengths and reports the result. The menu
' handler first gathers each selected FS: or GP: object and normalises its RDMN section name. It
' records one ObjList entry per piece, or two for FS:2 and GP:2 objects, and accumulates
' per-section statistics in parallel arrays indexed by section slot. A first pass walks ObjList
' from the end, picks a stock length from the section's average piece length and packs other
' unassigned pieces of the same section into it. Each placed piece's RDST or RDSt attribute is
' stamped with a running sequence number, and each plan line goes to SelList and a .mix file.
' Leads that found no partner are planned again in a second pass using stock chosen from their own
' length, after which header attributes are read and a per-section summary can be printed.
#Region "インポート"
Imports Dravarel.MGDS
Imports System.IO

#End Region

Partial Public NotInheritable Class FrmNorvaNex
    Inherits Form

#Region "Sorting"
    ''' <summary>
    ''' Needs at least one selected CAD object. Throughout, an RDST or RDSt value of -1 means the
    ''' piece is not yet assigned, and any other value is the sequence number of the plan line that
    ''' took it, so the gathering step and both passes depend on running in this order within one
    ''' call.
    ''' </summary>
    Private Sub MnuSorting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles mnuSorting.Click
        '定尺からの取合い

        Dim Rcn4 As String = ""
        Dim Rdsn As String = ""
        Dim rdpa As String
        Dim rdld As String
        Dim rdpi As String
        Dim rdmn As String

        Dim bfobj As String
        Dim rdst As String = ""
        Dim rdst1 As String = ""
        Dim rdpa1 As String = ""
        Dim rdld1 As String = ""
        Dim rdpi1 As String = ""
        Dim rdmn1 As String = ""
        Dim rdmn4 As String = ""
        Dim rdsn1 As String = ""
        Dim rddn As Long
        Dim rddn1 As Long

        Dim selllink As Integer
        Dim selvlink As Integer
        Dim slenm As String
        Dim slenm1 As String

        Dim selpdrct As String
        Dim selpdrct1 As String

        Dim llink As Integer
        Dim str_def As String
        Dim vlink As Integer
        Dim seltime As Long
        Dim endpos, mxpos, mlpos As Integer
        Dim slenmt As Integer
        Dim slenmt1 As Integer

        Dim rdlt As Integer

        Dim mtlhgt As Integer

        ' The six arrays are parallel and indexed by section slot from 1 to i. Slot 0 is never
        ' used, and i counts the distinct normalised section names found so far.
        Dim Rds() As String = New String(50) {}         '形鋼名称
        Dim tlhgt() As Long = New Long(50) {}         '長さ集計用
        Dim maxlh() As Integer = New Integer(50) {}         '最大長さ
        Dim minlh() As Integer = New Integer(50) {}         '最小長さ
        ' Holds, per section, the sum over pieces of the shortfall to the next whole metre (next
        ' 2000 for FS:K). It is later averaged per piece and used as the tolerance in the fit
        ' tests.
        Dim notdsp() As Long = New Long(50) {}         '取れる長さ
        Dim maxno() As Integer = New Integer(50) {}         '本数

        Dim slice1, slice2, slice3, slice4 As Integer
        Dim selcnt As Integer
        Dim i, j, k As Integer
        Dim flhgt As Integer
        Dim objline As String
        Dim rstlnt As Integer
        Dim hhh As String
        Dim selmtlhght As Integer
        Dim expstr As String
        Dim wrk_area As Integer = 0
        Dim endcase As Boolean

        Dim fnum As Integer
        Dim filename As String

        Dim fsbnm As String

        ' Any runtime error below, including those inside the Using block and while printing,
        ' jumps to errexit.
        On Error GoTo errexit
        ' loopfinish is cleared here and polled after every lead piece in both passes. Because the
        ' loops call Application.DoEvents, anything run during those calls that sets it to True
        ' stops the current pass early.
        loopfinish = False
        Using conv As New Conversation()
            conv.Start()

            filename = HECad.GetSetData()

            selcnt = Cad.GetNumSelObj()
            ' With nothing selected, the conversation is stopped and the method returns before the
            ' .mix file is opened.
            If selcnt = 0 Then
                MsgBox("取り合いをかける胴縁を選択してください。")
                conv.Stop()
                Exit Sub
            End If
            SelList.Items.Clear()
            ObjList.Items.Clear()

            i = 0
            j = 1
            ' The answer is kept in ansyer and applied only in the non-FS:K stock choice of both
            ' passes. There it caps 11 m and 12 m stock at 10 m for pieces no longer than 10000.
            Dim ansyer As MsgBoxResult = MsgBox("材料の長さを１０ｍ以下にしますか？", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "定尺からの取り合い")


            Me.Text = "定尺からの取合い 実行中"

            fnum = FreeFile()
            ' Plan lines go to a file with the same path as filename but the .mix extension;
            ' OpenMode.Output replaces any existing content.
            FileOpen(fnum, Path.ChangeExtension(filename, ".mix"), OpenMode.Output)

            ' The array is read at indices 0 to selcnt-1 below. Each item carries the layer and
            ' object links that make that object current.
            ReDim selobjlist(selcnt)

            Cad.GetObjSelections(selcnt, selobjlist)

            For k = 0 To selcnt - 1

                ' Every attribute read and write in this method is preceded by CurLayLink and
                ' CurObjLink for the target object, so these two calls come first.
                Cad.CurLayLink(selobjlist(k).llink)
                Cad.CurObjLink(selobjlist(k).vlink)
                llink = selobjlist(k).llink
                vlink = selobjlist(k).vlink

                bfobj = HECad.GetCurObjName()

                ' Objects whose name starts with neither FS: nor GP: are skipped entirely: they
                ' get no ObjList entry, no statistics and no status attribute.
                If Strings.Left(bfobj, 3) = "FS:" Or Strings.Left(bfobj, 3) = "GP:" Then
                    Cad.GetAttVal("RDPA", rdpa)
                    Cad.GetAttVal("RDLG", rdld)
                    Cad.GetAttVal("RDMN", rdmn)
                    ' Double C sections become a single C name: the first three characters are
                    ' replaced by "  C", the middle dimension is halved and a third dimension is
                    ' inserted. E.g. "  C-100x100x2.3" gives rdmn1 "  C-100x", width 100\2 = 50,
                    ' hhh "x20" and rdmn4 "x2.3", so the result is "C-100x50x20x2.3" after Trim.
                    If Strings.Left(bfobj, 6) = "FS:2CB" Or Strings.Left(bfobj, 6) = "FS:2CC" Then
                        '普通C型鋼
                        Mid(rdmn, 1, 3) = "  C"
                        slice1 = InStr(rdmn, "x")
                        slice2 = InStr(slice1 + 1, rdmn, "x")
                        slice3 = InStr(slice2 + 1, rdmn, "x")
                        rdmn1 = Strings.Left(rdmn, slice1)
                        rdmn4 = Strings.Right(rdmn, Len(rdmn) - slice2 + 1)
                        flhgt = Val(Mid(rdmn, slice1 + 1, slice2 - slice1 - 1))

                        flhgt = flhgt \ 2
                        ' The inserted dimension depends only on the prefix: C-75x gets x15, C-60x
                        ' gets x10, and every other prefix gets x20.
                        If rdmn1 = "  C-75x" Then
                            hhh = "x15"
                        ElseIf rdmn1 = "  C-60x" Then
                            hhh = "x10"
                        Else
                            hhh = "x20"
                        End If
                        rdmn = rdmn1 & Format(flhgt, "###") & hhh & rdmn4
                        rdmn = Trim(rdmn)
                    ElseIf Strings.Left(bfobj, 6) = "FS:2CW" Then
                        'ワイド
                        Mid(rdmn, 1, 3) = "  C"
                        slice1 = InStr(rdmn, "x")
                        slice2 = InStr(slice1 + 1, rdmn, "x")
                        slice3 = InStr(slice2 + 1, rdmn, "x")
                        rdmn1 = Strings.Left(rdmn, slice1)
                        rdmn4 = Strings.Right(rdmn, Len(rdmn) - slice2 + 1)
                        flhgt = Val(Mid(rdmn, slice1 + 1, slice2 - slice1 - 1))
                        '少し長めのワイドが存在している為対応策作成。(10/10/04)
                        If flhgt = STRINGS_2CW_WIDE Then
                            flhgt = (flhgt - 6) \ 2
                        ElseIf flhgt = 109 Then
                            flhgt = (flhgt - 9) \ 2
                        ElseIf flhgt = 104 Then
                            flhgt = (flhgt - 4) \ 2
                        ElseIf flhgt = 96 Then
                            flhgt = (flhgt - 6) \ 2
                        ElseIf flhgt = 94 Then
                            flhgt = (flhgt - 4) \ 2
                        ElseIf flhgt = 99 Then
                            flhgt = (flhgt - 9) \ 2
                        ElseIf flhgt = STRINGS_2CW_WIDE2 Then
                            flhgt = (flhgt - 6) \ 2
                        ElseIf flhgt = 124 Then
                            flhgt = (flhgt - 4) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/01)
                        ElseIf flhgt = 129 Then
                            flhgt = (flhgt - 9) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/01)
                        ElseIf flhgt = 64 Then
                            flhgt = (flhgt - 4) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/08)
                        ElseIf flhgt = 66 Then
                            flhgt = (flhgt - 6) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/08)
                        ElseIf flhgt = 69 Then
                            flhgt = (flhgt - 9) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/08)
                        ElseIf flhgt = 156 Then
                            flhgt = (flhgt - 6) \ 2
                        ElseIf flhgt = 154 Then
                            flhgt = (flhgt - 4) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/01)
                        ElseIf flhgt = 159 Then
                            flhgt = (flhgt - 9) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/01)
                        ElseIf flhgt = 139 Then
                            flhgt = (flhgt - 9) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/01)
                        ElseIf flhgt = 136 Then
                            flhgt = (flhgt - 6) \ 2
                        ElseIf flhgt = 134 Then
                            flhgt = (flhgt - 4) \ 2
                            'ワイドの最大長側が多過ぎるので(10/07/01)
                        End If
                        If rdmn1 = "  C-75x" Then
                            hhh = "x15"
                        ElseIf rdmn1 = "  C-60x" Then
                            hhh = "x10"
                        Else
                            hhh = "x20"
                        End If
                        rdmn = rdmn1 & Format(flhgt, "###") & hhh & rdmn4
                        rdmn = Trim(rdmn)
                    ElseIf Strings.Left(bfobj, 5) = "FS:2L" Or Strings.Left(bfobj, 5) = "GP:2L" Then
                        ' For paired angles, a leading 2L becomes L after trimming, so both halves
                        ' group under the single-angle name. These objects are still entered twice
                        ' below, like other FS:2 and GP:2 objects.
                        If Strings.Left(rdmn, 2) = "2L" Then Mid(rdmn, 1, 2) = " L"
                        rdmn = Trim(rdmn)
                    End If

                    ' Val of the RDLG text is rounded to whole millimetres. Math.Round rounds
                    ' halves to even, so 2500.5 gives 2500 and 2501.5 gives 2502.
                    rdlt = System.Math.Round(Val(rdld))

                    ' Finds the slot j for rdmn. If the slot used by the previous object already
                    ' holds it, nothing changes. Otherwise slots 1 to i+1 are searched, and when
                    ' none matches, a new slot i+1 is opened with zeroed statistics.
                    If Rds(j) <> rdmn Then
                        endcase = False
                        For j = 1 To i + 1
                            If Rds(j) = rdmn Then
                                endcase = True
                                Exit For
                            End If
                        Next
                        If endcase = False Then
                            i = i + 1
                            j = i
                            Rds(j) = rdmn
                            tlhgt(j) = 0
                            maxlh(j) = 0
                            ' minlh starts at 12000 so that the first shorter piece replaces it.
                            minlh(j) = 12000
                            notdsp(j) = 0
                            maxno(j) = 0

                        End If
                    End If
                    ' FS:2 and GP:2 objects stand for two pieces of the same length. They get two
                    ' ObjList entries, one whose length field ends in ｱ and one ending in ｲ. Each
                    ' half keeps its own status in RDST or RDSt, both set to -1 here, and the
                    ' statistics count the object twice.
                    If Strings.Left(bfobj, 4) = "FS:2" Or Strings.Left(bfobj, 4) = "GP:2" Then

                        ObjList.Items.Add(Trim(rdmn) & "," & Format(rdlt, "00000ｱ") & "," & Str(llink) & "," & Str(vlink))
                        rddn = llink * 65536 + vlink

                        ObjList.Items.Add(Trim(rdmn) & "," & Format(rdlt, "00000ｲ") & "," & Str(llink) & "," & Str(vlink))

                        Cad.AttVal("RDST", "-1")
                        Cad.AttVal("RDSt", "-1")

                        tlhgt(j) = tlhgt(j) + rdlt * 2
                        ' E.g. rdlt 4350 adds 650 per half, or 1300 for the pair; a whole-metre
                        ' length such as 4000 adds 1000 per half.
                        notdsp(j) = notdsp(j) + (1000 - rdlt Mod 1000) * 2
                        If rdlt > maxlh(j) Then
                            maxlh(j) = rdlt
                        End If
                        If rdlt < minlh(j) Then
                            minlh(j) = rdlt
                        End If
                        maxno(j) = maxno(j) + 2

                        Cad.AttVal("RDST", "-1")
                        Cad.AttVal("RDSt", "-1")

                    Else

                        ' Single pieces end the length field with a space instead of ｱ or ｲ. The
                        ' character just before the second comma is read back later as this
                        ' marker.
                        ObjList.Items.Add(rdmn & "," & Format(rdlt, "00000 ") & "," & Str(llink) & "," & Str(vlink))

                        rddn = llink * 65536 + vlink
                        Cad.AttVal("RDST", "-1")
                        tlhgt(j) = tlhgt(j) + rdlt
                        ' FS:K pieces measure the shortfall to the next multiple of 2000 instead
                        ' of 1000, e.g. 4350 adds 2000 - 350 = 1650.
                        If Strings.Left(bfobj, 4) = "FS:K" Then
                            notdsp(j) = notdsp(j) + (2000 - rdlt Mod 2000)
                        Else
                            notdsp(j) = notdsp(j) + (1000 - rdlt Mod 1000)
                        End If
                        If rdlt > maxlh(j) Then
                            maxlh(j) = rdlt
                        End If
                        If rdlt < minlh(j) Then
                            minlh(j) = rdlt
                        End If
                        maxno(j) = maxno(j) + 1
                    End If

                End If

            Next
            ' Turns the totals into per-piece averages. The / operator yields a Double that is
            ' rounded when stored back into the Long, e.g. 3001 over 3 pieces gives 1000. Sections
            ' with no pieces keep zeros.
            For j = 1 To i
                If maxno(j) > 0 Then
                    tlhgt(j) = tlhgt(j) / maxno(j)
                    notdsp(j) = notdsp(j) / maxno(j)
                End If
            Next

            Application.DoEvents()

            lblobjno.Text = Str(ObjList.Items.Count)

            j = 1
            seltime = 1

            ' Pass 1 takes each ObjList entry from the end as a lead piece and fills its stock bar
            ' with earlier entries, so partners always come from lower indices.
            For k = ObjList.Items.Count - 1 To 0 Step -1
                str_def = ObjList.Items(k)

                slice1 = InStr(str_def, ",")
                slice2 = InStr(slice1 + 1, str_def, ",")
                slice3 = InStr(slice2 + 1, str_def, ",")

                ' The entry layout is name, length plus marker, layer link, object link; the last
                ' two fields locate the object the entry came from.
                selllink = Trim(Mid(str_def, slice2 + 1, slice3 - slice2))
                selvlink = Trim(Mid(str_def, slice3 + 1))

                ' Packs both links into one number that is split back below. E.g. layer 3 and
                ' object 17 give 3*65536+17 = 196625, then 196625\65536 = 3 and 196625 Mod 65536 =
                ' 17. This round trip holds while the object link stays below 65536.
                rddn = selllink * 65536 + selvlink


                slenm = Trim(Mid(str_def, 1, slice1 - 1))

                ' Re-finds the section slot for this entry, reusing j when it still matches. A
                ' name missing from Rds shows an error message and ends pass 1.
                If Rds(j) <> slenm Then
                    endcase = False
                    For j = 1 To i
                        If Rds(j) = slenm Then
                            endcase = True
                            Exit For
                        End If
                    Next
                    If endcase = False Then
                        MsgBox("型鋼を探せません。プログラムエラーです")
                        Exit For
                    End If
                End If

                slenmt = Val(Trim(Mid(str_def, slice1 + 1, slice2 - slice1 - 1)))

                ' The marker is the last character of the length field. ｲ selects RDSt, and
                ' anything else (ｱ or the space of a single piece) selects RDST.
                selpdrct = Mid(str_def, slice2 - 1, 1)

                mxpos = rddn \ 65536
                mlpos = rddn Mod 65536

                Cad.CurLayLink(mxpos)
                Cad.CurObjLink(mlpos)

                If selpdrct = "ｲ" Then
                    Cad.GetAttVal("RDSt", rdst)
                Else
                    Cad.GetAttVal("RDST", rdst)
                End If
                ' Only entries still at -1 become leads. Pieces already packed into an earlier
                ' line carry a sequence number and are passed over.
                If Val(rdst) = -1 Then


                    objline = HECad.GetCurObjName()

                    Cad.GetAttVal("RDSN", Rdsn)
                    Cad.GetAttVal("RDAI", rdpi)

                    selmtlhght = tlhgt(j)

                    ' FS:K stock is chosen from the section's average length tlhgt(j), not from
                    ' this piece. An average of 3500 gives 8000, 4500 gives 10000 and 5500 gives
                    ' 6000. Above 10000 the user is told to join pieces, and the piece length
                    ' itself is used as stock.
                    If Strings.Left(objline, 4) = "FS:K" Then
                        If selmtlhght < 1 Then
                            mtlhgt = 6000
                        ElseIf selmtlhght <= 2000 Then
                            mtlhgt = 6000
                        ElseIf selmtlhght <= 3000 Then
                            mtlhgt = 6000
                        ElseIf selmtlhght <= 4000 Then
                            mtlhgt = 8000
                        ElseIf selmtlhght <= 5000 Then
                            mtlhgt = 10000
                        ElseIf selmtlhght <= 6000 Then
                            mtlhgt = 6000
                        ElseIf selmtlhght <= 8000 Then
                            mtlhgt = 8000
                        ElseIf selmtlhght <= 10000 Then
                            mtlhgt = 10000
                        Else
                            MsgBox(objline & Str(slenmt) & "は定尺からとることはできない為、継ぎ足して下さい。")
                            mtlhgt = slenmt
                        End If
                        rstlnt = slenmt
                    Else
                        ' For other sections, an average of 2500 gives 12000, 4500 gives 10000,
                        ' 6800 gives 7000 and 8500 gives 9000. Above 12000 a message is shown and
                        ' the piece length is used as stock. rstlnt then starts at the lead's own
                        ' length.
                        If selmtlhght < 1 Then
                            mtlhgt = 12000
                        ElseIf selmtlhght <= 3000 Then
                            mtlhgt = 12000
                        ElseIf selmtlhght <= 5000 Then
                            mtlhgt = 10000
                        ElseIf selmtlhght <= 6000 Then
                            mtlhgt = 12000
                        ElseIf selmtlhght <= 7000 Then
                            mtlhgt = 7000
                        ElseIf selmtlhght <= 8000 Then
                            mtlhgt = 8000
                        ElseIf selmtlhght <= 9000 Then
                            mtlhgt = 9000
                        ElseIf selmtlhght <= 10000 Then
                            mtlhgt = 10000
                        ElseIf selmtlhght <= 11000 Then
                            mtlhgt = 11000
                        ElseIf selmtlhght <= 12000 Then
                            mtlhgt = 12000
                        Else
                            MsgBox(objline & Str(slenmt) & "は取り扱うことのできない条件です。")
                            mtlhgt = slenmt
                        End If
                        rstlnt = slenmt
                        If slenmt > mtlhgt Then
                            mtlhgt = (mtlhgt + 500) \ 1000 * 1000
                        End If
                        ' With Yes, an average of 2500 picks 12000, and a 4000 lead then gets
                        ' 10000 instead.
                        If ansyer = MsgBoxResult.Yes And mtlhgt >= 11000 And slenmt <= 10000 Then
                            mtlhgt = 10000
                        End If
                    End If

                    ' Builds the plan line so far: section name, stock length in metres, a
                    ' three-digit sequence number, then the lead length with its RDSN and RDAI
                    ' values in parentheses. Partners are appended later as + length(...).
                    expstr = Rds(j) & "/定尺" & Format(mtlhgt / 1000, "00m") & ":" & Format(seltime, "000") & "," & Str(slenmt) & "(" & Rdsn & "-" & rdpi & ")"

                    If k > 0 Then

                        ' Scans every earlier entry downwards for partners. Each candidate's links
                        ' are decoded and its object made current before its attributes are read.
                        For endpos = k - 1 To 0 Step -1

                            str_def = ObjList.Items(endpos)

                            slice1 = InStr(str_def, ",")
                            slice2 = InStr(slice1 + 1, str_def, ",")
                            slice3 = InStr(slice2 + 1, str_def, ",")
                            selllink = Trim(Mid(str_def, slice2 + 1, slice3 - slice2))
                            selvlink = Trim(Mid(str_def, slice3 + 1))

                            rddn1 = selllink * 65536 + selvlink

                            slenm1 = Trim(Mid(str_def, 1, slice1 - 1))

                            slenmt1 = Val(Trim(Mid(str_def, slice1 + 1, slice2 - slice1 - 1)))
                            selpdrct1 = Mid(str_def, slice2 - 1, 1)

                            llink = rddn1 \ 65536
                            vlink = rddn1 Mod 65536

                            Cad.CurLayLink(llink)
                            Cad.CurObjLink(vlink)


                            Cad.GetAttVal("RDSN", Rdsn)
                            Cad.GetAttVal("RDAI", rdpi)
                            If selpdrct1 = "ｲ" Then
                                Cad.GetAttVal("RDSt", rdst1)
                            Else
                                Cad.GetAttVal("RDST", rdst1)
                            End If

                            ' The scan ends at the first entry of another section, so only entries
                            ' that share the lead's section and lie next to it in ObjList order
                            ' can be packed with it.
                            If Rds(j) <> slenm1 Then
                                Exit For
                            End If


                            ' wrk_area is what would remain of the stock after adding this
                            ' candidate; a negative value means it does not fit. For a fitting
                            ' candidate, every branch yields at most notdsp(j), since the third
                            ' branch is reached only when the remainder is already below
                            ' notdsp(j). E.g. stock 10000, lead 4350, candidate 4200 and notdsp
                            ' 650: 1450 is not at least 4300\2 = 2150, but 10000 >= 8550 + 650, so
                            ' wrk_area becomes 0.
                            If Val(rdst1) = -1 Then
                                wrk_area = mtlhgt - (rstlnt + slenmt1)
                                If wrk_area >= 0 Then
                                    If Strings.Left(objline, 4) = "FS:K" Then
                                        If wrk_area >= tlhgt(j) \ 2 Then
                                            wrk_area = 0
                                        ElseIf mtlhgt >= rstlnt + slenmt1 + notdsp(j) Then
                                            wrk_area = 0
                                        Else
                                            wrk_area = wrk_area Mod 2000
                                        End If
                                    Else
                                        If wrk_area >= tlhgt(j) \ 2 Then
                                            wrk_area = 0
                                        ElseIf mtlhgt >= rstlnt + slenmt1 + notdsp(j) Then
                                            wrk_area = 0
                                        Else
                                            wrk_area = wrk_area Mod 1000
                                        End If

                                    End If
                                    ' Accepting a candidate appends it to the line and stamps its
                                    ' own status attribute with the current sequence number, so no
                                    ' later lead or scan reuses it. Its length is added to rstlnt.
                                    If wrk_area <= notdsp(j) Then
                                        expstr = expstr & "+" & Str(slenmt1) & "(" & Rdsn & "-" & rdpi & ")"
                                        If selpdrct1 = "ｲ" Then
                                            Cad.AttVal("RDSt", Str(seltime))
                                        Else
                                            Cad.AttVal("RDST", Str(seltime))
                                        End If
                                        rstlnt = rstlnt + slenmt1
                                    End If
                                End If
                            End If

                        Next

                    End If

                    ' rstlnt exceeds the lead length only when at least one partner was taken. The
                    ' line then gets the leftover after 残 plus the lead's links, goes to SelList
                    ' and the .mix file, and the lead is stamped before the sequence number
                    ' advances. E.g. stock 10000 holding 4350 and 4200 leaves 1450.
                    If rstlnt > slenmt Then
                        expstr = expstr & "  残" & Str(mtlhgt - rstlnt) & "," & Str(mxpos) & "," & Str(mlpos)
                        SelList.Items.Add(expstr)
                        Print(fnum, expstr & vbCrLf)
                        Cad.CurLayLink(mxpos)
                        Cad.CurObjLink(mlpos)
                        If selpdrct = "ｲ" Then
                            Cad.AttVal("RDSt", Str(seltime))
                        Else
                            Cad.AttVal("RDST", Str(seltime))
                        End If

                        seltime = seltime + 1
                    Else
                        ' A lead with no partner keeps status -1 and is only selected in ObjList.
                        ' A later lead may still take it as a partner; otherwise pass 2 plans it.
                        ObjList.SetSelected(k, True)
                    End If
                End If
                Application.DoEvents()
                If loopfinish = True Then
                    Exit For
                End If
            Next


            Application.DoEvents()

            ' Pass 2 runs only when the CAD selection count is above zero. It first drops every
            ' ObjList entry that pass 1 did not select, leaving the unpartnered leads in their
            ' original order.
            selcnt = Cad.GetNumSelObj

            If selcnt > 0 Then
                For k = ObjList.Items.Count - 1 To 0 Step -1
                    If ObjList.GetSelected(k) = False Then
                        ObjList.Items.RemoveAt(k)
                    End If
                Next

                Application.DoEvents()

                lblobjno.Text = Str(ObjList.Items.Count)


                j = 1

                For k = ObjList.Items.Count - 1 To 0 Step -1
                    str_def = ObjList.Items(k)

                    slice1 = InStr(str_def, ",")
                    slice2 = InStr(slice1 + 1, str_def, ",")
                    slice3 = InStr(slice2 + 1, str_def, ",")

                    selllink = Trim(Mid(str_def, slice2 + 1, slice3 - slice2))
                    selvlink = Trim(Mid(str_def, slice3 + 1))

                    rddn = selllink * 65536 + selvlink


                    slenm = Trim(Mid(str_def, 1, slice1 - 1))

                    If Rds(j) <> slenm Then
                        endcase = False
                        For j = 1 To i
                            If Rds(j) = slenm Then
                                endcase = True
                                Exit For
                            End If
                        Next
                        If endcase = False Then
                            MsgBox("型鋼を探せません。プログラムエラーです")
                            Exit For
                        End If
                    End If

                    slenmt = Val(Trim(Mid(str_def, slice1 + 1, slice2 - slice1 - 1)))

                    selpdrct = Mid(str_def, slice2 - 1, 1)

                    mxpos = rddn \ 65536
                    mlpos = rddn Mod 65536

                    Cad.CurLayLink(mxpos)
                    Cad.CurObjLink(mlpos)

                    If selpdrct = "ｲ" Then
                        Cad.GetAttVal("RDSt", rdst)
                    Else
                        Cad.GetAttVal("RDST", rdst)
                    End If
                    If Val(rdst) = -1 Then


                        objline = HECad.GetCurObjName()

                        Cad.GetAttVal("RDSN", Rdsn)
                        Cad.GetAttVal("RDAI", rdpi)

                        selmtlhght = tlhgt(j)

                        If Strings.Left(objline, 4) = "FS:K" Then
                            ' Here stock is chosen from the lead's own length slenmt rather than
                            ' the section average, with the same boundaries: a 4500 FS:K piece
                            ' gets 10000, and a 6800 piece of another section gets 7000.
                            Select Case slenmt
                                Case Is < 1
                                    mtlhgt = 6000
                                Case Is <= 2000
                                    mtlhgt = 6000
                                Case Is <= 3000
                                    mtlhgt = 6000
                                Case Is <= 4000
                                    mtlhgt = 8000
                                Case Is <= 5000
                                    mtlhgt = 10000
                                Case Is <= 6000
                                    mtlhgt = 6000
                                Case Is <= 8000
                                    mtlhgt = 8000
                                Case Is <= 10000
                                    mtlhgt = 10000
                                Case Else
                                    MsgBox(objline & Str(slenmt) & "は定尺からとることはできない為、継ぎ足して下さい。")
                                    mtlhgt = slenmt
                            End Select
                            rstlnt = slenmt
                        Else
                            Select Case slenmt
                                Case Is < 1
                                    mtlhgt = 12000
                                Case Is <= 3000
                                    mtlhgt = 12000
                                Case Is <= 5000
                                    mtlhgt = 10000
                                Case Is <= 6000
                                    mtlhgt = 12000
                                Case Is <= 7000
                                    mtlhgt = 7000
                                Case Is <= 8000
                                    mtlhgt = 8000
                                Case Is <= 9000
                                    mtlhgt = 9000
                                Case Is <= 10000
                                    mtlhgt = 10000
                                Case Is <= 11000
                                    mtlhgt = 11000
                                Case Is <= 12000
                                    mtlhgt = 12000
                                Case Else
                                    MsgBox(objline & Str(slenmt) & "は取り扱うことのできない条件です。")
                                    ' For non-FS:K pieces over 12000, the message is followed by
                                    ' Exit For, which ends all of pass 2, not just this piece.
                                    Exit For
                            End Select
                            rstlnt = slenmt
                            If ansyer = MsgBoxResult.Yes And mtlhgt >= 11000 And slenmt <= 10000 Then
                                mtlhgt = 10000
                            End If
                        End If

                        expstr = Rds(j) & "/定尺" & Format(mtlhgt / 1000, "00m") & ":" & Format(seltime, "000") & "," & Str(slenmt) & "(" & Rdsn & "-" & rdpi & ")"

                        If k > 0 Then

                            For endpos = k - 1 To 0 Step -1

                                str_def = ObjList.Items(endpos)

                                slice1 = InStr(str_def, ",")
                                slice2 = InStr(slice1 + 1, str_def, ",")
                                slice3 = InStr(slice2 + 1, str_def, ",")
                                selllink = Trim(Mid(str_def, slice2 + 1, slice3 - slice2))
                                selvlink = Trim(Mid(str_def, slice3 + 1))

                                rddn1 = selllink * 65536 + selvlink

                                slenm1 = Trim(Mid(str_def, 1, slice1 - 1))

                                slenmt1 = Val(Trim(Mid(str_def, slice1 + 1, slice2 - slice1 - 1)))
                                selpdrct1 = Mid(str_def, slice2 - 1, 1)

                                llink = rddn1 \ 65536
                                vlink = rddn1 Mod 65536

                                Cad.CurLayLink(llink)
                                Cad.CurObjLink(vlink)

                                Cad.GetAttVal("RDSN", Rdsn)
                                Cad.GetAttVal("RDAI", rdpi)
                                If selpdrct1 = "ｲ" Then
                                    Cad.GetAttVal("RDSt", rdst1)
                                Else
                                    Cad.GetAttVal("RDST", rdst1)
                                End If

                                If Rds(j) <> slenm1 Then
                                    Exit For
                                End If


                                ' As in pass 1, any fitting candidate is taken. Once wrk_area is
                                ' at least 0, either the test against 1000 (2000 for FS:K) or
                                ' mtlhgt >= rstlnt + slenmt1 sets it to 0, which is within
                                ' notdsp(j)*2.
                                If Val(rdst1) = -1 Then
                                    wrk_area = mtlhgt - (rstlnt + slenmt1)
                                    If wrk_area >= 0 Then
                                        If Strings.Left(objline, 4) = "FS:K" Then
                                            If wrk_area > 2000 Then
                                                wrk_area = 0
                                            ElseIf mtlhgt >= rstlnt + slenmt1 Then
                                                wrk_area = 0
                                            Else
                                                wrk_area = wrk_area Mod 2000
                                            End If
                                        Else
                                            If wrk_area > 1000 Then
                                                wrk_area = 0
                                            ElseIf mtlhgt >= rstlnt + slenmt1 Then
                                                wrk_area = 0
                                            Else
                                                wrk_area = wrk_area Mod 1000
                                            End If
                                        End If

                                        If wrk_area <= notdsp(j) * 2 Then
                                            expstr = expstr & "+" & Str(slenmt1) & "(" & Rdsn & "-" & rdpi & ")"
                                            If selpdrct1 = "ｲ" Then
                                                Cad.AttVal("RDSt", Str(seltime))
                                            Else
                                                Cad.AttVal("RDST", Str(seltime))
                                            End If
                                            rstlnt = rstlnt + slenmt1
                                        End If
                                    End If
                                End If
                            Next

                        End If

                        ' Pass 2 writes a line even when no partner was found, marking the
                        ' leftover with 残* so these lines can be told from pass 1 lines. E.g. a
                        ' lone 6800 piece on 7000 stock leaves 200.
                        expstr = expstr & "  残*" & Str(mtlhgt - rstlnt) & "," & Str(mxpos) & "," & Str(mlpos)
                        SelList.Items.Add(expstr)
                        Print(fnum, expstr & vbCrLf)
                        Cad.CurLayLink(mxpos)
                        Cad.CurObjLink(mlpos)
                        If selpdrct = "ｲ" Then
                            Cad.AttVal("RDSt", Str(seltime))
                        Else
                            Cad.AttVal("RDST", Str(seltime))
                        End If

                        seltime = seltime + 1

                    End If
                    Application.DoEvents()

                    If loopfinish = True Then
                        Exit For
                    End If
                Next
            End If

            Application.DoEvents()

            lblselno.Text = Str(SelList.Items.Count)

            ' Header data comes from the object of the first plan line, whose last two comma
            ' fields are its layer and object links. If no plan line was made, Items(0) raises an
            ' error that goes to errexit, so nothing is printed.
            str_def = SelList.Items(0)

            slice1 = InStr(str_def, ",")
            slice2 = InStr(slice1 + 1, str_def, ",")
            slice3 = InStr(slice2 + 1, str_def, ",")
            mxpos = Trim(Mid(str_def, slice2 + 1, slice3 - slice2))
            mlpos = Trim(Mid(str_def, slice3 + 1))
            Cad.CurLayLink(mxpos)
            Cad.CurObjLink(mlpos)
            ' These attribute values feed only the print header below.
            Cad.GetAttVal("RCN4", Rcn4)

            Cad.GetAttVal("RDSN", rdsn1)
            Cad.GetAttVal("RDPA", rdpa1)
            Cad.GetAttVal("RDLD", rdld1)
            Cad.GetAttVal("RDPI", rdpi1)

            Cad.GetAttVal("RDMN", rdmn1)

            conv.Stop()
        End Using

        ' numb(1 to 12) counts stock bars per whole-metre length for the section currently being
        ' summarised; element 0 is unused.
        Dim numb As Integer() = New Integer(12) {}
        Dim TotalLnt As Long

        Dim prt As Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer = New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer()

        ' Printing is optional; the .mix file has already been written either way.
        If MsgBox("集計結果を印刷しますか", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then

            prt.EndDoc()

            prt.FontName = printerFontName
            prt.FontSize = printerFontSize(0)

            prt.Print("  " & Rcn4 & "  " & rdsn1 & "通り")
            prt.Print("納期=" & rdld1)
            prt.Print("塗装=" & rdpi1)
            prt.Print("梱包=" & rdpa1)
            prt.Print("Page." & Str(prt.Page))

            prt.Print("    ＊＊＊定尺取り合い結果＊＊＊", userName)

            prt.Print()

            prt.Print("    ファイル名：" & filename)
            prt.Print()

            For j = 1 To i
                If maxno(j) > 0 Then
                    ' Prints the average times the count, which can differ slightly from the true
                    ' sum because the average was rounded. E.g. 1000, 1000 and 1001 print as 1000
                    ' x 3 = 3000.
                    prt.Print("    " & Rds(j), "実質総延長：" & String.Format("{0,10:#,##0}mm", tlhgt(j) * maxno(j)))
                End If
            Next
            prt.Print()
            prt.Print()

            For j = 1 To 12
                numb(j) = 0
            Next

            fsbnm = ""

            ' Plan lines are grouped by the text before /, which is the section name. Whenever it
            ' changes from the previous line, the counts so far are printed and reset, so a
            ' section whose lines are not adjacent prints as several groups.
            For j = 0 To SelList.Items.Count - 1
                str_def = SelList.Items(j)
                slice1 = InStr(str_def, "/")
                If String.IsNullOrEmpty(fsbnm) Then
                    fsbnm = Strings.Left(str_def, slice1 - 1)
                Else
                    If Strings.Left(str_def, slice1 - 1) <> fsbnm Then
                        prt.Print("    " & fsbnm)
                        TotalLnt = 0
                        For k = 1 To 12
                            If numb(k) > 0 Then
                                prt.Print("      定尺：" & String.Format("{0,2}m        ", k) & String.Format("{0,5}", numb(k)) & "本")
                                TotalLnt = TotalLnt + k * numb(k)
                            End If
                        Next
                        ' TotalLnt is in metres and is scaled to millimetres for printing, e.g.
                        ' two 9 m bars and one 6 m bar give 24, printed as 24,000mm.
                        prt.Print("      定尺総延長 = " & String.Format("{0,9:#,##0}mm", TotalLnt * 1000))
                        prt.Print()
                        For k = 1 To 12
                            numb(k) = 0
                        Next
                        fsbnm = Strings.Left(str_def, slice1 - 1)
                    End If
                End If
                ' Sums the lengths on the line. The first length sits between the first comma and
                ' (, and each partner follows + and a space, because Str puts a leading space on
                ' positive numbers.
                slice2 = InStr(slice1 + 1, str_def, ",")
                slice3 = InStr(slice2 + 1, str_def, "(")
                slenmt = Trim(Mid(str_def, slice2 + 1, slice3 - slice2 - 1))
                Do
                    slice4 = InStr(slice3 + 1, str_def, "+ ")
                    If slice4 = 0 Then Exit Do
                    slice3 = InStr(slice4 + 1, str_def, "(")
                    slenmt = slenmt + Trim(Mid(str_def, slice4 + 1, slice3 - slice4 - 1))
                Loop

                ' The summed length is rounded up to whole metres and counted in that slot, e.g.
                ' 4350 + 4200 = 8550 counts as 9 m. The stock length written in the line is not
                ' used here.
                slenmt = (slenmt + 999) \ 1000
                numb(slenmt) = numb(slenmt) + 1
            Next
            ' Prints the last group, which the loop above never reaches a section change to flush.
            prt.Print("    " & fsbnm)
            TotalLnt = 0
            For k = 1 To 12
                If numb(k) > 0 Then
                    prt.Print("      定尺：" & String.Format("{0,2}m        ", k) & String.Format("{0,5}", numb(k)) & "本")
                    TotalLnt = TotalLnt + k * numb(k)
                End If
            Next
            prt.Print("      定尺総延長 = " & String.Format("{0,9:#,##0}mm", TotalLnt * 1000))
            prt.EndDoc()
        End If
        ' Closes the .mix file and restores the window title from editFilename.
        FileClose(fnum)
        Me.Text = editFilename
        Exit Sub

errexit:
        ' The error path shows the runtime message and closes the file, while the window title
        ' keeps its running text.
        MsgBox(Err().Description, , "通知")
        FileClose(fnum)
        Exit Sub

    End Sub
#End Region

End Class
