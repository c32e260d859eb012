Imports Byd.Connection

Namespace Entity

    ''' <summary>Dispatch setting of a member's PC and user.</summary>
    Public NotInheritable Class T070PodStg

        ''' <summary>The dispatch settings (hasso_kbn) of the member's PC and user.</summary>
        Public Shared Function GetPodStgList(ByVal argMemberId As String, ByVal argPcId As String, ByVal argUserId As String) As DataTable
            Dim dt As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T070PodStg WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id AND login_user_id = :login_user_id")
                q.SetString("com_member_id", argMemberId)
                q.SetString("com_pc_id", argPcId)
                q.SetString("login_user_id", argUserId)
                q.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

End Namespace
