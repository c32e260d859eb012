Namespace Controls

    ''' <summary>
    ''' コード一覧を表示するコンボボックス。項目は String 型の VALUE 列 (値) と TEXT 列 (表示) を
    ''' 持つ DataTable として DataSource に設定される。
    ''' </summary>
    Public Class DropDown
        Inherits ComboBox
        Implements IControlEx

        ''' <summary>
        ''' The type "Mono.Runtime" resolves only under Mono, so this is True there and False on
        ''' .NET Framework. It is checked once, when the class is first used.
        ''' </summary>
        Private Shared ReadOnly s_IsMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

#Region "プロパティ"

        ''' <summary>T070CodMst の syscode1 (コード一覧の名前)。前後の空白は検索時に除く。</summary>
        Public Property KBN_NAME As String

        Public Property Group As String

        Public Property GuideText As String

        Public Property CanCustomilze As Boolean

        ''' <summary>フォーカスがある間の背景色</summary>
        Public Property FocusColor As Color

        ''' <summary>フォーカスがない間の背景色</summary>
        Public Property BgColor As Color

        Public Property IsRequired As Boolean

        ''' <summary>
        ''' 選択中の値 (SelectedValue)。設定は DataSource が設定済みのときだけ反映される。
        ''' </summary>
        Public Property Value As Object
            Get
                ' Reads through the Shadows SelectedValue below, which returns the base value.
                Return SelectedValue
            End Get
            Set(ByVal value As Object)
                ' Before SetItems binds a DataSource, a set is silently ignored, so assign Value
                ' after the items are set.
                If DataSource IsNot Nothing Then
                    SelectedValue = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' 選択中の値。一覧にない値を設定すると未選択 (SelectedIndex = -1、SelectedValue = Nothing)
        ''' になる。.NET Framework の動作で、Mono の ComboBox は先頭を選択してしまうため合わせる。
        ''' </summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(ByVal value As Object)
                ' Unbound lists keep the base ComboBox behaviour.
                If DataSource Is Nothing Then
                    MyBase.SelectedValue = value
                    Return
                End If
                Dim index As Integer = -1
                ' Linear scan comparing each item's ValueMember value with Object.Equals, so types
                ' must match. VALUE is a String column, so setting the Integer 1 finds nothing and
                ' clears the selection. Items added with a Nothing key hold DBNull, which Nothing
                ' does not match.
                For i As Integer = 0 To Items.Count - 1
                    If Object.Equals(FilterItemOnProperty(Items(i), ValueMember), value) Then
                        index = i
                        Exit For
                    End If
                Next
                ' Goes through the Shadows SelectedIndex, so the -1 for "not found" also sticks on
                ' Mono.
                SelectedIndex = index
            End Set
        End Property

        ''' <summary>
        ''' 選択位置。-1 で未選択になる。Mono の ComboBox はデータ連結中に 1 以上から -1 にすると
        ''' 先頭 (0) に戻してしまうため、Mono では先に 0 を経由する。
        ''' </summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                ' Example: on Mono with item 2 selected, setting -1 first moves to 0 and then to
                ' -1. On .NET, or when item 0 is already selected, only the final assignment runs.
                If value = -1 AndAlso s_IsMono AndAlso DataSource IsNot Nothing AndAlso MyBase.SelectedIndex > 0 Then
                    MyBase.SelectedIndex = 0
                End If
                MyBase.SelectedIndex = value
            End Set
        End Property

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property

#End Region

#Region "項目設定"

        ''' <summary>
        ''' T070CodMst の KBN_NAME の一覧を sort_no, code_no 順で設定する。
        ''' </summary>
        ''' <param name="argBlank">True のとき先頭に空白の項目 (値 "") を加える。</param>
        ''' <param name="argWhere">追加の条件。そのまま WHERE 句に付け足す (例 "and code_no &lt;&gt; '1'")。</param>
        Public Sub SetItems(ByVal argBlank As Boolean, Optional ByVal argWhere As String = "")
            ' Ties in sort_no fall back to code_no order.
            SetCodeItems(argBlank, argWhere, " ORDER BY sort_no, code_no")
        End Sub

        ''' <summary>
        ''' SetItems(Boolean, String) と同じ一覧をシステムコード (code_no) 順で設定する。
        ''' </summary>
        Public Sub SetItems_SysCodSort(ByVal argBlank As Boolean, ByVal argWhere As String)
            SetCodeItems(argBlank, argWhere, " ORDER BY code_no")
        End Sub

        ''' <summary>指定された項目を追加された順で設定する。</summary>
        Public Sub SetItems(ByVal argItems As DropDownItems)
            Dim table As DataTable = CreateItemTable()
            For Each item As KeyValuePair(Of String, String) In argItems.Items
                ' A Nothing key is stored as DBNull. Rows keep the order in which they were added.
                table.Rows.Add(If(item.Key Is Nothing, DBNull.Value, CObj(item.Key)), item.Value)
            Next
            BindItems(table)
        End Sub

        Private Sub SetCodeItems(ByVal argBlank As Boolean, ByVal argWhere As String, ByVal argOrderBy As String)
            Dim table As DataTable = CreateItemTable()
            If argBlank Then
                ' The blank row has value "", so Value = "" selects it.
                table.Rows.Add(String.Empty, String.Empty)
            End If

            ' Only syscode1 is a parameter. argWhere and argOrderBy are pasted into the text as
            ' given, so argWhere must begin with its own AND.
            Dim sql As String = "SELECT code_no AS [VALUE], code_nm AS [TEXT] FROM T070CodMst" _
                & " WHERE syscode1 = :syscode1 " & argWhere & argOrderBy
            ' DataAccess はスレッドごとの共有接続 (トランザクション中のこともある) なので閉じない。
            Using q As Byd.Connection.PreparedQuery = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql)
                ' VB's Trim removes surrounding spaces and turns Nothing into "".
                q.SetString("syscode1", Trim(KBN_NAME))
                q.Fill(table)
            End Using
            BindItems(table)
        End Sub

        Private Shared Function CreateItemTable() As DataTable
            ' Both columns are String, so values passed to SelectedValue must be Strings to match.
            Dim table As New DataTable
            table.Columns.Add("VALUE", GetType(String))
            table.Columns.Add("TEXT", GetType(String))
            Return table
        End Function

        ''' <summary>項目を設定し、項目があれば先頭を選択する。</summary>
        Private Sub BindItems(ByVal argTable As DataTable)
            ' The members are set before DataSource so the binding uses these columns as soon as
            ' the table is attached.
            ValueMember = "VALUE"
            DisplayMember = "TEXT"
            DataSource = argTable
            ' An empty table leaves nothing selected. Otherwise the first row is chosen, which is
            ' the blank row when argBlank was True.
            If Items.Count > 0 Then
                SelectedIndex = 0
            End If
        End Sub

#End Region

#Region "フォーカス"

        Public Sub SetFocus() Implements IControlEx.SetFocus
            Focus()
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' FocusColor and BgColor stay Color.Empty unless they are set.
            BackColor = FocusColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            BackColor = BgColor
            MyBase.OnLeave(e)
        End Sub

#End Region

    End Class

End Namespace
