Partial Class FrmNorvaNex
    Inherits System.Windows.Forms.Form

#Region "ファイル -> 閉じる"
    Partial Public Class OutputSketch
    End Class
#End Region

End Class
