Class Program
    Friend Shared ReadOnly Property Title As String
        Get
            With My.Application.Info
                Return String.Format("{0} {1} {2}", .Title, .Version, .Copyright)
            End With
        End Get
    End Property
End Class
