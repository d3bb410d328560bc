' Finds joint lines just beyond the two x-ends of the current object's outline and draws a piece
' and a hole for each one. JointProcessSimple first asks MyProcessLine for the primitive links of
' the lowest and highest edge lines. It then reads the joint sizes from the current object's
' attributes, dividing most of them by RDSL, and builds an eight-point selection polygon at the
' left end and then at the right end. Each qualifying line caught there is classified by
' MyProcessType, passed to PieceReverse in one case, drawn by DrawPiece and, on success, given a
' hole by DrawHole on the parent object. The current layer and object links are shared CAD state,
' so the code keeps switching them between the parent and each candidate, and it must restore the
' parent before drawing a hole.
Imports Dravarel.MGDS
Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for the current object, which is treated as the parent. If its edge lines cannot be
    ''' found it renames the object and returns. Otherwise it processes the left end fully before
    ''' the right end.
    ''' </summary>
    Private Sub JointProcessSimple()

        Dim my_RDC2 As String = ""
        Dim my_RDC2_val As Double
        Dim my_RDHR_val As Double
        Dim my_p_a_val As Double

        Dim JointProcessName As String = ""
        Dim JointDist As Double
        Dim AnglePieceThickness As Double
        Dim JointSideHeight As Single 'ダイヤログのRDHH "接面高さ"
        Dim JointSideDist As Single 'ダイヤログのRDH2 "ミゾ幅移動"
        Dim JointCornerDist As Single 'ダイヤログのRDHP "隅後退"
        Dim JointLen As Double

        Dim GuideSideHeight As Single 'ガイドの幅のみの変化を加味した面位置を取得するための値 05/02/21

        Dim CornerDgr As Double
        Dim my_side_corner_y_dist As Single 'ダイヤログのRDHA 角から接面までの距離換算値
        Dim my_RURT_val As Double

        Dim FS_Hole_Dia As Double  'V6アップに伴い追加 2015/03/31

        Call CadOperation.SetMyAngleAndScale()

        Dim myCurVal As String = ""
        Dim wk_i As Integer
        Dim wk_cplink As Integer

        Dim min_hiplink As Integer
        Dim min_loplink As Integer

        Dim a_pt As Cad.Vector
        Dim b_pt As Cad.Vector
        Dim my_min_x As Double
        Dim my_max_x As Double

        Dim c_pt As Cad.Vector
        Dim my_min_y As Double
        Dim my_max_y As Double

        Dim my_piece_net As Double
        Dim my_z_Up As Double
        Dim my_z_Down As Double
        Dim my_x_Front As Double

        Dim p_z_Up As Double
        Dim p_z_Down As Double
        Dim p_x_Front As Double

        Dim my_mid_y As Double
        Dim my_half_y As Double
        Dim my_top_y As Double
        Dim my_bottom_y As Double
        Dim my_upper_y As Double
        Dim my_lower_y As Double

        Dim GuideZ As Single

        Dim LeftPoints() As Cad.Vector
        Dim SelInfoLeft() As Cad.PriTriple
        Dim SelPrimsLeft As Integer

        Dim SelInfoRight() As Cad.PriTriple
        Dim SelPrimsRight As Integer

        ' On failure the object name is cut just after the first "mm" and tagged, and nothing is
        ' drawn. For example, "120mm-A" gives InStr 4 and Left(…, 5) = "120mm", so the name
        ' becomes "120mm:NLErr".
        If MyProcessLine(min_hiplink, min_loplink) = False Then
            JointProcessName = HECad.GetCurObjName()
            wk_cplink = InStr(JointProcessName, "mm")
            JointProcessName = Strings.Left(JointProcessName, wk_cplink + 1)
            JointProcessName = JointProcessName & ":NLErr"
            Cad.CurObjName(JointProcessName)
            Exit Sub
        End If

        Dim my_p_pt1 As Cad.Vector
        Dim my_p_laylink As Integer
        Dim my_p_link As Integer
        Dim parentoName As String

        ' MyProcessLine restored the parent as current, so these capture the parent's hook point,
        ' links and name. The links are used later to skip the parent itself and to return to it
        ' before drawing holes. The hook's z becomes the depth of both selection polygons.
        my_p_pt1 = HECad.GetCurObjHook()
        my_p_laylink = Cad.GetCurLayLink
        my_p_link = Cad.GetCurObjLink
        parentoName = HECad.GetCurObjName
        Cad.GetAttVal("RDSL", myCurVal)
        ' RDSL is the divisor for RDHH, RDH2, RDHP, RDHA and, inside the loops, RDCR and RDC2. A
        ' non-numeric value, a value of 0.1 or less, or a value above 10 falls back to 1. For
        ' example, RDSL 2 with RDHH 50 gives JointSideHeight 25.
        If IsNumeric(myCurVal) Then '数値なら
            my_p_a_val = CDbl(Trim(myCurVal))
            If my_p_a_val <= 0.1 Or my_p_a_val > 10 Then
                my_p_a_val = 1
            End If
        Else
            my_p_a_val = 1
        End If

        Cad.GetAttVal("RDHH", myCurVal)
        If IsNumeric(myCurVal) Then '数値なら
            JointSideHeight = Val(Trim(myCurVal)) / my_p_a_val
        Else
            JointSideHeight = 25
        End If

        Cad.GetAttVal("RDH2", myCurVal)
        If IsNumeric(myCurVal) Then '数値なら
            JointSideDist = Val(Trim(myCurVal)) / my_p_a_val
        Else
            JointSideDist = 25
        End If

        Cad.GetAttVal("RDHP", myCurVal)
        If IsNumeric(myCurVal) Then '数値なら
            JointCornerDist = Val(Trim(myCurVal)) / my_p_a_val
        Else
            JointCornerDist = 0
        End If

        ' RDHT and RDAnglePieceThickness are read through GetAttributeOrDefault and are not
        ' divided by RDSL. The angle piece thickness defaults to whatever JointDist came out as.
        JointDist = HECad.GetAttributeOrDefault("RDHT", 6.0)
        AnglePieceThickness = HECad.GetAttributeOrDefault("RDAnglePieceThickness", JointDist)

        ' This top-level CornerDgr is overwritten before any use. Each loop re-reads RDCR from the
        ' candidate object and divides it by RDSL before passing it on.
        Cad.GetAttVal("RDCR", myCurVal)
        If IsNumeric(myCurVal) Then '数値なら
            CornerDgr = CDbl(Trim(myCurVal))
        Else
            CornerDgr = 5
        End If

        Cad.GetAttVal("RDHA", myCurVal)
        If IsNumeric(myCurVal) Then '数値なら
            my_side_corner_y_dist = Val(Trim(myCurVal)) / my_p_a_val
        Else
            my_side_corner_y_dist = 20
        End If

        ' RDHR and RURT are passed through unscaled, and they become 0 when absent or non-numeric.
        Cad.GetAttVal("RDHR", myCurVal)
        If IsNumeric(myCurVal) Then '数値なら
            my_RDHR_val = CDbl(Trim(myCurVal))
        Else
            my_RDHR_val = 0
        End If

        Cad.GetAttVal("RURT", myCurVal)
        If IsNumeric(myCurVal) Then '数値なら
            my_RURT_val = CDbl(Trim(myCurVal))
        Else
            my_RURT_val = 0
        End If

        FS_Hole_Dia = DistributedDrawingDocument.GetCurFSHoleDiameter()

        ' The side height and corner distance are kept here, so every candidate below starts from
        ' these values rather than from whatever the previous candidate's calls left in
        ' JointSideHeight and JointCornerDist.
        GuideSideHeight = JointSideHeight
        GuideZ = JointCornerDist

        '今回のバージョンでの面位置をGuideSideHeight とするセット 05/02/21
        Cad.CurPriLink(min_hiplink)
        ' The x range comes from the two ends of the high edge line, so both polygons are placed
        ' relative to that line's ends.
        a_pt = HECad.GetCurPriPt(1)
        b_pt = HECad.GetCurPriPt(2)

        If a_pt.x < b_pt.x Then '小さいほうがx_minになるように
            my_min_x = a_pt.x
            my_max_x = b_pt.x
        Else

            my_min_x = b_pt.x
            my_max_x = a_pt.x
        End If

        Cad.CurPriLink(min_loplink)

        ' Only the first point of the low edge line is used. Together with the high line's first
        ' point it gives the y range, ordered so that my_min_y is the smaller value.
        c_pt = HECad.GetCurPriPt(1)

        If a_pt.y < c_pt.y Then
            my_min_y = a_pt.y
            my_max_y = c_pt.y
        Else

            my_min_y = c_pt.y
            my_max_y = a_pt.y
        End If

        Cad.SelectPrim()

        ' Worked example with min_x 100, max_x 500, min_y 0, max_y 200 and piece net 50. The
        ' left-window x values are 95, 50 and 105, and the right ones are 505, 550 and 495. Top is
        ' 220 and bottom is -20. my_upper_y and my_lower_y reduce to max_y - 1 and min_y + 1, here
        ' 199 and 1.
        my_piece_net = CDbl(processPieceNet)
        my_z_Down = my_min_x - 5
        my_z_Up = my_min_x - my_piece_net
        my_x_Front = my_min_x + 5
        p_z_Down = my_max_x + 5
        p_z_Up = my_max_x + my_piece_net
        p_x_Front = my_max_x - 5
        my_mid_y = (my_min_y + my_max_y) / 2
        my_half_y = (my_max_y - my_min_y) / 2
        my_top_y = my_max_y + 20
        my_bottom_y = my_min_y - 20
        my_upper_y = my_mid_y + my_half_y - 1
        my_lower_y = my_mid_y - my_half_y + 1
        ' In the example the vertices run (95,220), (50,220), (50,199), (105,199), (105,1),
        ' (50,1), (50,-20), (95,-20), all at the parent hook's z. The stretch out to x 105 reaches
        ' 5 units inside the end, between y 1 and 199.
        LeftPoints = New Cad.Vector() {New Cad.Vector(my_z_Down, my_top_y, my_p_pt1.z), New Cad.Vector(my_z_Up, my_top_y, my_p_pt1.z), New Cad.Vector(my_z_Up, my_upper_y, my_p_pt1.z), New Cad.Vector(my_x_Front, my_upper_y, my_p_pt1.z), New Cad.Vector(my_x_Front, my_lower_y, my_p_pt1.z), New Cad.Vector(my_z_Up, my_lower_y, my_p_pt1.z), New Cad.Vector(my_z_Up, my_bottom_y, my_p_pt1.z), New Cad.Vector(my_z_Down, my_bottom_y, my_p_pt1.z)} '左側端点確定
        Cad.SetSelPoly(8, LeftPoints)
        Cad.SelectPoly(CType(2, SelectionPoly))
        SelPrimsLeft = Cad.GetNumSelPrim
        ' ReDim with the count gives one spare element, and the loop reads indexes 0 to count - 1.
        ReDim SelInfoLeft(SelPrimsLeft)
        If SelPrimsLeft > 0 Then

            ' Selections are copied out and cleared before the loop, because the loop changes the
            ' current layer, object and primitive.
            Cad.GetPriSelections(SelPrimsLeft, SelInfoLeft)
            Cad.DeselectAll()
            ' These locals are declared without initializers, so in VB they keep their values from
            ' the previous pass unless a call below assigns them.
            For wk_i = 1 To SelPrimsLeft
                Dim my_p_px As Double
                Dim my_p_py As Double
                Dim JointType As ProcessType
                Dim IdealLoc As Double
                Dim tempSurfacePos As Integer
                Dim HoleLoc As Cad.Vector
                Dim HoleDist As Double
                Dim positionByArc As Integer
                Dim bln_isBu As Boolean

                ' Only primitives on the parent's layer that belong to another object qualify.
                ' Among those, only objects named with an FS: or GP: prefix and a line primitive
                ' with exactly two points and a length over 106 go further.
                If SelInfoLeft(wk_i - 1).llink = my_p_laylink And SelInfoLeft(wk_i - 1).vlink <> my_p_link Then
                    Cad.CurLayLink(SelInfoLeft(wk_i - 1).llink)
                    Cad.CurObjLink(SelInfoLeft(wk_i - 1).vlink)
                    JointProcessName = HECad.GetCurObjName

                    If Strings.Left(JointProcessName, 3) = "FS:" Or Strings.Left(JointProcessName, 3) = "GP:" Then
                        Cad.CurPriLink(SelInfoLeft(wk_i - 1).plink)
                        If HECad.IsCurPriTypeLine Then
                            JointLen = HECad.GetCurPriLen
                            If Cad.GetCurPriNP = 2 And JointLen > 106 Then

                                ' GetAttVal now reads the candidate object, which is current, and
                                ' a missing or non-numeric RDCR skips the candidate entirely.
                                ' Unlike the top-level read, RDCR is divided by RDSL here, and
                                ' RDC2 falls back to that scaled value. For example, RDCR 10 with
                                ' RDSL 2 gives 5 for both when RDC2 is absent.
                                Cad.GetAttVal("RDCR", myCurVal)
                                If IsNumeric(Trim(myCurVal)) Then '数値なら
                                    CornerDgr = Trim(myCurVal) / my_p_a_val
                                    Cad.GetAttVal("RDC2", my_RDC2)
                                    If IsNumeric(Trim(my_RDC2)) Then '数値なら
                                        my_RDC2_val = Trim(my_RDC2) / my_p_a_val
                                    Else
                                        my_RDC2_val = CornerDgr
                                    End If
                                    JointSideHeight = GuideSideHeight
                                    JointCornerDist = GuideZ '前回同寸法製品の一致コーナー位置とする？ 05/03/17

                                    ' The left end is classified with JointMode.None. The right
                                    ' loop passes JointMode.RightDirection, which is the only
                                    ' difference between the two calls.
                                    JointType = MyProcessType( _
                                                    my_p_px, my_p_py, my_p_laylink, my_p_link, _
                                                    JointMode.None, _
                                                    JointCornerDist, CornerDgr, my_RDC2_val, JointDist, my_RDHR_val, _
                                                    JointSideHeight, JointProcessName, my_RURT_val, my_side_corner_y_dist, JointSideDist)

                                    '2025/01/18  ピース反転時にプロセスキャンセル以外で0が設定されることがあるため、
                                    If processIsPieceReversed = True AndAlso JointCornerDist = 0 Then
                                        ' This runs only for a reversed piece whose corner
                                        ' distance is exactly 0 after MyProcessType. It runs
                                        ' before the JointType test below.
                                        PieceReverse(JointType, JointProcessName, my_p_laylink, my_p_link)
                                    End If

                                    ' A JointType of 0 or less means the candidate gets no piece
                                    ' and no hole.
                                    If JointType > 0 Then

                                        Cad.ResetObject()
                                        ' tempSurfacePos is 1 for the left end and -1 for the
                                        ' right end. It is the only drawing argument set
                                        ' differently between the two ends, and the same value
                                        ' goes to both DrawPiece and DrawHole.
                                        tempSurfacePos = 1
                                        If DrawPiece( _
                                         JointType, _
                                         my_p_px, my_p_py, _
                                         my_p_pt1, _
                                         CornerDgr, JointSideHeight, JointCornerDist, my_side_corner_y_dist, _
                                         IdealLoc, _
                                         JointDist, AnglePieceThickness, tempSurfacePos, HoleLoc, HoleDist, _
                                         positionByArc, bln_isBu, parentoName, FS_Hole_Dia) = True Then


                                            '点穴
                                            Cad.CurLayLink(my_p_laylink)
                                            ' DrawHole works on the parent, so the parent's layer
                                            ' and object are made current again and reset first.
                                            ' DrawPiece ran with the candidate's reset object
                                            ' current.
                                            Cad.CurObjLink(my_p_link)
                                            Cad.ResetObject()

                                            ' IdealLoc, HoleLoc, HoleDist, positionByArc and
                                            ' bln_isBu are not assigned in this method. Whatever
                                            ' DrawPiece leaves in them is handed on to DrawHole.
                                            DrawHole(JointType, my_p_px, my_p_py, JointSideHeight, JointCornerDist, IdealLoc, tempSurfacePos, my_p_pt1, JointDist, AnglePieceThickness, CornerDgr, HoleLoc, HoleDist, positionByArc, bln_isBu, my_RURT_val)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            Next
        End If

        ' This is the same polygon mirrored about the right end. With the example numbers its x
        ' values are 505, 550 and 495, so it reaches 5 units inside at x 495.
        LeftPoints = New Cad.Vector() {New Cad.Vector(p_z_Down, my_top_y, my_p_pt1.z), New Cad.Vector(p_z_Up, my_top_y, my_p_pt1.z), New Cad.Vector(p_z_Up, my_upper_y, my_p_pt1.z), New Cad.Vector(p_x_Front, my_upper_y, my_p_pt1.z), New Cad.Vector(p_x_Front, my_lower_y, my_p_pt1.z), New Cad.Vector(p_z_Up, my_lower_y, my_p_pt1.z), New Cad.Vector(p_z_Up, my_bottom_y, my_p_pt1.z), New Cad.Vector(p_z_Down, my_bottom_y, my_p_pt1.z)} '右側端点確定

        Cad.SetSelPoly(8, LeftPoints)
        Cad.SelectPoly(CType(2, SelectionPoly))
        SelPrimsRight = Cad.GetNumSelPrim
        ReDim SelInfoRight(SelPrimsRight)
        If SelPrimsRight > 0 Then

            Cad.GetPriSelections(SelPrimsRight, SelInfoRight)
            Cad.DeselectAll()
            ' This mirrors the left loop. CornerDgr, JointSideHeight and the other shared values
            ' carry over from the left loop, but they are reassigned for every candidate that
            ' reaches MyProcessType.
            For wk_i = 1 To SelPrimsRight
                Dim my_p_px As Double
                Dim my_p_py As Double
                Dim JointType As ProcessType
                Dim IdealLoc As Double
                Dim tempSurfacePos As Integer
                Dim HoleLoc As Cad.Vector
                Dim HoleDist As Double
                Dim positionByArc As Integer
                Dim bln_isBu As Boolean

                If SelInfoRight(wk_i - 1).llink = my_p_laylink And SelInfoRight(wk_i - 1).vlink <> my_p_link Then
                    Cad.CurLayLink(SelInfoRight(wk_i - 1).llink)
                    Cad.CurObjLink(SelInfoRight(wk_i - 1).vlink)
                    JointProcessName = HECad.GetCurObjName

                    If Strings.Left(JointProcessName, 3) = "FS:" Or Strings.Left(JointProcessName, 3) = "GP:" Then
                        Cad.CurPriLink(SelInfoRight(wk_i - 1).plink)
                        If HECad.IsCurPriTypeLine Then
                            JointLen = HECad.GetCurPriLen
                            If Cad.GetCurPriNP = 2 And JointLen > 106 Then

                                Cad.GetAttVal("RDCR", myCurVal)
                                If IsNumeric(Trim(myCurVal)) Then '数値なら
                                    CornerDgr = Trim(myCurVal) / my_p_a_val
                                    Cad.GetAttVal("RDC2", my_RDC2)
                                    If IsNumeric(Trim(my_RDC2)) Then '数値なら
                                        my_RDC2_val = Trim(my_RDC2) / my_p_a_val
                                    Else
                                        my_RDC2_val = CornerDgr
                                    End If
                                    JointSideHeight = GuideSideHeight
                                    JointCornerDist = GuideZ '前回同寸法製品の一致コーナー位置とする？ 05/03/17

                                    JointType = MyProcessType( _
                                        my_p_px, my_p_py, my_p_laylink, my_p_link, _
                                        JointMode.RightDirection, _
                                        JointCornerDist, CornerDgr, my_RDC2_val, JointDist, my_RDHR_val, _
                                        JointSideHeight, JointProcessName, my_RURT_val, my_side_corner_y_dist, JointSideDist)
                                    '2025/01/18  ピース反転時にプロセスキャンセル以外で0が設定されることがあるため、
                                    If processIsPieceReversed = True AndAlso JointCornerDist = 0 Then
                                        PieceReverse(JointType, JointProcessName, my_p_laylink, my_p_link)
                                    End If
                                    If JointType > 0 Then

                                        Cad.ResetObject()
                                        tempSurfacePos = -1
                                        If DrawPiece( _
                                                JointType, _
                                                my_p_px, my_p_py, _
                                                my_p_pt1, _
                                                CornerDgr, JointSideHeight, JointCornerDist, my_side_corner_y_dist, _
                                                IdealLoc, _
                                                JointDist, AnglePieceThickness, tempSurfacePos, HoleLoc, HoleDist, _
                                                positionByArc, bln_isBu, parentoName, FS_Hole_Dia) = True Then

                                            '点穴
                                            Cad.CurLayLink(my_p_laylink)
                                            Cad.CurObjLink(my_p_link)
                                            Cad.ResetObject()
                                            DrawHole(JointType, my_p_px, my_p_py, JointSideHeight, JointCornerDist, IdealLoc, tempSurfacePos, my_p_pt1, JointDist, AnglePieceThickness, CornerDgr, HoleLoc, HoleDist, positionByArc, bln_isBu, my_RURT_val)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Scans the current object's primitives for two-point lines with link 1 or 2. It reports
    ''' through hiplink and loplink which has the highest and which the lowest first-point y. It
    ''' returns True only when both are non-zero and different, and the caller must pass them in as
    ''' 0 because they are not cleared here. Example: link 1 at y 0 and link 2 at y 200 give loplink
    ''' 1 and hiplink 2. If both lie at y 50, the &gt;= and &lt;= tests let link 2 take both roles
    ''' and the result is False.
    ''' </summary>
    Private Shared Function MyProcessLine( _
    ByRef hiplink As Integer, ByRef loplink As Integer _
            ) As Boolean

        'Argument
        ' hiplink: set max yy pt link from line
        ' loplink: set min yy pt link from line

        On Error GoTo ErrorHandler

        Dim link As Integer 'added 05/04/14

        Dim orgLayLink As Integer = 0
        Dim orgObjLink As Integer = 0

        Dim wk_min_plpt As Double
        Dim wk_max_plpt As Double

        ' The current layer and object are saved, re-selected after ResetObject and restored again
        ' at the end. On the normal path this leaves the same object current for the caller.
        orgLayLink = Cad.GetCurLayLink()
        orgObjLink = Cad.GetCurObjLink()

        Cad.ResetObject()
        Cad.CurLayLink(orgLayLink) : Cad.CurObjLink(orgObjLink)

        Dim wk_i As Integer

        wk_i = 0
        If Cad.PrimScan("E") = True Then

            Do
                If HECad.IsCurPriTypeLine Then
                    link = Cad.GetCurPriLink
                    ' The running min and max are seeded from the first scanned primitive, and
                    ' only when that primitive is a line, because wk_i counts every primitive, not
                    ' just lines.
                    If wk_i = 0 Then
                        wk_min_plpt = HECad.GetCurPriPt(1).y
                        wk_max_plpt = HECad.GetCurPriPt(1).y
                    End If
                    If Cad.GetCurPriNP = 2 Then

                        ' Only links 1 and 2 are compared, so at most two lines compete. Later
                        ' links are ignored even if they lie further out.
                        If (link = 1 Or link = 2) Then
                            If HECad.GetCurPriPt(1).y <= wk_min_plpt Then
                                wk_min_plpt = HECad.GetCurPriPt(1).y
                                loplink = link 'added 05/04/14
                            End If
                            If HECad.GetCurPriPt(1).y >= wk_max_plpt Then
                                wk_max_plpt = HECad.GetCurPriPt(1).y
                                hiplink = link 'added 05/04/14
                            End If
                        End If

                    End If
                End If
                wk_i = wk_i + 1
            Loop While (Cad.PrimNext = True)
        End If

        ' A zero link means no qualifying line was found for that role. Equal links mean a single
        ' line took both roles.
        If hiplink = loplink Or hiplink = 0 Or loplink = 0 Then
            MyProcessLine = False
        Else
            MyProcessLine = True
        End If

        Cad.CurLayLink(orgLayLink) : Cad.CurObjLink(orgObjLink)

        Exit Function
' Any runtime error shows its message with the original object link in the caption. The function
' then returns its default False, which makes the caller tag the object with :NLErr.
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, Str(orgObjLink) & ":" & "MyProcessLine")
    End Function

End Class
