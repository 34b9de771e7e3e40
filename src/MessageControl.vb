''' <summary>
''' Reports the errors that NavControlX catches.
''' </summary>
Public Class MessageControl

    ''' <summary>
    ''' Shows the error in a message box: the given text, or the exception's own message when
    ''' the text is empty. ShowMessage says whether the box is shown.
    ''' </summary>
    Public Shared Sub ErrMsgX(ByVal ex As Exception, ByVal Text As String, ByVal ShowMessage As Boolean)
        If ShowMessage Then
            If String.IsNullOrEmpty(Text) Then Text = ex.Message
            MessageBox.Show(Text, "NavControlX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
