Imports Dravarel.MGDS.Cad


Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the ProcessType for the member at myllink/myvlink from its name prefix and the
    ''' joint-mode bits built up by the Mode* probes. Results go back through the ByRef arguments:
    ''' kousakuline_y and kousakuline_y2, anapitch, anataka, clear1 and uritaatu. mode and objname
    ''' are ByVal, so changes made to them here stay local. Returns ProcessType.None for an unusable
    ''' primitive or name, an unmatched mode or prefix, or any runtime error.
    ''' </summary>
    Private Function MyProcessType(ByRef kousakuline_y As Double, ByRef kousakuline_y2 As Double, myllink As Integer, myvlink As Integer, ByVal mode As JointMode, ByRef anapitch As Single, ByRef clear1 As Double, ByVal clear2 As Double, ByVal plateThickness As Double, ByVal hasamikuria As Double, ByRef anataka As Single, objname As String, ByRef uritaatu As Double, heriaki As Single, anataka2 As Single) As ProcessType
        ' Any runtime error from here on, such as CInt on a bad name field or Mid with a negative
        ' length, jumps to err1. That path shows a message box and returns ProcessType.None.
        On Error GoTo err1
        ' The three links saved here are what each exit after the switch to myllink/myvlink puts
        ' back. The two exits for an unusable primitive and for a horizontal primitive come before
        ' any CurLayLink or CurObjLink call, so they return without restoring anything.
        Dim curLayLink = Dravarel.MGDS.Cad.GetCurLayLink()
        Dim curVLink = Dravarel.MGDS.Cad.GetCurObjLink()
        Dim curPLink = Dravarel.MGDS.Cad.GetCurPriLink()
        Dim myver As Boolean

        ' The objname tested here is the caller's value, not the member's name that replaces it
        ' after the link switch. A name beginning "GP:" skips the primitive check. Any other name
        ' needs the current primitive link to be 1 or 2, or the function returns None before it
        ' touches any link.
        If Strings.Left(objname, 3) <> "GP:" Then
            If (curPLink <> 1) And (curPLink <> 2) Then
                MyProcessType = ProcessType.None
                Exit Function
            End If
        End If
        ' myver is taken from the object current on entry, before the switch to myllink/myvlink.
        ' Only the FS:H: branch reads it, to choose which RDYD character decides the side. The
        ' comparison is exact, so any nonzero z, however small, makes myver False.
        myver = HECad.GetCurObjAxes().z = 0
        Dim point1 As Vector
        ' The points are read from the primitive current on entry, before the links are switched
        ' to myllink/myvlink.
        Dravarel.MGDS.Cad.GetCurPriPt(1, point1)
        Dim point2 As Vector
        ' Point 2 comes from the same primitive as point 1. Together they define the line whose
        ' slope and base X are computed below, and their Y values go to the ModeLine and
        ' ModeNoPiece probes.
        Dravarel.MGDS.Cad.GetCurPriPt(2, point2)
        Dim P1X As Double
        Dim P1Y As Double
        Dim P2X As Double
        Dim P2Y As Double

        ' Only x and y of the two points are used, and their z values are ignored. Swapping P1 and
        ' P2 gives the same slope, because both differences change sign together.
        P1X = point1.x
        P1Y = point1.y
        P2X = point2.x
        P2Y = point2.y

        ' CInt rounds to the nearest integer, ties to even, so a Y span of 0.4 or 0.5 counts as 0
        ' and the primitive is rejected, while 0.6 or 1.5 passes. Horizontal primitives never
        ' reach the slope code. This exit happens before the current links are changed.
        If CInt(P1Y - P2Y) = 0 Then
            MyProcessType = ProcessType.None
            Exit Function
        End If


        ' From here, the member at myllink/myvlink is current. objname becomes that member's name
        ' and drives all the prefix tests below. RDMN and RDYD are read from the same member.
        Dravarel.MGDS.Cad.CurLayLink(myllink)
        Dravarel.MGDS.Cad.CurObjLink(myvlink)
        ' objname is ByVal, so this assignment changes only the local copy and the caller's string
        ' is untouched. The error title at err1 uses whatever objname holds at that moment, so an
        ' error after this line shows the member's name and not the caller's.
        objname = HECad.GetCurObjName()

        Dim myattval As String = ""
        ' RDMN is read from the member here, but only the FS:H: branch uses it. There its
        ' x-separated fields give the hole size.
        Dravarel.MGDS.Cad.GetAttVal("RDMN", myattval)

        Dim myattval2 As String = " "
        ' RDYD also feeds only the FS:H: branch, which takes its first and third characters. A
        ' value shorter than three characters leaves the third one empty, so it matches none of
        ' the tested side values.
        Dravarel.MGDS.Cad.GetAttVal("RDYD", myattval2)

        ' p1, p2 and p3 are reused by the FS:H: branch to split RDMN, which overwrites the
        ' positions found in the name.
        Dim p1, p2, p3 As Integer
        ' The object name must hold at least three colons. myg is the integer between the second
        ' and third. Example: "FS:C:150:A" gives p1 = 3, p2 = 5, p3 = 9 and myg = 150. A
        ' non-numeric field makes CInt raise an error that ends at err1, and a decimal field is
        ' rounded.
        p1 = InStr(objname, ":")
        ' If p1 is 0 there is no colon at all, so p2 and p3 are 0 as well and the guard below
        ' rejects the name.
        p2 = InStr(p1 + 1, objname, ":")
        p3 = InStr(p2 + 1, objname, ":")
        Dim myg As Integer
        ' An empty field, as in "FS:C::A", still passes this guard because p3 = p2 + 1. Mid then
        ' returns an empty string and CInt raises an error, so that name ends at err1 and not at
        ' the message below.
        If p3 > p2 And p2 > p1 And p1 > 0 Then
            myg = CInt(Mid(objname, p2 + 1, p3 - p2 - 1))
        Else
            ' This exit comes after the switch to myllink/myvlink, unlike the two earlier ones, so
            ' it restores all three saved links before returning None.
            MsgBox(objname & ":オブジェクト名が正しくありません")
            MyProcessType = ProcessType.None
            Dravarel.MGDS.Cad.CurLayLink(curLayLink)
            Dravarel.MGDS.Cad.CurObjLink(curVLink)
            Dravarel.MGDS.Cad.CurPriLink(curPLink)
            Exit Function
        End If

        Dim dan As Double
        ' dan is the Y of the member's hook point, read after the switch, so it belongs to
        ' myllink/myvlink. It is the base height inside mybasey, and every probe call below
        ' receives it.
        dan = HECad.GetCurObjHook().y

        Dim myslant As Double
        ' mybasex is the X handed to most probes. mybasey is only an intermediate of the sloped
        ' case and stays 0 for a vertical member.
        Dim mybasex As Double
        Dim mybasey As Double
        ' myslant stays 0 for a member whose X span is 0.001 or less, and later code reads 0 as
        ' the vertical marker: myupdw requires it, and the T31 test in the FS:C: family excludes
        ' it. A sloped member cannot produce an exact 0 here, because a primitive whose Y span
        ' rounds to 0 was already rejected.
        myslant = 0
        If System.Math.Abs(P1X - P2X) > 0.001 Then
            ' The slope is rise over run in drawing units. Example: P1 = (10, 30) and P2 = (0, 10)
            ' give (30 - 10) / (10 - 0) = 2.
            myslant = (P1Y - P2Y) / (P1X - P2X)
            Dim myintercept As Double
            myintercept = P1Y - P1X * myslant
            ' mybasey is the target height dan + myg / 2 + plateThickness minus the line's
            ' intercept. Dividing by the slope gives the X where the primitive reaches that
            ' height. Example: P1 = (0, 0), P2 = (100, 50) gives slope 0.5 and intercept 0. With
            ' dan = 1000, myg = 100 and plateThickness = 10, the height is 1060, so mybasex =
            ' 2120.
            mybasey = dan + myg / 2 + plateThickness - myintercept
            mybasex = mybasey / myslant
        Else
            ' A vertical member has no intercept form, so its own X is the base X. P1X and P2X
            ' differ by at most 0.001 on this path.
            mybasex = P1X
        End If

        ' The selection made here is cleared by DeselectAll after the probes. err1 also calls
        ' DeselectAll, which covers an error raised while the selection is active.
        Dravarel.MGDS.Cad.SelectPrim()

        ' myasym is -1 when RightDirection is set in the incoming mode and 1 otherwise. Each probe
        ' that takes it receives the same value.
        Dim myasym As Double
        myasym = 1
        ' The check runs before any probe, so it reflects only what the caller passed in. Both
        ' operands are converted with CInt before the And.
        If (CInt(mode) And CInt(JointMode.RightDirection)) <> 0 Then
            myasym = -1
        End If
        ' The probes run in a fixed order. The Mode* calls assigned back to mode pass their result
        ' on, so each later probe sees the bits set by ModeLineUp, ModeLineDown, ModeNoPieceUp and
        ' ModeNoPieceDown before it. Reordering these lines changes the input each probe receives.
        ' SelectPrim before the probes and DeselectAll after them bracket this whole sequence.
        ModeNoAngleUp(mode, plateThickness, myg, dan, mybasex, myasym)
        ModeWindowUp(mode, myg, dan, mybasex, myasym)
        ModeNoLongPieceUp(myvlink, mode, anapitch,
                          clear2, plateThickness, myg, dan, mybasex, myasym)
        ' ModeLineUp and ModeLineDown receive only the mode, the Y values of both points and dan.
        ' Nothing about myg or plateThickness reaches them.
        mode = ModeLineUp(mode, P1Y, P2Y, dan)
        mode = ModeLineDown(mode, P1Y, P2Y, dan)
        ' ModeNoPieceUp gets plateThickness and myg as well as the two Y values. Its result
        ' becomes the mode that the angle, window and long-piece down probes see next.
        mode = ModeNoPieceUp(mode, plateThickness, P1Y, P2Y, myg, dan)
        ModeNoAngleDown(mode, plateThickness, myg, dan, mybasex, myasym)
        ModeWindowDown(mode, myg, dan, mybasex, myasym)
        ModeNoLongPieceDown(myvlink, mode, anapitch, clear2, plateThickness,
                            myg, dan, mybasex, myasym)
        ' ModeNoPieceCenter is the only probe handed clear1, anataka and heriaki. It runs after
        ' ModeLineUp, ModeLineDown and ModeNoPieceUp have updated mode.
        ModeNoPieceCenter(myvlink, mode, clear1, anataka, heriaki, myg, dan, mybasex, myasym)
        mode = ModeNoPieceDown(mode, plateThickness, P1Y, P2Y, myg, dan)
        ' ModeNoLongPieceCenter receives objname, which by now holds the member's name and not the
        ' caller's.
        ModeNoLongPieceCenter(mode, anapitch, clear2, objname, myg, dan, mybasex, myasym)
        ModeNoNormalPieceUp(mode, plateThickness, myg, dan, mybasex, myasym)
        ModeNoNormalPieceDown(mode, plateThickness, myg, dan, mybasex, myasym)
        Dravarel.MGDS.Cad.DeselectAll()
        ' message stays empty unless a branch sets it. An empty message skips the RDWL write near
        ' the end, but the anapitch adjustment after it still runs.
        Dim message As String = ""
        Dim myupdw As Boolean
        ' myupdw is True only for a member marked vertical by myslant = 0, and only while
        ' processWinClear is False. Every clear1 fold into anataka in the branches below depends
        ' on it. Example: a vertical member folds clear1 while processWinClear is False, and the
        ' same member keeps clear1 unchanged when it is True.
        myupdw = (myslant = 0) AndAlso Not processWinClear

        ' The prefixes are tested in this order, each on a fixed number of leading characters:
        ' seven here, then seven or five, then five to seven, then five for FS:L: and for FS:H:. A
        ' name that matches none of them reaches the final Else and returns None without writing a
        ' note.
        If Strings.Left(objname, 7) = "FS:2CW:" Or Strings.Left(objname, 7) = "FS:2MC:" Or Strings.Left(objname, 7) = "FS:2KC:" Then
            ' Only the bits in Mask choose the case. RightDirection and the bits tested inside a
            ' case are read separately. VB takes the first Case whose list holds the value, so any
            ' value added to a later list that already appears in an earlier one never reaches the
            ' later branch.
            Select Case (mode And JointMode.Mask)
                Case JointMode.None
                    ' Both offsets are measured from the member's centre. Example: myg = 150 gives
                    ' kousakuline_y = 0 and kousakuline_y2 = 75.
                    kousakuline_y = 0
                    kousakuline_y2 = myg / 2
                    ' Testing processSlantAngle = 0 first keeps the threshold 100 /
                    ' processSlantAngle from being computed with 0. Otherwise a member at least as
                    ' steep as the threshold, or a vertical one, gets MC_CW_T25 when
                    ' processIs2cwAnglePiece is set, else T4. Shallower members always get T4.
                    ' Example: processSlantAngle = 20 gives a threshold of 5, so slope 3 gives T4
                    ' and slope 6 gives the angle-piece choice.
                    If processSlantAngle = 0 Then
                        MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)

                    ElseIf (Math.Abs(myslant) >= CSng(100 / processSlantAngle)) Then
                        MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                    Else
                        If myslant = 0 Then
                            MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                        Else
                            MyProcessType = ProcessType.T4
                        End If
                    End If
                ' A single missing-piece bit gives the same choice as the None case. The only
                ' difference is that this case also writes a status note.
                Case JointMode.NoPieceUp, JointMode.NoPieceDown, JointMode.NoLongPieceUp, JointMode.NoLongPieceDown, JointMode.NoNormalPieceUp, JointMode.NoNormalPieceDown
                    kousakuline_y = 0
                    kousakuline_y2 = myg / 2
                    If processSlantAngle = 0 Then
                        MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                    ElseIf (Math.Abs(myslant) >= CSng(100 / processSlantAngle)) Then
                        MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                    Else
                        If myslant = 0 Then
                            MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                        Else
                            MyProcessType = ProcessType.T4
                        End If
                    End If
                    ' The note is written to RDWL later on, and the process type chosen above is
                    ' kept.
                    message = "通常開口に背合わせは使いません"

                Case JointMode.NoLongPieceCenter, JointMode.NoPieceUp Or JointMode.NoLongPieceCenter, JointMode.NoPieceDown Or JointMode.NoLongPieceCenter, JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter,
             JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter, JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp, JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown,
             JointMode.NoPieceUp Or JointMode.NoPieceDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp Or JointMode.NoNormalPieceDown
                    ' These NoLongPieceCenter combinations make the same choice as the None case.
                    ' What sets them apart is the zeroed anapitch below, which makes the final
                    ' anapitch block skip them.
                    kousakuline_y = 0
                    kousakuline_y2 = myg / 2
                    If processSlantAngle = 0 Then
                        MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                    ElseIf (Math.Abs(myslant) >= CSng(100 / processSlantAngle)) Then
                        MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                    Else
                        If myslant = 0 Then
                            MyProcessType = If(processIs2cwAnglePiece, ProcessType.MC_CW_T25, ProcessType.T4)
                        Else
                            MyProcessType = ProcessType.T4
                        End If
                    End If
                    ' With anapitch at 0, the block before Exit Function does nothing, so anataka
                    ' and clear1 leave exactly as they stand here.
                    anapitch = 0
                ' With LineUp set, the first offset moves above the member by hasamikuria, and the
                ' NoAngleUp bit alone picks T2 or T12.
                Case JointMode.LineUp, JointMode.NoPieceDown Or JointMode.LineUp, JointMode.LineUp Or JointMode.NoLongPieceDown,
                 JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown, JointMode.LineUp Or JointMode.NoPieceCenter,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoPieceCenter, JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter,
                 JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter, JointMode.LineUp Or JointMode.NoLongPieceCenter,
             JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceCenter, JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter, JointMode.LineUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter,
          JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter, JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter, JointMode.LineUp Or JointMode.NoNormalPieceDown,
          JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceDown,
          JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceDown,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown,
          JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown,
          JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown
                    ' Example: myg = 150 and hasamikuria = 20 give kousakuline_y = 95 and
                    ' kousakuline_y2 = 75. Only NoAngleUp is read for the choice, so NoAngleDown
                    ' does not affect an upward joint.
                    kousakuline_y = myg / 2 + hasamikuria
                    kousakuline_y2 = myg / 2
                    message = "中央ジョイント方式上を適用します"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T12
                    End Select
                ' This mirrors the LineUp case below the member: both offsets are negated, and
                ' NoAngleDown picks T2 or T12.
                Case JointMode.LineDown, JointMode.NoPieceUp Or JointMode.LineDown, JointMode.LineDown Or JointMode.NoLongPieceUp,
                 JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp, JointMode.LineDown Or JointMode.NoPieceCenter,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoPieceCenter, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter,
                 JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter, JointMode.LineDown Or JointMode.NoLongPieceCenter,
             JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceCenter, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter, JointMode.LineDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter,
          JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter, JointMode.LineDown Or JointMode.NoNormalPieceUp,
          JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceUp,
          JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceUp,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp,
          JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp,
          JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp
                    ' Example: myg = 150 and hasamikuria = 20 give kousakuline_y = -95 and
                    ' kousakuline_y2 = -75. Only NoAngleDown is read here.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    message = "中央ジョイント方式下を適用します"
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T12
                    End Select

                ' These are the LineUp combinations that include NoLongPieceUp. The offsets match
                ' the LineUp case, but anapitch is zeroed.
                Case JointMode.LineUp Or JointMode.NoLongPieceUp, JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp, JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown, JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter,
            JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter, JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter,
            JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceDown, JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown,
            JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown, JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown,
           JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown, JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or
            JointMode.NoNormalPieceDown
                    ' None of these values appears in the LineUp case above, whose lists hold no
                    ' NoLongPieceUp combination. So this case really is reached for them, and the
                    ' order of the two cases does not change which one runs.
                    kousakuline_y = myg / 2 + hasamikuria
                    kousakuline_y2 = myg / 2
                    message = "中央ジョイント方式上を適用します"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T12
                    End Select
                    ' Zeroing anapitch after the type is chosen makes the final block leave
                    ' anataka and clear1 alone for these combinations.
                    anapitch = 0
                ' These are the LineDown combinations that include NoLongPieceDown. The offsets
                ' match the LineDown case, but anapitch is zeroed.
                Case JointMode.LineDown Or JointMode.NoLongPieceDown, JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceDown, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown, JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter,
            JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter, JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceUp,
           JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceUp,
           JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp,
          JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp, JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp,
          JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceUp
                    ' The LineDown case above holds no NoLongPieceDown combination, so these
                    ' values land here. Example: myg = 150 and hasamikuria = 20 give -95 and -75,
                    ' as in LineDown.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    message = "中央ジョイント方式下を適用します"
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T12
                    End Select
                    anapitch = 0
                ' When only NoPieceCenter is set, offsets go out to both sides by myg / 2 +
                ' hasamikuria and the result is always T3.
                Case JointMode.NoPieceCenter
                    ' Example: myg = 150 and hasamikuria = 20 give kousakuline_y = -95 and
                    ' kousakuline_y2 = 95, a span of 190 centred on the member. No angle bit is
                    ' read in this case.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = myg / 2 + hasamikuria
                    MyProcessType = ProcessType.T3
                ' Adding NoLongPieceCenter keeps the T3 offsets. Its only effect is to zero
                ' anapitch.
                Case JointMode.NoPieceCenter Or JointMode.NoLongPieceCenter
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = myg / 2 + hasamikuria
                    MyProcessType = ProcessType.T3
                    anapitch = 0
                Case Else
                    ' Neither offset is written on this path, so kousakuline_y and kousakuline_y2
                    ' return whatever the caller passed in, while the note records the rejected
                    ' mode.
                    MyProcessType = ProcessType.None
                    ' Hex(mode) shows the whole mode, including bits outside Mask, so the note
                    ' records exactly what the probes produced.
                    message = "取り付け不可能：状態=" & Hex(mode)
            End Select
        ElseIf Strings.Left(objname, 7) = "FS:2CB:" Or Strings.Left(objname, 5) = "FS:K:" Then
            ' This family halves hasamikuria in every offset that uses it. Several of its cases
            ' end in T5 or T16, where the first family uses T2 or T12.
            Select Case (mode And JointMode.Mask)
                Case JointMode.None
                    ' Example: myg = 150 and hasamikuria = 20 give 85 and -85, symmetric about the
                    ' centre.
                    kousakuline_y = myg / 2 + hasamikuria / 2
                    kousakuline_y2 = -(myg / 2 + hasamikuria / 2)
                    ' Both angle bits are read together: neither gives T3, up only T13, down only
                    ' T14, both T15.
                    Select Case (mode And (JointMode.NoAngleUp Or JointMode.NoAngleDown))
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T13
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T14
                        Case JointMode.NoAngleUp Or JointMode.NoAngleDown
                            MyProcessType = ProcessType.T15
                    End Select
                Case JointMode.WindowUp, JointMode.WindowUp Or JointMode.NoLongPieceUp
                    ' Example: myg = 150 puts both offsets at -75. Only NoAngleDown is read, so
                    ' NoAngleUp on its own still gives T5.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T5
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    If myupdw Then
                        ' CSng narrows clear1 to Single before the addition. Example: anataka = 40
                        ' and clear1 = 15 give anataka = 55 and clear1 = 0. The block before Exit
                        ' Function may overwrite both again if anapitch is still positive.
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                    If processIsWindowSingleHole Then
                        ' Zeroing anapitch here also keeps the final anapitch block from
                        ' overwriting the fold above.
                        anapitch = 0
                    End If
                Case JointMode.WindowDown, JointMode.WindowDown Or JointMode.NoLongPieceDown
                    ' Unlike WindowUp, this case reads both angle bits, so either one alone, or
                    ' both together, gives T16.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And (JointMode.NoAngleUp Or JointMode.NoAngleDown))
                        Case JointMode.None
                            MyProcessType = ProcessType.T5
                        Case JointMode.NoAngleUp, JointMode.NoAngleDown, JointMode.NoAngleUp Or JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                ' A missing upper piece puts both offsets below the centre, at -myg / 2.
                Case JointMode.NoPieceUp
                    ' Example: myg = 150 gives -75 for both offsets. NoAngleDown picks T16,
                    ' otherwise the result is T3.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                Case JointMode.NoPieceUp Or JointMode.NoLongPieceDown
                    ' The offsets and choice match NoPieceUp alone. The NoLongPieceDown bit only
                    ' zeroes anapitch.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    anapitch = 0
                Case JointMode.NoPieceDown
                    ' This mirrors NoPieceUp above the centre: myg = 150 gives 75 for both
                    ' offsets, and only NoAngleUp is read.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T16
                    End Select
                Case JointMode.NoPieceDown Or JointMode.NoLongPieceUp
                    ' The result matches NoPieceDown alone, except that anapitch is zeroed.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T16
                    End Select
                    anapitch = 0
                ' A LineUp with no lower piece puts both offsets above the centre, at myg / 2 +
                ' hasamikuria / 2.
                Case JointMode.NoPieceDown Or JointMode.LineUp, JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineUp, JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceDown,
		     JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceCenter Or JointMode.NoNormalPieceDown
                    ' Example: myg = 150 and hasamikuria = 20 give 85 for both offsets. A
                    ' WindowDown bit in these values does not lead to T5 here. The choice is T3 or
                    ' T13, from NoAngleUp.
                    kousakuline_y = myg / 2 + hasamikuria / 2
                    kousakuline_y2 = myg / 2 + hasamikuria / 2
                    message = "中央ジョイント方式上を適用"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T13
                    End Select
                Case JointMode.NoPieceUp Or JointMode.LineDown, JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineDown, JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp,
     JointMode.LineDown Or JointMode.NoNormalPieceUp
                    ' This mirrors the case above: myg = 150 and hasamikuria = 20 give -85 for
                    ' both offsets. LineDown Or NoNormalPieceUp, with no NoPieceUp bit, also lands
                    ' in this case.
                    kousakuline_y = -myg / 2 - hasamikuria / 2
                    kousakuline_y2 = -myg / 2 - hasamikuria / 2
                    message = "中央ジョイント方式下を適用"
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T13
                    End Select
                ' Long-piece bits alone keep the symmetric offsets and the four-way angle choice
                ' of the None case, but zero anapitch.
                Case JointMode.NoLongPieceUp, JointMode.NoLongPieceDown, JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' The offsets and the four-way angle choice are those of the None case.
                    kousakuline_y = myg / 2 + hasamikuria / 2
                    kousakuline_y2 = -(myg / 2 + hasamikuria / 2)
                    Select Case (mode And (JointMode.NoAngleUp Or JointMode.NoAngleDown))
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T13
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T14
                        Case JointMode.NoAngleUp Or JointMode.NoAngleDown
                            MyProcessType = ProcessType.T15
                    End Select
                    anapitch = 0
                Case JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp, JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp,
		     JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown,
		     JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' The offsets and choice are the LineUp ones, myg / 2 + hasamikuria / 2 on
                    ' both sides, with anapitch zeroed afterwards.
                    kousakuline_y = myg / 2 + hasamikuria / 2
                    kousakuline_y2 = myg / 2 + hasamikuria / 2
                    message = "中央ジョイント方式上を適用"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T13
                    End Select
                    anapitch = 0
                Case JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceDown, JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceDown,
                 JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown,
             JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' This mirrors the case above below the centre. Example: myg = 150 and
                    ' hasamikuria = 20 give -85 for both offsets.
                    kousakuline_y = -myg / 2 - hasamikuria / 2
                    kousakuline_y2 = -myg / 2 - hasamikuria / 2
                    message = "中央ジョイント方式下を適用"
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T13
                    End Select
                    anapitch = 0

                Case JointMode.WindowUp Or JointMode.NoLongPieceDown, JointMode.WindowUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' This matches WindowUp, but anapitch is zeroed whether or not
                    ' processIsWindowSingleHole is set, so any clear1 fold made here is kept by
                    ' the final block.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T5
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                    anapitch = 0
                Case JointMode.WindowDown Or JointMode.NoLongPieceUp, JointMode.WindowDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' This matches WindowDown, but anapitch is always zeroed, so a clear1 fold
                    ' made here is kept by the final block.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And (JointMode.NoAngleUp Or JointMode.NoAngleDown))
                        Case JointMode.None
                            MyProcessType = ProcessType.T5
                        Case JointMode.NoAngleUp, JointMode.NoAngleDown, JointMode.NoAngleUp Or JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                    anapitch = 0
                Case JointMode.NoPieceUp Or JointMode.NoLongPieceUp
                    ' The offsets and choice match NoPieceUp alone. Here anapitch is left
                    ' unchanged, unlike the NoPieceUp Or NoLongPieceDown case.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                Case JointMode.NoPieceUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' Adding NoLongPieceDown to the case above only zeroes anapitch.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    anapitch = 0
                Case JointMode.NoPieceDown Or JointMode.NoLongPieceDown
                    ' The result is the same as NoPieceDown alone, with anapitch untouched.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T16
                    End Select
                Case JointMode.NoPieceDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' Adding NoLongPieceUp to the case above only zeroes anapitch.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T16
                    End Select
                    anapitch = 0
                ' A missing normal upper piece is handled like NoPieceUp, and WindowUp, NoPieceUp
                ' or LineUp added to it do not change the result.
                Case JointMode.NoNormalPieceUp, JointMode.WindowUp Or JointMode.NoNormalPieceUp, JointMode.NoPieceUp Or JointMode.NoNormalPieceUp, JointMode.LineUp Or JointMode.NoNormalPieceUp,
		     JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineUp Or JointMode.NoNormalPieceUp
                    ' Example: myg = 150 gives -75 for both offsets, and NoAngleDown picks T16
                    ' over T3.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                Case JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp, JointMode.WindowUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp, JointMode.NoPieceUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp, JointMode.LineUp Or JointMode.NoLongPieceUp Or
            JointMode.NoNormalPieceUp,
		    JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp
                    ' Adding NoLongPieceUp changes nothing here: the offsets, the choice and
                    ' anapitch all match the case above.
                    kousakuline_y = -myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T3
                        Case JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                ' A missing normal lower piece takes the window-down offsets, T5 or T16, and the
                ' clear1 fold.
                Case JointMode.NoNormalPieceDown, JointMode.WindowDown Or JointMode.NoNormalPieceDown, JointMode.NoPieceDown Or JointMode.NoNormalPieceDown, JointMode.LineDown Or JointMode.NoNormalPieceDown,
		     JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineDown Or JointMode.NoNormalPieceDown
                    ' Example: myg = 150 gives 75 for both offsets, and any angle bit gives T16.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And (JointMode.NoAngleUp Or JointMode.NoAngleDown))
                        Case JointMode.None
                            MyProcessType = ProcessType.T5
                        Case JointMode.NoAngleUp, JointMode.NoAngleDown, JointMode.NoAngleUp Or JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                Case JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown, JointMode.WindowDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown, JointMode.NoPieceDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown, JointMode.LineDown Or
            JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown,
		    JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown
                    ' The offsets, choice and fold match the case above, but
                    ' processIsWindowSingleHole is not consulted. anapitch keeps its value, so the
                    ' final block can still overwrite the fold.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And (JointMode.NoAngleUp Or JointMode.NoAngleDown))
                        Case JointMode.None
                            MyProcessType = ProcessType.T5
                        Case JointMode.NoAngleUp, JointMode.NoAngleDown, JointMode.NoAngleUp Or JointMode.NoAngleDown
                            MyProcessType = ProcessType.T16
                    End Select
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                Case Else
                    MyProcessType = ProcessType.None
                    message = "取り付け不可能：状態=" & Hex(mode)
            End Select
        ElseIf Strings.Left(objname, 5) = "FS:C:" Or Strings.Left(objname, 7) = "FS:2CC:" Or Strings.Left(objname, 6) = "FS:MC:" Or Strings.Left(objname, 6) = "FS:KC:" Then
            ' In this family the lower side extends by the full uritaatu. The function reads
            ' uritaatu but never assigns it, even though it is ByRef. Where NoAngleUp or
            ' NoAngleDown forces T11 or T12, most cases also set a note.
            Select Case (mode And JointMode.Mask)
                Case JointMode.None
                    kousakuline_y = myg / 2
                    ' Example: myg = 150 gives 75 and -75.
                    kousakuline_y2 = -myg / 2
                    ' A small but nonzero slope, |myslant| no more than 0.1, selects T31
                    ' regardless of the NoAngleUp bit. The Abs(myslant * 100) > 0 test only
                    ' excludes the vertical case, where myslant is 0. Example: a slope of 0.05
                    ' gives T31, while a slope of 0.2 or a vertical member falls through to T1 or
                    ' T11.
                    If myslant >= -0.1 And myslant <= 0.1 And Math.Abs(myslant * 100) > 0 Then
                        MyProcessType = ProcessType.T31
                    Else
                        Select Case (mode And JointMode.NoAngleUp)
                            Case JointMode.None
                                MyProcessType = ProcessType.T1
                            Case JointMode.NoAngleUp
                                message = "スペースが狭いため板ピース適用"
                                MyProcessType = ProcessType.T11
                        End Select
                    End If
                Case JointMode.WindowUp, JointMode.WindowUp Or JointMode.NoLongPieceUp
                    ' Example: myg = 150 and uritaatu = 12 give kousakuline_y = -87 and
                    ' kousakuline_y2 = -75.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                ' The note is written even though T1 or T11 is still chosen, so the condition
                ' stays visible on the member.
                Case JointMode.WindowDown, JointMode.WindowDown Or JointMode.NoLongPieceDown
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    message = "下にピース：適用外条件"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T11
                    End Select
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                Case JointMode.NoPieceUp
                    ' NoPieceUp alone takes the WindowUp offsets, choice and single-hole rule, but
                    ' not the clear1 fold.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                Case JointMode.NoPieceDown
                    ' These offsets match WindowDown, without its note and without the single-hole
                    ' rule.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                Case JointMode.NoPieceDown Or JointMode.LineUp, JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineUp
                    ' Only this offset uses uritaatu / 2. Example: myg = 150 and uritaatu = 12
                    ' give kousakuline_y = 81 and kousakuline_y2 = 75.
                    kousakuline_y = myg / 2 + uritaatu / 2
                    kousakuline_y2 = myg / 2
                    message = "中央ジョイント方式上を適用"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T11
                    End Select
                Case JointMode.NoPieceUp Or JointMode.LineDown, JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineDown
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    ' This preset T2 is the result only if (mode And NoAngleDown) matches neither
                    ' inner Case.
                    MyProcessType = ProcessType.T2
                    message = "中央ジョイント方式下を適用"
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                Case JointMode.NoLongPieceUp, JointMode.NoLongPieceDown, JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' These keep the None offsets but skip the T31 slope test, so a shallow member
                    ' lands on T1 or T11 here.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                    anapitch = 0
                Case JointMode.WindowUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' This joins the WindowUp offsets and the clear1 fold with a zeroed anapitch,
                    ' so the final block never overwrites the fold.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    anapitch = 0
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                Case JointMode.WindowDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' This is the WindowDown result, note included, with anapitch zeroed.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    message = "下にピース：適用外条件"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T11
                    End Select
                    anapitch = 0
                Case JointMode.WindowUp Or JointMode.NoLongPieceDown, JointMode.NoPieceUp Or JointMode.NoLongPieceDown, JointMode.NoPieceUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' WindowUp Or NoLongPieceDown gets no clear1 fold here, unlike WindowUp Or
                    ' NoLongPieceUp Or NoLongPieceDown above.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    anapitch = 0
                Case JointMode.NoPieceDown Or JointMode.NoLongPieceUp, JointMode.NoPieceDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' These take the downward offsets of NoPieceDown and T1 or T11, with anapitch
                    ' zeroed.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                    anapitch = 0
                Case JointMode.WindowUp Or JointMode.NoPieceUp, JointMode.WindowDown Or JointMode.NoPieceUp
                    ' WindowDown Or NoPieceUp is grouped with the upward cases, so the NoPieceUp
                    ' bit decides the offsets and not the window direction.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                Case JointMode.NoPieceUp Or JointMode.NoLongPieceUp
                    ' The result matches NoPieceUp alone, except that the single-hole rule is not
                    ' applied, so anapitch is kept.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                Case JointMode.NoNormalPieceUp, JointMode.WindowUp Or JointMode.NoNormalPieceUp, JointMode.NoPieceUp Or JointMode.NoNormalPieceUp, JointMode.LineUp Or JointMode.NoNormalPieceUp,
		    JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineUp Or JointMode.NoNormalPieceUp
                    ' Example: myg = 150 and uritaatu = 12 give -87 and -75. This case has no fold
                    ' and no single-hole rule.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                Case JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp, JointMode.WindowUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp, JointMode.NoPieceUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp,
            JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp,
            JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineUp Or JointMode.NoLongPieceUp Or JointMode.NoNormalPieceUp
                    ' With NoLongPieceUp added, this case also applies the single-hole rule and
                    ' then the fold. The fold does not read anapitch, so the order of the two
                    ' makes no difference.
                    kousakuline_y = -myg / 2 - uritaatu
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                Case JointMode.NoNormalPieceDown, JointMode.WindowDown Or JointMode.NoNormalPieceDown, JointMode.NoPieceDown Or JointMode.NoNormalPieceDown, JointMode.LineDown Or JointMode.NoNormalPieceDown,
            JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineDown Or JointMode.NoNormalPieceDown
                    ' NoNormalPieceDown keeps the symmetric None offsets here. The second family
                    ' instead moves both to +myg / 2.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                Case JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown, JointMode.WindowDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown, JointMode.NoPieceDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown,
          JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown,
            JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineDown Or JointMode.NoLongPieceDown Or JointMode.NoNormalPieceDown
                    ' This adds a zeroed anapitch and the clear1 fold to the case above, so a
                    ' folded clear1 is kept by the final block.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                    anapitch = 0
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                Case Else
                    MyProcessType = ProcessType.None
                    message = "取り付け不可能：状態=" & Hex(mode)
            End Select
        ElseIf Strings.Left(objname, 5) = "FS:L:" Then
            ' FS:L: follows the FS:C: pattern with hasamikuria in place of uritaatu. Its None case
            ' has no T31 slope test, and none of its cases holds a NoNormalPiece bit, so those
            ' modes reach Case Else and return None.
            Select Case (mode And JointMode.Mask)
                Case JointMode.None
                    ' Example: myg = 150 gives 75 and -75. Only NoAngleUp is read.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                Case JointMode.WindowUp, JointMode.WindowUp Or JointMode.NoLongPieceUp
                    ' Example: myg = 150 and hasamikuria = 20 give kousakuline_y = -95 and
                    ' kousakuline_y2 = -75.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                Case JointMode.WindowDown, JointMode.WindowDown Or JointMode.NoLongPieceDown
                    ' As in the FS:C: family, the note is written while T1 or T11 is still chosen.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    message = "下にピース：適用外条件"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T11
                    End Select
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If

                Case JointMode.NoPieceUp
                    ' NoPieceUp alone takes the WindowUp offsets, choice and single-hole rule, but
                    ' not the clear1 fold.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    If processIsWindowSingleHole Then
                        anapitch = 0
                    End If
                Case JointMode.NoPieceDown
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                Case JointMode.NoPieceDown Or JointMode.LineUp, JointMode.WindowDown Or JointMode.NoPieceDown Or JointMode.LineUp
                    ' Example: myg = 150 and hasamikuria = 20 give kousakuline_y = 85 and
                    ' kousakuline_y2 = 75.
                    kousakuline_y = myg / 2 + hasamikuria / 2
                    kousakuline_y2 = myg / 2
                    message = "中央ジョイント方式上を適用"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T11
                    End Select
                Case JointMode.NoPieceUp Or JointMode.LineDown, JointMode.WindowUp Or JointMode.NoPieceUp Or JointMode.LineDown
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    ' T2 is set before the inner Select and stands only if (mode And NoAngleDown)
                    ' matches neither of its Cases.
                    MyProcessType = ProcessType.T2
                    message = "中央ジョイント方式下を適用"
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                Case JointMode.NoLongPieceUp, JointMode.NoLongPieceDown, JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' These keep the None offsets and choice, and anapitch is zeroed once the type
                    ' is chosen.
                    kousakuline_y = myg / 2
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                    anapitch = 0
                Case JointMode.WindowUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' This joins the WindowUp offsets and the fold with a zeroed anapitch, so the
                    ' final block never overwrites the fold.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    anapitch = 0
                    If myupdw Then
                        anataka = anataka + CSng(clear1)
                        clear1 = 0
                    End If
                Case JointMode.WindowDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    message = "下にピース：適用外条件"
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            MyProcessType = ProcessType.T11
                    End Select
                    anapitch = 0
                Case JointMode.WindowUp Or JointMode.NoLongPieceDown, JointMode.NoPieceUp Or JointMode.NoLongPieceDown, JointMode.NoPieceUp Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    ' This takes the upward offsets with no fold, and anapitch is zeroed.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                    anapitch = 0
                Case JointMode.NoPieceDown Or JointMode.NoLongPieceUp, JointMode.NoPieceDown Or JointMode.NoLongPieceUp Or JointMode.NoLongPieceDown
                    kousakuline_y = myg / 2
                    kousakuline_y2 = myg / 2
                    Select Case (mode And JointMode.NoAngleUp)
                        Case JointMode.None
                            MyProcessType = ProcessType.T1
                        Case JointMode.NoAngleUp
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T11
                    End Select
                    anapitch = 0
                Case JointMode.WindowUp Or JointMode.NoPieceUp, JointMode.WindowDown Or JointMode.NoPieceUp
                    ' WindowDown Or NoPieceUp again takes the upward offsets, decided by the
                    ' NoPieceUp bit.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                Case JointMode.NoPieceUp Or JointMode.NoLongPieceUp
                    ' The result matches NoPieceUp alone, without the single-hole rule, so
                    ' anapitch is kept.
                    kousakuline_y = -myg / 2 - hasamikuria
                    kousakuline_y2 = -myg / 2
                    Select Case (mode And JointMode.NoAngleDown)
                        Case JointMode.None
                            MyProcessType = ProcessType.T2
                        Case JointMode.NoAngleDown
                            message = "スペースが狭いため板ピース適用"
                            MyProcessType = ProcessType.T12
                    End Select
                Case Else
                    MyProcessType = ProcessType.None
                    message = "取り付け不可能：状態=" & Hex(mode)
            End Select
        ElseIf Strings.Left(objname, 5) = "FS:H:" Then
            ' This family accepts only a mode with no Mask bits set. Any other mode is rejected
            ' with a status note.
            If (mode And JointMode.Mask) = 0 Then
                ' holex is the full hole size, and the side offset below takes half of it.
                Dim holex As Double
                ' RDMN is split on lowercase "x", and holex is the text between the second and
                ' third "x". Example: "10x20x30x40" gives holex = 30. With exactly two "x"
                ' present, p3 is 0, Mid receives a negative length and raises an error that ends
                ' at err1.
                p1 = InStr(myattval, "x")
                p2 = InStr(p1 + 1, myattval, "x")
                p3 = InStr(p2 + 1, myattval, "x")

                ' CDbl accepts a decimal field, so holex can be fractional. A non-numeric field
                ' raises an error that ends at err1.
                holex = CDbl(Mid(myattval, p2 + 1, p3 - p2 - 1))

                Dim myupdown As String
                ' This first RDYD character is tested only when myver is True.
                myupdown = Strings.Left(myattval2, 1)
                Dim myupdown2 As String
                ' This third RDYD character is tested only when myver is False. Mid returns an
                ' empty string when RDYD has fewer than three characters.
                myupdown2 = Mid(myattval2, 3, 1)

                ' myver selects which RDYD character decides the side: the first character when
                ' the axes' z is 0, the third otherwise. If that character matches none of the
                ' tested values, kousakuline_y keeps the value the caller passed in.
                kousakuline_y2 = -myg / 2

                ' Example: holex = 30, myg = 150, myver True and a first character of "左" give
                ' kousakuline_y = -15 and kousakuline_y2 = -75. With "右" instead, kousakuline_y2
                ' becomes 15 and kousakuline_y keeps the caller's value.
                If myver Then
                    If myupdown = "左" Then
                        kousakuline_y = -holex / 2
                    ElseIf myupdown = "右" Then
                        kousakuline_y2 = holex / 2
                    End If
                Else
                    ' When myver is False, "上" moves kousakuline_y2 and "下" moves kousakuline_y,
                    ' the same pairing as "右" and "左" above.
                    If myupdown2 = "上" Then
                        kousakuline_y2 = holex / 2
                    ElseIf myupdown2 = "下" Then
                        kousakuline_y = -holex / 2
                    End If
                End If

                ' Only NoAngleUp is read, so NoAngleDown has no effect in this family.
                Select Case (mode And JointMode.NoAngleUp)
                    Case JointMode.None
                        MyProcessType = ProcessType.T17
                    Case JointMode.NoAngleUp
                        message = "スペースが狭いため板ピース適用"
                        MyProcessType = ProcessType.T11
                End Select
            Else
                MyProcessType = ProcessType.None
                ' This rejection comes before either offset is written, so both return as the
                ' caller passed them.
                message = "取り付け不可能：状態=" & Hex(mode)
            End If
        Else
            ' An unmatched prefix returns without a note and skips the anapitch block that
            ' follows. This function assigns none of the ByRef outputs on this path.
            MyProcessType = ProcessType.None
            Dravarel.MGDS.Cad.CurLayLink(curLayLink)
            Dravarel.MGDS.Cad.CurObjLink(curVLink)
            Dravarel.MGDS.Cad.CurPriLink(curPLink)
            Exit Function
        End If
        ' The status note goes onto the member's RDWL attribute, not onto whatever the probes left
        ' current, so the member is made current again first. The new value is a side prefix
        ' chosen by RightDirection, then the message, a comma and at most the first 30 characters
        ' of the old RDWL. This bounds its growth across repeated runs. DoEvents lets TxtAttVal
        ' repaint before the function continues.
        If Not String.IsNullOrEmpty(message) Then
            Dravarel.MGDS.Cad.CurLayLink(myllink)
            Dravarel.MGDS.Cad.CurObjLink(myvlink)
            Dim myog As String
            ' When the old RDWL is empty, the new value ends in the comma.
            myog = HECad.GetAttributeOrDefault("RDWL", "")
            If (mode And JointMode.RightDirection) <> 0 Then
                ' Example: a message of "X", RightDirection set and an old RDWL of 45 characters
                ' give "右:X," followed by the first 30 of those characters.
                message = "右:" & message & "," & Strings.Left(myog, 30)
            Else
                message = "左:" & message & "," & Strings.Left(myog, 30)
            End If
            ' RDWL is written to the member at myllink/myvlink, and TxtAttVal then shows the same
            ' text on the form.
            Dravarel.MGDS.Cad.AttVal("RDWL", message)
            TxtAttVal.Text = message
            System.Windows.Forms.Application.DoEvents()
        End If
        ' The links saved on entry are restored on every path that reaches this point, whether or
        ' not a note was written.
        Dravarel.MGDS.Cad.CurLayLink(curLayLink)
        Dravarel.MGDS.Cad.CurObjLink(curVLink)
        Dravarel.MGDS.Cad.CurPriLink(curPLink)
        ' This runs after every branch and overrides it whenever anapitch is still above zero. If
        ' clear1 is 0, anataka becomes anataka2 + clear2. Otherwise anataka becomes anataka2 and
        ' clear1 takes clear2. So a clear1 folded into anataka by a window branch survives only
        ' when anapitch ended at 0 or below, for example when processIsWindowSingleHole zeroed it.
        ' Example: anataka2 = 40, clear2 = 15, clear1 folded to 0 and anapitch = 100 gives anataka
        ' = 55, whatever the fold produced.
        If anapitch > 0 Then
            If clear1 = 0 Then
                anataka = anataka2 + clear2
            Else
                ' Example: anataka2 = 40, clear2 = 15 and clear1 = 8 give anataka = 40 and clear1
                ' = 15.
                anataka = anataka2
                clear1 = clear2
            End If
        End If
        ' Exit Function keeps the normal path from falling into err1.
        Exit Function
err1:
        ' The title joins the current objname, Str(myvlink) and the function name. Str puts a
        ' leading space before a positive number, for example "FS:C:150:A 12:MyProcessType".
        MsgBox(Err.Description, MsgBoxStyle.Critical, objname & Str(myvlink) & String.Format(":{0}", "MyProcessType"))
        ' Any ByRef output assigned before the error keeps that value. Only the return value is
        ' reset to None.
        MyProcessType = ProcessType.None
        ' DeselectAll runs here whether the error came before SelectPrim, during the probes or
        ' afterwards, so an error path ends with the same call as the normal one.
        Dravarel.MGDS.Cad.DeselectAll()
        ' All three links are restored even when the error came before the switch to
        ' myllink/myvlink and they had not changed.
        Dravarel.MGDS.Cad.CurLayLink(curLayLink)
        Dravarel.MGDS.Cad.CurObjLink(curVLink)
        Dravarel.MGDS.Cad.CurPriLink(curPLink)
    End Function
End Class
