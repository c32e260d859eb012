Imports System.Configuration

Namespace Configuration

    ''' <summary>
    ''' The login and machine settings of the client, read from the program's App.config. Each
    ''' property reads the settings on first use, so the context answers before Initialize is called.
    ''' </summary>
    Public NotInheritable Class SystemContext

        ''' <summary>
        ''' Holds the eight settings once Initialize has read them all. It stays Nothing until then,
        ''' and Setting treats Nothing as the cue to call Initialize.
        ''' </summary>
        Private Shared s_settings As Dictionary(Of String, String)
        ''' <summary>
        ''' Cache for MemberDic. Initialize clears it, so the next MemberDic read queries the member
        ''' row again.
        ''' </summary>
        Private Shared s_memberDic As MemberDictionary

        ''' <summary>Reads the settings; False when one of them is missing.</summary>
        Public Shared Function Initialize() As Boolean
            ' Built apart from s_settings and stored there only after every key is found, so a
            ' failed read leaves the earlier settings (or Nothing) in place.
            Dim settings As New Dictionary(Of String, String)
            For Each key As String In {"ComMemberID", "ComPcID", "LoginUserID", "LoginUserNM", "LoginGroupID", "LoginGroupNM", "MachineId", "SQLType"}
                Dim value As String = ConfigurationManager.AppSettings(key)
                ' AppSettings gives Nothing only for a key absent from the config; a key present
                ' with an empty value counts as found.
                If value Is Nothing Then
                    Return False
                End If
                settings(key) = value
            Next
            s_settings = settings
            s_memberDic = Nothing
            Return True
        End Function

        Private Shared Function Setting(ByVal argKey As String) As String
            ' The first read of any property initializes lazily. While a key is missing, every
            ' property returns "", and because s_settings stays Nothing, Initialize is tried again
            ' on each later read.
            If s_settings Is Nothing AndAlso Not Initialize() Then
                Return String.Empty
            End If
            ' Every caller passes one of the keys Initialize stores, so the lookup finds it.
            Return s_settings(argKey)
        End Function

        Public Shared ReadOnly Property ComMemberID As String
            Get
                Return Setting("ComMemberID")
            End Get
        End Property

        Public Shared ReadOnly Property ComPcID As String
            Get
                Return Setting("ComPcID")
            End Get
        End Property

        Public Shared ReadOnly Property LoginUserID As String
            Get
                Return Setting("LoginUserID")
            End Get
        End Property

        Public Shared ReadOnly Property LoginUserNM As String
            Get
                Return Setting("LoginUserNM")
            End Get
        End Property

        Public Shared ReadOnly Property LoginGroupID As String
            Get
                Return Setting("LoginGroupID")
            End Get
        End Property

        Public Shared ReadOnly Property LoginGroupNM As String
            Get
                Return Setting("LoginGroupNM")
            End Get
        End Property

        Public Shared ReadOnly Property MachineId As String
            Get
                Return Setting("MachineId")
            End Get
        End Property

        Public Shared ReadOnly Property SysInfo As SystemInformation
            Get
                ' Val reads the leading number of the text and gives 0 for "" or non-numeric text.
                ' For example, "1" gives SQLType 1 and "abc" gives 0. A new object is made on each
                ' read.
                Return New SystemInformation(CInt(Val(Setting("SQLType"))))
            End Get
        End Property

        ''' <summary>The logged-in member's settings row, read once.</summary>
        Public Shared ReadOnly Property MemberDic As MemberDictionary
            Get
                ' Read once per initialization. The query runs again only after Initialize resets
                ' the cache.
                If s_memberDic Is Nothing Then
                    Dim dt As DataTable = Entity.T070MemberFarDic.SelectMemberFarDicData()
                    ' With no member row, the flag stays "0".
                    Dim flag As String = "0"
                    If dt.Rows.Count > 0 Then
                        flag = Utility.DBHelper.GetString(dt.Rows(0)("FrzUtlPbyFlg"))
                    End If
                    ' Later reads return this same instance until Initialize clears it.
                    s_memberDic = New MemberDictionary(flag)
                End If
                Return s_memberDic
            End Get
        End Property

        Public NotInheritable Class SystemInformation
            ''' <summary>0: the local Access-style database; otherwise SQL Server.</summary>
            Public ReadOnly SQLType As Integer

            ''' <summary>
            ''' Friend, so outside this assembly the object is obtained only through SysInfo.
            ''' </summary>
            Friend Sub New(ByVal argSQLType As Integer)
                SQLType = argSQLType
            End Sub
        End Class

        Public NotInheritable Class MemberDictionary
            ''' <summary>"0" when the member may not send frozen parcels.</summary>
            Public ReadOnly FrzUtlPbyFlg As String

            ''' <summary>
            ''' Friend, so outside this assembly the object is obtained only through MemberDic.
            ''' </summary>
            Friend Sub New(ByVal argFrzUtlPbyFlg As String)
                FrzUtlPbyFlg = argFrzUtlPbyFlg
            End Sub
        End Class

    End Class

End Namespace
