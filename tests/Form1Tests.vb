Imports System.Text
Imports MeBanSp

''' <summary>The tray program's jobs, through Form1 and PopControl against the local mail servers.</summary>
Public Class Form1Tests
    Private Shared Function WaitForm(Of T As Form)() As T
        ' Pumps messages until a visible form of type T is open, then returns it; a timeout fails
        ' the test.
        WaitFor(Function() OpenForm(Function(d) TypeOf d Is T) IsNot Nothing, GetType(T).Name)
        Return DirectCast(OpenForm(Function(d) TypeOf d Is T), T)
    End Function

    <Fact>
    Public Sub StartLoadsItsSettingsChecksAndEndsOn終了()
        Fresh()
        Setting(7) = "30"
        SaveData()
        ' Setting is cleared after saving, so the values checked next can only come from Form1
        ' reading Set.dat.
        ReDim Setting(7)
        OnUi(Sub()
                 Dim f = MeBanSp.My.MyProject.Forms.Form1
                 f.Show()
                 WaitIdle(f, "the start-up check")
                 ' With no server in Set.dat the start-up check ends at once and its error becomes
                 ' the icon text.
                 Assert.Equal("サーバがありません", f.NotifyIcon1.Text)
                 Assert.NotNull(f.NotifyIcon1.Icon)
                 ' Setting(7) counts seconds: 30 gives an interval of 30000 ms.
                 Assert.Equal(30000, f.Timer1.Interval)
                 f.終了ToolStripMenuItem.PerformClick()
                 ' 終了 closes and disposes Form1 and leaves no window open.
                 Assert.True(f.IsDisposed)
                 Assert.Empty(Application.OpenForms)
             End Sub)
    End Sub

    <Fact>
    Public Sub MailServerSettingsAreSavedAndFollowForm1sRules()
        Fresh()
        OnUi(Sub()
                 Dim f = StartForm1()
                 ' Answer runs this inside the modal loop that the menu click below enters, so the
                 ' dialog is filled and confirmed while it is shown.
                 Answer(Function(d) TypeOf d Is FrSetting,
                        Sub(d)
                            Dim s = DirectCast(d, FrSetting)
                            s.ComboBox1.SelectedIndex = 3
                            s.TextBox1.Text = "127.0.0.1"
                            s.TextBox2.Text = "localhost"
                            s.TextBox3.Text = "taro"
                            s.TextBox4.Text = "taropass"
                            s.TextBox5.Text = "taro@localhost"
                            s.TextBox6.Text = "report@localhost"
                            s.TextBox7.Text = "5"
                            s.Button1.PerformClick()
                        End Sub)
                 f.設定ToolStripMenuItem.PerformClick()
                 WaitIdle(f, "the check after the dialog")
                 Assert.Equal({"3", "", "localhost", "taro", "taropass", "taro@localhost", "report@localhost", "10"}, Setting)
                 Assert.Equal(10000, f.Timer1.Interval)
                 Assert.Equal("サーバがありません", f.NotifyIcon1.Text)
                 ' キャンセル leaves the settings as they were.
                 Answer(Function(d) TypeOf d Is FrSetting,
                        Sub(d)
                            Dim s = DirectCast(d, FrSetting)
                            Assert.Equal("taro", s.TextBox3.Text)
                            s.TextBox3.Text = "jiro"
                            s.Button2.PerformClick()
                        End Sub)
                 f.設定ToolStripMenuItem.PerformClick()
                 WaitIdle(f, "the check after the cancelled dialog")
                 Assert.Equal("taro", Setting(3))
             End Sub)
        ReDim Setting(7)
        ' Reloading Set.dat off the UI thread shows what OK saved.
        LoadData()
        Assert.Equal({"3", "127.0.0.1", "localhost", "taro", "taropass", "taro@localhost", "report@localhost", "5"}, Setting)
    End Sub

    <Fact>
    Public Sub ScheduledCheckDeletesWhatMatchesLogsItAndCountsTheHits()
        ' Report off, mode 2, one keyword each for subject, address, sender name and server name;
        ' mode 2 deletes without a CheckFm question, since Tick would otherwise never return.
        UseMailbox("0", 2, "未承諾", "bad@spam.example", "迷惑", "spam.test")
        ' Each keyword stands behind a blank slot, as SpamSett leaves a repeated keyword.
        For i As Integer = 0 To 3
            KeyW(i, 1) = KeyW(i, 0)
            KeyW(i, 0) = ""
        Next
        SaveDataB()
        OnUi(Sub()
                 Dim f = StartForm1()
                 Assert.Equal("メッセージはありません。", f.NotifyIcon1.Text)
                 ' A subject keyword matches part of the decoded subject, here inside an
                 ' ISO-2022-JP encoded word.
                 Drop("shop@good.example", Encoded("【未承諾広告】セール", "ISO-2022-JP"))
                 Drop("bad@spam.example", "Hello")
                 ' The sender name is matched after its encoded word is decoded, and only in part.
                 Drop(Encoded("迷惑メール係", "ISO-2022-JP") & " <info@good.example>", "Hi")
                 ' The server name keyword matches the domain after "@".
                 Drop("Sales <sales@spam.test>", "News")
                 Drop("friend@good.example", "Lunch")
                 ' Kept: an address that only begins with the keyword does not match, so address
                 ' matching takes the whole address.
                 Drop("bad@spam.example.org", "Not the same address")
                 Tick(f)
                 ' Two messages survive: Lunch and the .org address.
                 Assert.Equal("2 件のメッセージがあります", f.NotifyIcon1.Text)
             End Sub)
        Assert.Equal({"Lunch", "Not the same address"}, Mailbox.Select(Function(m) Trim(Subject(m))).OrderBy(Function(s) s))
        ' Log.dat lines are tab-separated; field 3 gives the reason and, in brackets, the keyword.
        Dim log = LoadLog().Where(Function(l) l <> "").Select(Function(l) l.Split(vbTab)(3)).OrderBy(Function(s) s)
        Assert.Equal({"メールアドレスによる削除(bad@spam.example)", "メールサーバ名による削除(spam.test)", "送信者名による削除(迷惑)", "題名による削除(未承諾)"}, log)
        ' Counts are cleared in memory and reloaded, so the asserts read what the check saved to
        ' Keyw.dat: each keyword's slot got one hit and a date.
        Array.Clear(KeyWCnt, 0, KeyWCnt.Length)
        LoadDataB()
        For i As Integer = 0 To 3
            Assert.Equal("1", KeyWCnt(i, 1))
            Assert.True(IsDate(KeyWDate(i, 1)))
        Next
    End Sub

    <Fact>
    Public Sub ModeNoneKeepsEveryMessage()
        ' Mode 0 keeps a matching message, writes no log line, and the icon still counts it.
        UseMailbox("0", 0, "未承諾")
        Drop("shop@good.example", Encoded("未承諾広告", "ISO-2022-JP"))
        OnUi(Sub()
                 Dim f = StartForm1()
                 Assert.Equal("1 件のメッセージがあります", f.NotifyIcon1.Text)
             End Sub)
        Assert.Single(Mailbox)
        Assert.DoesNotContain(LoadLog(), Function(l) l <> "")
    End Sub

    ''' <summary>
    ''' Waits until the report box holds count mails and returns the last one not yet taken, as
    ''' trimmed lines of its body; Seen is shared, so each report is taken once.
    ''' </summary>
    Private Shared Function NextReport(ByVal count As Integer) As String()
        WaitFor(Function() Mailbox("report").Length = count, "report " & count)
        Dim mail = Mailbox("report").Last(Function(m) Not Seen.Contains(m))
        Seen.Add(mail)
        Assert.Equal("名番レポート", Trim(Subject(mail)))
        Assert.Equal("taro@localhost", FromAdd(mail))
        ' The body follows the first blank line and is base64 of UTF-8 text.
        Dim body = Encoding.UTF8.GetString(Convert.FromBase64String(Split(mail, vbCrLf & vbCrLf, 2)(1)))
        Return Split(body, vbCrLf).Select(Function(l) Trim(l)).ToArray
    End Function
    Private Shared Seen As New List(Of String)

    <Fact>
    Public Sub ReportMailFollowsTheReportSettingAfterTimerChecks()
        ' Report mode 4 is saved from the start, yet neither the start-up check nor the check
        ' after the dialog sends a report; only Timer1's checks do.
        UseMailbox("4", 0)
        Drop("Taro <a@good.example>", "First")
        OnUi(Sub()
                 Dim f = StartForm1()
                 Drop("Jiro <b@good.example>", "Second")
                 Answer(Function(d) TypeOf d Is FrSetting, Sub(d) DirectCast(d, FrSetting).Button1.PerformClick())
                 f.設定ToolStripMenuItem.PerformClick()
                 WaitIdle(f, "the check after the dialog")
                 Pump(1500)
                 Assert.Empty(Mailbox("report"))
                 ' Setting(0) is read at each check, so changing it in memory switches the report
                 ' of the next tick.
                 Setting(0) = "1"
                 Drop("Saburo <c@good.example>", "Third")
                 Tick(f)
                 ' Mode 1: the count line only.
                 Assert.Equal({"3 件のメッセージがあります"}, NextReport(1))
                 Setting(0) = "2"
                 Drop("Shiro <d@good.example>", "Fourth")
                 Tick(f)
                 ' Mode 2: the count, then the subjects oldest first.
                 Assert.Equal({"4 件のメッセージがあります", "First", "Second", "Third", "Fourth"}, NextReport(2))
                 Setting(0) = "3"
                 Drop("Goro <e@good.example>", "Fifth")
                 Tick(f)
                 ' Mode 3: the count, then name<address> without the blank, newest first.
                 Assert.Equal({"5 件のメッセージがあります", "Goro<e@good.example>", "Shiro<d@good.example>", "Saburo<c@good.example>", "Jiro<b@good.example>", "Taro<a@good.example>"}, NextReport(3))
                 Setting(0) = "4"
                 Drop("Rokuro <f@good.example>", "Sixth")
                 Tick(f)
                 Dim both = NextReport(4)
                 ' Mode 4: "subject : sender" per line, newest first, so the first message is the
                 ' last line.
                 Assert.Equal({"6 件のメッセージがあります", "Sixth : Rokuro<f@good.example>"}, both.Take(2))
                 Assert.Equal("First : Taro<a@good.example>", both.Last)
                 Setting(0) = "0"
                 Drop("Nana <g@good.example>", "Seventh")
                 Tick(f)
                 Pump(1500)
                 ' Mode 0 sends nothing: still four reports.
                 Assert.Equal(4, Mailbox("report").Length)
             End Sub)
    End Sub

    <Fact>
    Public Sub ForcedReceiveShowsTheSummaryAndItsStopEndsTheCheck()
        ' Report mode 1 and confirm mode 1, so a matching message is asked about in CheckFm.
        UseMailbox("1", 1, "未承諾")
        OnUi(Sub()
                 Dim f = StartForm1()
                 Drop("friend@good.example", "Lunch")
                 f.強制受信ToolStripMenuItem.PerformClick()
                 WaitFor(Function() OpenForm(Function(d) d.Text = "強制受信") IsNot Nothing, "the summary")
                 Dim box = OpenForm(Function(d) d.Text = "強制受信")
                 ' The summary is a window titled 強制受信 whose text sits in the private field
                 ' msgbox_text, read by reflection; no report mail follows a forced receive.
                 Assert.Equal("1 件のメッセージがあります", box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                 box.Invoke(Sub() box.Close())
                 WaitIdle(f, "the forced receive")
                 ' While the check waits on a message, the item reads 中止 and stops it.
                 Drop("shop@good.example", Encoded("未承諾広告", "ISO-2022-JP"))
                 f.強制受信ToolStripMenuItem.PerformClick()
                 Dim ask = WaitForm(Of CheckFm)()
                 Assert.Equal("中止", f.強制受信ToolStripMenuItem.Text)
                 ' Pressed again while it reads 中止, the item stops the check and stays disabled
                 ' until the check ends.
                 f.強制受信ToolStripMenuItem.PerformClick()
                 Assert.False(f.強制受信ToolStripMenuItem.Enabled)
                 ' Answering はい after the stop deletes nothing: both messages stay and no log line
                 ' is written.
                 ask.Invoke(Sub() ask.Button1.PerformClick())
                 WaitIdle(f, "the stopped check")
                 Assert.True(f.強制受信ToolStripMenuItem.Enabled)
                 Pump(1500)
                 ' The stopped deletion ends the check once, with its own error.
                 Assert.Equal("削除失敗", f.NotifyIcon1.Text)
             End Sub)
        Assert.Equal(2, Mailbox.Length)
        Assert.Empty(Mailbox("report"))
        Assert.DoesNotContain(LoadLog(), Function(l) l <> "")
    End Sub

    <Fact>
    Public Sub ConfirmDialogAnswersDecideTheDeletion()
        UseMailbox("0", 1, "未承諾")
        Drop("shop@good.example", Encoded("未承諾広告A", "ISO-2022-JP"))
        OnUi(Sub()
                 ' Form1 is made here, not through StartForm1, whose WaitIdle would time out while
                 ' the start-up check waits on CheckFm.
                 Dim f As New Form1
                 f.Show()
                 Dim ask = WaitForm(Of CheckFm)()
                 ' 送信者 is empty because the From header has no display name; the reason names the
                 ' list and then the keyword.
                 Assert.Equal("削除対象のメールを検知しました。" & vbLf & vbLf & "題名:未承諾広告A" & vbLf & "送信者:" & vbLf & "アドレス:shop@good.example" & vbLf & vbLf & "削除理由：題名による削除" & vbLf & "未承諾" & vbLf & vbLf & "削除しますか？", ask.Label1.Text)
                 ask.Invoke(Sub() ask.Button1.PerformClick())
                 WaitIdle(f, "the start-up check")
                 Assert.Equal("メッセージはありません。", f.NotifyIcon1.Text)
                 Drop("shop@good.example", Encoded("未承諾広告B", "ISO-2022-JP"))
                 ' An interval of 1 lets Timer1 fire almost at once for the next check.
                 f.Timer1.Interval = 1
                 ask = WaitForm(Of CheckFm)()
                 ' Button2 keeps the message: B stays in the mailbox and only A's deletion is
                 ' logged, with the subject as log field 0.
                 ask.Invoke(Sub() ask.Button2.PerformClick())
                 WaitIdle(f, "the timer's check")
                 Assert.Equal("1 件のメッセージがあります", f.NotifyIcon1.Text)
             End Sub)
        Assert.Equal("未承諾広告B", Trim(Subject(Mailbox.Single)))
        Assert.Equal("未承諾広告A", Trim(LoadLog().Single(Function(l) l <> "").Split(vbTab)(0)))
    End Sub

    <Fact>
    Public Sub WrongPasswordAndUnreachableServerEndInErrorsAndTheTimerRunsOn()
        UseMailbox("0", 2)
        Setting(4) = "wrong"
        SaveData()
        OnUi(Sub()
                 Dim f = StartForm1()
                 ' A wrong password ends in パスワード認証失敗 and leaves the menus enabled.
                 Assert.Equal("パスワード認証失敗", f.NotifyIcon1.Text)
                 Assert.True(f.設定ToolStripMenuItem.Enabled AndAlso f.ToolStripMenuItem1.Enabled AndAlso f.終了ToolStripMenuItem.Enabled)
                 ' Setting(1) is the POP server; the test expects the Connect to ::1 on port 110
                 ' to fail, so ReadStart's Catch reports 例外エラー.
                 Setting(1) = "::1"
                 Tick(f)
                 ' Timer1 runs on after the error, since Tick returned only once the check ended
                 ' and the timer was back on.
                 Assert.Equal("例外エラー", f.NotifyIcon1.Text)
             End Sub)
    End Sub
End Class
