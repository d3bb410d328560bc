Imports Dravarel.MGDS

''' <summary>
''' Composition (合成): lintels, shutter boxes, 3-direction composition, short
''' strips and lintels picked from the object list, on Drawings/compose.man, whose
''' FS members are as line division and numbering leave them (all on layer 1).
''' </summary>
Public Class ComposeTests

    ''' <summary>
    ''' The member's primitives as "plink:x,y x,y" for lines and "plink:text" for texts.
    ''' </summary>
    Private Shared Function Prims(vlink As Integer) As String()
        ' Primitives are collected in scan order, so callers can index the result, as Prims(23)(0)
        ' reads plink 1.
        Dim found As New List(Of String)
        ' Every CAD call here runs inside a started Conversation, and the Using block disposes it
        ' even when a call throws.
        Using conv As New Conversation
            conv.Start()
            ' The scan reads the current object, so the layer link and then the object link are
            ' made current before PrimScan.
            Cad.CurLayLink(1)
            Cad.CurObjLink(vlink)
            ' When PrimScan returns False the loop is skipped and an empty array comes back, so
            ' callers can check Length or Contains without a special case.
            If Cad.PrimScan("E") Then
                ' Do ... Loop While reads the primitive that PrimScan made current before PrimNext
                ' is first called; PrimNext returning False ends the scan.
                Do
                    Dim p = Cad.GetCurPriLink() & ":"
                    If HECad.IsCurPriTypeLine() Then
                        ' Points are numbered from 1 to GetCurPriNP, so a two-point line with
                        ' plink 1 from (10050,2300) to (10050,2400) becomes "1:10050,2300
                        ' 10050,2400".
                        p &= String.Join(" ", Enumerable.Range(1, Cad.GetCurPriNP()).Select(Function(i) HECad.GetCurPriPt(i).x & "," & HECad.GetCurPriPt(i).y))
                    Else
                        ' Every primitive that is not a line is reported by its text, which
                        ' GetCurPriText fills in through the ByRef argument.
                        Dim text As String = ""
                        Cad.GetCurPriText(text)
                        p &= text
                    End If
                    found.Add(p)
                Loop While Cad.PrimNext()
            End If
        End Using
        Return found.ToArray()
    End Function

    <Fact>
    Public Sub ComposesTheLintelWithTheStripsNearIt()
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:01500mm:001")
            s.Click(s.Form.mnumagusa)
            ' The message lists the strips found for the lintel, one per line after a blank line.
            Assert.Equal("FS:C:50:01500mm:001に合成するまぐさの胴縁は" & vbCrLf & vbCrLf & "FS:C:50:01500mm:002" & vbCrLf, s.Dialogs.Messages.Last())
            ' ROBJ holds layer and object link pairs, so "1,2," names object 2 on layer 1; RDPT
            ' becomes まぐさ and RDSM (重量小計) is rewritten.
            Assert.Equal({"1,2,", "まぐさ", "12.18"}, {Att(1, 1, "ROBJ"), Att(1, 1, "RDPT"), Att(1, 1, "RDSM")})
            ' The composed strip takes the lintel's number in RDAI and C in RDNU.
            Assert.Equal({" 1", "C"}, {Att(1, 2, "RDAI"), Att(1, 2, "RDNU")})
            ' Strip 3 was not composed and keeps " 3" and "1".
            Assert.Equal({" 3", "1"}, {Att(1, 3, "RDAI"), Att(1, 3, "RDNU")})
        End Using
    End Sub

    <Fact>
    Public Sub ComposesTheShutterBoxSnappingItsSidePieceToTheTopAndBottom()
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:01500mm:004")
            s.Click(s.Form.mnushutter)
            Assert.Equal("FS:C:50:01500mm:004に合成するシャッターボックスの胴縁は" & vbCrLf & vbCrLf &
                         "FS:C:50:01500mm:005  A -  5*" & vbCrLf & "FS:C:50:00082mm:006  A -  6" & vbCrLf, s.Dialogs.Messages.Last())
            ' Two members were composed, so ROBJ carries two pairs, "1,5,1,6,".
            Assert.Equal({"1,5,1,6,", "シャッターボックス", "12.51"}, {Att(1, 4, "ROBJ"), Att(1, 4, "RDPT"), Att(1, 4, "RDSM")})
            ' The side piece's ends meet the top's lower line and the bottom's upper line, and the
            ' piece mark 30 under the top is gone.
            Assert.Equal({"1:10050,2300 10050,2400", "2:10000,2400 10000,2300", "3:^(DAI)"}, Prims(6))
            ' After snapping, the side piece's lines run from y 2300 to 2400, so its length reads
            ' 100.00 although its name says 00082mm.
            Assert.Equal({"100.00", "C"}, {Att(1, 6, "RDLG"), Att(1, 6, "RDNU")})
            Assert.Equal({"1500.00", "C"}, {Att(1, 5, "RDLG"), Att(1, 5, "RDNU")})
            ' The top keeps three primitives.
            Assert.Equal(3, Prims(4).Length)
        End Using
    End Sub

    <Fact>
    Public Sub DeletesNoPieceMarkOfASidePieceThatWasNotSnapped()
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:01500mm:021")
            s.Click(s.Form.mnushutter)
            ' Side piece 23 was snapped under the top, 24 was not, so only 24's mark stays.
            Assert.Equal("1:60050,2300 60050,2400", Prims(23)(0))
            Assert.Contains("4:61450,2375 61500,2375", Prims(24))
        End Using
    End Sub

    <Fact>
    Public Sub ComposesThePickedMemberOfTheSameLengthInto3Directions()
        ' One pick is queued; the asserts below show that the pick at (500,4550) chooses member
        ' 11.
        SetPicks("500 4550")
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:02000mm:010")
            s.Click(s.Form.mnuCompose)
            Assert.Equal("C- 11の左方向は、B- 10の奥方向の加工ですか？" & vbCrLf, s.Dialogs.Messages.Last())
            ' The picked member 11 takes member 10's number and street name, and its text
            ' primitive is rewritten to show both.
            Assert.Equal({" 10", "B", "C"}, {Att(1, 11, "RDAI"), Att(1, 11, "RDSN"), Att(1, 11, "RDNU")})
            Assert.Contains("3:^(DSN)-^(DAI)", Prims(11))
            ' Member 10 records the link " 1, 11," in R3DN and the direction 奥 in R3DL, and RDPT
            ' becomes ３方向の合成.
            Assert.Equal({" 2", " 1", " 1, 11,", "奥", "３方向の合成", "8.12"},
                         {Att(1, 10, "RDWI"), Att(1, 10, "RDHI"), Att(1, 10, "R3DN"), Att(1, 10, "R3DL"), Att(1, 10, "RDPT"), Att(1, 10, "RDSM")})
        End Using
    End Sub

    <Fact>
    Public Sub WritesNothingWhenThePickIsCancelledOrTheLengthsDiffer()
        ' The first click consumes Cancel and stops. The second consumes the other pick, which
        ' lands on a member whose length differs from member 10's.
        SetPicks("Cancel", "900 5050")
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:02000mm:010")
            s.Click(s.Form.mnuCompose)
            Assert.Equal("合成処理は中断しました", s.Dialogs.Messages.Last())
            s.Click(s.Form.mnuCompose)
            Assert.Equal("長さが違います。どちらかに合わせて下さい", s.Dialogs.Messages.Last())
            ' Neither attempt writes anything: member 10's R3DN stays empty, and member 12 keeps
            ' its own number and count.
            Assert.Equal({"", " 12", "1"}, {Att(1, 10, "R3DN"), Att(1, 12, "RDAI"), Att(1, 12, "RDNU")})
        End Using
    End Sub

    <Fact>
    Public Sub LeavesTheNextTargetUnchangedWhenItsPickEndsWithBackspace()
        SetPicks("500 4550", "Backspace")
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:**", "FS:C:50:02000mm:010", "FS:C:50:02000mm:017")
            s.Click(s.Form.mnuCompose)
            ' Member 17 is composed with 11. Member 10's pick was answered with Backspace, so it
            ' keeps an empty R3DN and RDPT 通常.
            Assert.Equal({" 1, 11,", "", "通常"}, {Att(1, 17, "R3DN"), Att(1, 10, "R3DN"), Att(1, 10, "RDPT")})
        End Using
    End Sub

    <Fact>
    Public Sub ComposesTheShortStripSnappingItsEndsWhicheverWayItsLinesRun()
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:01500mm:007")
            s.Click(s.Form.mnushort)
            Assert.Equal("FS:C:50:01500mm:007に合成する短い胴縁は" & vbCrLf & vbCrLf &
                         "FS:C:50:01500mm:008" & vbCrLf & "FS:C:50:00184mm:009" & vbCrLf, s.Dialogs.Messages.Last())
            ' ROBJ names strips 8 and 9 on layer 1, and the main strip's RDSM is rewritten.
            Assert.Equal({"1,8,1,9,", "12.93"}, {Att(1, 7, "ROBJ"), Att(1, 7, "RDSM")})
            ' Line 1 runs down, line 2 up: each end meets the main strip's upper line or the long
            ' strip's lower line, and the piece mark 30 over the main strip is gone.
            Assert.Equal({"1:20750,1250 20750,1050", "2:20700,1050 20700,1250", "3:^(DAI)"}, Prims(9))
            ' Strip 9 now spans y 1050 to 1250, so RDLG reads 200.00 against the 00184mm in its
            ' name; it takes the main strip's number " 7", C in RDNU and RDPT 胴縁合成.
            Assert.Equal({"200.00", " 7", "C", "胴縁合成"}, {Att(1, 9, "RDLG"), Att(1, 9, "RDAI"), Att(1, 9, "RDNU"), Att(1, 9, "RDPT")})
            Assert.Equal({"1500.00", " 7", "C"}, {Att(1, 8, "RDLG"), Att(1, 8, "RDAI"), Att(1, 8, "RDNU")})
            Assert.Equal(3, Prims(8).Length)
        End Using
    End Sub

    <Fact>
    Public Sub DeletesNoPieceMarkOfAShortStripThatWasNotSnapped()
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:01500mm:018")
            s.Click(s.Form.mnushort)
            ' Strip 19 was snapped onto the main strip, 20 was not, so 20's mark stays.
            Assert.Equal("1:50250,1050 50250,1250", Prims(19)(0))
            Assert.Contains("4:51200,1080 51250,1080", Prims(20))
        End Using
    End Sub

    <Fact>
    Public Sub SelectsTheMembersComposedIntoTheListedLintel()
        Using s As New ProgramSession("compose.man")
            s.ListObjects("FS:C:50:01000mm:013")
            s.Click(s.Form.mnuFindMagusa)
            ' Rows read layer name, object name, layer link and object link; members 14 and 15 are
            ' the ones composed into lintel 13.
            Assert.Equal({"FS-A,FS:C:50:01000mm:014, 1, 14", "FS-A,FS:C:50:01000mm:015, 1, 15"}, s.Form.SelList.Items.Cast(Of String)())
            Using conv As New Conversation
                conv.Start()
                ' The listed rows are also selected in the CAD, two objects.
                Assert.Equal(2, Cad.GetNumSelObj())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AMemberWhoseLinesCannotBeToldApartIsMarkedNLErrAndLeftUncomposed()
        Using s As New ProgramSession("compose.man")
            s.SelectObjects("FS:C:50:01500mm:016")
            s.Click(s.Form.mnumagusa)
            ' The member's number in its name is replaced with NLErr, and ROBJ stays empty.
            Assert.Equal("FS:C:50:01500mm:NLErr", Att(1, 16, "name"))
            Assert.Equal("", Att(1, 16, "ROBJ"))
        End Using
    End Sub

End Class
