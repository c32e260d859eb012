Namespace Utility

    ''' <summary>Literals for SQL that callers build as text.</summary>
    Public NotInheritable Class SqlHelper

        ''' <summary>
        ''' The value as an SQL literal: quoted with single quotes doubled, unquoted when argNumeric is
        ''' True, and NULL for Nothing, DBNull, and for an empty string when argEmptyAsNull is True.
        ''' </summary>
        Public Shared Function GetSqlCharForString(ByVal argValue As Object, Optional ByVal argNumeric As Boolean = False, Optional ByVal argEmptyAsNull As Boolean = False) As String
            If argValue Is Nothing OrElse IsDBNull(argValue) Then
                Return "NULL"
            End If
            Dim text As String = Convert.ToString(argValue, Globalization.CultureInfo.InvariantCulture)
            If argEmptyAsNull AndAlso text.Length = 0 Then
                Return "NULL"
            End If
            If argNumeric Then
                Return text
            End If
            Return "'" & text.Replace("'", "''") & "'"
        End Function

        ''' <summary>Today as a yyyyMMdd literal, the form the date columns hold.</summary>
        Public Shared Function ConvertSqlDate() As String
            Return GetSqlCharForString(Date.Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture))
        End Function

    End Class

End Namespace
