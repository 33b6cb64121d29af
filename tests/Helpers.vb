Imports System.Runtime.ExceptionServices
Imports System.Text
Imports MeBanSp

''' <summary>
''' Runs test bodies as the program runs: on a UI thread of their own, with messages pumped, and
''' with the mailbox of stubs/mailservers.sh.
''' </summary>
Module Helpers
    Public ReadOnly MailDir As String = If(Environment.GetEnvironmentVariable("MAIL_DIR"), "/tmp/mebansp-mail")

    ''' <summary>
    ''' Runs a test body on a new thread, as the program's UI thread, closes the windows it left open
    ''' and rethrows its failure.
    ''' </summary>
    Public Sub OnUi(ByVal body As Action)
        Dim err As ExceptionDispatchInfo = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ExceptionDispatchInfo.Capture(ex)
                                Finally
                                    For Each f In Application.OpenForms.Cast(Of Form).ToArray
                                        If f.InvokeRequired Then f.BeginInvoke(New Action(AddressOf f.Close)) Else f.Close()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If err IsNot Nothing Then err.Throw()
    End Sub

    ''' <summary>Pumps messages until the condition holds.</summary>
    Public Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal what As String, Optional ByVal ms As Integer = 20000)
        Dim sw = Stopwatch.StartNew
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Throw New Xunit.Sdk.XunitException("timed out waiting for " & what)
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Pumps messages for a while.</summary>
    Public Sub Pump(ByVal ms As Integer)
        Dim sw = Stopwatch.StartNew
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Public Function OpenForm(ByVal pred As Func(Of Form, Boolean)) As Form
        Return Application.OpenForms.Cast(Of Form).ToArray.FirstOrDefault(Function(f) f.Visible AndAlso pred(f))
    End Function

    ''' <summary>
    ''' Answers the next modal window that fits, from a timer of this thread, so that it runs inside
    ''' the modal loop; the answer runs on the window's own thread.
    ''' </summary>
    Public Sub Answer(ByVal pred As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        Dim tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f = OpenForm(pred)
                                If f Is Nothing Then Return
                                tm.Stop()
                                f.Invoke(Sub() act(f))
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Types the text into the next InputBox and confirms it.</summary>
    Public Sub Reply(ByVal text As String)
        Answer(Function(f) f.AcceptButton IsNot Nothing AndAlso f.Controls.OfType(Of TextBox).Any,
               Sub(f)
                   f.Controls.OfType(Of TextBox).First.Text = text
                   f.AcceptButton.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Starts every test from no Set.dat, Keyw.dat or Log.dat and empty lists.</summary>
    Public Sub Fresh()
        For Each n In {"Set.dat", "Keyw.dat", "Log.dat"}
            File.Delete(Path.Combine(Application.StartupPath, n))
        Next
        ReDim Setting(7)
        Array.Clear(KeyW, 0, KeyW.Length)
        Array.Clear(KeyWCnt, 0, KeyWCnt.Length)
        Array.Clear(KeyWDate, 0, KeyWDate.Length)
        SlInd = 0
        For Each box In {"taro", "report"}
            For Each d In {"new", "cur"}
                Dim p = Path.Combine(MailDir, box, d)
                If Directory.Exists(p) Then Array.ForEach(Directory.GetFiles(p), AddressOf File.Delete)
            Next
        Next
    End Sub

    ''' <summary>Saves the mailbox settings and the keyword lists (題名, アドレス, 送信者, サーバ名) as the program keeps them.</summary>
    Public Sub UseMailbox(ByVal report As String, ByVal mode As Integer, ParamArray keywords() As String)
        Fresh()
        Setting = New String() {report, "localhost", "localhost", "taro", "taropass", "taro@localhost", "report@localhost", "10"}
        SaveData()
        For i As Integer = 0 To keywords.Length - 1
            KeyW(i, 0) = keywords(i)
        Next
        SlInd = mode
        SaveDataB()
    End Sub

    Private Seq As Integer

    ''' <summary>Puts a message into taro's Maildir, as delivery would.</summary>
    Public Sub Drop(ByVal from As String, ByVal subject As String)
        Seq += 1
        Dim text = "From: " & from & vbCrLf & "Subject: " & subject & vbCrLf & "Date: Wed, 16 Dec 2026 10:00:00 +0900" & vbCrLf & vbCrLf & "body" & vbCrLf
        File.WriteAllText(Path.Combine(MailDir, "taro", "new", Seq & "." & Process.GetCurrentProcess.Id & ".test"), text, Encoding.ASCII)
    End Sub

    Public Function Mailbox(Optional ByVal box As String = "taro") As String()
        Return {"new", "cur"}.SelectMany(Function(d) Directory.GetFiles(Path.Combine(MailDir, box, d))).Select(Function(m) File.ReadAllText(m).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)).ToArray
    End Function

    ''' <summary>An encoded word of the text in the charset, B or Q encoded.</summary>
    Public Function Encoded(ByVal text As String, ByVal charset As String, Optional ByVal q As Boolean = False) As String
        Dim bytes = Encoding.GetEncoding(charset).GetBytes(text)
        If Not q Then Return "=?" & charset & "?B?" & Convert.ToBase64String(bytes) & "?="
        Return "=?" & charset & "?Q?" & String.Concat(bytes.Select(Function(b) "=" & b.ToString("X2"))) & "?="
    End Function

    ''' <summary>Waits for the check that runs to end: the timer is on again and the menus are back.</summary>
    Public Sub WaitIdle(ByVal f As Form1, ByVal what As String)
        WaitFor(Function() f.Timer1.Enabled AndAlso f.強制受信ToolStripMenuItem.Text = "強制受信", what)
        Pump(100)
    End Sub

    ''' <summary>Shows Form1 as the program does and waits for the check that its Load starts.</summary>
    Public Function StartForm1() As Form1
        Dim f As New Form1
        f.Show()
        WaitIdle(f, "the start-up check")
        Return f
    End Function

    ''' <summary>Lets Timer1 fire and waits for the check it starts.</summary>
    Public Sub Tick(ByVal f As Form1)
        f.Timer1.Interval = 1
        WaitFor(Function() Not f.Timer1.Enabled, "the timer")
        WaitIdle(f, "the timer's check")
    End Sub
End Module
