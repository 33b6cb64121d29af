''' <summary>
''' Holds the program's shared state (eight settings, four parallel keyword lists with counts and
''' dates, and values handed to a form) and stores it in three files beside the executable. Settings
''' and keywords are encoded as ISO-2022-JP and XORed with bytes from a Random seeded with 1416;
''' loading rebuilds the same bytes to undo this, so save and load must keep the same seed and
''' encoding. The log is plain text of CR-ended entries: SaveLog appends, LoadLog reads and LogSort
''' cuts it down. Helpers strip the file separators, fold width and case, and send a report by SMTP
''' using setting entries.
''' </summary>
Module SubRu
    ''バージョン情報
    Public Const Ver As String = "名番Spam 2.2.0"

    ''既定のエンコードを指定する
    ''(コンストラクタの引数でもいいです)
    Public DfEnc As System.Text.Encoding = _
     System.Text.Encoding.GetEncoding("SHIFT-JIS")

#Region "フォームへのデータ受け渡しなど"
    ''フォームに渡す時に使うインデックス
    Public SlInd As Integer
    ''検出コメント用(フォームに渡す用)
    Public Cmt As String
    ''削除ON/OFF(フォームに渡す用)
    Public DelFg As Boolean

#End Region

#Region "いろいろ"
    ''設定値を格納用
    Public Setting(7) As String

    ''' <summary>
    ''' KeyW, KeyWCnt and KeyWDate are parallel: one (i, j) pair names a single entry's keyword,
    ''' count and date, in 4 lists of 1,000 each, as the save and load loops expect.
    ''' </summary>
    Public KeyW(3, 999) As String
    Public KeyWCnt(3, 999) As String
    Public KeyWDate(3, 999) As String

    ''' <summary>
    ''' Settings file, read and written only by LoadData and SaveData.
    ''' </summary>
    Private FileN As String = System.IO.Path.Combine( _
     Application.StartupPath, "Set.dat")
    Private FileNB As String = System.IO.Path.Combine( _
     Application.StartupPath, "Keyw.dat")
    ''ログに使用
    Private FileNC As String = System.IO.Path.Combine( _
     Application.StartupPath, "Log.dat")

#End Region

#Region "エンコーディング"
    ''エンコードはこれ使う。Shift-JISだとなんかあかん
    Dim Enc As System.Text.Encoding = _
     System.Text.Encoding.GetEncoding("ISO-2022-JP")

