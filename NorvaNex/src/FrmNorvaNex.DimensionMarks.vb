' Adds fabrication dimension marks to each object listed in SelList, working from the last entry
' back to the first. For each entry, the layer and object numbers are parsed from the list text
' and that object is made current. It is processed only if its axes angle is all zero and its RDNU
' attribute is not "C". Processing reads the RDWL and RDHL strings, draws header text, an optional
' note, a double frame and a profile symbol chosen by tags in the object name. It then turns the
' axes z angle to 90° to draw one ladder of position lines and symbols per string before restoring
' the angle. All of this runs inside one started Conversation, and the first object with a
' non-zero axes angle ends the whole run.
Imports Dravarel.MGDS
Imports CadMGDS = Dravarel.MGDS.Cad
Imports VECTOR = Dravarel.MGDS.Cad.Vector

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu handler. Drawing relies on the CAD module's current object, pen position,
    ''' justification, character style, colour and line style. The order of the Set* calls before
    ''' each CreateText, MoveTo or LineTo therefore decides how each item looks.
    ''' </summary>
    Private Sub MnuAddmeasure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddmeasure.Click
        Dim LinF As String = ""

        ' LinVal and RinVal receive the RDWL and RDHL strings. After the second '#', each is read
        ' as alternating position and code fields. LinVal is drawn on the +x side of the hook and
        ' RinVal on the −x side.
        Dim LinVal As String = ""
        Dim RinVal As String = ""
        ' BOXWK is the working point for every move, line and text position. Each step changes
        ' only the coordinates it sets, so the others carry over from earlier steps.
        Dim BOXWK As VECTOR
        Dim SymP As VECTOR
        Dim CurAxes As VECTOR

        Dim LayNo, Objectno, ObjectCnt As Integer
        '                                                               オブジェクトの寸法追加
        '============================================================================================================
        '-------------------------------------------------------- 選択リストからオブジェクト内容読み込み
        Dim MAXOBJ As Integer = SelList.Items.Count
        ' An empty list stops here, before any Conversation is started.
        If MAXOBJ = 0 Then
            MsgBox("選択リストになにもありません")
            Exit Sub
        End If
        Dim OBJTNM As String
        ' The Conversation is started once for the whole batch and disposed by Using when the sub
        ' ends, including after the early Exit Do.
        Using Conv As New Conversation
            Conv.Start()
            ' The current axes angle is reset to zero before the loop. The check inside the loop
            ' reads the object's own axes instead.
            CurAxes.x = 0.0#
            CurAxes.y = 0.0#
            CurAxes.z = 0.0#
            CadMGDS.SetAxesAngle(CurAxes)
            Dim ix, ex As Integer
            Dim ky As String

            ObjectCnt = 1
            ' MAXOBJ counts down, so items are visited from last to first, once each, unless an
            ' unrotated-axes failure ends the loop.
            Do While MAXOBJ - 1 >= 0
                ky = DirectCast(SelList.Items.Item(MAXOBJ - 1), String)
                ' Example: for "a,b,3,17", ix is the second comma at 4 and ex the third at 6.
                ' Mid(ky,5,2) is "3,", and Val stops at the comma, giving layer 3. The text after
                ' ex gives object 17.
                ix = InStr(InStr(ky, ",") + 1, ky, ",")
                ex = InStr(ix + 1, ky, ",")
                LayNo = Val(Trim(Mid(ky, ix + 1, ex - ix)))
                Objectno = Val(Trim(Mid(ky, ex + 1)))
                ' Linking the layer and object makes it current for the following GetAttVal, hook
                ' and extent calls.
                CadMGDS.CurLayLink(LayNo)
                CadMGDS.CurObjLink(Objectno)
                CurAxes = HECad.GetCurObjAxes()
                ' Only an object whose axes are all zero is dimensioned. Any other object shows
                ' the critical message and Exit Do abandons every remaining item.
                If CurAxes.x = 0.0# And CurAxes.y = 0.0# And CurAxes.z = 0.0# Then
                    OBJTNM = HECad.GetCurObjName()
                    ' RDNU equal to "C" after trimming sends the object to the message branch. The
                    ' name shown there is the one read just above.
                    CadMGDS.GetAttVal("RDNU", LinF)  '本数
                    If Trim(LinF) <> "C" Then
                        CadMGDS.GetAttVal("RDWD", LinF)  '開き
                        CadMGDS.GetAttVal("RDWL", LinVal)  '幅指定値
                        CadMGDS.GetAttVal("RDHL", RinVal)  '高さ指定値
                        ' After ResetObject, the hook and extent are read. GetCurObjExtent returns
                        ' left, bottom, right and top by reference.
                        CadMGDS.ResetObject()
                        Dim ObjP As VECTOR
                        ObjP = HECad.GetCurObjHook()
                        Dim L, R, T, B As Double
                        CadMGDS.GetCurObjExtent(L, B, R, T)
                        ' The header text is placed 200 left of the extent's left edge and 990
                        ' above the hook.
                        BOXWK = ObjP
                        BOXWK.x = L - 200
                        BOXWK.y += 990
                        '寸法設定
                        OBJTNM = HECad.GetCurObjName()
                        CadMGDS.DeselectAll()
                        CadMGDS.SetJust("BL")
                        CadMGDS.SetCharStyle("ゴシック25")
                        ' The tripled quotes put literal double quotes around the text. The ^(...)
                        ' fields are passed unchanged to CreateText.
                        CadMGDS.CreateText("""<-^(DDR)方向 ^(DSN)-^(DAI)  ^(DLG)mm ^(DNU)本 ^(CN4) ^(DMN) 色:^(DPI) ﾋﾟｰｽ:^(DWN) 梱包:^(DPA)""", BOXWK)
                        CadMGDS.SetJust("BL")
                        CadMGDS.SetCharStyle("ゴシック25")
                        CadMGDS.SetColour(8)
                        ' The second text sits 5000 right of the hook and 150 below the header,
                        ' that is 840 above the hook, in colour 8.
                        BOXWK.x = ObjP.x + 5000
                        BOXWK.y -= 150
                        CadMGDS.CreateText("""納期:^(DLD)""", BOXWK)
                        '-------------------------------------------------------- 特記事項があれば表示 2018-03-22
                        Dim TokkiS As String
                        Dim DTokk As Double  '寸法位置変更ON
                        ' Any RDPT value other than "通常" or empty adds a note at hook +(300, 840).
                        ' It also sets DTokk to 1500, which lowers the bottom of both frames by
                        ' 1500.
                        CadMGDS.GetAttVal("RDPT", TokkiS)
                        If TokkiS <> "通常" And TokkiS <> "" Then
                            BOXWK.y = ObjP.y + 840
                            BOXWK.x = ObjP.x + 300
                            CadMGDS.CreateText("""特記!^(DPT)""", BOXWK)
                            DTokk = 1500
                        Else
                            DTokk = 0
                        End If
                        '寸法位置変更のためここからオブジェクト範囲再取得
                        '---------------------------------------------------------------------20170201 ﾄﾞｱの大きさ線を描く
                        CadMGDS.GetCurObjExtent(L, B, R, T)
                        ' Only R from the re-read extent is used. B, T and L are rebuilt from the
                        ' hook: its y ±100 and its x.
                        B = ObjP.y - 100
                        T = ObjP.y + 100
                        L = ObjP.x
                        BOXWK = ObjP
                        BOXWK.x = L - 200
                        BOXWK.y = B - (1000 + DTokk)
                        BOXWK.z = 0.0
                        ' Example: hook (1000, 2000), R 5000, DTokk 0 gives B 1900, T 2100 and L
                        ' 1000. The first rectangle runs from (800, 900) to (5700, 3150), and the
                        ' second from (790, 890) to (5710, 3160), 10 outside it on every side.
                        CadMGDS.MoveTo(BOXWK)
                        BOXWK.x = R + 700
                        CadMGDS.LineTo(BOXWK)
                        CadMGDS.SetLineStyle("DEFAULT")
                        BOXWK.y = T + 1050
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.x = L - 200
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.y = B - (1000 + DTokk)
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.x = L - 210
                        BOXWK.y = B - (1010 + DTokk)
                        CadMGDS.MoveTo(BOXWK)
                        BOXWK.x = R + 710
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.y = T + 1060
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.x = L - 210
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.y = B - (1010 + DTokk)
                        CadMGDS.LineTo(BOXWK)

                        ''--------------------- 縦寸法線
                        BOXWK.y = T + 880
                        BOXWK.x = L - 200
                        ' This pair of lines at T+880 and T+870 spans the frame width. Since T is
                        ' hook y+100, it lies just below the header baseline at hook y+990.
                        CadMGDS.MoveTo(BOXWK)
                        BOXWK.x = R + 700
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.y -= 10
                        CadMGDS.LineTo(BOXWK)
                        BOXWK.x = L - 200
                        CadMGDS.LineTo(BOXWK)
                        CadMGDS.DeselectAll()
                        ' The tags are tested in this order, and only the first match draws. A
                        ' name with none of them gets no profile symbol. Every symbol sits right
                        ' of R.
                        If InStr(OBJTNM, ":2CB:") > 0 Then
                            ' ":2CB:" draws a 200 square from R+300 to R+500 between B and B+200.
                            ' It adds 40-long stubs inward from both sides at hook height, a
                            ' vertical line at R+400 from T+300 down 800, and a horizontal line at
                            ' hook height from R+50 to R+750.
                            BOXWK.x = R + 300
                            BOXWK.y = B
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.y += 200
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("5A")
                            BOXWK.x += 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.y -= 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x -= 200
                            CadMGDS.LineTo(BOXWK)
                            '    --------------------- 横ライン
                            BOXWK.y = ObjP.y
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x += 40
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x += 120
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x += 40
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.DeselectAll()
                            BOXWK.x = R + 400
                            BOXWK.y = T + 300
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.y -= 800
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("DEFAULT")
                            BOXWK.x = R + 50
                            BOXWK.y = B + 100
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x += 700
                            CadMGDS.LineTo(BOXWK)
                        ElseIf InStr(OBJTNM, ":2CW:") > 0 Then
                            ' ":2CW:" draws two channels 200 wide and 80 deep, with 40-long lips.
                            ' One hangs from T and one rises from B, facing each other. A vertical
                            ' line at R+400 follows.
                            BOXWK.x = R + 300 + 40
                            BOXWK.y = T
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x -= 40
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("5A")
                            BOXWK.y = BOXWK.y - 80
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x += 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.y += 80
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x -= 40
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x = R + 300 + 40
                            BOXWK.y = B
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x -= 40
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.y += 80
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x += 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.y -= 80
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x -= 40
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.DeselectAll()
                            BOXWK.x = R + 400
                            BOXWK.y = T + 300
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.y -= 800
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("DEFAULT")
                        ElseIf InStr(OBJTNM, ":C:") > 0 Then
                            ' ":C:" draws one 200 by 100 channel from R+150 to R+350, starting at
                            ' B+50, with 40 lips. Its vertical line is at R+250 and runs from
                            ' T+300 down 700.
                            BOXWK.x = R + 150 + 40
                            BOXWK.y = B + 50
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x -= 40
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("5A")
                            BOXWK.y += 100
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x += 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.y -= 100
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x -= 40
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.DeselectAll()
                            BOXWK.x = R + 250
                            BOXWK.y = T + 300
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.y -= 700
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("DEFAULT")
                        ElseIf InStr(OBJTNM, ":K:") > 0 Then
                            ' ":K:" draws the same square and crossing lines as ":2CB:", without
                            ' the stubs. Line style 5A is set before the first edge.
                            BOXWK.x = R + 300
                            BOXWK.y = B
                            CadMGDS.MoveTo(BOXWK)
                            CadMGDS.SetLineStyle("5A")
                            BOXWK.y += 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x += 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.y -= 200
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x -= 200
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.DeselectAll()
                            BOXWK.x = R + 400
                            BOXWK.y = T + 300
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.y -= 800
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("DEFAULT")
                            BOXWK.x = R + 50
                            BOXWK.y = B + 100
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x += 700
                            CadMGDS.LineTo(BOXWK)
                        End If
                        '-------------------------------------------------------------------------------------- Y軸方向に回転する記号
                        CurAxes = HECad.GetSetAxesAngle()
                        ' The current z angle is saved in RRZ and replaced by Atan(1)*2, which is
                        ' π/2 radians (90°). Both ladders below are drawn with this angle, and it
                        ' is restored afterwards.
                        Dim RRZ As Double = CurAxes.z
                        CurAxes.z = Math.Atan(1) * 2
                        CadMGDS.SetAxesAngle(CurAxes)
                        'テキスト
                        Dim PrevPitch, NowPitch As Double
                        Dim RotObjP As VECTOR
                        ' The hook is read again after the axes change. Both ladders offset from
                        ' this value, not from ObjP.
                        RotObjP = HECad.GetCurObjHook()
                        CadMGDS.DeselectAll()
                        CadMGDS.SetCharStyle("ゴシック18")
                        Dim KIKOST As Integer
                        Dim KIKOSI As String
                        ' KIKOST ends up at the second '#', and fields start right after it. With
                        ' no '#' at all it stays 0, so parsing starts at the first character.
                        KIKOST = InStr(LinVal, "#")
                        KIKOST = InStr(KIKOST + 1, LinVal, "#")
                        PrevPitch = RotObjP.y
                        Dim LinS As Integer
                        Dim NowTx, OKITX, TKIKOSI As String
                        Dim Ka1, Ka2 As Integer
                        Dim Hun, Byou As Integer
                        Dim TanJD As Single
                        Do
                            ' Each pass takes a position field up to the next comma and a code
                            ' field up to the following comma or the end. The loop stops when no
                            ' comma follows the current start.
                            LinS = InStr(KIKOST + 1, LinVal, ",")
                            If LinS = 0 Then Exit Do
                            NowTx = Mid(LinVal, KIKOST + 1, LinS - KIKOST - 1)
                            ' A numeric position is an offset below the hook. Str(CInt()) rounds
                            ' it and adds Str's leading space, so "1234.6" is shown as " 1235".
                            ' Non-numeric text is drawn as is, at hook height.
                            If IsNumeric(NowTx) = True Then
                                BOXWK.y = RotObjP.y - CDbl(NowTx)
                                NowTx = Str(CInt(NowTx))
                            Else
                                BOXWK.y = RotObjP.y
                            End If
                            NowPitch = BOXWK.y
                            ' The leader runs from hook x+100 to x+650. The text lands at x+250,
                            ' or at x+650 when the crowding test below holds.
                            BOXWK.x = RotObjP.x + 100
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x += 550
                            CadMGDS.LineTo(BOXWK)
                            CadMGDS.SetLineStyle("DEFAULT")
                            BOXWK.x -= 400
                            ' Example: if the previous position was 1000 below the hook and this
                            ' one is 1080 below, they are 80 apart (≤100) and 1080 from the hook
                            ' (>50). This label therefore moves 400 right, clear of the previous
                            ' one.
                            If Math.Abs(PrevPitch - NowPitch) <= 100 And Math.Abs(RotObjP.y - NowPitch) > 50 Then
                                BOXWK.x += 400
                            End If

                            CadMGDS.CreateText(NowTx, BOXWK)
                            CadMGDS.SetJust("BL")
                            CadMGDS.SetCharStyle("ゴシック18")
                            CadMGDS.SetColour(8)
                            PrevPitch = NowPitch

                            ' Example: "x#y#500,5(AB),1200,0" gives position 500 with code
                            ' "5(AB)", then position 1200 with code "0", which runs to the end of
                            ' the string.
                            KIKOST = InStr(LinS + 1, LinVal, ",")
                            If KIKOST = 0 Then
                                KIKOST = Len(LinVal) + 1
                            End If
                            TKIKOSI = Mid(LinVal, LinS + 1, KIKOST - LinS - 1)
                            KIKOSI = Strings.Left(TKIKOSI, 1)
                            ' The first character of the code picks a symbol at hook x+175 on the
                            ' position line. "5" is a triangle with its apex on the line and its
                            ' base 100 below; "6" has its base 100 above. "0" and "1" are
                            ' radius-20 circles, and "9" is a 100 square spanning ±50. Any other
                            ' character draws nothing.
                            Select Case KIKOSI
                                Case "5"
                                    ' 金型押しから上
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x + 175
                                    CadMGDS.MoveTo(SymP)
                                    SymP.x += 50
                                    SymP.y -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x += 50
                                    SymP.y += 100
                                    CadMGDS.LineTo(SymP)
                                Case "6"
                                    ' 金型押しから下
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x + 175
                                    CadMGDS.MoveTo(SymP)
                                    SymP.x += 50
                                    SymP.y += 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x += 50
                                    SymP.y -= 100
                                    CadMGDS.LineTo(SymP)
                                Case "0"
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x + 175
                                    CadMGDS.CreateCircle(SymP.x, SymP.y, 20)
                                Case "1"  'ジャンプ
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x + 175
                                    CadMGDS.CreateCircle(SymP.x, SymP.y, 20)
                                Case "9"  '垂直溶接記号
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x + 175
                                    CadMGDS.MoveTo(SymP)
                                    SymP.y -= 50
                                    CadMGDS.LineTo(SymP)
                                    SymP.x += 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.y += 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.y -= 50
                                    CadMGDS.LineTo(SymP)
                            End Select

                            '位置記号があれば
                            Ka1 = InStr(TKIKOSI, "(")
                            ' A label needs both "(" and a later ")". "S" and "rad" are searched
                            ' from the start of the code field.
                            Ka2 = InStr(Ka1 + 1, TKIKOSI, ")")
                            If Ka1 > 0 And Ka2 > 0 Then
                                Hun = InStr(TKIKOSI, "S")
                                Byou = InStr(TKIKOSI, "rad")
                                If Hun > 0 And Byou > 0 Then
                                    ' The text between "S" and "rad" is read by Val as radians.
                                    ' Tangents beyond ±11.43 keep only the name, without a slope
                                    ' mark.
                                    TanJD = Math.Tan(Val(Mid(TKIKOSI, Hun + 1, Byou - Hun - 1)))
                                    If Math.Abs(TanJD) > 11.43 Then
                                        TKIKOSI = Mid(TKIKOSI, 3, Hun - 3)
                                    Else
                                        ' Example: "5(ABS0.5rad)" gives the name "AB", which is
                                        ' Mid from position 3 up to "S". tan 0.5 ≈ 0.546, so the
                                        ' label becomes "AB55/100".
                                        TKIKOSI = Mid(TKIKOSI, 3, Hun - 3) & Format((100 * TanJD), "####") & "/100"
                                        '絶対移動で方向を戻す
                                        SymP = BOXWK
                                        ' A slope triangle is drawn from the text point: a line to
                                        ' +400 in x and +400·tan in y, then straight back to the
                                        ' text point's y. A parallel line is drawn 18 units off,
                                        ' perpendicular to the slope. For tan 0.546 the rise is
                                        ' about 218.
                                        CadMGDS.MoveTo(SymP)
                                        SymP.y += TanJD * 400
                                        SymP.x += 400
                                        CadMGDS.LineTo(SymP)
                                        SymP.y = BOXWK.y
                                        CadMGDS.LineTo(SymP)
                                        SymP.y = BOXWK.y - 18 * Math.Cos(Math.Atan(TanJD))
                                        SymP.x = BOXWK.x + 18 * Math.Sin(Math.Atan(TanJD))
                                        CadMGDS.MoveTo(SymP)

                                        SymP.y += TanJD * 400
                                        SymP.x += 400
                                        CadMGDS.LineTo(SymP)

                                    End If
                                Else
                                    ' With no angle, Mid from 3 drops the code character, "(" and
                                    ' the last character, so "5(AB)" yields "AB".
                                    TKIKOSI = Mid(TKIKOSI, 3, Len(TKIKOSI) - 3)
                                End If
                                ' A label is drawn 100 below the position text only if it has two
                                ' or more characters.
                                If Len(TKIKOSI) > 1 Then
                                    BOXWK.y -= 100
                                    CadMGDS.DeselectAll()
                                    CadMGDS.SetCharStyle("ゴシック18")
                                    CadMGDS.CreateText(TKIKOSI, BOXWK)
                                    CadMGDS.DeselectAll()
                                End If
                            End If

                        Loop

                        '================================字の向きを上に
                        KIKOST = InStr(RinVal, "#")
                        ' RinVal uses the same field layout, mirrored to the −x side of the hook.
                        KIKOST = InStr(KIKOST + 1, RinVal, "#")
                        PrevPitch = RotObjP.y
                        Do
                            LinS = InStr(KIKOST + 1, RinVal, ",")
                            If LinS = 0 Then Exit Do
                            NowTx = Mid(RinVal, KIKOST + 1, LinS - KIKOST - 1)

                            If IsNumeric(NowTx) = True Then
                                BOXWK.y = RotObjP.y - CDbl(NowTx)
                                NowTx = Str(CInt(NowTx))
                            Else
                                BOXWK.y = RotObjP.y
                            End If

                            NowPitch = BOXWK.y
                            ' The leader runs from hook x−100 to x−650. The text lands at x−850,
                            ' or at x−450 when the crowding test holds.
                            BOXWK.x = RotObjP.x - 100
                            CadMGDS.MoveTo(BOXWK)
                            BOXWK.x -= 550
                            CadMGDS.LineTo(BOXWK)
                            BOXWK.x -= 200
                            If Math.Abs(PrevPitch - NowPitch) <= 100 And Math.Abs(RotObjP.y - NowPitch) > 50 Then
                                BOXWK.x += 400
                            End If
                            CadMGDS.SetLineStyle("DEFAULT")
                            CadMGDS.CreateText(NowTx, BOXWK)
                            CadMGDS.SetCharStyle("ゴシック18")
                            CadMGDS.SetJust("BL")
                            KIKOST = LinS + 2
                            PrevPitch = NowPitch

                            KIKOST = InStr(LinS + 1, RinVal, ",")
                            If KIKOST = 0 Then
                                KIKOST = Len(RinVal) + 1
                            End If
                            TKIKOSI = Mid(RinVal, LinS + 1, KIKOST - LinS - 1)
                            OKITX = Strings.Left(TKIKOSI, 1)
                            ' "7" and "8" draw the same triangles as "5" and "6", but at hook
                            ' x−175. "0" draws a circle, "4" writes "UP", and "A" draws the 100
                            ' square extending toward −x.
                            Select Case OKITX
                                Case "7"
                                    ' 金型押しから上
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x - 175
                                    CadMGDS.MoveTo(SymP)
                                    SymP.x += 50
                                    SymP.y -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x += 50
                                    SymP.y += 100
                                    CadMGDS.LineTo(SymP)
                                Case "8"
                                    ' 金型押しから下
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x - 175
                                    CadMGDS.MoveTo(SymP)
                                    SymP.x += 50
                                    SymP.y += 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x += 50
                                    SymP.y -= 100
                                    CadMGDS.LineTo(SymP)
                                Case "0"
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x - 175
                                    CadMGDS.CreateCircle(SymP.x, SymP.y, 20)
                                Case "4"  'UP
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x - 175
                                    CadMGDS.CreateText("""UP""", SymP)
                                Case "A"  '垂直溶接記号
                                    SymP = BOXWK
                                    SymP.y = NowPitch
                                    SymP.x = RotObjP.x - 175
                                    CadMGDS.MoveTo(SymP)
                                    SymP.y -= 50
                                    CadMGDS.LineTo(SymP)
                                    SymP.x -= 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.y += 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.x += 100
                                    CadMGDS.LineTo(SymP)
                                    SymP.y -= 50
                                    CadMGDS.LineTo(SymP)
                            End Select
                            Ka1 = InStr(TKIKOSI, "(")
                            Ka2 = InStr(Ka1 + 1, TKIKOSI, ")")
                            If Ka1 > 0 And Ka2 > 0 Then
                                Hun = InStr(TKIKOSI, "S")
                                Byou = InStr(TKIKOSI, "rad")
                                If Hun > 0 And Byou > 0 Then
                                    TanJD = Math.Tan(Val(Mid(TKIKOSI, Hun + 1, Byou - Hun - 1)))
                                    If Math.Abs(TanJD) > 11.43 Then
                                        TKIKOSI = Mid(TKIKOSI, 3, Hun - 3)
                                    Else
                                        TKIKOSI = Mid(TKIKOSI, 3, Hun - 3) & Format((100 * TanJD), "####") & "/100"
                                        '絶対移動で方向を戻す
                                        SymP = BOXWK
                                        ' The mirrored slope mark starts 600 right of the text
                                        ' point and runs 400 toward −x. Its parallel line starts
                                        ' at +600 minus 18·sin of the angle.
                                        SymP.x += 600
                                        CadMGDS.MoveTo(SymP)
                                        SymP.y += TanJD * 400
                                        SymP.x -= 400
                                        CadMGDS.LineTo(SymP)
                                        SymP.y = BOXWK.y
                                        CadMGDS.LineTo(SymP)
                                        SymP.y = BOXWK.y - 18 * Math.Cos(Math.Atan(TanJD))
                                        SymP.x = BOXWK.x + 600 - 18 * Math.Sin(Math.Atan(TanJD))
                                        CadMGDS.MoveTo(SymP)

                                        SymP.y += TanJD * 400
                                        SymP.x -= 400
                                        CadMGDS.LineTo(SymP)

                                    End If
                                Else
                                    TKIKOSI = Mid(TKIKOSI, 3, Len(TKIKOSI) - 3)
                                End If
                                If Len(TKIKOSI) > 1 Then
                                    BOXWK.y -= 100
                                    CadMGDS.DeselectAll()
                                    CadMGDS.SetCharStyle("ゴシック18")
                                    CadMGDS.CreateText(TKIKOSI, BOXWK)
                                    CadMGDS.DeselectAll()
                                End If
                            End If
                        Loop
                        ' Restoring the saved z angle means the next object starts from the same
                        ' axes angle.
                        CurAxes.z = RRZ
                        CadMGDS.SetAxesAngle(CurAxes)
                        ObjectCnt += 1
                    Else
                        ' Shown when RDNU is "C". The message asks to set the count to 1 and run
                        ' again. The loop continues with the next item.
                        MsgBox(OBJTNM & "は同じ物が複数あるうちの１本です。" & vbLf & vbCr &
                               "どうしても寸法を付けたい場合は本数を１にしてもう一度実行してください。")
                    End If
                Else
                    MsgBox("座標の回転角度が合っていないため、寸法線を作成できません。" & vbLf & vbCr &
                           "立面や合番図には加工図用の寸法線の作図はできないので、" & vbLf & vbCr &
                           "(1)新規に加工図のファイルを作成し" & vbLf & vbCr &
                           "(2)編集／参照ファイルの検索　で加工図にする胴縁を探し、対象リストの色を変えて選択し" & vbLf & vbCr &
                           "(3)対象リストの選択　で新規作成ファイルにコピーしてください" & vbLf & vbCr,
                           vbCritical)
                    Exit Do
                End If

                ' DoEvents lets the form process messages between objects before the counter moves
                ' to the next item.
                System.Windows.Forms.Application.DoEvents()
                MAXOBJ -= 1
                If MAXOBJ < 0 Then Exit Do
            Loop
            '============================================================================================
            If OptMode.Checked = True Then
                ' SelectObject runs once after the loop, and only when OptMode is checked.
                CadMGDS.SelectObject()

            End If
        End Using
    End Sub
End Class
