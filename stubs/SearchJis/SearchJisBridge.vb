' Stand-in for the native address / JIS-code search engine behind jp.pelrora.LabelPrintClient.
' Z01I01V01.SearchJisBridge, which can't be had here. Instead of the engine's postal data it reads
' a small table, SearchJis.txt, next to this assembly (or in the program's base folder): one line
' per address prefix, "address prefix<TAB>11-digit JIS code" (2-digit prefecture, 3-digit city,
' 6-digit town), UTF-8. Blank lines and lines starting with "#" are skipped. An address is matched
' to the longest prefix in the table. The postal-code (Zip) side only opens and closes the table.
Imports System.IO
Imports System.Text

Namespace jp.pelrora.LabelPrintClient.Z01I01V01

    ''' <summary>
    ''' Address to JIS code lookup. Init loads the table (0, or -1 when the file can't be read),
    ''' GetJis looks an address up, Fin releases the table. All members are thread-safe.
    ''' </summary>
    Public NotInheritable Class SearchJisBridge

        Private Const TableFileName As String = "SearchJis.txt"

        Private Shared ReadOnly s_lock As New Object
        ''' <summary>Entries (address prefix, code), longest prefix first; Nothing when not loaded.</summary>
        Private Shared s_table As List(Of KeyValuePair(Of String, String))

        Private Sub New()
        End Sub

        ''' <summary>Opens the postal-code search: loads the table. 0, or -1 when the file can't be read.</summary>
        Public Shared Function ShrJIS_InitZip() As Integer
            Return Load()
        End Function

        ''' <summary>Opens the JIS-code search: loads the table. 0, or -1 when the file can't be read.</summary>
        Public Shared Function ShrJIS_InitJis() As Integer
            Return Load()
        End Function

        ''' <summary>
        ''' Finds the JIS code of the address adr1 &amp; adr2 &amp; adr3 (each trimmed): the code of the
        ''' longest table entry that is a prefix of it. Returns 0 and the 11-digit code in jis; 1 when
        ''' nothing matches and -1 when the table can't be loaded, both with jis = "". The table is
        ''' loaded here if Init wasn't called. tel is not used by the stand-in.
        ''' </summary>
        Public Shared Function ShrJIS_GetJis(ByVal tel As String, ByVal adr1 As String, ByVal adr2 As String, ByVal adr3 As String, ByRef jis As String) As Integer
            jis = String.Empty

            Dim table As List(Of KeyValuePair(Of String, String))
            SyncLock s_lock
                If s_table Is Nothing AndAlso Load() <> 0 Then
                    Return -1
                End If
                table = s_table
            End SyncLock

            Dim address As String = Part(adr1) & Part(adr2) & Part(adr3)
            If address.Length = 0 Then
                Return 1
            End If

            For Each entry As KeyValuePair(Of String, String) In table
                If address.StartsWith(entry.Key, StringComparison.Ordinal) Then
                    jis = entry.Value
                    Return 0
                End If
            Next
            Return 1
        End Function

        ''' <summary>Closes the postal-code search. Always 0.</summary>
        Public Shared Function ShrJIS_FinZip() As Integer
            Return 0
        End Function

        ''' <summary>Closes the JIS-code search and releases the table. Always 0.</summary>
        Public Shared Function ShrJIS_FinJis() As Integer
            SyncLock s_lock
                s_table = Nothing
            End SyncLock
            Return 0
        End Function

        ''' <summary>Ends the engine. Always 0.</summary>
        Public Shared Function ShrJIS_EndZip() As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Reads the table into s_table (replacing what was loaded). 0, or -1 when the file is missing
        ''' or can't be read; the loaded table is then left as it was.
        ''' </summary>
        Private Shared Function Load() As Integer
            Dim path As String = FindTable()
            If path Is Nothing Then
                Return -1
            End If

            Dim lines As String()
            Try
                lines = File.ReadAllLines(path, Encoding.UTF8)
            Catch ex As IOException
                Return -1
            Catch ex As UnauthorizedAccessException
                Return -1
            End Try

            Dim table As New List(Of KeyValuePair(Of String, String))
            For Each line As String In lines
                Dim text As String = line.Trim
                If text.Length = 0 OrElse text.StartsWith("#", StringComparison.Ordinal) Then
                    Continue For
                End If
                Dim cols As String() = text.Split(ControlChars.Tab)
                If cols.Length < 2 Then
                    Continue For
                End If
                Dim prefix As String = cols(0).Trim
                Dim code As String = cols(1).Trim
                If prefix.Length = 0 OrElse code.Length <> 11 OrElse Not code.All(Function(c) c >= "0"c AndAlso c <= "9"c) Then
                    Continue For
                End If
                table.Add(New KeyValuePair(Of String, String)(prefix, code))
            Next
            ' Longest prefix first, so the first match is the most specific one.
            table.Sort(Function(a, b) b.Key.Length.CompareTo(a.Key.Length))

            SyncLock s_lock
                s_table = table
            End SyncLock
            Return 0
        End Function

        ''' <summary>The table file next to this assembly, else in the program's base folder; Nothing if neither exists.</summary>
        Private Shared Function FindTable() As String
            Dim candidates As New List(Of String)
            Dim location As String = GetType(SearchJisBridge).Assembly.Location
            If Not String.IsNullOrEmpty(location) Then
                candidates.Add(Path.Combine(Path.GetDirectoryName(location), TableFileName))
            End If
            candidates.Add(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, TableFileName))
            For Each candidate As String In candidates
                If File.Exists(candidate) Then
                    Return candidate
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function Part(ByVal s As String) As String
            If s Is Nothing Then
                Return String.Empty
            End If
            Return s.Trim
        End Function

    End Class

End Namespace
