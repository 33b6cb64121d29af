''' <summary>
''' Maintains four block lists (keywords, mail addresses, sender display names and server names) and
''' shows a deletion log. It also lets the user fetch or drop mails and copy their fields into those
''' lists. Load copies the shared KeyW, KeyWCnt and KeyWDate tables into ListView1, 3, 4 and 5, and
''' fills ListView2 from LoadLog. FormClosed removes duplicate entries, writes every row back to
''' those tables and calls SaveDataB. Receiving runs PopControl.ReadStart on a background thread,
''' and its events return through Me.Invoke to update Label6 and ListView6. PoEndRu clears
''' ReadingFlg, which FormClosing checks so the form cannot close during a receive.
''' </summary>
Public Class SpamSett
    ''' <summary>
    ''' Slots 0 to 3 are the block lists in table order, 4 is the fetched-mail list and 5 is the
    ''' log; both Load and Resize fill the array.
    ''' </summary>
    Private Lv(5) As System.Windows.Forms.ListView
    Private WithEvents Poc As New PopControl
    Private Trd As System.Threading.Thread
    ''' <summary>
    ''' Set when a receive starts and cleared only by PoEndRu; while it is True, FormClosing refuses
    ''' to close the form.
    ''' </summary>
    Private ReadingFlg As Boolean

    ''' <summary>
    ''' These delegate types let PopControl event handlers run control updates on the UI thread
    ''' through Me.Invoke.
    ''' </summary>
    Delegate Sub ChangeText(ByVal Data As String)
    Delegate Sub PopEndRu()

    Private Sub SpamSett_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim i As Integer, j As Integer
        ' All 1000 slots of each table are blanked first, so entries deleted in the dialog do not
        ' survive beyond the rows written back below.
        For i = 0 To 3
            For j = 0 To 999
                KeyW(i, j) = ""
                KeyWCnt(i, j) = ""
                KeyWDate(i, j) = ""
            Next
        Next
        ' Keeps the first copy of each text and blanks later copies; for items a, b, a, pass j=0
        ' blanks item 2, and pass j=2 then skips it because it is now empty.
        For i = 0 To 3
            With Lv(i)
                For j = 0 To .Items.Count - 1
                    If Trim(.Items(j).Text) <> "" Then
                        Dim k As Integer
                        For k = 0 To .Items.Count - 1
                            If j <> k AndAlso .Items(j).Text = .Items(k).Text Then
                                .Items(k).Text = ""
                            End If
                        Next
                    End If
                Next
            End With
        Next
        ' Blanked duplicates are still written, with their count and date, but Load drops any row
        ' whose keyword is empty, so they disappear on the next open.
        For i = 0 To 3
            With Lv(i)
                For j = 0 To .Items.Count - 1
                    With .Items(j)
                        ' SubItems(1) holds the hit count and SubItems(2) the last hit date,
                        ' matching how Load reads KeyWCnt and KeyWDate.
                        KeyW(i, j) = Scv(.Text)
                        KeyWCnt(i, j) = Scv(.SubItems(1).Text)
                        KeyWDate(i, j) = Scv(.SubItems(2).Text)
                    End With
                Next
            End With
        Next
        ' Stores the chosen action so Load can restore it into ComboBox1 next time.
        SlInd = ComboBox1.SelectedIndex

        ' Saving is called only after all four tables are refilled, so it stores the edited lists
        ' rather than the old contents.
        SaveDataB()
    End Sub
    Private Sub SpamSett_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling here keeps the form, and the receive thread's Invoke target, alive until
        ' PoEndRu clears the flag.
        If ReadingFlg Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the two fixed slots after the four block lists: Lv(4) is the fetched-mail list and
    ''' Lv(5) the log. Indexes 0 to 3 must stay in the same order as the first index of KeyW, KeyWCnt
    ''' and KeyWDate.
    ''' </summary>
    Private Sub SpamSett_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Lv(0) = ListView1
        Lv(1) = ListView3
        Lv(2) = ListView4
        Lv(3) = ListView5
        Lv(4) = ListView6
        Lv(5) = ListView2
        Label6.Text = "受信ボタンを押してメールを受信するか、メールをドラックしてください。"

        With ComboBox1
            With .Items
                .Add("処理しない")
                .Add("確認メッセージを表示する。")
                .Add("確認せず、即時消去する。")
            End With
            ' The items must already be added, because SelectedIndex has to point at an existing
            ' entry.
            .SelectedIndex = SlInd
        End With

        Dim i As Integer, j As Integer, Days As Integer, Cell As String, Logs() As String, Fields() As String
        For i = 0 To 3
            With Lv(i)
                .Clear()
                .View = View.Details
                .FullRowSelect = True
                .GridLines = True
                .MultiSelect = True
                With .Columns
                    .Add("キーワード", -2, HorizontalAlignment.Left)
                    .Add("検知回数", -2, HorizontalAlignment.Left)
                    .Add("最終検知日", -2, HorizontalAlignment.Left)
                End With
                ' Each table row j becomes one list row, skipping empty keywords, so row order in
                ' the ListView can differ from slot order.
                For j = 0 To 999
                    Cell = Trm(KeyW(i, j))
                    If Cell <> "" Then
                        With .Items.Add(Cell)
                            Cell = Trm(KeyWDate(i, j))
                            ' A missing date is shown as the current time, which makes Days 0 and
                            ' leaves the row in the default color.
                            If Cell = "" Then Cell = Now.ToString
                            Days = DateDiff(DateInterval.Day, CDate(Cell), Now)
                            With .SubItems
                                .Add(Val(KeyWCnt(i, j)).ToString)
                                .Add(Cell)
                            End With
                            ' Age colouring: 45 days gives green, and 100 days passes both tests,
                            ' so the later line leaves it blue.
                            If Days > 30 Then .ForeColor = Color.Green
                            If Days > 90 Then .ForeColor = Color.Blue
                        End With
                    End If
                Next
                ' A width of -2 sizes each column to fit both its header and its contents.
                For j = 0 To .Columns.Count - 1
                    .Columns(j).Width = -2
                Next
            End With
        Next
        Logs = LoadLog()
        With ListView2
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .MultiSelect = True
            With .Columns
                .Add("処理日時", -2, HorizontalAlignment.Left)
                .Add("削除理由", -2, HorizontalAlignment.Left)
                .Add("送信者", -2, HorizontalAlignment.Left)
                .Add("アドレス", -2, HorizontalAlignment.Left)
                .Add("タイトル", -2, HorizontalAlignment.Left)
            End With

            For i = 0 To Logs.Length - 1
                ' Each log line holds tab-separated fields; ReDim Preserve pads or cuts the array
                ' to exactly five, so a short line leaves missing fields as Nothing instead of
                ' failing.
                Fields = Logs(i).Split(vbTab)
                ReDim Preserve Fields(4)
                ' The display reverses the stored order: field 4 becomes the first column, then
                ' fields 3, 1 and 2, with field 0 last.
                With .Items.Add(Fields(4))
                    With .SubItems
                        .Add(Fields(3))
                        .Add(Fields(1))
                        .Add(Fields(2))
                        .Add(Fields(0))
                    End With
                End With
            Next
            For i = 0 To .Columns.Count - 1
                .Columns(i).Width = -2
            Next
        End With

        ' Only the headers are set here; rows come from AddMail and from drag-and-drop, using the
        ' same four-column order.
        With ListView6
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .MultiSelect = True
            With .Columns
                .Add("題名", -1, HorizontalAlignment.Left)
                .Add("アドレス", -1, HorizontalAlignment.Left)
                .Add("送信者", -1, HorizontalAlignment.Left)
                .Add("サーバー", -1, HorizontalAlignment.Left)
            End With
        End With


    End Sub

    ''' <summary>
    ''' Lv is filled again here so resizing does not depend on Load having already run.
    ''' </summary>
    Private Sub SpamSett_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Lv(0) = ListView1
        Lv(1) = ListView3
        Lv(2) = ListView4
        Lv(3) = ListView5
        Lv(4) = ListView6
        Lv(5) = ListView2
        Dim i As Integer
        With Me
            ' The tab control ends up 40 pixels narrower and 130 pixels shorter than the form.
            TabControl1.Width = .Width - 70 + 30
            TabControl1.Height = .Height - 200 + 70
        End With

        ' All six lists are resized, including those on tabs that are not currently visible.
        For i = 0 To Lv.Length - 1
            With Lv(i)
                .Height = Me.Height - 200
                .Width = Me.Width - 70
            End With
        Next
    End Sub

    Private Sub 新規追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規追加ToolStripMenuItem.Click
        ' An empty result, which is also what InputBox returns on Cancel, adds nothing; new rows
        ' start with count 0 and the current time.
        Dim i As String = InputBox("キーワードを入力してください", "新規登録")
        If Trm(i) = "" Then Exit Sub
        With ListView1.Items.Add(i)
            .SubItems.Add("0")
            .SubItems.Add(Now.ToString)
        End With

    End Sub


    ''' <summary>
    ''' Only the first selected row is edited, and a blank answer leaves its text unchanged.
    ''' </summary>
    Private Sub 編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集ToolStripMenuItem.Click
        Dim i As String = ""

        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            i = .SelectedItems().Item(0).Text
            i = InputBox("キーワードを入力してください", "編集", i)
            If Trim(i) <> "" Then
                .SelectedItems().Item(0).Text = i
            End If
        End With
    End Sub

    ''' <summary>
    ''' The prompt is prefilled with the selected keyword, and the answer is added as a separate new
    ''' row with a fresh count and date.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        Dim i As String = ""

        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            i = .SelectedItems().Item(0).Text
            i = InputBox("キーワードを入力してください", "コピーして追加", i)
            If Trm(i) = "" Then Exit Sub
            With .Items.Add(i)
                .SubItems.Add("0")
                .SubItems.Add(Now.ToString)
            End With
        End With
    End Sub

    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        Dim i As Integer

        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            ' The loop bound is read once, and each Remove shrinks SelectedItems, so index 0
            ' always points at a row that is still selected; with three rows selected, it removes
            ' three times.
            For i = 0 To .SelectedItems.Count - 1
                .SelectedItems().Item(0).Remove()
            Next

        End With
    End Sub

    ''' <summary>
    ''' This and the next two handlers repeat the add, edit and delete pattern of the keyword list
    ''' for ListView3, the address list.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim i As String = InputBox("メールアドレスを入力してください。", "新規登録")
        If Trm(i) = "" Then Exit Sub
        With ListView3.Items.Add(i)
            .SubItems.Add("0")
            .SubItems.Add(Now.ToString)
        End With
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim i As String = ""

        With ListView3
            If .SelectedItems.Count = 0 Then Exit Sub
            i = .SelectedItems().Item(0).Text
            i = InputBox("メールアドレスを入力してください。", "編集", i)
            If Trim(i) <> "" Then
                .SelectedItems().Item(0).Text = i
            End If
        End With
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim i As Integer

        With ListView3
            If .SelectedItems.Count = 0 Then Exit Sub
            For i = 0 To .SelectedItems.Count - 1
                .SelectedItems().Item(0).Remove()
            Next
        End With
    End Sub

    ''' <summary>
    ''' This and the next two handlers repeat the same pattern for ListView4, the sender
    ''' display-name list.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim i As String = InputBox("差出人の表示名を入力してください。", "新規登録")
        If Trm(i) = "" Then Exit Sub
        With ListView4.Items.Add(i)
            .SubItems.Add("0")
            .SubItems.Add(Now.ToString)
        End With
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Dim i As String = ""

        With ListView4
            If .SelectedItems.Count = 0 Then Exit Sub
            i = .SelectedItems().Item(0).Text
            i = InputBox("差出人の表示名を入力してください。", "編集", i)
            If Trim(i) <> "" Then
                .SelectedItems().Item(0).Text = i
            End If
        End With
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim i As Integer

        With ListView4
            If .SelectedItems.Count = 0 Then Exit Sub
            For i = 0 To .SelectedItems.Count - 1
                .SelectedItems().Item(0).Remove()
            Next
        End With
    End Sub

    ''' <summary>
    ''' This and the next two handlers repeat the same pattern for ListView5, the server-name list.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim i As String = InputBox("サーバ名を入力してください。", "新規登録")
        If Trm(i) = "" Then Exit Sub
        With ListView5.Items.Add(i)
            .SubItems.Add("0")
            .SubItems.Add(Now.ToString)
        End With
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Dim i As String = ""

        With ListView5
            If .SelectedItems.Count = 0 Then Exit Sub
            i = .SelectedItems().Item(0).Text
            i = InputBox("サーバ名を入力してください。", "編集", i)
            If Trim(i) <> "" Then
                .SelectedItems().Item(0).Text = i
            End If
        End With
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Dim i As Integer

        With ListView5
            If .SelectedItems.Count = 0 Then Exit Sub
            For i = 0 To .SelectedItems.Count - 1
                .SelectedItems().Item(0).Remove()
            Next
        End With
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button caption doubles as the receive state; a second press only asks PopControl to
        ' stop and disables the button until PoEndRu enables it again.
        If Button1.Text = "受信" Then
            Button1.Text = "受信中"
            ReadingFlg = True
            ReStart()
        Else
            Button1.Text = "中断中"
            Button1.Enabled = False
            Poc.PopStart = False
        End If
    End Sub

#Region "受信処理"
    Private Sub ReStart()
        With Poc
            ' PopControl takes its server, account and address values from Setting slots 1 to 5,
            ' copied before the thread starts.
            .PopStart = True
            .PopServer = Setting(1)
            .SmtpServer = Setting(2)
            .UserName = Setting(3)
            .Password = Setting(4)
            .MailAddress = Setting(5)
        End With

        Trd = New System.Threading.Thread(AddressOf ReadStart)
        ' A background thread does not keep the process running after the form and the application
        ' exit.
        Trd.IsBackground = True
        Trd.Start()

    End Sub
    Private Sub ReadStart()
        Poc.ReadStart()
    End Sub

    ''' <summary>
    ''' PopEnd and PopError both end with PoEndRu, so the button and flag reset whichever way the
    ''' receive stops.
    ''' </summary>
    Private Sub Poc_PopEnd(ByVal Data As String) Handles Poc.PopEnd
        Dim ChText As New ChangeText(AddressOf ChangeStatus)
        Dim PoEnd As New PopEndRu(AddressOf PoEndRu)
        ' Me.Invoke runs the delegate on the UI thread and waits, because these handlers may be
        ' raised on the receive thread.
        Me.Invoke(ChText, "読み込み完了")
        Me.Invoke(PoEnd)

    End Sub
    Private Sub Poc_PopError(ByVal Data As String) Handles Poc.PopError
        Dim ChText As New ChangeText(AddressOf ChangeStatus)
        Dim PoEnd As New PopEndRu(AddressOf PoEndRu)
        Me.Invoke(ChText, Data)
        Me.Invoke(PoEnd)

    End Sub


    Private Sub Poc_PopMsg(ByVal Data As String) Handles Poc.PopMsg

        Dim ChText As New ChangeText(AddressOf ChangeStatus)
        Me.Invoke(ChText, Data)
    End Sub

    Private Sub Poc_SendMsg(ByVal Data As String) Handles Poc.SendMsg
    End Sub

    ''' <summary>
    ''' Val returns 0 for non-numeric text, so that case is reported as no new messages; PStop is
    ''' set to 1 for a zero count and 2 otherwise.
    ''' </summary>
    Private Sub Poc_SendMsgCnt(ByVal Data As String) Handles Poc.SendMsgCnt
        Dim ChText As New ChangeText(AddressOf ChangeStatus)
        If Val(Data) = 0 Then
            Me.Invoke(ChText, "新着メッセージなし")
            Poc.PStop = 1
        Else
            Poc.PStop = 2
        End If

    End Sub

    ''' <summary>
    ''' Each header passed to this handler becomes one row in the fetched-mail list, and PStop is
    ''' then set to 1.
    ''' </summary>
    Private Sub Poc_SendMsgTop(ByVal Data As String) Handles Poc.SendMsgTop
        Dim AddM As New ChangeText(AddressOf AddMail)
        Me.Invoke(AddM, Data)
        Poc.PStop = 1
    End Sub

    ''' <summary>
    ''' Builds one row of the fetched-mail list from raw mail text: subject, sender address, sender
    ''' name, then the part of the address after the first @.
    ''' </summary>
    Private Sub AddMail(ByVal Data As String)
        Dim i As Integer, Adr As String
        With Lv(4)
            With .Items.Add(Trim(MimeControl.Subject(Data)))
                Adr = Trim(MimeControl.FromAdd(Data))
                .SubItems.Add(Adr)
                .SubItems.Add(Trim(MimeControl.FromName(Data)))
                Dim Parts() As String = Adr.Split("@"c)
                ' The split is padded to two parts, so an address with no @ gives Nothing, which
                ' Trim turns into an empty server column.
                ReDim Preserve Parts(1)
                .SubItems.Add(Trim(Parts(1)))
            End With

            ' A width of -1 sizes columns to their longest item, so they grow as mails are added.
            For i = 0 To .Columns.Count - 1
                .Columns(i).Width = -1
            Next

        End With


    End Sub

    Private Sub ChangeStatus(ByVal Data As String)
        Label6.Text = Data
    End Sub

    Private Sub PoEndRu()
        ReadingFlg = False
        Button1.Text = "受信"
        Button1.Enabled = True
        ' The hint about the right-click menu appears only when at least one mail was listed.
        If Lv(4).Items.Count <> 0 Then Label6.Text = "右クリックメニューから除外リストに追加できます。"
    End Sub

 
    ''' <summary>
    ''' Each dropped path that names an existing file is read whole with DfEnc and added as a row,
    ''' the same way AddMail does it. Any exception ends the loop and is discarded.
    ''' </summary>
    Private Sub ListView6_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView6.DragDrop
        Try
            Dim i As Integer
            Dim filePath() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            For i = 0 To filePath.Length - 1
                If System.IO.File.Exists(filePath(i)) Then
                    Dim Sr As New System.IO.StreamReader(filePath(i), DfEnc)
                    Dim Da As String = Sr.ReadToEnd()
                    Sr.Close()
                    With Lv(4)
                        Dim j As Integer, Adr As String
                        With .Items.Add(Trim(MimeControl.Subject(Da)))
                            Adr = Trim(MimeControl.FromAdd(Da))
                            .SubItems.Add(Adr)
                            .SubItems.Add(Trim(MimeControl.FromName(Da)))
                            Dim Parts() As String = Adr.Split("@"c)
                            ReDim Preserve Parts(1)
                            .SubItems.Add(Trim(Parts(1)))
                        End With

                        For j = 0 To .Columns.Count - 1
                            .Columns(j).Width = -1
                        Next

                    End With
                End If
            Next
            ' The hint is set after the loop, even if no dropped path was an existing file.
            Label6.Text = "右クリックメニューから除外リストに追加できます。"
            
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only file drops get the Copy effect; other data keeps the default effect of None, so no drop
    ''' occurs.
    ''' </summary>
    Private Sub ListView6_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView6.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Copies the subject of each selected fetched mail into the keyword list with count 0; blank
    ''' subjects are skipped, and repeats are merged when the form closes.
    ''' </summary>
    Private Sub 題名を追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 題名を追加ToolStripMenuItem.Click
        Try
            With Lv(4)
                If .SelectedItems.Count = 0 Then Exit Sub
                Dim i As Integer, Sbj As String
                For i = 0 To .SelectedItems.Count - 1
                    Sbj = Trim(.SelectedItems().Item(i).Text)
                    If Sbj <> "" Then

                        With ListView1.Items.Add(Sbj)
                            .SubItems.Add("0")
                            .SubItems.Add(Now.ToString)
                        End With
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SubItems(1) is the sender address column, which goes to the address list.
    ''' </summary>
    Private Sub アドレスを追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles アドレスを追加ToolStripMenuItem.Click
        Try
            With Lv(4)
                If .SelectedItems.Count = 0 Then Exit Sub
                Dim i As Integer, Sbj As String
                For i = 0 To .SelectedItems.Count - 1
                    Sbj = Trim(.SelectedItems().Item(i).SubItems(1).Text)
                    If Sbj <> "" Then
                        With ListView3.Items.Add(Sbj)
                            .SubItems.Add("0")
                            .SubItems.Add(Now.ToString)
                        End With
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SubItems(2) is the sender name column, which goes to the sender display-name list.
    ''' </summary>
    Private Sub 送信者を追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 送信者を追加ToolStripMenuItem.Click
        Try
            With Lv(4)
                If .SelectedItems.Count = 0 Then Exit Sub
                Dim i As Integer, Sbj As String
                For i = 0 To .SelectedItems.Count - 1
                    Sbj = Trim(.SelectedItems().Item(i).SubItems(2).Text)
                    If Sbj <> "" Then
                        With ListView4.Items.Add(Sbj)
                            .SubItems.Add("0")
                            .SubItems.Add(Now.ToString)
                        End With
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SubItems(3) is the domain taken from the address, which goes to the server-name list.
    ''' </summary>
    Private Sub サーバ名を追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles サーバ名を追加ToolStripMenuItem.Click
        Try
            With Lv(4)
                If .SelectedItems.Count = 0 Then Exit Sub
                Dim i As Integer, Sbj As String
                For i = 0 To .SelectedItems.Count - 1
                    Sbj = Trim(.SelectedItems().Item(i).SubItems(3).Text)
                    If Sbj <> "" Then
                        With ListView5.Items.Add(Sbj)
                            .SubItems.Add("0")
                            .SubItems.Add(Now.ToString)
                        End With
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
