' Turns numbered points of the current CAD part into process entries, building each one both as a
' text string in the ByRef process argument and as a call on the AssortingProcess object ap. The
' measuring routines compare a y coordinate with objHookY to pick the receiving-hook side. From
' that side and the point geometry they choose a one-character code, then measure lengths between
' fixed point numbers. WPL and L entries report width minus 10. CountPieceP12_14 may also
' overwrite the caller's x1, and CountPieceP11_13 may set zpt. The last two routines build a
' back-piece UP entry whose thickness comes from the shared fields processBackPlatePosition and
' processThickness.
Option Strict Off
Option Explicit On

Imports Dravarel.MGDS.Cad
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

#Region "P11,P13 Lラインの作成"
    ''' <summary>
    ''' Builds a WPL entry from the slope of the line from (x1,y1) to P2 and from distances measured
    ''' out of P4 or P5, whichever has a y nearer objHookY. When pp = 14, P is the extra length
    ''' beyond the first distance. The /Z field takes the z of the most recently read point, and the
    ''' P5 path never sends Z.
    ''' </summary>
    Private Shared Sub CountPieceP12_14(ByVal objHookY As Double, ByVal itaatu As Double, ByVal width As Integer, _
    ByVal pp As Integer, ByRef x1 As Double, ByVal y1 As Double, _
    ByRef process As String, ByVal ap As Assorting.AssortingProcess)


        Dim x2 As Double
        Dim y2 As Double
        Dim ka As Double
        Dim v As Vector

        Dim wp As Integer
        Dim hp As Integer
        Dim kx1 As Double
        Dim ky1 As Double
        Dim p12Px As Double
        Dim p12Py As Double
        Dim p12Pz As Double
        Dim endPx As Double
        Dim endPy As Double

        v = HECad.GetCurPriPt(2)            'P2 x2
        x2 = v.x
        y2 = v.y

        ' CType to Integer rounds, so an x difference that rounds to zero (for example 0.3) counts
        ' as vertical and sets ka to 0 instead of dividing by almost nothing; otherwise ka is in
        ' radians, between -π/2 and π/2.
        If CType(x2 - x1, Integer) <> 0 Then
            ka = Math.Atan((y2 - y1) / (x2 - x1)) 'PL1角度
        Else
            ka = 0 'PL1角度
        End If

        '++++++++++++++++++++
        Call GetCurPriPt(5, v)
        ' The components of P5 are stored swapped: kx1 holds its y and ky1 its x, and the later
        ' formulas use them that way.
        kx1 = v.y
        ky1 = v.x

        '++++++++++++++++++++
        Call GetCurPriPt(4, v)
        p12Py = v.y
        p12Px = v.x


        ' ka is also 0 when P2 has the same y as y1, so vertical and horizontal lines both take
        ' this y-only path and exit without using P4 or P5.
        If ka = 0 Then
            Call GetCurPriPt(8, v)
            p12Pz = v.y
            ' wp is the y distance from y1 to P8; for example y1 = 500 and P8.y = 380 give 120,
            ' and with pp = 14 a P11.y of 300 gives hp = 200 - 120 = 80.
            wp = CType(Math.Abs(y1 - p12Pz), Integer) '120810右 wpは全長
            If pp = 14 Then
                Call GetCurPriPt(11, v)
                p12Pz = v.y
                hp = CType(Math.Abs(y1 - p12Pz), Integer) - wp  '120810右 hpは上がり頂点までの長さ
            Else
                hp = 0
            End If

            ' Code 9 when y1 lies above objHookY and A otherwise; v here is P8 or P11, so Z comes
            ' from whichever of those was read last.
            If y1 > objHookY Then '受け止めフック:左
                If v.z <> 0 Then
                    process = "9(WPL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & "/Z" & Str(v.z) & ")"
                    ap.Wpl("9", itaatu, width - 10, wp, hp, v.z)
                Else
                    process = "9(WPL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                    ap.Wpl("9", itaatu, width - 10, wp, hp, 0.0)
                End If
            Else '受け止めフック:右
                If v.z <> 0 Then
                    process = "A(WPL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & "/Z" & Str(v.z) & ")"
                    ap.Wpl("A", itaatu, width - 10, wp, hp, v.z)
                Else
                    process = "A(WPL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                    ap.Wpl("A", itaatu, width - 10, wp, hp, 0.0)
                End If
            End If
            Exit Sub
        End If

        ' The start point is whichever of P4 and P5 has its y closer to objHookY, and a tie goes
        ' to P5.
        If Math.Abs(p12Py - objHookY) < Math.Abs(kx1 - objHookY) Then
            ' Overwrites the caller's x1 with the x of P4.
            x1 = p12Px
            '++++++++++++++++++++
            Call GetCurPriPt(9, v)
            endPy = v.y
            endPx = v.x
            '+++++++++++++++++++
            wp = CType(Math.Pow((p12Py - endPy) ^ 2 + (p12Px - endPx) ^ 2, 0.5), Integer)

            If pp = 14 Then
                Call GetCurPriPt(12, v)
                endPy = v.y
                endPx = v.x
                hp = CType(Math.Pow((p12Py - endPy) ^ 2 + (p12Px - endPx) ^ 2, 0.5), Integer) - wp  '' hp
            Else
                hp = 0 '' hp
            End If

            ' Codes 5 or 7 are used when P4 lies left of P5, and 6 or 8 otherwise, with the first
            ' of each pair for a hook above y1. The /S angle uses the format " 0.000;-0.000", so
            ' ka = 0.4636 prints " 0.464", matching the leading space Str gives positive numbers.
            If p12Px < ky1 Then
                If y1 > objHookY Then '受け止めフック:左
                    If v.z <> 0 Then
                        process = "5(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & "/Z" & Str(v.z) & ")"
                        ap.Wpl("5", itaatu, ka, width - 10, wp, hp, v.z)
                    Else
                        process = "5(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                        ap.Wpl("5", itaatu, ka, width - 10, wp, hp, 0)
                    End If
                Else '受け止めフック:右
                    If v.z <> 0 Then
                        process = "7(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & "/Z" & Str(v.z) & ")"
                        ap.Wpl("7", itaatu, ka, width - 10, wp, hp, v.z)
                    Else
                        process = "7(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                        ap.Wpl("7", itaatu, ka, width - 10, wp, hp, 0)
                    End If
                End If
            Else
                If y1 > objHookY Then '受け止めフック:左
                    If v.z <> 0 Then
                        process = "6(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & "/Z" & Str(v.z) & ")"
                        ap.Wpl("6", itaatu, ka, width - 10, wp, hp, v.z)
                    Else
                        process = "6(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                        ap.Wpl("6", itaatu, ka, width - 10, wp, hp, 0)
                    End If
                Else
                    If v.z <> 0 Then
                        process = "8(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & "/Z" & Str(v.z) & ")"
                        ap.Wpl("8", itaatu, ka, width - 10, wp, hp, v.z)
                    Else
                        process = "8(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                        ap.Wpl("8", itaatu, ka, width - 10, wp, hp, 0)
                    End If
                End If
            End If
        Else '---------------------------------------
            ' Overwrites the caller's x1 with the x of P5.
            x1 = ky1
            '++++++++++++++++++++
            Call GetCurPriPt(10, v)
            Dim p12X As Double
            Dim p12Y As Double
            p12X = v.x
            p12Y = v.y
            '++++++++++++++++++++
            wp = CType(Math.Pow((kx1 - p12Y) ^ 2 + (ky1 - p12X) ^ 2, 0.5), Integer)
            If pp = 14 Then
                Call GetCurPriPt(11, v)
                p12X = v.x
                p12Y = v.y
                hp = CType(Math.Pow((kx1 - p12Y) ^ 2 + (ky1 - p12X) ^ 2, 0.5), Integer) - wp  '' hp
            Else
                hp = 0 '' hp
            End If

            ' Uses the same code choice as the P4 path, with P5 compared against P4; Z is always 0
            ' on this path.
            If ky1 < p12Px Then
                If y1 > objHookY Then '受け止めフック:左
                    process = "5(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                    ap.Wpl("5", itaatu, ka, width - 10, wp, hp, 0)
                Else '受け止めフック:右
                    process = "7(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                    ap.Wpl("7", itaatu, ka, width - 10, wp, hp, 0)
                End If
            Else
                If y1 > objHookY Then '受け止めフック:左
                    process = "6(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                    ap.Wpl("6", itaatu, ka, width - 10, wp, hp, 0)
                Else
                    process = "8(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                    ap.Wpl("8", itaatu, ka, width - 10, wp, hp, 0)
                End If
            End If
        End If
    End Sub
    '===================================================================
    ' P11,P13 Lラインの作成
    '===================================================================
    Private Shared Sub CountPieceP11_13(ByVal objHookY As Double, ByVal width As Integer, _
    ByVal pp As Integer, ByVal x1 As Double, ByVal y1 As Double, _
    ByRef zpt As Double, ByRef process As String, _
    ByRef ap As Assorting.AssortingProcess)

        ' Builds an L entry in which H is the y distance from y1 to P10 and P is the further y
        ' distance to P13 when pp = 13. The L value is the y distance from y1 to P2. For example,
        ' y1 = 600, P10.y = 450 and P13.y = 400 give H 150 and P 50.
        Dim y2 As Double
        Dim kx2 As Double
        Dim v As Vector

        Dim l As Integer
        Dim w As Integer

        v = HECad.GetCurPriPt(10)            'P10 y2
        y2 = v.y

        l = CType(Math.Abs(y1 - y2), Integer)

        If pp = 13 Then                      'P11延長がある場合、P13を取得
            Call GetCurPriPt(13, v)
            y2 = v.y
            w = CType(Math.Abs(y1 - y2), Integer) - l
        Else
            w = 0
        End If

        '-----孔形状点
        Call GetCurPriPt(3, v)
        kx2 = v.x
        ' The code character depends on the hook side and on whether P3 lies left of x1: a left
        ' hook gives 6 or 5, and a right hook gives 8 or 7.
        If y1 > objHookY Then '受け止めフック:左
            If kx2 < x1 Then  'X4230<X4540
                process = "6"
            Else
                process = "5"
            End If
        Else '受け止めフック:右
            If kx2 < x1 Then
                process = "8"
            Else
                process = "7"
            End If
        End If

        Call GetCurPriPt(2, v)
        y2 = v.y

        ' ap.Type receives only the code character, before process gains its bracketed fields.
        ap.Type = process

        ' Z is taken from P2, and zpt is written only when that z is nonzero; otherwise the
        ' caller's value stays as it was.
        If v.z = 0 Then
            process = process + "(L" & Str(Math.Abs(CType(y1 - y2, Integer))) & "/W" & Str(width - 10) & _
              "/H" & Str(l) & "/P" & Str(w) & ")"
            ' CType rounds the signed difference before Math.Abs, so the L value is the rounded y
            ' distance.
            ap.L(Math.Abs(CType(y1 - y2, Integer)), width - 10, l, w, 0)
        Else
            process = process + "(L" & Str(Math.Abs(CType(y1 - y2, Integer))) & "/W" & Str(width - 10) & _
              "/H" & Str(l) & "/P" & Str(w) & "/Z" & Str(v.z) & ")"
            ap.L(Math.Abs(CType(y1 - y2, Integer)), width - 10, l, w, v.z)
            zpt = v.z
        End If
    End Sub
