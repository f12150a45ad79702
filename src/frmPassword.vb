Namespace PDF_Splitter
    Public Class frmPassword

        ''' <summary>
        ''' What the user typed.
        ''' </summary>
        Public ReadOnly Property Password() As String
            Get
                Return Me.txtPassword.Text
            End Get
        End Property
    End Class
End Namespace
