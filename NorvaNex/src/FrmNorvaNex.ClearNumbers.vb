' Clears the assigned number from each object selected in the CAD drawing. For each one, the old
' RDAI value is logged into RDPR with a timestamp and RDAI is blanked. A trailing numeric suffix
' is then stripped from the object's name. Work runs only in object mode, inside one conversation.
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.PowerPacks
Imports Dravarel.MGDS


Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    Private Sub MnuAibanClear_Click(sender As Object, e As EventArgs) Handles mnuAibanClear.Click

        'MOD.START 2025/08/05
        Dim WW_attval As String = ""
        'MOD.END  2025/08/05
        Dim Hakoknt As Integer
        Dim temp_attval As String = ""
        Dim jj As Integer

        loopfinish = False
        Using conv As New Conversation

            ' コンバセーションを開始（情報をHE-Cadに送信する）

            conv.Start()

            If OptMode.Checked = True Then

                Hakoknt = Cad.GetNumSelObj '選択数

                If Hakoknt > 0 Then

                    ' The array has one more slot than the selection count, and the loop reads
                    ' only indices 0 to Hakoknt-1.
                    ReDim selobjlist(Hakoknt)
                    Cad.GetObjSelections(Hakoknt, selobjlist)

                    For jj = 0 To Hakoknt - 1

                        ' The attribute and name calls below act on the current object, so these
                        ' links must be set first.
                        Cad.CurLayLink(selobjlist(jj).llink)
                        Cad.CurObjLink(selobjlist(jj).vlink)
                        Cad.GetAttVal("RDAI", temp_attval)
                        Cad.GetAttVal("RDPR", WW_attval)
                        ' A history of 50 or more characters is dropped before the new entry is
                        ' prepended, which keeps RDPR from accumulating.
                        If Len(WW_attval) >= 50 Then WW_attval = "" 'MOD 2025/07/25
                        'MOD.START 2025/08/05
                        WW_attval = "旧番" & temp_attval & " " & Now & "," & WW_attval
                        'MOD.END  2025/08/05

                        Cad.AttVal("RDPR", WW_attval)
                        Cad.AttVal("RDAI", " ")

                        Dim vname As String = HECad.GetCurObjName
                        ' This drops the three digits plus one preceding character, so "ABC-012"
                        ' becomes "ABC".
                        If IsNumeric(Strings.Right(vname, 3)) Then
                            vname = Strings.Left(vname, Len(vname) - 4)
                        End If
                        Cad.CurObjName(vname)
                    Next
                Else
                    MsgBox("合番を消す胴縁を選択してください。")
                End If
            Else
                MsgBox("オブジェクト（物）モードを選択してください。")
            End If

            Me.Focus()

            ' Text is regenerated once, after all selected objects are edited.
            Cad.RegenText()

        End Using

    End Sub


End Class
