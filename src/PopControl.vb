Imports System.Net.Sockets
Imports System.IO
Imports System.Threading

''' <summary>
''' Runs one POP3 session on port 110 on the calling thread, reports each stage through events and
''' leaves each message's fate to the handlers. ReadStart logs in and reads the message count with
''' STAT. For each message it then sends TOP and waits until PStop is set to fetch it with RETR,
''' delete it with DELE or pass it over. Every reply goes through ReadData, which needs "+OK" in it
''' and gives up when PopStart turns False or after ten seconds without data. A failure ends in
''' EndRu with PopError; a complete run ends in EndRu2 with PopEnd.
''' </summary>
Public Class PopControl
    Dim TcpCl As TcpClient
    Dim Strm As NetworkStream
    ''' <summary>
    ''' Commands go out as ASCII bytes; replies are decoded with DfEnc in ReadData instead.
    ''' </summary>
    Dim Enc As System.Text.Encoding = System.Text.Encoding.ASCII 'よくわかんないのでASCII固定

    ''' <summary>
    ''' ReadStart never sets it: it must be True before the call, or the first ReadData returns
    ''' "-ERR Cancel". Clearing it from another thread stops the session at the next read.
    ''' </summary>
    Public PopStart As Boolean '接続開始フラグ
    ''' <summary>
    ''' Handshake with the handlers: ReadStart sets 0 and spins until it changes. After the count, 1
    ''' skips every message; after a TOP, 2 retrieves, 9 deletes and any other non-zero value passes
    ''' the message over.
    ''' </summary>
    Public PStop As Integer 'PopStop 一時停止フラグ
    'PopServer POPサーバ
    'SmtpServer SMTPサーバ
    'UserName ユーザーネーム
    'Password パスワード
    Public PopServer, SmtpServer, UserName, Password, MailAddress As String '接続データ
    Public Delegate Sub PopEvent(ByVal Data As String)
    Public Event PopMsg As PopEvent '読み込み中などの情報を渡すデリゲート
    Public Event PopError As PopEvent 'エラーを渡すデリゲート
    Public Event PopEnd As PopEvent '終了デリゲート
    Public Event SendMsgCnt As PopEvent 'カウント情報送信デリゲート
    ''' <summary>
    ''' SendMsgTop gets the whole TOP reply and SendMsg the whole RETR reply, each with its "+OK"
    ''' line and closing dot.
    ''' </summary>
    Public Event SendMsgTop As PopEvent 'TOP情報送信デリゲート
    Public Event SendMsg As PopEvent '情報送信デリゲート

    Public Sub ReadStart()
        Try
            Dim Data As String = ""
            Dim TmpH() As String
            Dim MailCnt As Long '取得メール数
            ' Ends before any connection, so Strm and TcpCl can still be Nothing when EndRu closes
            ' them.
            If Trim(PopServer) = "" Then
                EndRu("サーバがありません")
                Return
            End If
            TcpCl = New TcpClient
            With TcpCl
                .Connect(PopServer, 110)
                Strm = .GetStream
            End With
            Thread.Sleep(30)
            RaiseEvent PopMsg("接続開始")
            ' The server's greeting must arrive and contain "+OK" within the timeout.
            If Not ReadData(Data, 10000, vbCrLf) Then
                EndRu("接続失敗")
                Return
            End If

            RaiseEvent PopMsg("ユーザー認証中")
            Dim Si As Byte() = Enc.GetBytes("USER " & UserName & vbCrLf)
            Strm.Write(Si, 0, Si.Length)
            If Not ReadData(Data, 10000, vbCrLf) Then
                EndRu("ユーザー認証失敗")
                Return
            End If
            RaiseEvent PopMsg("パスワード認証中")
            Si = Enc.GetBytes("PASS " & Password & vbCrLf)
            Strm.Write(Si, 0, Si.Length)
            If Not ReadData(Data, 10000, vbCrLf) Then
                EndRu("パスワード認証失敗")
                Return
            End If
            RaiseEvent PopMsg("ログイン成功")
            Si = Enc.GetBytes("STAT" & vbCrLf)
            Strm.Write(Si, 0, Si.Length)
            If Not ReadData(Data, 10000, vbCrLf) Then
                EndRu("メールが取得できません")
                Return
            End If
            ' STAT answers "+OK count size"; e.g. "+OK 2 320" gives a count of 2 through Val.
            TmpH = Split(Data, " ")
            If TmpH.Length = 0 Or TmpH.Length = 1 Then
                EndRu("メールカウント異常")
                Return
            End If
            MailCnt = Val(TmpH(1))
            Dim MC As Long
            PStop = 0
            RaiseEvent SendMsgCnt(TmpH(1))
            ' Spins on this thread until a SendMsgCnt handler or another thread sets PStop;
            ' nothing here times out.
            Do Until PStop <> 0

            Loop
            If PStop <> 1 Then
                For MC = 1 To MailCnt
                    RaiseEvent PopMsg(MC.ToString & " / " & MailCnt.ToString & "受信中")
                    ' TOP n 1 asks for the header and one body line; the reply ends with CRLF "."
                    ' CRLF, the marker ReadData waits for.
                    Si = Enc.GetBytes("TOP " & MC.ToString & " 1" & vbCrLf)
                    Strm.Write(Si, 0, Si.Length)
                    If Not ReadData(Data, 10000, vbCrLf & "." & vbCrLf) Then
                        EndRu("受信失敗")
                        Return
                    End If
                    ' Reset before the event so the answer left from the previous message cannot
                    ' decide this one.
                    PStop = 0
                    RaiseEvent SendMsgTop(Data)
                    Do Until PStop <> 0

                    Loop
                    Select Case PStop
                        Case 2
                            RaiseEvent PopMsg(MC.ToString & "読み込み中")
                            Si = Enc.GetBytes("RETR " & MC.ToString & vbCrLf)
                            Strm.Write(Si, 0, Si.Length)
                            If Not ReadData(Data, 10000, vbCrLf & "." & vbCrLf) Then
                                EndRu("読み込み失敗")
                                Return
                            End If
                            RaiseEvent SendMsg(Data)
                        Case 9
                            RaiseEvent PopMsg(MC.ToString & "削除中")
                            Si = Enc.GetBytes("DELE " & MC.ToString & vbCrLf)
                            Strm.Write(Si, 0, Si.Length)
                            If Not ReadData(Data, 10000, vbCrLf) Then
                                EndRu("削除失敗")
                                Return
                            End If
                    End Select
                Next
            End If
            RaiseEvent PopMsg("切断中")
            ' In POP3 messages marked by DELE are removed only once the server gets QUIT, so a
            ' session ended by EndRu before this keeps them all.
            Si = Enc.GetBytes("QUIT" & vbCrLf)
            Strm.Write(Si, 0, Si.Length)
            If Not ReadData(Data, 10000, vbCrLf) Then
                EndRu("終了失敗")
                Return
            End If
            EndRu2()
        Catch Exce As Exception
            ' Any exception, a failed Connect included, ends as 例外エラー.
            EndRu("例外エラー")
        End Try
    End Sub

    Private Sub EndRu(ByVal Msg As String)
        ' Errors are ignored so that a Strm or TcpCl that is Nothing or already closed still lets
        ' PopStart clear and PopError fire.
        On Error Resume Next
        Strm.Close()
        TcpCl.Close()
        PopStart = False
        RaiseEvent PopError(Msg)
    End Sub
    Private Sub EndRu2()
        On Error Resume Next
        Strm.Close()
        TcpCl.Close()
        PopStart = False
        RaiseEvent PopEnd("終了")
    End Sub

    ''' <summary>
    ''' Reads until E_Code appears in everything received so far and returns that text in Redata;
    ''' success also needs "+OK" in it.
    ''' </summary>
    Private Function ReadData(ByRef Redata As String, ByVal R_Time As Long, ByVal E_Code As String) As Boolean
        Try
            Dim Rt As Byte() = New Byte(4096) {}
            Dim Rl As Integer
            Dim Rex As String

            Dim Ms As New MemoryStream()
            Dim Watch As New Stopwatch
            Dim TimStrt As Boolean
            Redata = ""
            Do
                If Not PopStart Then
                    Redata = "-ERR Cancel"
                    Return False
                End If
                ' The timer counts only silence: it starts at the first empty poll and restarts
                ' after data arrives, so R_Time in milliseconds limits a gap, not the whole reply.
                If Not Strm.DataAvailable Then
                    If Not TimStrt Then
                        Watch.Reset()
                        Watch.Start()
                        TimStrt = True
                    Else
                        If Watch.ElapsedMilliseconds > R_Time Then
                            Redata = "-ERR TimeOver"
                            Return False
                        End If
                    End If
                Else
                    TimStrt = False
                    Rl = Strm.Read(Rt, 0, 4096)
                    Ms.Write(Rt, 0, Rl)
                    ' The whole buffer is decoded each pass, so an end marker split across two
                    ' reads is still found.
                    Rex = DfEnc.GetChars(Ms.ToArray)
                    If InStr(Rex, E_Code) Then Exit Do
                End If

            Loop
            Redata = Rex
            Ms.Close()
            ' Example: "-ERR invalid password" holds no "+OK", so the call fails with that reply
            ' left in Redata.
            If InStr(Redata, "+OK") = 0 Then
                Return False
            Else

                Return True
            End If
        Catch Exce As Exception
            MsgBox(Exce.ToString)
            Redata = "-ERR UnknownError"
            Return False
        End Try

    End Function

End Class
