Imports Byd.Connection

Namespace Entity

    ''' <summary>Postal codes and whether the number is a post-office box.</summary>
    Public NotInheritable Class T021PostalCodeList

        ''' <summary>The row of postal code argZip (BEsPrvMilBoxDiv); empty when it is unknown.</summary>
        Public Shared Function SelectDataFromPostalCode(ByVal argZip As String) As DataTable
            Dim dt As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T021PostalCodeList WHERE PstCod = :pst_cod")
                q.SetString("pst_cod", argZip)
                q.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

End Namespace
