Imports System.Text
Imports MeBanSp

''' <summary>Header decoding in MimeControl, and Set.dat and Keyw.dat in SubRu.</summary>
Public Class RuleTests
    ''' <summary>A TOP answer as PopControl hands it on.</summary>
    Private Shared Function Top(ByVal ParamArray lines() As String) As String
        Return "+OK" & vbCrLf & String.Join(vbCrLf, lines) & vbCrLf & "Date: Wed, 16 Dec 2026 10:00:00 +0900" & vbCrLf & vbCrLf & "body" & vbCrLf & "." & vbCrLf
    End Function

    <Fact>
    Public Sub SubjectDecodesPlainBAndQWords()
        Assert.Equal("Re: 未承諾広告", Trim(Subject(Top("Subject: Re: 未承諾広告"))))
        Assert.Equal("未承諾広告", Subject(Top("Subject: " & Encoded("未承諾広告", "ISO-2022-JP"))))
        Assert.Equal("未承諾広告", Subject(Top("Subject: " & Encoded("未承諾広告", "ISO-2022-JP", True))))
        Assert.Equal("激安", Subject(Top("Subject: " & Encoded("激安", "Shift_JIS"))))
        Assert.Equal("名番", Subject(Top("Subject: " & Encoded("名番", "utf-8").Replace("?B?", "?b?"))))
        Assert.Equal("未承諾広告", Subject(Top("Subject: " & Encoded("未承諾", "ISO-2022-JP"), " " & Encoded("広告", "ISO-2022-JP"))))
        ' Text around and between encoded words, and plain text with ?, _, = and quotes, stays.
        Assert.Equal("Re: 未承諾広告 (2)", Trim(Subject(Top("Subject: Re: " & Encoded("未承諾", "ISO-2022-JP") & " " & Encoded("広告", "ISO-2022-JP") & " (2)"))))
        Assert.Equal("Why? a_b = ""c""", Trim(Subject(Top("Subject: Why? a_b = ""c"""))))
        Assert.Equal("広告_セール", Subject(Top("Subject: " & Encoded("広告_セール", "utf-8"))))
        ' In Q text, _ is a space and letters before the first = are letters.
        Assert.Equal("ABあ x", Subject(Top("Subject: =?utf-8?Q?AB=E3=81=82_x?=")))
        ' A folded line holding a colon still belongs to the subject.
        Assert.Equal("Meeting about: budget", Trim(Subject(Top("Subject: Meeting", " about: budget"))))
    End Sub

    <Fact>
    Public Sub SubjectFallsBackOnMislabelledUnknownAndMissingWords()
        ' Shift-JIS bytes labelled ISO-2022-JP carry no ESC $ B and are read as Shift-JIS.
        Assert.Equal("迷惑", Subject(Top("Subject: =?ISO-2022-JP?B?" & Convert.ToBase64String(Encoding.GetEncoding("Shift_JIS").GetBytes("迷惑")) & "?=")))
        Assert.Equal("[ この形式はデコードできません ]", Subject(Top("Subject: =?utf-8?X?abc?=")))
        Assert.Equal("-ERR NoSubject", Subject(Top("From: a@b.example")))
    End Sub

    <Fact>
    Public Sub FromGivesAddressAndNameWithAndWithoutDisplayName()
        Dim named = Top("From: " & Encoded("迷惑太郎", "ISO-2022-JP") & " <Taro@Spam.Example>")
        Assert.Equal("Taro@Spam.Example", FromAdd(named))
        Assert.Equal("迷惑太郎", FromName(named))
        Assert.Equal("Sales Dept", FromName(Top("From: ""Sales Dept"" <sales@spam.example>")))
        Dim bare = Top("From: bad@spam.example")
        Assert.Equal("bad@spam.example", FromAdd(bare))
        Assert.Equal("", FromName(bare))
        ' Only the From header itself counts, not one whose name ends in From.
        Dim resent = Top("Resent-From: other@else.example", "From: Hachi <hachi@good.example>")
        Assert.Equal("hachi@good.example", FromAdd(resent))
        Assert.Equal("Hachi", FromName(resent))
        Assert.Equal("-ERR Address", FromAdd(Top("Subject: x")))
        Assert.Equal("-ERR NoAdress", FromName(Top("Subject: x")))
    End Sub

    <Fact>
    Public Sub SetDatRoundTripsAndAShortOrMissingFileGivesEightSettings()
        Fresh()
        Setting = New String() {"2", "pop.example", "smtp.example", "太郎", "pass", "a@b.example", "c@d.example", "60"}
        SaveData()
        ReDim Setting(7)
        LoadData()
        Assert.Equal({"2", "pop.example", "smtp.example", "太郎", "pass", "a@b.example", "c@d.example", "60"}, Setting)
        Setting = New String() {"1", "pop.example"}
        SaveData()
        LoadData()
        Assert.Equal({"1", "pop.example", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}, Setting)
        File.Delete(Path.Combine(Application.StartupPath, "Set.dat"))
        LoadData()
        Assert.Equal(New String(7) {}, Setting)
    End Sub

    <Fact>
    Public Sub KeywDatRoundTripsAndAShortOrMissingFileLoadsWhatIsThere()
        Fresh()
        KeyW(0, 0) = "spam"
        KeyWCnt(0, 0) = "3"
        KeyWDate(0, 0) = "2026/12/16 10:00:00"
        KeyW(3, 999) = "迷惑.example"
        SlInd = 2
        SaveDataB()
        Dim dat = Path.Combine(Application.StartupPath, "Keyw.dat")
        Dim saved = File.ReadAllBytes(dat)
        Fresh()
        File.WriteAllBytes(dat, saved)
        LoadDataB()
        Assert.Equal({"spam", "3", "2026/12/16 10:00:00", "迷惑.example"}, {KeyW(0, 0), KeyWCnt(0, 0), KeyWDate(0, 0), KeyW(3, 999)})
        Assert.Equal(2, SlInd)
        ' A short file clears the slots that it does not hold.
        File.WriteAllBytes(dat, saved.Take(4).ToArray)
        LoadDataB()
        Assert.Equal({"spam", Nothing, ""}, {KeyW(0, 0), KeyWCnt(0, 0), KeyW(3, 999)})
        Assert.Equal(0, SlInd)
        Fresh()
        SlInd = 1
        LoadDataB()
        Assert.Equal(1, SlInd)
    End Sub
End Class
