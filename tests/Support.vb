Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports Mono.Data.Sqlite

' The screens share one display and the database setting is the AppDomain's, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh database made from db/*.sql in a temporary folder; the program's DatabaseFile setting
''' (|DataDirectory|LabelPrint.db) points at it for as long as the test runs.
''' </summary>
Friend NotInheritable Class TestDb

    Private ReadOnly m_file As String

    Public Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "bulkupd-tests")
        Directory.CreateDirectory(folder)
        AppDomain.CurrentDomain.SetData("DataDirectory", folder)
        m_file = Path.Combine(folder, "LabelPrint.db")
        File.Delete(m_file)
        For Each part As String In {"schema", "master", "sample"}
            Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db", part & ".sql")))
        Next
    End Sub

    Public Sub Execute(ByVal sql As String)
        Using connection As New SqliteConnection("Data Source=" & m_file)
            connection.Open()
            Using command As SqliteCommand = connection.CreateCommand()
                command.CommandText = sql
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Query(ByVal sql As String) As DataTable
        Dim table As New DataTable
        Using connection As New SqliteConnection("Data Source=" & m_file)
            Using adapter As New SqliteDataAdapter(sql, connection)
                adapter.Fill(table)
            End Using
        End Using
        Return table
    End Function

    ''' <summary>Registers these shipments, and only these, for the screen.</summary>
    Public Sub Register(ByVal ParamArray kanriNos() As String)
        Execute("DELETE FROM T070WrkTblFwdDat; " & String.Join(" ", kanriNos.Select(Function(k, i) String.Format("INSERT INTO T070WrkTblFwdDat VALUES ('MACHINE01', '420107H02P01V02', {0}, '{1}');", i + 1, k))))
    End Sub

    ''' <summary>The columns of every shipment, joined over the three tables, ordered by kanri_no.</summary>
    Public Function Shipments() As DataTable
        Return Query("SELECT * FROM T070DpcPlnTrxHer_1 JOIN T070DpcPlnTrxHer_2 USING (kanri_no) JOIN T070DpcPlnTrxHer_3 USING (kanri_no) ORDER BY kanri_no")
    End Function

End Class

''' <summary>Runs a screen on a thread of its own, as the program's UI thread, and rethrows what fails there.</summary>
Friend Module Ui

    Public Sub Run(ByVal action As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               Try
                                                   action()
                                               Catch ex As Exception
                                                   failure = ExceptionDispatchInfo.Capture(ex)
                                               End Try
                                           End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then
            failure.Throw()
        End If
    End Sub

    ''' <summary>Opens the screen as the program starts it.</summary>
    Public Function OpenScreen() As DeliveryOptionsForm
        Dim form As New DeliveryOptionsForm()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Presses 更新, answers its dialogs in turn and returns their texts.</summary>
    Public Function PressUpdate(ByVal form As DeliveryOptionsForm, ByVal ParamArray answers() As DialogResult) As List(Of String)
        Using d As New Dialogs(answers)
            form.btnUpdate.PerformClick()
            Return d.Messages
        End Using
    End Function

End Module

''' <summary>
''' Answers the dialogs the screen opens while it runs on this thread: each message box gets the
''' next queued answer and its text is recorded; a date dialog gets the given date and OK.
''' </summary>
Friend NotInheritable Class Dialogs
    Implements IDisposable

    Private Shared ReadOnly s_text As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    Private ReadOnly m_timer As New Timer With {.Interval = 30}
    Private ReadOnly m_answers As Queue(Of DialogResult)
    Public ReadOnly Messages As New List(Of String)
    Public PickDate As Date

    Public Sub New(ByVal ParamArray answers() As DialogResult)
        m_answers = New Queue(Of DialogResult)(answers)
        AddHandler m_timer.Tick, AddressOf Answer
        m_timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not form.Visible OrElse form.DialogResult <> DialogResult.None Then
                Continue For
            End If
            If s_text.DeclaringType.IsInstanceOfType(form) Then
                Messages.Add(CStr(s_text.GetValue(form)))
                form.DialogResult = If(m_answers.Count > 0, m_answers.Dequeue(), DialogResult.Cancel)
            ElseIf TypeOf form Is Z01I01V01.Forms.SubDateForm Then
                CType(form.Controls.Find("calendar", True)(0), MonthCalendar).SetDate(PickDate)
                CType(form.Controls.Find("btnOK", True)(0), Button).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Dispose()
    End Sub

End Class
