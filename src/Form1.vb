' Runs a tray-icon mail checker: form load, a timer tick, either settings dialog or the
' forced-receive menu copies server and account values from Setting into a PopControl and starts
' its ReadStart on a background thread. The control's events drive the rest: SendMsgCnt records
' the message count and starts a fresh SendMsg list, SendMsgTop screens each message against four
' keyword categories and either keeps it or logs it as deleted, and PopEnd or PopError sets the
' tray icon, restores the menus and re-arms the timer. QuietFlg and ForcedFlg, set by whoever
' starts a run, decide whether the summary is shown in a box, mailed or dropped.
Imports System.Threading
Public Class Form1
    ''' <summary>
    ''' ChangeStatus picks these by index 0 to 3: IcA for no kept messages, IcB for progress text,
    ''' IcC for kept messages, IcD for errors.
    ''' </summary>
    Private IcA As Icon = My.Resources.Icon1
    Private IcB As Icon = My.Resources.Icon2
    Private IcC As Icon = My.Resources.Icon3
    Private IcD As Icon = My.Resources.Icon4
    Private WithEvents Poc As New PopControl()
    Private Trd As Thread
    ''' <summary>
    ''' Count passed by SendMsgCnt, taken before screening, so it includes messages later deleted;
    ''' BeforeMailCount holds the previous run's value so PopEnd mails only when the count grew.
    ''' </summary>
    Private MemoryMailCount As Integer
    Private BeforeMailCount As Integer
    ''' <summary>
    ''' Messages that passed screening, rebuilt by each SendMsgCnt and summarised in PopEnd.
    ''' </summary>
    Private SendMsg As ArrayList
    Private QuietFlg As Boolean
    Private ForcedFlg As Boolean
    ''' <summary>
    ''' Tab-separated deletion records (subject, sender name, address, reason with keyword, time),
    ''' recreated by every ReStart.
    ''' </summary>
    Private LogM As ArrayList
    '全体起動ルーチン
    Private Sub ReStart()
        With Poc
            .PopStart = True
            .PopServer = Setting(1)
            .SmtpServer = Setting(2)
            .UserName = Setting(3)
            .Password = Setting(4)
            .MailAddress = Setting(5)
        End With
        ' The timer stays off for the whole run so no tick can start a second run; TimerSetOn
        ' turns it back on from PopEnd or PopError.
        Timer1.Enabled = False
        LogM = New ArrayList
        'スレッドオブジェクトの生成
        Trd = New Thread(AddressOf ReadStart)
        ' A background thread does not keep the process alive after Application.Exit.
        Trd.IsBackground = True
        Trd.Start()

    End Sub
    '取得スレッドルーチン
    Private Sub ReadStart()
        Poc.ReadStart()
    End Sub
    '終了イベント
    Private Sub Poc_PopEnd(ByVal Data As String) Handles Poc.PopEnd
        '別スレッドからタスクトレイのアイコンを制御するデリゲートをコール
        Try
            ' These delegates let the handler change the tray icon, timer and menus through
            ' Me.Invoke rather than touching the form directly.
            Dim ChText As New ChangeText(AddressOf ChangeStatus)
            Dim TmOn As New TimerOn(AddressOf TimerSetOn)
            Dim MdRst As New MdReset(AddressOf M_Rst)
            Dim StrMessage As String
            ' The save and sort steps run only when at least one message was logged as deleted.
            If LogM.Count <> 0 Then
                SaveLog(LogM)
                SaveDataB()
                LogSort()
            End If
            ' With 3 kept messages this gives "3 件のメッセージがあります".
            StrMessage = IIf(SendMsg.Count = 0, "メッセージはありません。", SendMsg.Count.ToString & " 件のメッセージがあります")
            If SendMsg.Count = 0 Then
                Me.Invoke(ChText, New Object() {0, StrMessage})
                ' Resetting to 0 means the next run that finds any mail counts as growth and can
                ' be mailed.
                BeforeMailCount = 0
                Poc.PStop = 1
            Else
                Me.Invoke(ChText, New Object() {2, StrMessage})
            End If
            ' QuietFlg is set for runs started from Load or a settings dialog, so those runs neither
            ' show nor send a summary.
            If Not QuietFlg Then
                Dim Indx As Integer
                Dim TitlW As String
                '送信処理
                Select Case Val(Setting(0))
                    Case 2
                        For Indx = 0 To SendMsg.Count - 1
                            TitlW = Subject(SendMsg(Indx))
                            If Len(StrMessage) + Len(TitlW) > 1000 Then
                                Exit For
                            End If
                            StrMessage &= vbCrLf & TitlW
                        Next
                    Case 3
                        For Indx = SendMsg.Count - 1 To 0 Step -1
                            TitlW = FromName(SendMsg(Indx)) & "<" & FromAdd(SendMsg(Indx)) & ">"
                            If Len(StrMessage) + Len(TitlW) > 1000 Then
                                Exit For
                            End If
                            StrMessage &= vbCrLf & TitlW
                        Next
                    Case 4
                        For Indx = SendMsg.Count - 1 To 0 Step -1
                            TitlW = Subject(SendMsg(Indx)) & " : " & FromName(SendMsg(Indx)) & "<" & FromAdd(SendMsg(Indx)) & ">"
                            If Len(StrMessage) + Len(TitlW) > 1000 Then
                                Exit For
                            End If
                            StrMessage &= vbCrLf & TitlW
                        Next
                End Select
                ' A forced run always shows the box; otherwise mail is sent only when Setting(0)
                ' is not "0" and the count rose, e.g. 3 last time and 5 now sends, 3 again does
                ' not.
                If ForcedFlg Then
                    MsgBox(StrMessage, MsgBoxStyle.Information, "強制受信")
                Else
                    If Setting(0) <> "0" Then
                        If MemoryMailCount > BeforeMailCount Then
                            SendMail(StrMessage)
                        End If
                    End If
                End If
            End If

            '最後にタイマーをONする。
            Me.Invoke(TmOn)
            ' M_Rst re-enables the menus that M_Set disabled when the run began.
            Me.Invoke(MdRst)
            BeforeMailCount = MemoryMailCount
        Catch Ex As Exception
            Dim ChText As New ChangeText(AddressOf ChangeStatus)
            Dim TmOn As New TimerOn(AddressOf TimerSetOn)
            Dim MdRst As New MdReset(AddressOf M_Rst)
            Me.Invoke(ChText, New Object() {3, "例外エラー"})
            Me.Invoke(MdRst)
            Me.Invoke(TmOn)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the error text with the IcD icon, then restores menus and timer the same way PopEnd
    ''' does.
    ''' </summary>
    Private Sub Poc_PopError(ByVal Data As String) Handles Poc.PopError
        Dim ChText As New ChangeText(AddressOf ChangeStatus)
        Dim TmOn As New TimerOn(AddressOf TimerSetOn)
        Dim MdRst As New MdReset(AddressOf M_Rst)
        Me.Invoke(ChText, New Object() {3, Data})
        Me.Invoke(MdRst)
        Me.Invoke(TmOn)
    End Sub
    Private Sub Poc_PopMsg(ByVal Data As String) Handles Poc.PopMsg
        Dim ChText As New ChangeText(AddressOf ChangeStatus)
        Me.Invoke(ChText, New Object() {1, Data})
    End Sub
    Private Sub Poc_SendMsg(ByVal Data As String) Handles Poc.SendMsg
    End Sub
    ''' <summary>
    ''' Val turns a non-numeric count into 0; PStop becomes 1 for an empty mailbox and 2 otherwise.
    ''' </summary>
    Private Sub Poc_SendMsgCnt(ByVal Data As String) Handles Poc.SendMsgCnt
        SendMsg = New ArrayList
        If Val(Data) = 0 Then
            MemoryMailCount = 0
            Me.Poc.PStop = 1
        Else
            MemoryMailCount = Val(Data)
            Me.Poc.PStop = 2
        End If
    End Sub
    ''' <summary>
    ''' With SlInd 0 every message is kept; with 1 each hit asks through CheckFm; any other value
    ''' deletes hits without asking. Categories are checked in order subject, address, sender name,
    ''' domain, and the first matching keyword decides.
    ''' </summary>
    Private Sub Poc_SendMsgTop(ByVal Data As String) Handles Poc.SendMsgTop
        '対象メールであるかチェック
        Dim HitFlg As Boolean
        Dim Inds As Integer
        Dim ComS As String
        Dim InpW As String
        Dim Tmpz As String()
        Dim CFm As CheckFm
        Dim Vall As String() = {"題名による削除", "メールアドレスによる削除", "送信者名による削除", "メールサーバ名による削除"}
        If SlInd = 0 Then
            '処理なし
            SendMsg.Add(Data)
            Me.Poc.PStop = 1
            Exit Sub
        End If
        For Inds = 0 To 3
            Select Case Inds
                Case 0
                    InpW = Scv(Subject(Data))
                Case 1
                    InpW = Scv(FromAdd(Data))
                Case 2
                    InpW = Scv(FromName(Data))
                Case 3
                    InpW = Scv(FromAdd(Data))
                    Tmpz = Split(InpW, "@")
                    ReDim Preserve Tmpz(1)
                    InpW = Tmpz(1)
                Case Else
                    InpW = ""
            End Select
            ' An empty field cannot match anything, so its keyword list is not scanned.
            If Trm(InpW) <> "" Then
                Dim Ic As Integer
                ' Each category holds at most 1000 keywords. A blank entry, such as the one
                ' SpamSett leaves for a repeated keyword, is skipped.
                For Ic = 0 To 999
                    ComS = Trm(KeyW(Inds, Ic))
                    If ComS = "" Then
                        Continue For
                    End If
                    Select Case Inds
                        ' Subject and sender name match when the keyword appears anywhere inside
                        ' them; address and domain must equal the keyword exactly.
                        Case 0, 2
                            If InStr(InpW, ComS) <> 0 Then
                                HitFlg = True
                            End If
                        Case 1, 3
                            If InpW = ComS Then
                                HitFlg = True
                            End If
                    End Select
                    If HitFlg Then
                        '確認を求める
                        If SlInd = 1 Then
                            ' The prompt text is left in Cmt before the dialog opens, and DelFg is
                            ' read after it closes to decide.
                            Cmt = "削除対象のメールを検知しました。" & vbLf & vbLf & "題名:" & Subject(Data) & vbLf & "送信者:" & FromName(Data) & vbLf & "アドレス:" & FromAdd(Data) & vbLf & vbLf & "削除理由：" & Vall(Inds) & vbLf & KeyW(Inds, Ic) & vbLf & vbLf & "削除しますか？"
                            CFm = New CheckFm
                            CFm.ShowDialog()
                            If DelFg Then
                                ' PStop 9 is set for a deleted message, which is logged and
                                ' counted instead of being added to SendMsg.
                                Poc.PStop = 9
                                LogM.Add(Subject(Data) & vbTab & FromName(Data) & vbTab & FromAdd(Data) & vbTab & Vall(Inds) & "(" & KeyW(Inds, Ic) & ")" & vbTab & Now.ToString)
                                ' Val makes a blank counter count as 0, so the first hit stores 1.
                                ' KeyWDate keeps the time of the last hit.
                                KeyWCnt(Inds, Ic) = Val(KeyWCnt(Inds, Ic)) + 1
                                KeyWDate(Inds, Ic) = Now.ToString
                            Else
                                SendMsg.Add(Data)
                                Poc.PStop = 1
                            End If
                        Else
                            Poc.PStop = 9
                            LogM.Add(Subject(Data) & vbTab & FromName(Data) & vbTab & FromAdd(Data) & vbTab & Vall(Inds) & "(" & KeyW(Inds, Ic) & ")" & vbTab & Now.ToString)
                            KeyWCnt(Inds, Ic) = Val(KeyWCnt(Inds, Ic)) + 1
                            KeyWDate(Inds, Ic) = Now.ToString
                        End If
                        ' Only the first matching keyword is acted on, so HitFlg never needs
                        ' resetting.
                        Exit Sub
                    End If
                Next Ic
            End If
        Next Inds
        ' No keyword matched in any category, so the message is kept.
        SendMsg.Add(Data)
        Poc.PStop = 1
    End Sub
    Public Delegate Sub ChangeText(ByVal Icon As Integer, ByVal Data As String)
    ''' <summary>
    ''' An Icon value outside 0 to 3 changes only the tooltip text and leaves the current icon.
    ''' </summary>
    Private Sub ChangeStatus(ByVal Icon As Integer, ByVal Data As String)
        With NotifyIcon1
            .Text = Data
            Select Case Icon
                Case 0
                    .Icon = IcA
                Case 1
                    .Icon = IcB
                Case 2
                    .Icon = IcC
                Case 3
                    .Icon = IcD
            End Select
        End With

    End Sub

    ''' <summary>
    ''' The item reads "強制受信" when idle and "中止" during a run (set by M_Set); choosing "中止" clears
    ''' PopStart and disables the item until M_Rst re-enables it.
    ''' </summary>
    Private Sub 強制受信ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 強制受信ToolStripMenuItem.Click
        With Me.強制受信ToolStripMenuItem
            QuietFlg = False
            ForcedFlg = True
            If .Text = "強制受信" Then
                M_Set()
                Poc.PopStart = True
                ReStart()
                Me.設定ToolStripMenuItem.Enabled = False
                Me.終了ToolStripMenuItem.Enabled = False
            Else
                Poc.PopStart = False
                強制受信ToolStripMenuItem.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Ignored while PopStart is set, so settings cannot change under a running check; the tray
    ''' icon is hidden and the timer stopped while the dialog is open.
    ''' </summary>
    Private Sub 設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定ToolStripMenuItem.Click
        If Poc.PopStart Then Exit Sub
        NotifyIcon1.Visible = False
        Timer1.Enabled = False
        Dim FrSet As New FrSetting
        Dim StrNum As String
        FrSet.ShowDialog()
        StrNum = Replace(Setting(1), ".", "")
        If IsNumeric(StrNum) Then
            Setting(1) = ""
        End If
        StrNum = Replace(Setting(2), ".", "")
        If IsNumeric(StrNum) Then
            Setting(2) = ""
        End If
        ' Setting(7) is in seconds with a floor of 10; "30" gives 30000 ms, and text Val reads as
        ' 0 becomes "10".
        If Val(Setting(7)) < 10 Then
            Setting(7) = "10"
        End If
        With Timer1
            .Interval = Val(Setting(7)) * 1000
        End With
        NotifyIcon1.Visible = True
        M_Set()
        ' Runs started here are quiet, so no summary is shown or mailed.
        QuietFlg = True
        ForcedFlg = False
        ReStart()
    End Sub

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Application.Exit()
    End Sub
    Public Delegate Sub MdReset()
    Private Sub M_Rst()
        Me.設定ToolStripMenuItem.Enabled = True
        Me.終了ToolStripMenuItem.Enabled = True
        Me.ToolStripMenuItem1.Enabled = True
        Me.強制受信ToolStripMenuItem.Text = "強制受信"
        Me.強制受信ToolStripMenuItem.Enabled = True
    End Sub
    ''' <summary>
    ''' Disables the menus that must not be used during a run and turns the forced-receive item into
    ''' a stop command.
    ''' </summary>
    Private Sub M_Set()
        Me.設定ToolStripMenuItem.Enabled = False
        Me.終了ToolStripMenuItem.Enabled = False
        Me.ToolStripMenuItem1.Enabled = False
        Me.強制受信ToolStripMenuItem.Text = "中止"
    End Sub

    '時間になった
    Public Delegate Sub TimerOn()
    ''' <summary>
    ''' Re-reads Setting(7) so a changed interval takes effect on the next tick.
    ''' </summary>
    Private Sub TimerSetOn()
        With Timer1
            .Interval = Val(Setting(7)) * 1000
            .Enabled = True
        End With

    End Sub
    ''' <summary>
    ''' Timed runs are neither quiet nor forced, so their summary can be mailed when the count grew.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        QuietFlg = False
        ForcedFlg = False
        Timer1.Enabled = False
        M_Set()
        Poc.PopStart = True
        ReStart()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The tray icon is taken down before the form goes, so nothing is left in the tray.
        NotifyIcon1.Visible = False
    End Sub


    ''' <summary>
    ''' Applies the same server-name and interval checks as the settings dialog, then starts a quiet
    ''' first run; the timer is first enabled only when that run ends.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
        LoadDataB()
        Dim StrNum As String
        StrNum = Replace(Setting(1), ".", "")
        If IsNumeric(StrNum) Then
            Setting(1) = ""
        End If
        StrNum = Replace(Setting(2), ".", "")
        If IsNumeric(StrNum) Then
            Setting(2) = ""
        End If
        If Val(Setting(7)) < 10 Then
            Setting(7) = "10"
        End If
        With Timer1
            .Interval = Val(Setting(7)) * 1000
        End With
        M_Set()
        QuietFlg = True
        ForcedFlg = False
        ReStart()
    End Sub

    ''' <summary>
    ''' Same guard and restart as the settings menu, but opens the keyword dialog.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        If Poc.PopStart Then Exit Sub
        NotifyIcon1.Visible = False
        Timer1.Enabled = False
        Dim ShrSet As New SpamSett
        ShrSet.ShowDialog()
        NotifyIcon1.Visible = True
        M_Set()
        QuietFlg = True
        ForcedFlg = False
        ReStart()
    End Sub
End Class
