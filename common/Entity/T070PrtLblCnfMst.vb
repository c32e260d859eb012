Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' Label types (送り状種別) of a member, PC, group and user. Each label type is read in its
    ''' latest version (the highest comprint_eda_no).
    ''' </summary>
    Public NotInheritable Class T070PrtLblCnfMst

        ''' <summary>Every label type of the logged-in user, ordered by comprint_no.</summary>
        Public Shared Function SelectPrintNoDropDownItems() As DataTable
            Return SelectLabelTypes(Nothing, String.Empty, False)
        End Function

        ''' <summary>
        ''' The label types of the ids in argData (the logged-in ones where not set). argPrintNo
        ''' non-empty limits to that label type; argMatchData keeps only label types whose mail
        ''' type, cash on delivery, registration and cold type are open (empty) or equal the data's.
        ''' </summary>
        Public Shared Function SelectPrintNoDropDownItems(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argPrintNo As String, ByVal argMatchData As Boolean) As DataTable
            Return SelectLabelTypes(argData, argPrintNo, argMatchData)
        End Function

        ''' <summary>All columns of the label types of the ids in argData (Nothing: the logged-in ones); argPrintNo "" for all.</summary>
        Public Shared Function GetPrintNoData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argPrintNo As String) As DataTable
            Return SelectLabelTypes(argData, argPrintNo, False)
        End Function

        Private Shared Function SelectLabelTypes(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argPrintNo As String, ByVal argMatchData As Boolean) As DataTable
            Dim memberId As String = SystemContext.ComMemberID
            Dim pcId As String = SystemContext.ComPcID
            Dim groupId As String = SystemContext.LoginGroupID
            Dim userId As String = SystemContext.LoginUserID
            If argData IsNot Nothing Then
                memberId = IdOrDefault(argData.Head.com_member_id, memberId)
                pcId = IdOrDefault(argData.Head.com_pc_id, pcId)
                groupId = IdOrDefault(argData.Head.login_group_id, groupId)
                userId = IdOrDefault(argData.Head.login_user_id, userId)
            End If

            Dim sql As New Text.StringBuilder
            sql.AppendLine(" SELECT M.* FROM T070PrtLblCnfMst AS M ")
            sql.AppendLine(" WHERE M.com_member_id = :com_member_id ")
            sql.AppendLine(" AND M.com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND M.login_group_id = :login_group_id ")
            sql.AppendLine(" AND M.login_user_id = :login_user_id ")
            sql.AppendLine(" AND M.comprint_eda_no = (SELECT MAX(E.comprint_eda_no) FROM T070PrtLblCnfMst AS E ")
            sql.AppendLine("   WHERE E.com_member_id = M.com_member_id AND E.com_pc_id = M.com_pc_id ")
            sql.AppendLine("   AND E.login_group_id = M.login_group_id AND E.login_user_id = M.login_user_id ")
            sql.AppendLine("   AND E.comprint_no = M.comprint_no) ")
            If Not String.IsNullOrEmpty(argPrintNo) Then
                sql.AppendLine(" AND M.comprint_no = :comprint_no ")
            End If
            Dim matches As New Dictionary(Of String, String)
            If argMatchData AndAlso argData IsNot Nothing Then
                Dim values As New Dictionary(Of String, String) From {
                    {"yubin_sbt", argData.Head.yubin_sbt},
                    {"daibiki_sbt", argData.Head.daibiki_sbt},
                    {"kakitome_security_sbt", argData.Head.kakitome_security_sbt},
                    {"horei_sbt", argData.Head.horei_sbt}}
                For Each value As KeyValuePair(Of String, String) In values
                    ' An empty column allows any value, and an empty data value matches any column.
                    If Not String.IsNullOrEmpty(value.Value) Then
                        matches(value.Key) = value.Value
                        sql.AppendLine(" AND (IFNULL(M." & value.Key & ", '') = '' OR M." & value.Key & " = :" & value.Key & ") ")
                    End If
                Next
            End If
            sql.AppendLine(" ORDER BY M.comprint_no ")

            Dim dt As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                q.SetString("com_member_id", memberId)
                q.SetString("com_pc_id", pcId)
                q.SetString("login_group_id", groupId)
                q.SetString("login_user_id", userId)
                If Not String.IsNullOrEmpty(argPrintNo) Then
                    q.SetString("comprint_no", argPrintNo)
                End If
                For Each match As KeyValuePair(Of String, String) In matches
                    q.SetString(match.Key, match.Value)
                Next
                q.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>The id, or argDefault when it is empty or blank.</summary>
        Friend Shared Function IdOrDefault(ByVal argValue As String, ByVal argDefault As String) As String
            If String.IsNullOrEmpty(argValue) OrElse argValue.Trim().Length = 0 Then
                Return argDefault
            End If
            Return argValue
        End Function

    End Class

End Namespace