#End Region
#Region "P15のＷＰＬを作成"
    ''' <summary>
    ''' Reads P1 to P15 into v, so that v(n) holds point n. The angle from (x1,y1) to P2 then
    ''' chooses between the slanted codes 5 to 8 and the straight codes 9 and A, with Z always 0.
    ''' </summary>
    Private Shared Sub CountPieceP15(ByVal objHookY As Double, ByVal itaatu As Double, ByVal width As Integer, _
    ByVal x1 As Double, ByVal y1 As Double, ByRef process As String, ByVal ap As Assorting.AssortingProcess)

        Dim v(16) As Vector
        Dim p2 As Vector
        Dim x2 As Double
        Dim y2 As Double
        Dim ka As Double

        Dim wp As Integer
        Dim hp As Integer

        Call GetCurPriPt(1, v(1))
        Call GetCurPriPt(2, v(2))
        Call GetCurPriPt(3, v(3))
        Call GetCurPriPt(4, v(4))
        Call GetCurPriPt(5, v(5))
        Call GetCurPriPt(6, v(6))
        Call GetCurPriPt(7, v(7))
        Call GetCurPriPt(8, v(8))
        Call GetCurPriPt(9, v(9))
        Call GetCurPriPt(10, v(10))
        Call GetCurPriPt(11, v(11))
        Call GetCurPriPt(12, v(12))
        Call GetCurPriPt(13, v(13))
        Call GetCurPriPt(14, v(14))
        Call GetCurPriPt(15, v(15))

        p2 = HECad.GetCurPriPt(2)            'p2 x2
        x2 = p2.x
        y2 = p2.y

        ' With a slant, wp is the straight distance from P1 to P8 and hp from P8 to P14; without
        ' one, only y differences are used. Unlike in CountPieceP12_14, hp here is the P8 to P14
        ' segment itself, not a total minus wp.
        If CType(x2 - x1, Integer) <> 0 Then
            ka = Math.Atan((y2 - y1) / (x2 - x1)) 'PL1角度
            wp = CType(Math.Pow((v(8).y - v(1).y) ^ 2 + (v(8).x - v(1).x) ^ 2, 0.5), Integer)
            hp = CType(Math.Pow((v(14).y - v(8).y) ^ 2 + (v(14).x - v(8).x) ^ 2, 0.5), Integer) ''hp
        Else
            ka = 0
            wp = CType(Math.Abs(v(1).y - v(8).y), Integer)
            hp = CType(Math.Abs(v(14).y - v(8).y), Integer)
        End If

        '出庫:左 input:右
        If ka < 0 Then
            ' A negative ka gives 5 for a left hook or 8 for a right one, a positive ka gives 6 or
            ' 7, and ka exactly 0 gives 9 or A with no /S field.
            If y1 > objHookY Then '受け止めフック:左
                process = "5(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                ap.Wpl("5", itaatu, ka, width - 10, wp, hp, 0)
            Else '受け止めフック:右
                process = "8(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                ap.Wpl("8", itaatu, ka, width - 10, wp, hp, 0)
            End If
        ElseIf ka > 0 Then
            If y1 > objHookY Then '受け止めフック:左
                process = "6(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                ap.Wpl("6", itaatu, ka, width - 10, wp, hp, 0)
            Else '受け止めフック:右
                process = "7(WPL" & Str(itaatu) & "/S" & Format(ka, " 0.000;-0.000") & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                ap.Wpl("7", itaatu, ka, width - 10, wp, hp, 0)
            End If
        Else
            If y1 > objHookY Then '受け止めフック:左
                process = "9(WPL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                ap.Wpl("9", itaatu, width - 10, wp, hp, 0.0)
            Else '受け止めフック:右
                process = "A(WPL" & Str(itaatu) & "/W" & Str(width - 10) & "/H" & Str(wp) & "/P" & Str(hp) & ")"
                ap.Wpl("A", itaatu, width - 10, wp, hp, 0.0)
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Returns 0 when the back plate position is Inside; otherwise it returns processThickness
    ''' parsed as an integer, or 4 when it does not parse, for example "4.5".
    ''' </summary>
    Private Shared Function GetDefaultUraPieceThickness() As Integer
        If processBackPlatePosition = BackPlatePosition.Inside Then
            Return 0
        End If

        Dim thickness As Integer
        If Integer.TryParse(processThickness, thickness) Then
            Return thickness
        End If

        Return 4
    End Function

    ''' <summary>
    ''' Writes an UP entry with code 4, the width reduced by 25 and P 0; width 300 and thickness 4
    ''' give "4(UP/W 275/H 4/P 0)", since Str puts a space before non-negative numbers.
    ''' </summary>
    Private Shared Sub SetDefaultUraPieceThicknessToProcess(ByVal width As Integer, ByRef process As String, ByVal ap As Assorting.AssortingProcess)
        Dim uraThickness As Integer = GetDefaultUraPieceThickness()
        process = String.Format("4(UP/W{0}/H{1}/P 0)", _
            Str(width - 25), _
            Str(uraThickness))
        ap.UP("4", width - 25, uraThickness, 0)
    End Sub
End Class
