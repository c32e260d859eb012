Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>Member settings.</summary>
    Public NotInheritable Class T070MemberFarDic

        ''' <summary>The logged-in member's settings row (opt_fix_dat_kbn, FrzUtlPbyFlg); empty when there is none.</summary>
        Public Shared Function SelectMemberFarDicData() As DataTable
            Dim dt As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T070MemberFarDic WHERE com_member_id = :com_member_id")
                q.SetString("com_member_id", SystemContext.ComMemberID)
                q.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

End Namespace
