''' <summary>
''' Dialog for editing font settings. It fills a combo box with installed font names and loads the
''' user's settings into the controls. A button restores the defaults, and the chosen family is
''' previewed on three sample labels. UserFontSettings is replaced by a new FontSettings built from
''' the controls only when the dialog closes with OK, so callers should read it after the dialog
''' returns.
''' </summary>
Public Class OutputSettingsForm

    Public Sub New(ByVal installedFontNames As String(), ByVal userFontSettings As FontSettings, ByVal defaultFontSettings As FontSettings)
        ' All three arguments are required, and a null one throws before InitializeComponent runs.
        If installedFontNames Is Nothing Then
            Throw New ArgumentNullException("installedFontNames")
        End If
        If userFontSettings Is Nothing Then
            Throw New ArgumentNullException("userFontSettings")
        End If
        If defaultFontSettings Is Nothing Then
            Throw New ArgumentNullException("defaultFontSettings")
        End If

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me._InstalledFontNames = installedFontNames
        Me.UserFontSettings = userFontSettings
        Me._DefaultFontSettings = defaultFontSettings
    End Sub

    Private ReadOnly Property InstalledFontNames As String()

    Public Property UserFontSettings As FontSettings

    Private ReadOnly Property DefaultFontSettings As FontSettings

    Private Sub SetFrom(ByVal font As FontSettings)
        Me.FontsComboBox.Text = font.Name
        Me.Font1NumericUpDown.Value = CDec(font.Size1)
        Me.Font2NumericUpDown.Value = CDec(font.Size2)
        Me.Font3NumericUpDown.Value = CDec(font.Size3)
    End Sub

    Private Sub OutputSettingsForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The list is filled on Load, before SetFrom assigns the combo text, so that text can
        ' match an existing item.
        Me.FontsComboBox.Items.AddRange(Me.InstalledFontNames)

        Me.SetFrom(Me.UserFontSettings)
    End Sub

    Private Sub OutputSettingsForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' NumericUpDown values are Decimal, so they are narrowed to Single here, just as
            ' SetFrom converts the stored sizes with CDec.
            Me.UserFontSettings = New FontSettings(Me.FontsComboBox.Text, CSng(Me.Font1NumericUpDown.Value), CSng(Me.Font2NumericUpDown.Value), CSng(Me.Font3NumericUpDown.Value))
        End If
    End Sub

    Private Sub DefaultButton_Click(sender As System.Object, e As System.EventArgs) Handles DefaultButton.Click
        Me.SetFrom(Me.DefaultFontSettings)

    End Sub

    Private Sub FontsComboBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles FontsComboBox.TextChanged
        Dim familyName As String = Me.FontsComboBox.Text
        ChangeFontFamilyName(Me.Font1SampleLabel, familyName)
        ChangeFontFamilyName(Me.Font2SampleLabel, familyName)
        ChangeFontFamilyName(Me.Font3SampleLabel, familyName)
    End Sub

    Private Shared Sub ChangeFontFamilyName(ByVal c As Control, ByVal familyName As String)
        Dim size As Single = c.Font.Size
        Dim f As New System.Drawing.Font(familyName, size)
        Dim old As System.Drawing.Font = c.Font
        c.Font = f
        ' The replaced font is disposed only if it is not the parent's font, which the control may
        ' have inherited and still share.
        If c.Parent IsNot Nothing AndAlso old IsNot c.Parent.Font AndAlso old IsNot f Then
            old.Dispose()
        End If
    End Sub

End Class
