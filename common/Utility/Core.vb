Namespace Utility

    ''' <summary>Conversions of values that may be Nothing or DBNull.</summary>
    Public NotInheritable Class Core

        ''' <summary>The value as a string, or argDefault when it is Nothing or DBNull.</summary>
        Public Shared Function ReplaceNullValueAsString(ByVal argValue As Object, ByVal argDefault As String) As String
            If argValue Is Nothing OrElse IsDBNull(argValue) Then
                Return argDefault
            End If
            Return argValue.ToString()
        End Function

        ''' <summary>The value as a whole number, or argDefault when it is empty or not a number.</summary>
        Public Shared Function ReplaceNullValueAsLong(ByVal argValue As Object, ByVal argDefault As Long) As Long
            Dim number As Decimal
            If Decimal.TryParse(ReplaceNullValueAsString(argValue, String.Empty).Trim(), number) Then
                Return CLng(Math.Truncate(number))
            End If
            Return argDefault
        End Function

    End Class

End Namespace
