''' <summary>
''' Reads header fields and the body out of raw message text and decodes MIME encoded words for
''' display. Subject, FromAdd and FromName each pull the lines of one header through GetHeaderLines
''' and decode them with IsoDec. The From pair then splits the result at "&lt;" with AddressOnly or
''' NameOnly. IsoDec turns B text into bytes with Convert.FromBase64String and Q text with EncQu,
''' then reads them in the word's charset. ISO-2022-JP bytes without the ESC $ B escape are read
''' with DfEnc instead. A missing header yields text starting with -ERR rather than an exception,
''' and a decoding failure gives an empty string or drops just that piece.
''' </summary>
Module MimeControl
    ''' <summary>
    ''' EncQu looks characters up here with InStr, so only upper-case hex digits count; a lower-case
    ''' one is copied as its own character.
    ''' </summary>
    Dim HxS As String = "0123456789ABCDEF"


    ''' <summary>
    ''' メールタイトル取得
    ''' </summary>
    ''' <param name="Data">ヘッダデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Subject(ByVal Data As String) As String
        Dim TL As ArrayList = GetHeaderLines("Subject", Data)
        ' With no Subject line the caller gets the -ERR text in place of a subject, so it can end
        ' up shown or compared as one.
        If TL.Count = 0 Then
            Return "-ERR NoSubject"
        End If
        Return IsoDec(TL)
    End Function

    ''' <summary>
    ''' 送信アドレス取得(名前<メールアドレス>形式を想定)
    ''' </summary>
    ''' <param name="Data">ヘッダデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FromAdd(ByVal Data As String) As String
        Dim TL As ArrayList = GetHeaderLines("From", Data)
        If TL.Count = 0 Then
            Return "-ERR Address"
        End If
        Return AddressOnly(IsoDec(TL))
    End Function

    ''' <summary>
    ''' 送信者名取得(名前<メールアドレス>形式を想定)
    ''' </summary>
    ''' <param name="Data">ヘッダデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FromName(ByVal Data As String) As String
        Dim TL As ArrayList = GetHeaderLines("From", Data)
        If TL.Count = 0 Then
            Return "-ERR NoAdress"
        End If
        Return NameOnly(IsoDec(TL))
    End Function

    ''' <summary>
    ''' Returns only the first line of the body: the text after the first blank line, cut at the
    ''' next CRLF; with no blank line there is no body and the result is empty.
    ''' </summary>
    Public Function Honbun(ByVal Data As String) As String
        Dim BL() As String = Split(Data, vbCrLf & vbCrLf)
        If BL.Length = 0 Or BL.Length = 1 Then
            Return ""
        End If
        BL = Split(BL(1), vbCrLf)
        Return BL(0)

    End Function

    ''' <summary>
    ''' エンコード文字列をデコードする
    ''' </summary>
    ''' <param name="Data">エンコードされた文字列</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsoDec(ByVal Data As ArrayList) As String
        ' Holds the bytes of the word being decoded, so it lives outside the loop and starts
        ' empty.
        Dim Bt() As Byte = New Byte() {}
        Try
            Dim B() As String
            IsoDec = ""
            ' The lines split into plain text and encoded words, which alternate: plain text at even
            ' indices, one =?charset?encoding?text?= at odd ones.
            Dim Pcs() As String = System.Text.RegularExpressions.Regex.Split( _
             Join(Data.ToArray, ""), "(=\?[^?\s]*\?[^?\s]*\?[^?\s]*\?=)")
            For Count As Integer = 0 To Pcs.Length - 1
                ' An encoded word split at "?" gives five parts, "=", charset, B or Q, text and
                ' "="; a plain piece stays a one-element array.
                B = If(Count Mod 2 = 0, New String() {Pcs(Count)}, Pcs(Count).Split("?"))
                Try
                    Select Case B.Length
                        Case 1
                            ' Blanks before or between encoded words are not part of the text.
                            If Trm(B(0)) <> "" Then IsoDec &= B(0)
                        Case Else
                            ' Only B and Q fill Bt; any other encoding leaves it untouched, and
                            ' the Select below appends the placeholder text.
                            Select Case StrConv(B(2), VbStrConv.Uppercase)
                                Case "B"
                                    Bt = Convert.FromBase64String(B(3))
                                Case "Q"
                                    EncQu(B(3), Bt)
                            End Select

                    End Select
                    ' For a plain piece B(2) does not exist, so this throws and the inner Catch
                    ' moves on to the next piece; only encoded words reach the charset step.
                    Select Case StrConv(B(2), VbStrConv.Uppercase)
                        Case "B", "Q"
                            ' An unknown charset name makes GetEncoding throw, and the inner Catch
                            ' drops just this word.
                            Dim T As String = System.Text.Encoding.GetEncoding(B(1)).GetString(Bt)
                            Select Case StrConv(B(1), VbStrConv.Uppercase)
                                Case "ISO-2022-JP"
                                    ' ISO-2022-JP text that never switches with ESC $ B is read
                                    ' with DfEnc instead.
                                    If Not CheckSk(Bt) Then
                                        T = DfEnc.GetString(Bt)
                                    End If
                            End Select

                            IsoDec &= T
                        Case Else
                            IsoDec &= "[ この形式はデコードできません ]"
                    End Select
                Catch Exce As Exception

                End Try

            Next
            ' Plain pieces with text keep the CR, LF and tab of folded lines; removing them leaves
            ' a single line.
            IsoDec = Replace(IsoDec, vbCr, "")
            IsoDec = Replace(IsoDec, vbLf, "")
            IsoDec = Replace(IsoDec, vbTab, "")
        Catch Exce As Exception
            ' A failure outside the per-piece Try gives an empty result, not a partial one.
            IsoDec = ""
        End Try

    End Function
    ''' <summary>
    ''' Looks for &amp;H1B &amp;H24 &amp;H42 (ESC, "$", "B" in ASCII), which in ISO-2022-JP switches
    ''' to two-byte JIS text; a byte that breaks the run restarts at state 0. Example: 1B 28 42 1B
    ''' 24 42 fails at 28, restarts, and returns True at the second 42.
    ''' </summary>
    Private Function CheckSk(ByVal Bt() As Byte) As Boolean
        Dim Soti As Integer
        Try
            For Count As Integer = 0 To Bt.Length - 1
                Select Case Soti
                    Case 0
                        If Bt(Count) = &H1B Then
                            Soti = 1
                        End If
                    Case 1
                        If Bt(Count) = &H24 Then
                            Soti = 2
                        Else
                            Soti = 0
                        End If
                    Case 2
                        If Bt(Count) = &H42 Then
                            Return True
                        Else
                            Soti = 0
                        End If
                End Select
            Next
            Return False
        Catch Exce As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ヘッダをまとめて取得
    ''' </summary>
    ''' <param name="TitleCode">ヘッダタイトル</param>
    ''' <param name="Data">ヘッダデータ</param>
    ''' <returns>取得情報配列</returns>
    ''' <remarks></remarks>
    Private Function GetHeaderLines(ByVal TitleCode As String, ByVal Data As String) As ArrayList
        Dim GSx As New ArrayList
        ' Splitting at CR only leaves each later line starting with its LF, which the fold test
        ' strips before matching.
        Dim B As String() = Data.Split(vbCr)
        Dim R As String()
        Dim Count As Integer
        Dim C1 As String
        Dim TT As String
        Dim TFlag As Boolean
        TT = StrConv(TitleCode, VbStrConv.Lowercase)
        ' Example: "Subject: =?a?B?x?=", then " =?a?B?y?=", then "From: z" collects both encoded
        ' words and stops at From.
        For Count = 0 To B.Length - 1
            ' Limit 2 keeps later colons in the value, such as the time in a Date header.
            R = Split(B(Count), ":", 2)
            C1 = StrConv(Trim(R(0)), VbStrConv.Lowercase)
            ' Names are compared in lower case, so "SUBJECT" matches too.
            If Trm(C1) = TT Then
                If R.Length > 1 Then
                    GSx.Add(R(1))
                    TFlag = True
                End If
            Else
                If TFlag Then
                    ' Folded lines start with a blank; a header or the blank line before the body
                    ' ends them.
                    If Not (Replace(B(Count), vbLf, "") Like "[ " & vbTab & "]*") Or Trm(B(Count)) = "" Then
                        Exit For
                    Else
                        GSx.Add(B(Count))
                    End If
                End If
            End If
        Next
        Return GSx
    End Function

    ''' <summary>
    ''' アドレスから名前のみ取得
    ''' </summary>
    ''' <param name="Data">エンコードされたデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function NameOnly(ByVal Data As String) As String
        ' Text with no "<" or more than one gives an empty name.
        Dim B As String() = Data.Split("<")
        If B.Length <> 2 Then
            Return ""
        End If
        ' The quotes of a quoted display name are not part of the name.
        Return Trim(Replace(B(0), """", ""))
    End Function
    ''' <summary>
    ''' アドレスからアドレスのみ取得
    ''' </summary>
    ''' <param name="Data">エンコードされたデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddressOnly(ByVal Data As String) As String
        Dim B As String() = Data.Split("<")
        ' Without exactly one "<" the whole text is taken as the address.
        If B.Length <> 2 Then
            Return Trim(B(0))
        End If
        Return Trim(Replace(B(1), ">", ""))

    End Function

    ''' <summary>
    ''' Qエンコードをデコード
    ''' </summary>
    ''' <param name="BtData">デコード対象Qエンコードデータ</param>
    ''' <param name="Bt">デコード結果</param>
    ''' <returns>成功か否か</returns>
    ''' <remarks></remarks>
    Private Function EncQu(ByVal BtData As String, ByRef Bt() As Byte) As Boolean
        ' Splits at "=": the first piece is copied as characters; each later one starts with one
        ' or two hex digits for a byte, and its rest is copied. Example: "abc=3Dx" gives "abc",
        ' then byte &H3D and "x", five bytes in all.
        Try
            Dim Count As Integer
            Dim Count2 As Integer
            Dim C1 As String
            Dim C2 As String
            Dim C3 As String
            Dim Soti As Integer
            Dim B() As String
            ' Room for 4097 bytes; longer text overruns the array, and the Catch clears Bt and
            ' returns False.
            ReDim Bt(4096)
            Soti = 0
            B = BtData.Split("=")
            For Count = 0 To B.Length - 1
                ' In Q encoding an underscore stands for a space.
                C1 = Replace(Trim(B(Count)), "_", " ")
                Select Case Len(C1)
                    Case 0
                        '無視
                    Case 1
                        ' The text before the first "=" is never a hex code.
                        If Count = 0 OrElse InStr(HxS, C1) = 0 Then
                            Bt(Soti) = Asc(C1)
                        Else
                            ' Assigning "&H" plus digits converts that hex literal text to a Byte,
                            ' e.g. "&HE3" to 227.
                            Bt(Soti) = "&H" & C1
                        End If
                        Soti += 1
                    Case Else
                        C2 = Mid(C1, 1, 1)
                        C3 = Mid(C1, 2, 1)
                        If Count = 0 OrElse InStr(HxS, C2) = 0 Then
                            Bt(Soti) = Asc(C2)
                            Soti += 1
                            Bt(Soti) = Asc(C3)
                        ElseIf InStr(HxS, C3) = 0 Then
                            Bt(Soti) = "&H" & C2
                            Soti += 1
                            Bt(Soti) = Asc(C3)
                        Else
                            Bt(Soti) = "&H" & C2 & C3
                        End If

                        ' Characters after the first two are copied one byte each, with Soti moved
                        ' on before each.
                        If Len(C1) > 2 Then
                            For Count2 = 3 To C1.Length
                                Soti += 1
                                C2 = Mid(C1, Count2, 1)
                                Bt(Soti) = Asc(C2)
                            Next
                        End If
                        Soti += 1
                End Select
            Next
            ' Nothing decoded: Bt becomes empty and the call reports failure.
            If Soti = 0 Then
                ReDim Bt(-1)
                Return False
            End If
            ' Cuts Bt down to the Soti bytes written.
            ReDim Preserve Bt(Soti - 1)
            Return True
        Catch Exce As Exception
            ReDim Bt(-1)
            Return False
        End Try
    End Function

End Module
