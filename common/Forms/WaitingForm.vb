Namespace Forms

    ''' <summary>
    ''' 処理中ダイアログ。表示されると所有画面の ProcessWithWaitingForm を別スレッドで実行し、
    ''' 終了したら True なら DialogResult.OK、False または例外なら DialogResult.Cancel で閉じる。
    ''' </summary>
    ''' <remarks>
    ''' 処理は時間がかかり SetMessage で進捗を知らせるため別スレッドで行う。データアクセスの接続は
    ''' スレッドごとなので、処理側は自スレッドの接続を使う。
    ''' </remarks>
    Public Class WaitingForm
        Inherits Form

        ''' <summary>
        ''' The screen whose ProcessWithWaitingForm runs on the worker thread; this is separate from
        ''' the WinForms Owner property.
        ''' </summary>
        Private ReadOnly m_Owner As BaseSubForm
        Private ReadOnly lblMessage As Label
        Private ReadOnly btnCancel As Button

        Public Sub New(ByVal argOwner As BaseSubForm)
            m_Owner = argOwner

            lblMessage = New Label
            lblMessage.Name = "lblMessage"
            lblMessage.Text = "処理中です。しばらくお待ちください。"
            lblMessage.TextAlign = ContentAlignment.MiddleCenter
            lblMessage.Location = New Point(12, 12)
            lblMessage.Size = New Size(296, 40)

            btnCancel = New Button
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "キャンセル"
            ' Cancel closes the dialog at once, but the background worker keeps running; its later
            ' close attempt is dropped by CloseWith's Visible check or the caught exception.
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.Location = New Point(110, 62)
            btnCancel.Size = New Size(100, 28)

            Text = "処理中"
            ClientSize = New Size(320, 100)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            ' With no title-bar close box, the dialog can close only through Cancel or through the
            ' worker's result.
            ControlBox = False
            ShowInTaskbar = False
            Controls.Add(lblMessage)
            Controls.Add(btnCancel)
        End Sub

        ''' <summary>メッセージを表示する。別スレッドから呼べる。</summary>
        Public Sub SetMessage(ByVal argMessage As String)
            ' The worker thread calls this method, so the update is marshalled to the UI thread
            ' with a blocking Invoke; that call re-enters this method and then takes the direct
            ' path.
            If InvokeRequired Then
                Invoke(New Action(Of String)(AddressOf SetMessage), argMessage)
                Return
            End If
            lblMessage.Text = argMessage
        End Sub

        ''' <summary>キャンセルボタンの有効・無効を切り替える。別スレッドから呼べる。</summary>
        Public Sub SetCancelButtonEnabled(ByVal argEnabled As Boolean)
            If InvokeRequired Then
                Invoke(New Action(Of Boolean)(AddressOf SetCancelButtonEnabled), argEnabled)
                Return
            End If
            btnCancel.Enabled = argEnabled
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            ' The worker starts in OnShown, after the window exists, so the handle that
            ' BeginInvoke needs in RunProcess is already there.
            Dim worker As New System.Threading.Thread(AddressOf RunProcess)
            ' As a background thread, an unfinished process does not keep the program alive when
            ' it exits.
            worker.IsBackground = True
            worker.Start()
        End Sub

        ''' <summary>別スレッドで所有画面の処理を実行し、結果で画面を閉じる。</summary>
        Private Sub RunProcess()
            ' Cancel is the default, so both a False return and an exception close the dialog as
            ' Cancel.
            Dim result As DialogResult = DialogResult.Cancel
            Try
                If m_Owner.ProcessWithWaitingForm(Me) Then
                    result = DialogResult.OK
                End If
            Catch ex As Exception
                ' Logged with argShowMessage False, so no message box is raised from this worker
                ' thread.
                Utility.WriteErrLog.WriteErrLog(ex, False)
            End Try
            Try
                ' BeginInvoke posts the close to the UI thread without making the worker wait.
                BeginInvoke(New Action(Of DialogResult)(AddressOf CloseWith), result)
            Catch ex As InvalidOperationException
                ' キャンセルで既に閉じられ、ハンドルがない
            End Try
        End Sub

        Private Sub CloseWith(ByVal argResult As DialogResult)
            ' If the user already cancelled, the dialog is no longer visible, so the earlier
            ' Cancel result is not overwritten.
            If Visible Then
                DialogResult = argResult
                Close()
            End If
        End Sub

    End Class

End Namespace
