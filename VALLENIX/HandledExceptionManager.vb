Option Compare Text

Namespace Global.FENDEVEXExceptionHandler

    ''' <summary>
    ''' Reports a handled exception to the user: what happened, how the user is affected, what the
    ''' user can do, and the exception's own message.
    ''' </summary>
    Public Class HandledExceptionManager

        ''' <summary>
        ''' Default and Button1 both end up as the first button in ShowDialog. Only Button2 and
        ''' Button3 move the default.
        ''' </summary>
        Public Enum UserErrorDefaultButton
            [Default] = 0
            Button1 = 1
            Button2 = 2
            Button3 = 3
        End Enum

        ''' <summary>
        ''' Builds one message, joined by CRLF: what happened first (always, even when empty), then
        ''' each other part that is not empty, then the exception's Message when an exception is
        ''' given. The caption is always "Error", and the caller gets back the button the user
        ''' pressed. For example, "Save failed", "", "Retry" and an exception reading "Disk full"
        ''' give "Save failed", "Retry" and "Disk full" on three lines. In Visual Basic a Nothing
        ''' string compares equal to "", so Nothing parts are skipped as well.
        ''' </summary>
        Public Shared Function ShowDialog(ByVal strWhatHappened As String, ByVal strHowUserAffected As String, ByVal strWhatUserCanDo As String, ByVal objException As Exception, Optional ByVal Buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal Icon As MessageBoxIcon = MessageBoxIcon.Warning, Optional ByVal DefaultButton As UserErrorDefaultButton = UserErrorDefaultButton.Default) As DialogResult
            Dim strText As String = strWhatHappened
            If strHowUserAffected <> "" Then strText = strText & vbCrLf & strHowUserAffected
            If strWhatUserCanDo <> "" Then strText = strText & vbCrLf & strWhatUserCanDo
            If Not objException Is Nothing Then strText = strText & vbCrLf & objException.Message

            ' Starts from Button1 so that anything other than Button2 or Button3 leaves the first
            ' button as the default.
            Dim pDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
            If DefaultButton = UserErrorDefaultButton.Button2 Then pDefault = MessageBoxDefaultButton.Button2
            If DefaultButton = UserErrorDefaultButton.Button3 Then pDefault = MessageBoxDefaultButton.Button3
            Return MessageBox.Show(strText, "Error", Buttons, Icon, pDefault)
        End Function

    End Class

End Namespace
