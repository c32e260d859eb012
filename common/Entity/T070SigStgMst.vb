Imports Byd.Connection

Namespace Entity

    ''' <summary>Settings lists: group (SIG_KBN) and key (SIG_CD) with their constants.</summary>
    Public NotInheritable Class T070SigStgMst

        ''' <summary>The setting of group argKbn and key argCd, or Nothing when there is none.</summary>
        Public Shared Function FindByPrimaryKey(ByVal argKbn As String, ByVal argCd As String) As DataRow
            Dim dt As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T070SigStgMst WHERE SIG_KBN = :sig_kbn AND SIG_CD = :sig_cd")
                q.SetString("sig_kbn", argKbn)
                q.SetString("sig_cd", argCd)
                q.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Return dt.Rows(0)
        End Function

        ''' <summary>All settings of group argKbn, ordered by key.</summary>
        Public Shared Function GetCodeList(ByVal argKbn As String) As DataTable
            Dim dt As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T070SigStgMst WHERE SIG_KBN = :sig_kbn ORDER BY SIG_CD")
                q.SetString("sig_kbn", argKbn)
                q.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

End Namespace
