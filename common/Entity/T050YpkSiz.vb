Imports Byd.Connection

Namespace Entity

    ''' <summary>Parcel sizes and the cold-storage range (01 normal, 02 chilled, 03 frozen) each belongs to.</summary>
    Public NotInheritable Class T050YpkSiz

        ''' <summary>
        ''' The sizes of range argYpkSizRngCod valid today: VALUE the size division, TEXT its name
        ''' from code list 商品サイズ区分 ("" when it has none). Both columns are String.
        ''' </summary>
        Public Shared Function FindByPrimaryKey(ByVal argYpkSizRngCod As String) As DataTable
            Dim sql As New Text.StringBuilder
            sql.AppendLine(" SELECT S.YpkSizDiv AS [VALUE], IFNULL(M.code_nm, '') AS [TEXT] ")
            sql.AppendLine(" FROM T050YpkSiz AS S ")
            sql.AppendLine(" LEFT JOIN T070CodMst AS M ON M.syscode1 = '商品サイズ区分' AND M.code_no = S.YpkSizDiv ")
            sql.AppendLine(" WHERE S.YpkSizRngCod = :rng_cod ")
            sql.AppendLine(" AND S.SysDelFlg = '0' ")
            sql.AppendLine(" AND :today BETWEEN S.RcdAplSttYmd AND S.RcdAplTmtYmd ")
            sql.AppendLine(" ORDER BY S.YpkSizDiv ")

            Dim dt As New DataTable
            dt.Columns.Add("VALUE", GetType(String))
            dt.Columns.Add("TEXT", GetType(String))
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                q.SetString("rng_cod", If(argYpkSizRngCod, String.Empty))
                q.SetString("today", Date.Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture))
                q.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

End Namespace
