Imports System.Reflection
Imports System.Text
Imports MeBanSp

''' <summary>The spam settings window: the four keyword lists, the mail list and the activity log.</summary>
Public Class SpamSettTests
    ''' <summary>
    ''' Reads every subitem in column order, the item text first, so a whole row can be compared as
    ''' one array.
    ''' </summary>
    Private Shared Function Texts(ByVal row As ListViewItem) As String()
        Return row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(i) i.Text).ToArray
    End Function

    <Fact>
    Public Sub KeywordsAndModeAreSavedOnCloseAndShownAgain()
        Fresh()
        OnUi(Sub()
                 Dim s As New SpamSett
                 s.Show()
                 Reply("ＳＰＡＭ")
                 s.新規追加ToolStripMenuItem.PerformClick()
                 ' The same keyword entered twice is kept once: after the reload, KeyW(0, 1) is
                 ' still empty.
                 Reply("ＳＰＡＭ")
                 s.新規追加ToolStripMenuItem.PerformClick()
                 ' Full-width and upper-case input comes back narrowed and lower-cased, and the
                 ' three numbered menu items fill KeyW rows 1, 2 and 3 in turn.
                 Reply("Bad@Example.COM")
                 s.ToolStripMenuItem1.PerformClick()
                 Reply("迷惑")
                 s.ToolStripMenuItem4.PerformClick()
                 Reply("Spam.Example")
                 s.ToolStripMenuItem7.PerformClick()
                 s.ComboBox1.SelectedIndex = 2
                 s.Close()
             End Sub)
        ' KeyW and SlInd are cleared before LoadDataB, so the asserts below can only pass if
        ' closing the window wrote Keyw.dat.
        Array.Clear(KeyW, 0, KeyW.Length)
        SlInd = 0
        LoadDataB()
        Assert.Equal({"spam", "", "bad@example.com", "迷惑", "spam.example"}, {KeyW(0, 0), KeyW(0, 1), KeyW(1, 0), KeyW(2, 0), KeyW(3, 0)})
        ' A new keyword starts with a count of "0" and a last-hit stamp that parses as a date.
        Assert.Equal("0", KeyWCnt(0, 0))
        Assert.True(IsDate(KeyWDate(0, 0)))
        Assert.Equal(2, SlInd)
        ' A keyword with a count of 3 and a last hit 100 days back is expected in blue, showing
        ' the same culture-formatted date text.
        Dim hit = Now.AddDays(-100).ToString
        KeyWCnt(0, 0) = "3"
        KeyWDate(0, 0) = hit
        OnUi(Sub()
                 Dim s As New SpamSett
                 s.Show()
                 Dim row = s.ListView1.Items.Cast(Of ListViewItem).Single
                 Assert.Equal({"spam", "3", hit}, Texts(row))
                 Assert.Equal(Color.Blue, row.ForeColor)
                 Assert.Equal({"bad@example.com", "迷惑", "spam.example"}, {s.ListView3, s.ListView4, s.ListView5}.Select(Function(l) l.Items.Cast(Of ListViewItem).Single.Text))
                 Assert.Equal(2, s.ComboBox1.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub EditCopyAndDeleteChangeTheList()
        Fresh()
        KeyW(0, 0) = "spam"
        KeyWCnt(0, 0) = "5"
        OnUi(Sub()
                 Dim s As New SpamSett
                 s.Show()
                 s.TabControl1.SelectedTab = s.TabPage1
                 ' A blank answer adds no row: only the edited row and the ham2 row exist
                 ' afterwards.
                 Reply(" ")
                 s.新規追加ToolStripMenuItem.PerformClick()
                 s.ListView1.Items(0).Selected = True
                 Reply("ham")
                 s.編集ToolStripMenuItem.PerformClick()
                 Reply("ham2")
                 ' With the answer ham2, this item adds a second row whose count starts at "0",
                 ' while the edited row keeps its count of 5.
                 s.ToolStripMenuItem10.PerformClick()
                 Assert.Equal({"ham", "5"}, Texts(s.ListView1.Items(0)).Take(2))
                 Assert.Equal({"ham2", "0"}, Texts(s.ListView1.Items(1)).Take(2))
                 s.ListView1.Items(1).Selected = True
                 ' Row 0 is still selected from the edit, so the delete removes both selected rows
                 ' and leaves the list empty.
                 s.削除ToolStripMenuItem.PerformClick()
                 Assert.Empty(s.ListView1.Items)
             End Sub)
    End Sub

    <Fact>
    Public Sub DroppedMailIsListedAndItsValuesGoToTheLists()
        Fresh()
        Dim mail = Path.GetTempFileName
        ' The headers are written in Shift_JIS, and the From display name is an ISO-2022-JP
        ' encoded word.
        File.WriteAllText(mail, "From: " & Encoded("迷惑太郎", "ISO-2022-JP") & " <taro@spam.example>" & vbCrLf & "Subject: 激安セール" & vbCrLf & vbCrLf & "body" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        OnUi(Sub()
                 Dim s As New SpamSett
                 s.Show()
                 Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {mail}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
                 ' OnDragDrop is protected on Control, so reflection calls it on ListView6 to
                 ' deliver the drop without a real drag.
                 GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s.ListView6, {drop})
                 Dim row = s.ListView6.Items.Cast(Of ListViewItem).Single
                 ' The columns are subject, address, display name and the address part after the
                 ' @.
                 Assert.Equal({"激安セール", "taro@spam.example", "迷惑太郎", "spam.example"}, Texts(row))
                 row.Selected = True
                 s.題名を追加ToolStripMenuItem.PerformClick()
                 s.アドレスを追加ToolStripMenuItem.PerformClick()
                 s.送信者を追加ToolStripMenuItem.PerformClick()
                 s.サーバ名を追加ToolStripMenuItem.PerformClick()
                 Assert.Equal({"激安セール", "taro@spam.example", "迷惑太郎", "spam.example"}, {s.ListView1, s.ListView3, s.ListView4, s.ListView5}.Select(Function(l) l.Items.Cast(Of ListViewItem).Single.Text))
             End Sub)
        File.Delete(mail)
    End Sub

    <Fact>
    Public Sub ActivityLogShowsTheEntriesAndLogSortKeepsTheNewest()
        Fresh()
        ' Each log line has tab-separated title, sender, address, reason and time, and the window
        ' shows them in reverse order with the time first.
        SaveLog(New ArrayList From {"題名A" & vbTab & "送信者A" & vbTab & "a@spam.example" & vbTab & "題名による削除(A)" & vbTab & "2026/12/16 10:00:00"})
        OnUi(Sub()
                 Dim s As New SpamSett
                 s.Show()
                 Assert.Equal({"処理日時", "削除理由", "送信者", "アドレス", "タイトル"}, s.ListView2.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
                 Assert.Equal({"2026/12/16 10:00:00", "題名による削除(A)", "送信者A", "a@spam.example", "題名A"}, Texts(s.ListView2.Items(0)))
             End Sub)
        ' 1199 entries minus the 998 that LogSort keeps leaves 201 dropped, so the first kept
        ' entry is entry202 and the newest stays last.
        SaveLog(New ArrayList(Enumerable.Range(1, 1199).Select(Function(i) "entry" & i).ToArray))
        LogSort()
        ' Blank lines in the reloaded log are filtered out before counting.
        Dim kept = LoadLog().Where(Function(l) l <> "").ToArray
        Assert.Equal(998, kept.Length)
        Assert.Equal("entry202", kept.First)
        Assert.Equal("entry1199", kept.Last)
    End Sub

    <Fact>
    Public Sub ReceiveListsEveryMessageOnTheServerAndCanBeStopped()
        UseMailbox("0", 2, "未承諾")
        Drop("Taro <taro@good.example>", Encoded("未承諾広告", "ISO-2022-JP"))
        Drop("friend@good.example", "Lunch")
        OnUi(Sub()
                 Dim s As New SpamSett
                 s.Show()
                 ' The first press starts receiving and relabels the button, which returns to 受信
                 ' once the listing ends.
                 s.Button1.PerformClick()
                 Assert.Equal("受信中", s.Button1.Text)
                 WaitFor(Function() s.Button1.Text = "受信", "the mail list")
                 ' The order is not checked, so rows are sorted first, and a From with no display
                 ' name leaves the name column empty.
                 Assert.Equal({"Lunch|friend@good.example||good.example", "未承諾広告|taro@good.example|Taro|good.example"},
                              s.ListView6.Items.Cast(Of ListViewItem).Select(Function(r) String.Join("|", Texts(r))).OrderBy(Function(r) r))
                 s.Button1.PerformClick()
                 ' A second press while receiving asks to stop: the button reads 中断中 and stays
                 ' disabled until the receive ends.
                 s.Button1.PerformClick()
                 Assert.Equal("中断中", s.Button1.Text)
                 Assert.False(s.Button1.Enabled)
                 WaitFor(Function() s.Button1.Enabled AndAlso s.Button1.Text = "受信", "the stop")
             End Sub)
        ' Listing only reads: both messages are still on the server.
        Assert.Equal(2, Mailbox.Length)
    End Sub
End Class
