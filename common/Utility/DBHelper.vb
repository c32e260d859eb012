Namespace Utility

    ''' <summary>Reads column values, giving an empty string, zero or Date.MinValue for Nothing, DBNull and text that does not convert.</summary>
    Public NotInheritable Class DBHelper

        ''' <summary>
        ''' Nothing and DBNull both become an empty string, and any other value becomes its ToString
        ''' text.
        ''' </summary>
        Public Shared Function GetString(ByVal argValue As Object) As String
            Return Core.ReplaceNullValueAsString(argValue, String.Empty)
        End Function

        ''' <summary>
        ''' A failed TryParse leaves number at 0, so " 12.5 " gives 12.5 and "abc" gives 0. Parsing
        ''' uses the current culture.
        ''' </summary>
        Public Shared Function GetDecimal(ByVal argValue As Object) As Decimal
            Dim number As Decimal
            Decimal.TryParse(GetString(argValue).Trim(), number)
            Return number
        End Function

        ''' <summary>
        ''' Text with a fraction, such as "12.5", fails Integer.TryParse and gives 0.
        ''' </summary>
        Public Shared Function GetInt(ByVal argValue As Object) As Integer
            Dim number As Integer
            Integer.TryParse(GetString(argValue).Trim(), number)
            Return number
        End Function

        Public Shared Function GetDateTime(ByVal argValue As Object) As Date
            ' A value that is already a Date is returned as is, with no round trip through text.
            If TypeOf argValue Is Date Then
                Return CDate(argValue)
            End If
            Dim value As Date
            If Date.TryParse(GetString(argValue).Trim(), value) Then
                Return value
            End If
            ' Text that does not parse, including an empty string, gives Date.MinValue.
            Return Date.MinValue
        End Function

    End Class

End Namespace
