''' <summary>
''' A form for registering customers and checking their passwords. The user picks or registers a
''' customer, the form derives the customer's ID and install date, and it works out a numeric
''' password from them. The dialog is accepted only when the typed password matches. Names in
''' TxtUser and ID values in TxtId are paired by list index. The OK and password buttons read the
''' shared installDate, which is set by selecting a customer, registering one, or pressing Command2,
''' so one of those must run first.
''' </summary>
Public Class FrmKey
    ''' <summary>
    ''' Last password worked out by registration or OK. The print and Command1 handlers declare
    ''' locals with the same name that hide this field.
    ''' </summary>
    Dim password As String

    Private Sub FrmKey_load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Integer division centres the form on the primary screen; for a 1080-pixel screen and a
        ' 300-pixel form, Top becomes 390.
        Top = (Screen.PrimaryScreen.Bounds.Height - Height) \ 2 '画面の上部からの位置
        Left = (Screen.PrimaryScreen.Bounds.Width - Width) \ 2  ''画面の左端からの位置

        TxtPwd.PasswordChar = "*"
        TxtPwd.Select()
        LBLID.Enabled = False
        password = ""
        Me.MaximizeBox = False
        Me.MinimizeBox = False

    End Sub

    Private Sub TxtUser_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUser.SelectedIndexChanged

        Dim InstDate As String = ""
        ' The displayed ID is "FS" plus the TxtId entry at the same index, so TxtId needs an entry
        ' for every name in TxtUser.
        LBLID.Text = "FS" + CStr(TxtId.Items.Item(TxtUser.SelectedIndex))
        Call CalcInstallDate(TxtUser.Text, InstDate, LBLID.Text)
        TxtDate.Text = InstDate
        ' Copying the date into the shared installDate lets OK and Command1 check the password
        ' against the selected customer.
        installDate = InstDate


    End Sub

    Private Sub CmdNewCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNewCustomer.Click

        Dim userName As String
        Dim id As String
        Dim i, j, k As Integer

        id = ""
        userName = TxtUser.Text
        ' InputBox returns an empty string on Cancel, and the Trim check below then reports a
        ' missing name.
        userName = InputBox("新規顧客名の入力", , userName)

        ' Only the first matching name is handled, and the suffixed result is not checked again:
        ' "Acme" becomes "Acme02", and "Acme05" becomes "Acme0506".
        For j = 0 To TxtUser.Items.Count - 1
            If CStr(TxtUser.Items.Item(j)) = userName Then
                If MsgBox("すでに名前が登録されていますが、さらに追加しますか", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

                If IsNumeric(Microsoft.VisualBasic.Right(userName, 2)) Then
                    k = Val(Microsoft.VisualBasic.Right(userName, 2)) + 1
                Else
                    k = 2
                End If

                userName = userName & Format(k, "00")
                Exit For
            End If
        Next

        If Trim(userName) <> "" Then
            installDate = Now
            TxtDate.Text = installDate

            ' CalcMyId fills id and returns -1 when it succeeds.
            i = CalcMyId(userName, installDate, id)

            If i = -1 Then
                LBLID.Text = id
                i = CorrectPassword(id, installDate)
                ' CorrectPassword returns 0 when no password can be worked out.
                If i <> 0 Then
                    ' Str puts a leading space before positive numbers, and Right keeps the last
                    ' four characters: 123456 gives " 123456", then "3456".
                    TxtPwd.Text = "  " + Microsoft.VisualBasic.Right(Str(i), 4)
                    password = Microsoft.VisualBasic.Right(Str(i), 4)
                    i = TxtUser.Items.Add(userName)
                    ' The ID is stored at the new name's index with its two-character prefix
                    ' replaced by "&h", so later conversions read it as hexadecimal.
                    TxtId.Items.Item(i) = "&h" & Microsoft.VisualBasic.Right(id, Len(id) - 2)
                    TxtUser.SelectedIndex = i
                    TxtId.SelectedIndex = i
                    MsgBox("登録されました。" & Chr(10) & Chr(13) & "顧客用フロッピーを作る場合はそのままOKを押してください。")
                Else
                    MsgBox("パスワード計算不可で登録されませんでした。")
                End If
            Else
                MsgBox("ID計算不可で登録されませんでした。")
            End If

        Else
            MsgBox("会社名を入力してください。")
            Exit Sub
        End If
    End Sub

    Private Sub CmdPrintPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrintPassword.Click
        'prints User name,ID password
        Dim i As Integer
        Dim InstDate As String = ""
        Dim tempId As Long
        Dim password As Integer
        Dim userName, newId As String

        Dim printer As Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer = New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer

        printer.EndDoc()
        printer.FontSize = 12

        printer.Print(Date.Today.ToString(), "    Page.", printer.Page)
        printer.Print("顧客名        ", "ID", "ﾊﾟｽﾜｰﾄﾞ", "(C)GalbeTix.")

        For i = 0 To TxtUser.Items.Count - 1
            userName = CStr(TxtUser.Items.Item(i))
            ' Converting the item to Long reads "&h" strings as hex and plain digits as decimal,
            ' and Hex then turns the value back into the FS form.
            tempId = TxtId.Items.Item(i)
            newId = "FS" + Hex(tempId)

            Call CalcInstallDate(userName, InstDate, newId)
            password = CorrectPassword(newId, InstDate)

            ' Names are padded to 20 characters so the printed columns line up.
            userName = userName + Space(20 - Len(userName))
            printer.Print(String.Format("{0,-20}", userName), newId, Str(password), InstDate)

        Next
        printer.EndDoc()

    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        'CALCULATE ID

        Dim id As String = ""
        Dim userName As String

        userName = TxtUser.Text
        ' The date is taken from TxtDate, so an edited date is used by later password checks.
        installDate = TxtDate.Text

        If CalcMyId(userName, installDate, id) Then
            LBLID.Text = id
        Else
            MsgBox("IDが計算できません")
        End If

    End Sub

    Private Sub CmdEditID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEditID.Click
        'EDIT ID

        Dim id As String
        Dim tempId As Long

        ' The text after the first two characters must parse as hex: "FS1A2B" becomes "&h1A2B",
        ' which is stored as "6699".
        If IsNumeric("&h" & Trim(Microsoft.VisualBasic.Right(LBLID.Text, Len(LBLID.Text) - 2))) Then

            id = Trim(Microsoft.VisualBasic.Right(LBLID.Text, Len(LBLID.Text) - 2))
            id = "&h" & id
            tempId = id
            If TxtUser.SelectedIndex > -1 Then
                TxtId.Items.Item(TxtId.SelectedIndex) = CStr(tempId)
            Else
                MsgBox("ユーザー名が選択されていません。")
            End If
        Else
            MsgBox("お客様のIDが正しくありません" & Chr(10) & Chr(13) & "正しい書式:FS00000000")
        End If

    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim password As Integer

        ' Uses the displayed ID and the shared installDate; 0 means failure.
        password = CorrectPassword(LBLID.Text, installDate)

        If password <> 0 Then
            TxtPwd.Text = "  " + Microsoft.VisualBasic.Right(Str(password), 4)
        Else
            MsgBox("パスワードが計算できません。")
        End If

    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click

        Dim i As Integer

        i = CorrectPassword(LBLID.Text, installDate)

        If i = 0 Then
            MsgBox("パスワードをどうかご確認ください")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return
        End If

        ' The expected password is the last four digits, trimmed: 987654 gives "7654", which must
        ' equal the trimmed TxtPwd text.
        password = Trim(Microsoft.VisualBasic.Right(Str(i), 4))

        If password = Trim(TxtPwd.Text) Then
            TxtPwd.Text = Trim(password)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("パスワードをご確認ください")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If


    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub TxtPwd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPwd.KeyPress
        ' Pressing Enter in the password box runs the OK check, and marking the key handled stops
        ' the default key processing.
        If e.KeyChar = Chr(13) Then
            CmdOK_Click(Me, e)
            e.Handled = True
        End If
    End Sub

End Class
