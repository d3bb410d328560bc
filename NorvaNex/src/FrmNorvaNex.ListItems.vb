' Builds and parses the comma-separated list entries that pair a layer link and object link with
' their names, appends the current CAD object to the object or selection list box while keeping a
' count label in step, and checks selection state and attribute text. ToObjPair reads back the
' links that ItemString writes, so both must keep the same field order.
Imports Dravarel.MGDS

Partial Public NotInheritable Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty names become a single space so every entry keeps four fields. Str puts a leading space
    ''' before non-negative numbers, so links 3 and 7 with names "L" and "" give "L, , 3, 7".
    ''' </summary>
    Private Shared Function ItemString(ByVal llink As Integer, ByVal olink As Integer, ByVal layname As String, ByVal objname As String) As String
        If String.IsNullOrEmpty(layname) Then
            layname = " "
        End If
        If String.IsNullOrEmpty(objname) Then
            objname = " "
        End If
        Return layname & "," & objname & "," & Str(llink) & "," & Str(olink)
    End Function

    Private Shared Function ToObjPair(ByVal s As String) As Cad.ObjPair
        ' Fields are located by comma position, so a name containing a comma would shift the link
        ' fields. CInt accepts the leading space that Str added.
        Dim secondComma As Integer = InStr(InStr(s, ",") + 1, s, ",")
        Dim thirdComma As Integer = InStr(secondComma + 1, s, ",")
        Dim layLink As Integer = CInt(Mid(s, secondComma + 1, thirdComma - secondComma - 1))
        Dim objLink As Integer = CInt(Mid(s, thirdComma + 1))
        Return New Cad.ObjPair(layLink, objLink)
    End Function

    Private Shared Sub AddListItem(ByVal listBox As System.Windows.Forms.ListBox, ByVal s As String, ByVal label As System.Windows.Forms.Label)
        listBox.Items.Add(s)
        ' Refreshing the label on each add keeps the shown count equal to the item count.
        label.Text = CStr(listBox.Items.Count)
    End Sub

    Private Sub AddObjectToList()
        Dim layLink As Integer = Cad.GetCurLayLink()
        Dim objLink As Integer = Cad.GetCurObjLink()
        Dim layName As String = HECad.GetCurLayName()
        Dim objName As String = HECad.GetCurObjName()
        AddListItem(ObjList, ItemString(layLink, objLink, layName, objName), lblobjno)
        ' Selects the entry just added, at index Count - 1.
        ObjList.SelectedIndex = ObjList.Items.Count - 1
    End Sub

    Private Sub AddObjectToSelList()
        Dim layLink As Integer = Cad.GetCurLayLink()
        Dim objLink As Integer = Cad.GetCurObjLink()
        Dim layName As String = HECad.GetCurLayName()
        Dim objName As String = HECad.GetCurObjName()
        AddListItem(SelList, ItemString(layLink, objLink, layName, objName), lblselno)
    End Sub

    ''' <summary>
    ''' A blank name is filled with "DB:" before the check. The result is False, with a message,
    ''' only when selnum is zero.
    ''' </summary>
    Private Function CheckCurrentObjectName(ByVal selnum As Integer) As Boolean
        If Len(Trim(objna.Text)) = 0 Then
            objna.Text = "DB:"
        End If
        If selnum = 0 Then
            MsgBox("選択されたプリミティブがありません。", MsgBoxStyle.OkOnly)
            CheckCurrentObjectName = False
        Else
            CheckCurrentObjectName = True
        End If
    End Function

    Private Shared Sub CheckGDSAttribute(ByVal mnem As String, ByRef newAttVal As String)
        Dim pos As Integer
        Dim cleaned As String
        Dim code As Integer
        Dim attrType As AttributeType
        Dim num1, num2, num3 As Integer
        Dim text2 As String = ""
        cleaned = ""
        ' Drops line feed, carriage return, backspace and tab characters from the value.
        For pos = 1 To Len(newAttVal)
            code = Asc(Mid(newAttVal, pos, 1))
            If Not code = 10 And Not code = 13 And Not code = 8 And Not code = 9 Then
                cleaned &= Chr(code)
            End If
        Next
        newAttVal = cleaned
        Dim text1 As String = ""
        Cad.GetMnemDefLV(mnem, attrType, num1, num2, num3, text1, text2)
        If mnem = "RDMN" Then
            pos = 0
            Do
                ' Each search starts one past the last "*" found. That position now holds "x", so
                ' the loop ends once none are left.
                pos = InStr(pos + 1, newAttVal, "*")
                If pos <= 0 Then
                    Exit Do
                End If
                Mid(newAttVal, pos, 1) = "x"
            Loop
        End If
    End Sub

    Private Shared Function IsThroughHole(ByVal tfs As Assorting.AssortingFS, ByVal bfs As Assorting.AssortingFS) As Boolean
        ' Compares length and absolute Y rounded to hundredths. For example, Y values 1.234 and
        ' -1.23 both round to 123 and count as equal.
        Return Math.Round(tfs.Length * 100.0R) = Math.Round(bfs.Length * 100.0R) AndAlso Math.Abs(Math.Round(tfs.Y * 100.0R)) = Math.Abs(Math.Round(bfs.Y * 100.0R))
    End Function
End Class
