Namespace Utility

    ''' <summary>Appends errors to log\error.log in the program's folder.</summary>
    Public NotInheritable Class WriteErrLog

        ''' <summary>Logs the exception; argShowMessage also shows its message to the user.</summary>
        Public Shared Sub WriteErrLog(ByVal argException As Exception, ByVal argShowMessage As Boolean)
            WriteTraceLog.Append("error.log", argException.GetType().Name, argException.ToString())
            If argShowMessage Then
                MessageBox.Show(argException.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

    End Class

End Namespace
