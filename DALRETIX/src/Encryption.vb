''' <summary>
''' Turns text into a reversible string of numbers keyed by a seed string, and turns it back.
''' keyvalue reduces the seed to two integers, "sum/length". Encrypt maps each character code to
''' (code + sum) * length, puts a random capital letter before each number and adds the cEncrPfx
''' marker in front. Decrypt checks for that marker, splits on the capital letters and reverses the
''' arithmetic. Both functions must get the same seed.
''' </summary>
Module Encryption

    Public Function Encrypt(ByVal txt As String, ByVal cSeed As String) As String
        Try
            If Trim(txt) = "" Then
                Encrypt = ""
                Exit Function
            End If

            Dim KeycryptCode As String
            Dim hexWord As String
            Dim c As Integer
            Dim i As Integer
            Dim cryptWord As String
            Dim encryptedText As String
            Dim cryptkeys() As String

            Try


                KeycryptCode = cSeed

                cryptWord = ""
                encryptedText = ""
                cryptWord = keyvalue(KeycryptCode)
                cryptkeys = Split(cryptWord, "/")

                ' Runs one step past the end; that last step finds an empty character and is
                ' skipped by the check below.
                For i = 0 To Len(txt)
                    hexWord = Mid(txt, i + 1)
                    hexWord = Left(hexWord, 1)
                    If hexWord <> "" Then
                        hexWord = Asc(hexWord)
                        ' Example with seed "ABC", which gives "133/3": "H" (72) becomes (72 +
                        ' 133) * 3 = 615.
                        hexWord = Int(Int(hexWord) + Int(cryptkeys(0)))
                        hexWord = Int(Int(hexWord) * Int(cryptkeys(1)))
                        ' Randomize reseeds from the timer on each pass, so the same input gives a
                        ' different string each time. Decrypt ignores the letters and reads only
                        ' the digits between them.
                        Randomize()
                        c = Int((Asc("Z") - Asc("A") + 1) * Rnd() + Asc("A"))
                        encryptedText = encryptedText + Chr(c) + hexWord
                    Else
                    End If
                Next

                ' Decrypt needs this marker in front; text without it is passed back unchanged.
                encryptedText = cEncrPfx & encryptedText
                Encrypt = encryptedText
            Catch ex As Exception
                ' Any failure during encoding gives an empty result.
                txt = ""
                Encrypt = ""
                Exit Function
            End Try
        Catch ex As Exception
            'No Outcome
            Encrypt = ""
        End Try
    End Function

    Public Function Decrypt(ByVal txt As String, ByVal cSeed As String) As String
        Try
            If Trim(txt) = "" Then
                Decrypt = ""
                Exit Function
            End If
            Dim KeycryptCode As String
            Dim hexWord As String
            Dim cleartxt As String
            Dim cryptWord As String
            Dim i As Integer
            Dim cryptkeys() As String
            Dim cleartxtword As String

            ' Text without the marker is taken as plain text and returned as it is.
            If Mid(txt, 1, Len(cEncrPfx)) = cEncrPfx Then

                txt = Mid(txt, Len(cEncrPfx) + 1)
                Try


                    KeycryptCode = cSeed

                    cryptWord = ""
                    hexWord = ""
                    cleartxtword = ""
                    i = 0

                    cryptWord = keyvalue(KeycryptCode)
                    cryptkeys = Split(cryptWord, "/")
                    cleartxt = ""
                    cleartxtword = ""

                    For i = 1 To Len(txt)
                        If Left(Mid(txt, i), 1) <> "" Then
                            ' A capital letter (codes 65 to 90) ends the digit group before it, so
                            ' that group is decoded now. The leading letter meets an empty group
                            ' and is skipped.
                            If Asc(Left(Mid(txt, i), 1)) > 64 And Asc(Left(Mid(txt, i), 1)) < 91 Then
                                If cleartxtword <> "" Then

                                    ' Reverses Encrypt: 615 / 3 = 205, then 205 - 133 = 72, which
                                    ' is "H".
                                    cleartxtword = Int(cleartxtword / Int(cryptkeys(1)))
                                    cleartxtword = Int(cleartxtword - Int(cryptkeys(0)))
                                    cleartxt = cleartxt & Chr(cleartxtword)
                                    cleartxtword = ""
                                End If
                            Else
                                cleartxtword = cleartxtword & Left(Mid(txt, i), 1)
                            End If
                        End If
                    Next

                    ' No letter follows the last group, so it is decoded here after the loop.
                    cleartxtword = Int(cleartxtword / Int(cryptkeys(1)))
                    cleartxtword = Int(cleartxtword - Int(cryptkeys(0)))
                    cleartxt = cleartxt & Chr(cleartxtword)

                    Decrypt = cleartxt
                Catch ex As Exception
                    ' Errors while decoding, such as a zero divisor, give "*" rather than an empty
                    ' string.
                    txt = "*"
                    Decrypt = "*"
                    Exit Function
                End Try
            Else
                Decrypt = txt
            End If
        Catch ex As Exception
            'No Outcome
            Decrypt = ""

        End Try
    End Function

    Private Function keyvalue(ByVal cryptkey As String) As String
        Try


            Dim sval As Integer
            Dim cval As Integer
            Dim KeycryptCode As String
            Dim KeyCode As String
            Dim cryptWord As String
            Dim i As Integer
            KeycryptCode = cryptkey

            cryptWord = ""
            sval = 0
            cval = 0
            ' Mid at i + 1 reads the second through last characters, so the first character never
            ' counts. For "ABC" this gives 66 + 67 = 133, and the result is "133/3". A seed of one
            ' character or an empty seed leaves both values 0, which gives "0/0".
            For i = 1 To Len(KeycryptCode)
                KeyCode = Mid(KeycryptCode, i + 1)
                KeyCode = Left(KeyCode, 1)
                If KeyCode <> "" Then
                    KeyCode = Asc(KeyCode)
                    sval = Int(sval + KeyCode)
                    cval = Len(KeycryptCode)
                End If
            Next
            keyvalue = sval & "/" & cval
        Catch ex As Exception
            keyvalue = ""
        End Try
    End Function

End Module
