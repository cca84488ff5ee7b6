''' <summary>
''' Maintains the reminder rows in table t_remind through a Windows Forms dialog: it shows them
''' sorted by date, inserts a new row from the text box, date picker and mode combo box, and deletes
''' the checked rows. Loading the form, and each successful insert or delete, rebuilds both the list
''' view and the _RemindList cache by reading every row back through InitRemindList. Mode 0 is shown
''' as icon flashing and any other value as a sound prompt, matching the two combo items the
''' constructor adds. Errors are passed to WriteDebugLog rather than shown, and closing the form
''' calls InitRemind with the current time.
''' </summary>
Public Class Remind

#Region "页面函数"
    ''' <summary>
    ''' 加载页面
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Remind_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fonts are scaled only for DPI strictly between 96 and 144, or on any DPI when OSNum
        ' contains "XP"; at other settings the designer sizes stay.
        Try
            ''字体大小自动变更【根据系统DPI】
            If MyDPI > 96 And MyDPI < 144 Then
                ' Example: MyDPI 120 gives 24 * 0.0104166 + 1 = 1.2499984, rounded to 1.25, and
                ' SetFontSize divides by it, so a 9pt font becomes 7.2pt.
                Call SetFontSize(Me, Math.Round((MyDPI - 96) * 0.0104166 + 1, 2))
            ElseIf OSNum.Contains("XP") Then
                ' The XP branch uses the same formula, so at 96 DPI the factor is exactly 1 and
                ' sizes are unchanged.
                Call SetFontSize(Me, Math.Round((MyDPI - 96) * 0.0104166 + 1, 2))
            End If
            ' Invoke on the delegate runs InitRemindList synchronously on the UI thread, the same
            ' as calling it directly.
            Dim oInitRemindList As New delInitRemindList(AddressOf InitRemindList)
            oInitRemindList.Invoke()
        Catch ex As Exception
            Call WriteDebugLog(ex)
        End Try
    End Sub

#Region "改变字体大小"

    ''' <summary>
    ''' 改变字体大小
    ''' </summary>
    ''' <param name="c"></param>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Private Sub SetFontSize(ByVal c As Control, ByVal s As Decimal)
        ' Only the direct children of c are visited, so controls nested inside panels or group
        ' boxes keep their size here.
        For Each ctrl As Control In c.Controls
            Try
                ' Dividing by s shrinks fonts as the factor rises; an exception for one control is
                ' swallowed so the rest are still resized.
                ctrl.Font = New Font(ctrl.Font.FontFamily, ctrl.Font.Size / Convert.ToSingle(s))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' 改变字体大小
    ''' </summary>
    ''' <param name="c"></param>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Private Sub SetFontSizeSub(ByVal c As Control, ByVal s As Decimal)
        For Each ctrl As Control In c.Controls
            Try
                ctrl.Font = New Font(ctrl.Font.FontFamily, ctrl.Font.Size / Convert.ToSingle(s))
            Catch ex As Exception
            End Try
            ' The recursion descends depth-first, so every control in the tree is resized once.
            SetFontSizeSub(ctrl, s)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' 关闭
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 删除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' DelRemind runs only when the list has rows; it then checks for itself which items are
        ' ticked.
        If lvRemindlist.Items.Count > 0 Then
            Dim oDelRemind As New delDelRemind(AddressOf DelRemind)
            oDelRemind.Invoke()
        End If
    End Sub

    ''' <summary>
    ''' 添加
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim res As Boolean
            Dim Content As String = txtRemindContent.Text
            If Content = "" Then
                MsgBox("请输入提醒内容！", , g_Title)
                Exit Sub
            End If
            ' Length counts UTF-16 characters, so up to 50 Chinese characters are accepted.
            If Content.Length > 50 Then
                MsgBox("提醒内容太长,最多50个字！", , g_Title)
                Exit Sub
            End If
            Dim time = dtpRemindTime.Value
            ' This fixed, zero-padded format sorts as text in the same order as by time.
            Dim strDatetime = time.ToString("yyyy-MM-dd HH:mm:ss")
            ' The value is 0 or 1 from the constructor's items, or -1 if nothing is selected.
            Dim RemindMode As Integer = cbRemindMode.SelectedIndex
            ' Single quotes in the content are doubled so the SQL string literal stays closed; the
            ' date and mode are inserted as built above.
            Dim SqlCommand As String = "INSERT INTO t_remind(remind_date, remind_desc, remind_Mode)VALUES('" & strDatetime & "','" & Content.Replace("'", "''") & "'," & RemindMode & ");"
            res = ExecuteSQL(SqlCommand)
            ' A full reload shows the new row in date order, tagged with its database id.
            If res Then
                Dim oInitRemindList As New delInitRemindList(AddressOf InitRemindList)
                oInitRemindList.Invoke()
            Else
                MsgBox("添加失败", , g_Title)
            End If
        Catch ex As Exception
            Call WriteDebugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 取消
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCancle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancle.Click
        ' Restores the same defaults the constructor sets, without touching the database.
        dtpRemindTime.Value = DateTime.Now
        cbRemindMode.SelectedIndex = 0
        txtRemindContent.Text = ""
    End Sub

    ''' <summary>
    ''' 加载原始数据
    ''' </summary>
    Private _RemindList As SortedList
    ''' <summary>
    ''' Fills the list view and _RemindList from all rows, ordered by remind_date. _RemindList is
    ''' recreated only when at least one row returns; with zero rows it keeps its earlier contents
    ''' or stays Nothing.
    ''' </summary>
    Private Sub InitRemindList()
        Try
            Dim SqlCommand As String = "SELECT " & _
                               "t_remind.remind_id, " & _
                               "t_remind.remind_date, " & _
                               "t_remind.remind_desc, " & _
                               "t_remind.remind_Mode " & _
                               "FROM(t_remind) ORDER BY t_remind.remind_date;"
            Dim ds As DataSet = GetResultBySQL(SqlCommand)
            If Not ds Is Nothing AndAlso Not ds.Tables Is Nothing Then
                If ds.Tables.Count > 0 Then
                    ' The list is cleared only when a table came back, so a null result leaves the
                    ' old rows on screen.
                    lvRemindlist.Items.Clear()
                    Dim _tmpCount As Integer = ds.Tables(0).Rows.Count
                    If _tmpCount > 0 Then _RemindList = New SortedList
                    Dim i As Integer
                    Dim _tmpContent As String = String.Empty
                    For i = 0 To _tmpCount - 1
                        Dim id As Integer = Convert.ToInt32(ds.Tables(0).Rows(i)("remind_id"))
                        Dim strDatetime As String = ds.Tables(0).Rows(i)("remind_date").ToString
                        _tmpContent = ds.Tables(0).Rows(i)("remind_desc").ToString
                        Dim RemindMode As Int16 = CInt(ds.Tables(0).Rows(i)("remind_Mode"))
                        Dim oRemindListItem As New str_Remind
                        oRemindListItem.id = id
                        oRemindListItem.RemindDatetime = strDatetime
                        oRemindListItem.RemindContent = _tmpContent
                        oRemindListItem.RemindMode = RemindMode
                        ' If an id appears twice, the first row is cached, but both rows still
                        ' appear in the list view.
                        If Not _RemindList.ContainsKey(id) Then
                            _RemindList.Add(id, oRemindListItem)
                        End If
                        Dim ListItem As New ListViewItem(strDatetime)
                        ListItem.SubItems.Add(_tmpContent)
                        Dim _tmpRemindMode As String = ""
                        If RemindMode = 0 Then
                            _tmpRemindMode = "图标闪烁"
                        Else
                            _tmpRemindMode = "声音提示"
                        End If
                        ' DelRemind reads this id back from the checked items to build its DELETE
                        ' statements.
                        ListItem.Tag = id
                        ListItem.SubItems.Add(_tmpRemindMode)
                        lvRemindlist.Items.Add(ListItem)
                    Next
                End If
            End If
        Catch ex As Exception
            Call WriteDebugLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' 执行数据库删除操作
    ''' </summary>
    Private Sub DelRemind()
        Try
            Dim Id As Integer
            Dim _tmpSQL As String = ""
            Dim _DelList As Integer() = New Integer() {}
            ' Each checked item is deleted with its own statement, in list order.
            For i As Integer = 0 To lvRemindlist.Items.Count - 1
                Dim item As ListViewItem = lvRemindlist.Items.Item(i)
                If item.Checked Then
                    Id = item.Tag
                    _tmpSQL = "DELETE FROM t_remind WHERE t_remind.remind_id = " & Id & ";"
                    ExecuteSQL(_tmpSQL)
                    ''保存删除后的索引值以便批量删除操作时加载数据
                    ReDim Preserve _DelList(_DelList.Length)
                    _DelList(_DelList.Length - 1) = i
                End If
            Next
            ' Reloading only when something was deleted keeps the view unchanged if nothing was
            ' ticked.
            If _DelList.Length > 0 Then
                InitRemindList()
            End If
        Catch ex As Exception
            Call WriteDebugLog(ex)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' The order of these items defines the values 0 and 1 saved in remind_Mode.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        cbRemindMode.Items.Add("图标闪烁")
        cbRemindMode.Items.Add("声音提示")
        cbRemindMode.SelectedIndex = 0
    End Sub
#Region "委托定义"
    ''' <summary>
    ''' These parameterless delegates match InitRemindList and DelRemind, which are invoked through
    ''' them.
    ''' </summary>
    Private Delegate Sub delInitRemindList()
    Private Delegate Sub delDelRemind()
#End Region

    ''' <summary>
    ''' Runs on every close, whether or not a reminder was added or deleted.
    ''' </summary>
    Private Sub Remind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '重新初始化提醒
        Call InitRemind(DateTime.Now)
    End Sub

End Class
