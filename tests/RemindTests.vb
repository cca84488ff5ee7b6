''' <summary>
''' These tests drive the reminder dialog through its controls and check both its list view and the
''' t_remind table, which the constructor empties so each test starts with no notes. Listed flattens
''' each list row into one string so whole lists can be compared against expected arrays. One test
''' adds two notes and deletes them one at a time, then waits past their due time to show no tip
''' form opens. Another shows that refused content writes no rows. The third inserts rows directly
''' and calls InitRemind to check the tip form, the tray icon timer and the next pending note.
''' </summary>
Public Class RemindTests
    Public Sub New()
        Launch()
        ExecuteSQL("DELETE FROM t_remind;")
    End Sub

    Private Function Listed(ByVal dialog As Remind) As String()
        ' Each row's sub-item texts are joined with "|", so a row with time, content and mode
        ' reads like "2024-01-01 09:00:00|开会|声音提示".
        Return Ui(Function() dialog.lvRemindlist.Items.Cast(Of ListViewItem).Select(Function(row) String.Join("|", row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text))).ToArray)
    End Function

    <Fact>
    Public Sub ReminderDialogAddsListsAndDeletesNotes()
        Dim dialog As Remind = Open(Of Remind)()
        ' Four seconds ahead keeps both notes pending while they are added and deleted, and gives
        ' the final wait a due time to pass.
        Dim at As Date = Date.Now.AddSeconds(4)
        Ui(Sub()
               dialog.txtRemindContent.Text = "开会"
               dialog.dtpRemindTime.Value = at
               ' Mode index 1 is expected to list as 声音提示 and be stored as remind_Mode = 1; index
               ' 0 lists as 图标闪烁.
               dialog.cbRemindMode.SelectedIndex = 1
               dialog.btnAdd.PerformClick()
               dialog.txtRemindContent.Text = "喝水"
               dialog.cbRemindMode.SelectedIndex = 0
               dialog.btnAdd.PerformClick()
           End Sub)
        ' Formatting to whole seconds matches both the list text and the stored remind_date, so
        ' the sub-second part of at is ignored.
        Dim time As String = at.ToString("yyyy-MM-dd HH:mm:ss")
        Assert.Equal({time & "|开会|声音提示", time & "|喝水|图标闪烁"}, Listed(dialog))
        Assert.Equal(1, Rows("SELECT * FROM t_remind WHERE remind_desc = '开会' AND remind_Mode = 1 AND remind_date = '" & time & "';"))

        Ui(Sub()
               ' Deletion goes by checked boxes; item 0 is the first note added, 开会.
               dialog.lvRemindlist.Items(0).Checked = True
               dialog.btnDel.PerformClick()
           End Sub)
        Assert.Equal({time & "|喝水|图标闪烁"}, Listed(dialog))
        Assert.Equal(0, Rows("SELECT * FROM t_remind WHERE remind_desc = '开会';"))
        Ui(Sub() dialog.Close())

        ' The note left is the one due; once it is deleted too, none fires.
        dialog = Open(Of Remind)()
        Ui(Sub()
               dialog.lvRemindlist.Items(0).Checked = True
               dialog.btnDel.PerformClick()
               dialog.Close()
           End Sub)
        ' Waiting 1.5 s past the due time gives a tip form time to appear if the deleted note had
        ' still fired.
        WaitFor(Function() Date.Now > at.AddSeconds(1.5))
        Assert.False(Ui(Function() Application.OpenForms.OfType(Of RemindTootip).Any))
    End Sub

    <Fact>
    Public Sub EmptyOrTooLongNotesAreRefused()
        Dim dialog As Remind = Open(Of Remind)()
        ' Each pair is the content to try and the message it must produce; 51 characters is one
        ' over the limit the message names.
        For Each refused As String() In {({"", "请输入提醒内容！"}), ({New String("字"c, 51), "提醒内容太长,最多50个字！"})}
            Ui(Sub() dialog.txtRemindContent.Text = refused(0))
            Assert.Contains(refused(1), CloseDialog("MessageBoxForm", Sub() dialog.btnAdd.PerformClick()))
        Next
        Assert.Equal(0, Rows("SELECT * FROM t_remind;"))
        Ui(Sub() dialog.Close())
    End Sub

    <Fact>
    Public Sub DueReminderOpensItsTipAndFlashesTheTrayIcon()
        ' From the fifth second on, every tick also tries to trim the working set.
        WaitFor(Function() (Date.Now - Started).TotalSeconds > 6, 10)
        ' Two seconds ahead is close enough to fire during the test but late enough for InitRemind
        ' to schedule it.
        Dim due As String = Date.Now.AddSeconds(2).ToString("yyyy-MM-dd HH:mm:ss")
        ExecuteSQL("INSERT INTO t_remind(remind_date, remind_desc, remind_Mode) VALUES('" & due & "', '喝水', 0);")
        ' This later note is expected to become the pending reminder once the due one has fired.
        ExecuteSQL("INSERT INTO t_remind(remind_date, remind_desc, remind_Mode) VALUES('" & Date.Now.AddHours(1).ToString("yyyy-MM-dd HH:mm:ss") & "', '下班', 1);")
        InitRemind(Date.Now)

        Dim tip As Form = OpenForm("RemindTootip")
        ' The tip must open no earlier than the due time and at most 1.5 s after it.
        Assert.InRange((Date.Now - Date.Parse(due)).TotalSeconds, 0, 1.5)
        Assert.Equal("喝水", TextOf(tip, "lblContent"))
        Assert.Equal(due, TextOf(tip, "lblTime"))
        Assert.True(Ui(Function() CType(Member(g_MainForm, "_timerRemindIco"), Timers.Timer).Enabled))
        Assert.Equal("下班", g_Remind.RemindContent)

        Ui(Sub() tip.Close())
        ' Closing the tip is expected to stop the flashing and leave the timer field Nothing.
        Assert.Null(Member(g_MainForm, "_timerRemindIco"))
    End Sub
End Class
