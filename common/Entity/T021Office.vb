Imports Byd.Connection

Namespace Entity

    ''' <summary>Post offices.</summary>
    Public Class T021Office

        ''' <summary>The office argCorCod / argOBsCod (AllPfcCod, CtyDivWadTwnVlgCod, ...); empty when there is none.</summary>
        Public Function GetT021OfficeData(ByVal argCorCod As String, ByVal argOBsCod As String) As DataTable
            ' A new table each call. It stays empty when no office matches, so callers check
            ' Rows.Count before reading Rows(0).
            Dim dt As New DataTable
            ' Matches on both codes together. Each code is a bound parameter, not text pasted into
            ' the SQL.
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T021Office WHERE LbrCorCod = :cor_cod AND LbrOBsCod = :obs_cod")
                q.SetString("cor_cod", argCorCod)
                q.SetString("obs_cod", argOBsCod)
                q.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

End Namespace