#End Region

    ''' <summary>
    ''' Joins the eight settings with TAB, so a setting holding a TAB would load back as extra
    ''' fields.
    ''' </summary>
    Public Sub SaveData()
        Try
            ''ファイルにデータを書き込む
            ''もうめんどくさいので全部書く
            Dim Rnd As New Random(1416)
            ' FileMode.Create empties an existing file before the new bytes go in.
            Dim FS As New System.IO.FileStream( _
             FileN, System.IO.FileMode.Create, _
             System.IO.FileAccess.Write)
            Dim Joined As String = Join(Setting, vbTab)
            Dim SjByte() As Byte = Enc.GetBytes(Joined)
            Dim Tmp(SjByte.Length) As Byte
            ' A fresh Random with the fixed seed gives the same byte sequence on every call, so
            ' XORing again in LoadData restores the original bytes.
            Rnd.NextBytes(Tmp)
            For i As Integer = 0 To SjByte.Length - 1
                ''お遊びXOR暗号化
                SjByte(i) = SjByte(i) Xor Tmp(i)
            Next i
            ''書き込み
            FS.Write(SjByte, 0, SjByte.Length)
            FS.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses SaveData: read the whole file, XOR with the same sequence, decode, then split on
    ''' TAB.
    ''' </summary>
    Public Sub LoadData()
        Try
            Dim Rnd As New Random(1416)
            ' ReDim without Preserve leaves eight Nothing entries when there is no file.
            If Not System.IO.File.Exists(FileN) Then
                ''なければ終了
                ReDim Setting(7) : Exit Sub
            End If
            Dim FS As New System.IO.FileStream(FileN, _
             System.IO.FileMode.Open, _
             System.IO.FileAccess.Read)
            Dim SjBt(FS.Length - 1) As Byte
            FS.Read(SjBt, 0, SjBt.Length)
            Dim Tmp(SjBt.Length) As Byte
            Rnd.NextBytes(Tmp)
            Dim i As Integer
            For i = 0 To SjBt.Length - 1
                SjBt(i) = SjBt(i) Xor Tmp(i)
            Next i
            Dim Sjis As String = New String(Enc.GetChars(SjBt))
            Setting = Sjis.Split(vbTab)
            FS.Close()
            ' Forces exactly eight entries: a short file is padded with Nothing and extra fields
            ' are dropped.
            ReDim Preserve Setting(7)
        Catch ex As Exception
        End Try

    End Sub

    ''データを保存
    Public Sub SaveDataB()
        Try
            Dim Rnd As New Random(1416)
            Dim Joined(3), Tn(999) As String
            ''それぞれのタブに被るようでも
            ''まぁいっか
            For i As Integer = 0 To 3
                For j As Integer = 0 To 999
                    ' Each record is keyword, hit count and last hit joined by LF; records are joined
                    ' by TAB, the four lists by CR, and SlInd goes last.
                    Tn(j) = KeyW(i, j) & vbLf & KeyWCnt(i, j) & _
                     vbLf & KeyWDate(i, j)
                Next j
                Joined(i) = Join(Tn, vbTab)
            Next i
            ' SlInd goes fifth, after four CR-joined lists, and LoadDataB reads it back as
            ' Lists(4).
            Dim AllData As String = _
             Join(Joined, vbCr) & vbCr & SlInd.ToString
            Dim SjByte() As Byte = Enc.GetBytes(AllData)
            Dim Tmp(SjByte.Length) As Byte
            Rnd.NextBytes(Tmp)
            For i As Integer = 0 To SjByte.Length - 1
                SjByte(i) = SjByte(i) Xor Tmp(i)
            Next i
            ''書き込み
            Dim FS As System.IO.FileStream
            ' The file is opened only after encoding succeeds, so an earlier failure leaves the
            ' old file untouched.
            FS = New System.IO.FileStream(FileNB, _
             System.IO.FileMode.Create, System.IO.FileAccess.Write)
            FS.Write(SjByte, 0, SjByte.Length)
            FS.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub LoadDataB()
        Try
            Dim Rnd As New Random(1416)
            If Not System.IO.File.Exists(FileNB) Then _
             Exit Sub
            Dim FS As System.IO.FileStream
            FS = New System.IO.FileStream(FileNB, _
             System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim SjByte(FS.Length - 1) As Byte
            FS.Read(SjByte, 0, SjByte.Length)
            FS.Close()
            Dim Tmp(SjByte.Length) As Byte
            Rnd.NextBytes(Tmp)
            For i As Integer = 0 To SjByte.Length - 1
                SjByte(i) = SjByte(i) Xor Tmp(i)
            Next i
            Dim Sjis As String = New String(Enc.GetChars(SjByte))
            ' The split order CR, then TAB, then LF must mirror the join order in SaveDataB.
            Dim Lists() As String = Sjis.Split(vbCr)
            ReDim Preserve Lists(4)
            ' Val reads the leading number of the text, so "12" gives 12 and text without a number
            ' gives 0.
            SlInd = CInt(Val(Lists(4)))
            For i As Integer = 0 To 3
                Dim Records() As String = _
                 Split(Lists(i), vbTab)
                ' Split gives a missing list or record one empty field and ReDim pads the rest with
                ' Nothing, so a short or older file still fills all 4 x 1,000 slots.
                ReDim Preserve Records(999)
                For j As Integer = 0 To 999
                    Dim Fields() As _
                     String = Split(Records(j), vbLf)
                    ' A record holding only a keyword gets Nothing for its count and date.
                    ReDim Preserve Fields(2)
                    KeyW(i, j) = Fields(0)
                    KeyWCnt(i, j) = Fields(1)
                    KeyWDate(i, j) = Fields(2)
                Next j
                ''やった!
            Next i
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends each entry plus CR, creating the file if needed; errors are ignored.
    ''' </summary>
    Public Sub SaveLog(ByVal Data As ArrayList)
        Try
            Dim Swi As System.IO.StreamWriter
            Swi = New System.IO.StreamWriter( _
             FileNC, True, Enc)
            With Swi
                For i As Integer = 0 To Data.Count - 1
                    .Write(Data(i) + vbCr)
                Next i
                .Close()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the log split on CR; a final CR leaves an empty last piece, and a read error gives
    ''' an empty array.
    ''' </summary>
    Public Function LoadLog() As String()
        Dim Str1 As String
        Try
            Dim Sri As System.IO.StreamReader
            Sri = New System.IO.StreamReader( _
             FileNC, Enc)
            With Sri
                Str1 = .ReadToEnd
                .Close()
            End With
            Return Str1.Split(vbCr)
        Catch ex As Exception
            Return New String() {}
        End Try
    End Function

    Public Sub LogSort()
        Dim Tmp() As String
        Try
            Tmp = LoadLog()
            If Tmp.Length < 1000 Then Exit Sub
            ' With 1,200 pieces, indices 0 to 200 are marked and 999 remain; the last piece after
            ' a final CR is empty. The mark is a CR, which no entry can hold.
            For i As Integer = 0 To Tmp.Length - 1000
                Tmp(i) = vbCr
            Next i
            ' With False, Filter keeps only the elements that contain no CR, so the marked ones
            ' are removed.
            Tmp = Filter(Tmp, vbCr, False)
            Dim Sri As System.IO.StreamWriter
            ' False overwrites the log with the kept pieces, each written back with its CR.
            Sri = New System.IO.StreamWriter( _
             FileNC, False, Enc)
            With Sri
                For i As Integer = 0 To Tmp.Length - 1
                    .Write(Tmp(i) & vbCr)
                Next i
                .Close()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Trims spaces at both ends, then removes every CR, LF and TAB, the separators the data files
    ''' use.
    ''' </summary>
    Public Function Trm(ByVal Data As String) As String
        ''TAB, CR, LFを削除
        Trm = Trim(Data)
        Trm = Replace(Trm, vbCr, "")
        Trm = Replace(Trm, vbLf, "")
        Trm = Replace(Trm, vbTab, "")
    End Function

    ''' <summary>
    ''' Narrow turns full-width characters into half-width ones, then Lowercase applies, so "ＡＢＣ"
    ''' gives "abc".
    ''' </summary>
    Public Function Scv(ByVal Data As String) As String
        Scv = StrConv(Data, VbStrConv.Narrow)
        Scv = StrConv(Scv, VbStrConv.Lowercase)
    End Function

    Public Sub SendMail(ByVal Data As String)
        Try
            ' Setting(2) is the SMTP host, Setting(5) the sender and Setting(6) the recipient; any
            ' failure is shown in a message box.
            Dim Smc As New System.Net.Mail.SmtpClient
            Smc.Host = Setting(2)
            Smc.Send(Setting(5), _
             Setting(6), "名番レポート", Data)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
