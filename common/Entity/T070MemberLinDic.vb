Imports Byd.Connection

Namespace Entity

    ''' <summary>Branch link of a member's PC and user: 1 branch direct, 2 nationwide.</summary>
    Public NotInheritable Class T070MemberLinDic

        ''' <summary>The link of the member's PC and user (siten_ren_kahi_kbn, lin_shop_cop_cd, lin_shop_cd), or Nothing.</summary>
        Public Shared Function GetMemberLinDic(ByVal argMemberId As String, ByVal argPcId As String, ByVal argUserId As String) As DataRow
            Dim dt As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T070MemberLinDic WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id AND login_user_id = :login_user_id")
                q.SetString("com_member_id", argMemberId)
                q.SetString("com_pc_id", argPcId)
                q.SetString("login_user_id", argUserId)
                q.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Return dt.Rows(0)
        End Function

    End Class

End Namespace
