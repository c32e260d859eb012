Imports System.IO

Namespace Utility

    ''' <summary>Appends trace lines to log\trace.log in the program's folder.</summary>
    Public NotInheritable Class WriteTraceLog

        ''' <summary>
        ''' WriteErrLog also writes through Append, so this one lock orders error and trace writes
        ''' from all threads, including WaitingForm's worker.
        ''' </summary>
        Private Shared ReadOnly s_lock As New Object

        Public Shared Sub WriteTraceLog(ByVal argTitle As String, ByVal argText As String)
            Append("trace.log", argTitle, argText)
        End Sub

        Friend Shared Sub Append(ByVal argFile As String, ByVal argTitle As String, ByVal argText As String)
            ' The log folder is resolved from the program's base directory, not from the current
            ' directory.
            Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log")
            SyncLock s_lock
                Directory.CreateDirectory(folder)
                ' Each entry starts with a timestamp and the bracketed title. Text that contains
                ' newlines, such as an exception's ToString, spans several lines.
                File.AppendAllText(Path.Combine(folder, argFile), Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & " [" & argTitle & "] " & argText & Environment.NewLine)
            End SyncLock
        End Sub

    End Class

End Namespace
