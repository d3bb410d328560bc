' A modal setup dialog collects project settings: names, clearance and pitch values, drawing
' direction choices, paint, a date and a list of line entries. Before showing it, callers can fill
' the beam types with InitializeBeamTypes, set the thickness spinners with the Setup overloads,
' and use the RadioButtonFor overloads to find the radio button for a stored enum value. Load
' positions the form and fills fixed lists. CheckedChanged handlers enable or disable inputs and
' show or hide group boxes. The OK handler validates input, sets the dialog result and stores the
' line count in maxLLine.
Imports System.ComponentModel
Imports MGDSNet

Public Class FrmFSSetup

    ''' <summary>
    ''' Each RadioButtonFor overload maps an enum value to the button that shows it, so callers can
    ''' check or read it. A value outside the two named members throws InvalidEnumArgumentException
    ''' instead of returning Nothing.
    ''' </summary>
    Friend Function RadioButtonFor(elevationHorizontalDirection As ElevationHorizontalDirection) As RadioButton
        Select Case elevationHorizontalDirection
            Case ElevationHorizontalDirection.Leftward
                Return OptLeft
            Case ElevationHorizontalDirection.Rightward
                Return OptRight
            Case Else
                Throw New InvalidEnumArgumentException(NameOf(elevationHorizontalDirection),
                elevationHorizontalDirection,
                GetType(ElevationHorizontalDirection))
        End Select
    End Function

    Friend Function RadioButtonFor(planVerticalDirection As PlanVerticalDirection) As RadioButton
        Select Case planVerticalDirection
            Case PlanVerticalDirection.Upward
                Return OptTop
            Case PlanVerticalDirection.Downward
                Return OptBtm
            Case Else
                Throw New InvalidEnumArgumentException(NameOf(planVerticalDirection),
                planVerticalDirection,
                GetType(PlanVerticalDirection))
        End Select
    End Function

    ''' <summary>
    ''' Plan directions use the OptLeftos and OptRightos buttons, which are separate from the
    ''' OptLeft and OptRight buttons used for elevation.
    ''' </summary>
    Friend Function RadioButtonFor(planHorizontalDirection As PlanHorizontalDirection) As RadioButton
        Select Case planHorizontalDirection
            Case PlanHorizontalDirection.Leftward
                Return OptLeftos
            Case PlanHorizontalDirection.Rightward
                Return OptRightos
            Case Else
                Throw New InvalidEnumArgumentException(NameOf(planHorizontalDirection),
                planHorizontalDirection,
                GetType(PlanHorizontalDirection))
        End Select
    End Function

    ''' <summary>
    ''' Checking either button runs OptJiku_CheckedChanged or OptHeimen_CheckedChanged, which swap
    ''' the visible direction group boxes.
    ''' </summary>
    Friend Function RadioButtonFor(drawingType As DrawingType) As RadioButton
        Select Case drawingType
            Case DrawingType.Elevation
                Return OptJiku
            Case DrawingType.Plan
                Return OptHeimen
            Case Else
                Throw New InvalidEnumArgumentException(NameOf(drawingType),
                drawingType,
                GetType(DrawingType))
        End Select
    End Function

    ''' <summary>
    ''' Checking Opt1hole disables the pitch and minimum-length boxes through the hole-type
    ''' handlers.
    ''' </summary>
    Friend Function RadioButtonFor(holeType As HoleType) As RadioButton
        Select Case holeType
            Case HoleType.OneHole
                Return Opt1hole
            Case HoleType.TwoHole
                Return Opt2hole
            Case Else
                Throw New InvalidEnumArgumentException(NameOf(holeType),
                holeType,
                GetType(HoleType))
        End Select
    End Function

    ''' <summary>
    ''' Checking Optinside disables Txtthick through the back-plate handlers.
    ''' </summary>
    Friend Function RadioButtonFor(backPlatePosition As BackPlatePosition) As RadioButton
        Select Case backPlatePosition
            Case BackPlatePosition.Inside
                Return Optinside
            Case BackPlatePosition.Outside
                Return Optoutside
            Case Else
                Throw New InvalidEnumArgumentException(NameOf(backPlatePosition),
                backPlatePosition,
                GetType(BackPlatePosition))
        End Select
    End Function

    ''' <summary>
    ''' Minimum and Maximum are set before Value because NumericUpDown throws
    ''' ArgumentOutOfRangeException when Value is outside its current range.
    ''' </summary>
    Private Shared Sub Setup(pt As PieceThickness,
                             nud As NumericUpDown)
        nud.Minimum = pt.Minimum
        nud.Maximum = pt.Maximum
        nud.Value = pt.ToDecimal()
    End Sub

    Public Sub Setup(ppt As PlatePieceThickness)
        Setup(ppt, PlatePieceThicknessNumericUpDown)
    End Sub

    Public Sub Setup(apt As AnglePieceThickness)
        Setup(apt, AnglePieceThicknessNumericUpDown)
    End Sub

    Private Sub FrmFSSetup_Load(sender As Object,
                                e As EventArgs) _
        Handles MyBase.Load

        ' The dialog opens 283 pixels below the top of the main form, and the two forms share a
        ' left edge.
        Me.Top = FrmNorvaNex.Top + 283
        Me.Left = FrmNorvaNex.Left

        ' These are preset paint names; CmbPaint_Validating still requires the box text to be 1 to
        ' 40 characters long.
        CmbPaint.Items.Add("赤さび")
        CmbPaint.Items.Add("K5621")
        CmbPaint.Items.Add("K5622")
        CmbPaint.Items.Add("K5625")
        CmbPaint.Items.Add("グレー")
        CmbPaint.Items.Add("亜鉛メッキ")
        CmbPaint.Items.Add("無塗装")
        CmbPaint.Items.Add("特殊")

        ' The combo box must already contain items here, or selecting index 0 throws. Selecting
        ' the first item means the text is never empty, so BtnLineAtt_Click's blank check passes
        ' for the direction.
        CmbLDirection.SelectedIndex = 0
        CmbLDirection.DropDownStyle = ComboBoxStyle.DropDownList
        '最大ボタン、最小ボタンを隠し、ウィンドウサイズ変更禁止
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog

        ' Dates before today cannot be picked.
        TxtLimitDate.MinDate = Today

        ' Both thickness spinners step by 0.1 and show one decimal place; their bounds come from
        ' the Setup overloads.
        With PlatePieceThicknessNumericUpDown
            .DecimalPlaces = 1
            .Increment = 0.1D
            .TextAlign = HorizontalAlignment.Right
        End With

        With AnglePieceThicknessNumericUpDown
            .DecimalPlaces = 1
            .Increment = 0.1D
            .TextAlign = HorizontalAlignment.Right
        End With


    End Sub

    Private Sub CombOK_Click(sender As Object,
                             e As EventArgs) Handles CombOK.Click

        ' The first empty required field shows a message and exits without setting DialogResult,
        ' so the dialog stays open.
        If Len(TxtPrgName.Text) = 0 Then MsgBox("工事名をいれてください。") : Exit Sub
        If Len(TxtStreetName.Text) = 0 Then MsgBox("通り名をいれてください。") : Exit Sub

        If Len(TxtYoungName.Text) = 0 Then MsgBox("若番方向の通り名をいれてください。") : Exit Sub


        ' IsNumeric only checks that the text parses, so "-5" passes and "abc" fails; no ranges
        ' are checked here.
        If (Not (IsNumeric(Txtclear0.Text))) Then MsgBox("1孔クリアランスの数値を正しく入れてください。", MsgBoxStyle.Exclamation) : Exit Sub
        If (Not (IsNumeric(Txtclear1.Text))) Then MsgBox("2孔クリアランスの数値を正しく入れてください。", MsgBoxStyle.Exclamation) : Exit Sub
        If (Not (IsNumeric(Txtheri.Text))) Then MsgBox("ヘリアキの数値を正しく入れてください。", MsgBoxStyle.Exclamation) : Exit Sub
        If (Not (IsNumeric(TxtHpitch.Text))) Then MsgBox("縦孔ピッチの数値を正しく入れてください。", MsgBoxStyle.Exclamation) : Exit Sub
        If (Not (IsNumeric(Txtminlength.Text))) Then MsgBox("1つ孔最小胴縁長さの数値を正しく入れてください。", MsgBoxStyle.Exclamation) : Exit Sub
        If (Not (IsNumeric(Txtthick.Text))) Then MsgBox("裏ピース板厚の数値を正しく入れてください。", MsgBoxStyle.Exclamation) : Exit Sub
        If (Not (IsNumeric(TxtHasami.Text))) Then MsgBox("2プレート挟み込みの数値を正しく入れてください。", MsgBoxStyle.Exclamation) : Exit Sub
        If (Not (IsNumeric(Txtslantangle.Text))) Then MsgBox("斜めをアングルにする数値は0から9までです。", MsgBoxStyle.Exclamation) : Exit Sub

        ' Setting DialogResult closes a dialog shown with ShowDialog and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        maxLLine = LLine.Items.Count

    End Sub

    Private Sub CmdCancel_Click(sender As Object,
                                e As EventArgs) Handles CmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Both hole-type handlers test Opt1hole. Both buttons raise CheckedChanged when the selection
    ''' moves, so the boxes end up matching Opt1hole whichever handler runs last.
    ''' </summary>
    Private Sub Opt1hole_CheckedChanged(sender As Object,
                                        e As EventArgs) Handles Opt1hole.CheckedChanged
        If (Opt1hole.Checked = True) Then
            TxtHpitch.Enabled = False
            Txtminlength.Enabled = False
            exit sub
        End if
        TxtHpitch.Enabled = True
        Txtminlength.Enabled = True
    End Sub

    Private Sub Opt2hole_CheckedChanged(sender As Object,
                                        e As EventArgs) Handles Opt2hole.CheckedChanged
        If (Opt1hole.Checked = True) Then
            TxtHpitch.Enabled = False
            Txtminlength.Enabled = False
            Exit Sub
        End If
        TxtHpitch.Enabled = True
        Txtminlength.Enabled = True
    End Sub

    ''' <summary>
    ''' A blank, non-numeric, below-20 or above-200 value shows a message and resets the box to
    ''' "25". For example, "15" becomes "25", while "200" is kept.
    ''' </summary>
    Private Sub Txtheri_Leave(sender As Object,
                              e As EventArgs) Handles Txtheri.Leave
        If (IsNumeric(Txtheri.Text)) Then
            If ((Val(Txtheri.Text) < 20) Or (Val(Txtheri.Text) > 200)) Then
                MsgBox("ヘリアキの値が不適当です。20以上200以下にしてください。")
                Txtheri.Text = "25"
            End If
        Else
            MsgBox("ヘリアキの値が不適当です。20以上200以下にしてください。")
            Txtheri.Text = "25"
        End If
    End Sub

    ''' <summary>
    ''' As with the hole handlers, both back-plate handlers test Optinside, so Txtthick is editable
    ''' only when the back plate is outside.
    ''' </summary>
    Private Sub Optinside_CheckedChanged(sender As Object,
                                         e As EventArgs) Handles Optinside.CheckedChanged
        If (Optinside.Checked = True) Then
            Txtthick.Enabled = False
            Exit Sub
        End If
        Txtthick.Enabled = True
    End Sub

    Private Sub Optoutside_CheckedChanged(sender As Object,
                                          e As EventArgs) _
        Handles Optoutside.CheckedChanged
        If (Optinside.Checked = True) Then
            Txtthick.Enabled = False
            Exit Sub
        End If
        Txtthick.Enabled = True
    End Sub

    Private Sub BtnLineAtt_Click(sender As Object,
                                 e As EventArgs) Handles btnLineAtt.Click
        ' All three inputs must be non-empty before the width is parsed.
        If String.IsNullOrEmpty(TxtLWidth.Text) OrElse
            String.IsNullOrEmpty(CmbLDirection.Text) OrElse
                String.IsNullOrEmpty(cmbwidth.Text) Then
            MsgBox("追加項目の中に空欄があります。")
        Else
            If Not IsNumeric(TxtLWidth.Text) Then
                MsgBox("幅の数値を正しく入れてください。")
                Exit Sub
            End If

            ' The width is rounded before the range check, and Math.Round rounds halves to even:
            ' "5.5" becomes 6 and is accepted, "300.5" becomes 300 and is accepted, and "300.6"
            ' becomes 301 and is rejected. The added entry uses the original text, not the rounded
            ' number.
            Dim iw As Double = Math.Round(CDbl(TxtLWidth.Text))

            If iw < 6 Then
                MsgBox("幅の数値が" & 6 & "未満です。")
            ElseIf iw > 300 Then
                MsgBox("幅の数値が" & 300 & "を超えています。")
            Else
                Me.LLine.Items.Add(
                    Format(TxtLWidth.Text, CmbLDirection.Text, cmbwidth.Text))

            End If
        End If
    End Sub

    ''' <summary>
    ''' The span is right-aligned to three characters and is not truncated. For example,
    ''' Format("50", "A", "B") gives " 50_A_B", and "1200" keeps all four digits.
    ''' </summary>
    Private Shared Function Format(lineSpan As String,
                                   direction As String,
                                   beamType As String) As String

        Return String.Format("{0,3}_{1}_{2}", lineSpan, direction, beamType)
    End Function

    Private Sub BtnLineDel_Click(sender As Object,
                                 e As EventArgs) Handles btnLineDel.Click
        ' ObjectCollection.Remove removes by value, so when strings repeat, the first equal entry
        ' is removed.
        Me.LLine.Items.Remove(Me.LLine.SelectedItem)
    End Sub

    Private Sub BtnAllCheck_Click(sender As Object,
                                  e As EventArgs) Handles btnAllCheck.Click
        ' With no items the loop does not run.
        For i As Integer = 0 To ChkLAutoma.Items.Count - 1 Step +1
            ChkLAutoma.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub BtnAllClear_Click(sender As Object,
                                  e As EventArgs) Handles btnAllClear.Click
        For i As Integer = 0 To ChkLAutoma.Items.Count - 1 Step +1
            ChkLAutoma.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' The combo box is cleared and refilled in collection order, keeping duplicates. It must have
    ''' an item chosen before BtnLineAtt_Click will add a line.
    ''' </summary>
    Public Sub InitializeBeamTypes(materials As Materials)
        cmbwidth.Items.Clear()
        For Each material As Material In materials.Collection
            cmbwidth.Items.Add(material.BeamType)
        Next
    End Sub

    ''' <summary>
    ''' Only the newly checked button acts: elevation shows GbRL and hides GbTBos and GbRLos, and
    ''' plan does the reverse.
    ''' </summary>
    Private Sub OptJiku_CheckedChanged(sender As Object,
                                       e As EventArgs) Handles OptJiku.CheckedChanged
        If (OptJiku.Checked = True) Then
            GbTBos.Visible = False
            GbRLos.Visible = False
            GbRL.Visible = True
        End If
    End Sub

    Private Sub OptHeimen_CheckedChanged(sender As Object,
                                         e As EventArgs) Handles OptHeimen.CheckedChanged
        If (OptHeimen.Checked = True) Then
            GbTBos.Visible = True
            GbRLos.Visible = True
            GbRL.Visible = False
        End If
    End Sub

    Private Sub CmbPaint_Validating(sender As Object,
                                    e As System.ComponentModel.CancelEventArgs) _
        Handles CmbPaint.Validating
        ' Setting e.Cancel keeps focus in the combo box until its text is 1 to 40 characters long;
        ' an empty box is reported first.
        Dim count As Integer = CmbPaint.Text.Length
        If count < 1 Then
            MessageBox.Show(Me, "塗装の文字数は1文字以上にしてください。")
            e.Cancel = True
            Exit Sub
        End If
        If count > 40 Then
            MessageBox.Show(Me, "塗装の文字数は40文字以下にしてください。")
            e.Cancel = True
        End If
    End Sub

End Class
