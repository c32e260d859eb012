' Stand-in for the outside data-access library Byd.Connection, which cannot be had here. It keeps
' the members the program calls and runs them on a SQLite file through Mono.Data.Sqlite. The file
' is named by the appSettings key "DatabaseFile" ("|DataDirectory|" means the program's folder
' unless the AppDomain sets DataDirectory). The client's own database is an Access file, so the
' Access functions its SQL uses, Format(value, fmt) and now(), are registered as SQLite functions.
Imports System.Configuration
Imports Mono.Data.Sqlite

Namespace Byd.Connection

    ''' <summary>
    ''' One connection per thread, handed out by GetInstance. It opens on first use and again after
    ''' Close or Dispose. After BeginTransaction the instance stays in transaction mode: Commit and
    ''' Rollback end the current unit of work and the next one begins at once, until Close or
    ''' Dispose, which roll back what was not committed.
    ''' </summary>
    Public Class DataAccess
        Implements IDisposable

        <ThreadStatic> Private Shared s_instance As DataAccess

        Private m_connection As SqliteConnection
        Private m_transaction As SqliteTransaction
        Private m_inTransaction As Boolean

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(AccessFormatFunction))
            SqliteFunction.RegisterFunction(GetType(AccessNowFunction))
        End Sub

        Public Shared Function GetInstance() As DataAccess
            If s_instance Is Nothing Then
                s_instance = New DataAccess
            End If
            Return s_instance
        End Function

        Friend ReadOnly Property Connection As SqliteConnection
            Get
                If m_connection Is Nothing Then
                    m_connection = New SqliteConnection("Data Source=" & ConfigurationManager.AppSettings("DatabaseFile"))
                    m_connection.Open()
                End If
                If m_inTransaction AndAlso m_transaction Is Nothing Then
                    m_transaction = m_connection.BeginTransaction()
                End If
                Return m_connection
            End Get
        End Property

        Friend ReadOnly Property Transaction As SqliteTransaction
            Get
                Return m_transaction
            End Get
        End Property

        Public Sub BeginTransaction()
            m_inTransaction = True
            Dim open As SqliteConnection = Connection
        End Sub

        Public Sub Commit()
            If m_transaction IsNot Nothing Then
                m_transaction.Commit()
                m_transaction = Nothing
            End If
        End Sub

        Public Sub Rollback()
            If m_transaction IsNot Nothing Then
                m_transaction.Rollback()
                m_transaction = Nothing
            End If
        End Sub

        Public Sub Close()
            m_inTransaction = False
            Rollback()
            If m_connection IsNot Nothing Then
                m_connection.Dispose()
                m_connection = Nothing
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function CreatePreparedQuery(ByVal sql As String) As PreparedQuery
            Return New PreparedQuery(Me, sql)
        End Function

    End Class

    ''' <summary>Access's Format(value, fmt) for dates: yyyy, mm (month), dd, hh, nn (minutes), ss.</summary>
    <SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class AccessFormatFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim value As DateTime
            If Not DateTime.TryParse(Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, value) Then
                Return Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture)
            End If
            Dim format As String = Convert.ToString(args(1)).ToLowerInvariant().Replace("m", "M").Replace("n", "m").Replace("h", "H")
            Return value.ToString(format, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>Access's now(): the current date and time.</summary>
    <SqliteFunction(Name:="now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class AccessNowFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
