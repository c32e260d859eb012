Namespace Forms

    ''' <summary>
    ''' 日付選択ダイアログ。OK またはカレンダーでの日付クリックで SelectDate を設定して
    ''' DialogResult.OK で閉じる。キャンセルは DialogResult.Cancel。
    ''' </summary>
    Public Class SubDateForm
        Inherits Form

        ''' <summary>
        ''' Because MaxSelectionCount is 1, SelectionStart is always the single day the user picked.
        ''' </summary>
        Private ReadOnly calendar As MonthCalendar
        Private ReadOnly btnOK As Button
        Private ReadOnly btnCancel As Button
        ''' <summary>
        ''' Keeps its default value until SelectAndClose runs, so SelectDate means something only
        ''' after the dialog returned OK.
        ''' </summary>
        Private m_SelectDate As Date

        Public Sub New()
            calendar = New MonthCalendar
            calendar.Name = "calendar"
            calendar.MaxSelectionCount = 1
            calendar.Location = New Point(9, 9)

            ' The layout is taken from the calendar's own size, with 9-pixel margins. The OK
            ' button spans Right-166 to Right-86 and Cancel spans Right-80 to Right, so the two
            ' 80-wide buttons end flush with the calendar and sit 6 pixels apart.
            Dim buttonTop As Integer = calendar.Bottom + 9
            btnOK = New Button
            btnOK.Name = "btnOK"
            btnOK.Text = "OK"
            btnOK.Size = New Size(80, 26)
            btnOK.Location = New Point(calendar.Right - 80 * 2 - 6, buttonTop)

            btnCancel = New Button
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "キャンセル"
            ' This DialogResult closes the modal dialog as Cancel without any handler, and
            ' m_SelectDate is left untouched.
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.Size = New Size(80, 26)
            btnCancel.Location = New Point(calendar.Right - 80, buttonTop)

            Text = "日付選択"
            ' The width adds a 9-pixel right margin, and the height adds the 26-pixel button row
            ' plus a 9-pixel bottom margin.
            ClientSize = New Size(calendar.Right + 9, buttonTop + 26 + 9)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            Controls.Add(calendar)
            Controls.Add(btnOK)
            Controls.Add(btnCancel)
            AcceptButton = btnOK
            CancelButton = btnCancel

            ' Both the OK click and a day click on the calendar go to the same handler, so picking
            ' a day closes the dialog without pressing OK.
            AddHandler btnOK.Click, AddressOf SelectAndClose
            AddHandler calendar.DateSelected, AddressOf SelectAndClose
        End Sub

        ''' <summary>選択された日付 (OK で閉じたときに有効)</summary>
        Public ReadOnly Property SelectDate As Date
            Get
                Return m_SelectDate
            End Get
        End Property

        Private Sub SelectAndClose(ByVal sender As Object, ByVal e As EventArgs)
            ' .Date drops any time part, so callers always get midnight of the chosen day.
            m_SelectDate = calendar.SelectionStart.Date
            DialogResult = DialogResult.OK
            Close()
        End Sub

    End Class

End Namespace
