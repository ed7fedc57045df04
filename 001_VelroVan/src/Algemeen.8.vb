Partial Module Algemeen

    ''' <summary>
    ''' Entry point for the line cipher. FUNC 1 hands the line back untouched. FUNC 2 first lets
    ''' lines that start with a number from 0 to 89 followed by "|" pass through. Every other line,
    ''' including one with any FUNC other than 1 or 2, is cut into pieces of 100 characters that
    ''' KEYWORD1 transforms one by one with the same key, so the key restarts at its first character
    ''' in every piece.
    ''' </summary>
    Public Function KEYWORD(ByVal WORD As String, ByVal lsRegel As String, ByVal FUNC As Integer) As String
        '-----------------------------------------
        'ENCRYPTEREN
        '  1  = ENCRYPT
        'DECRYPTEREN
        '  2  = DECRYPT
        '-----------------------------------------
        Dim lsZin As String
        Dim R As String
        ' Encrypt mode returns lsRegel as it is, so this function never passes FUNC 1 on to
        ' KEYWORD1.
        If FUNC = 1 Then
            ' 1= ENCRYPT
            KEYWORD = lsRegel
            Exit Function
        End If
        If FUNC = 2 Then
            ' 2= DECRYPT
            Dim dtrace As Boolean
            dtrace = True
            ' These prefix tests mark lines of the form "n|", with n from 0 to 89, as plain text.
            ' For example "12|abc" matches one of the three-character tests and comes back
            ' unchanged, while "90|abc" or "7x" fall through to decryption.
            If Left(lsRegel, 2) = "0|" Then dtrace = False
            If Left(lsRegel, 2) = "1|" Then dtrace = False
            If Left(lsRegel, 2) = "2|" Then dtrace = False
            If Left(lsRegel, 2) = "3|" Then dtrace = False
            If Left(lsRegel, 2) = "4|" Then dtrace = False
            If Left(lsRegel, 2) = "5|" Then dtrace = False
            If Left(lsRegel, 2) = "6|" Then dtrace = False
            If Left(lsRegel, 2) = "7|" Then dtrace = False
            If Left(lsRegel, 2) = "8|" Then dtrace = False
            If Left(lsRegel, 2) = "9|" Then dtrace = False
            If Left(lsRegel, 3) = "10|" Then dtrace = False
            If Left(lsRegel, 3) = "11|" Then dtrace = False
            If Left(lsRegel, 3) = "12|" Then dtrace = False
            If Left(lsRegel, 3) = "13|" Then dtrace = False
            If Left(lsRegel, 3) = "14|" Then dtrace = False
            If Left(lsRegel, 3) = "15|" Then dtrace = False
            If Left(lsRegel, 3) = "16|" Then dtrace = False
            If Left(lsRegel, 3) = "17|" Then dtrace = False
            If Left(lsRegel, 3) = "18|" Then dtrace = False
            If Left(lsRegel, 3) = "19|" Then dtrace = False
            If Left(lsRegel, 3) = "20|" Then dtrace = False
            If Left(lsRegel, 3) = "21|" Then dtrace = False
            If Left(lsRegel, 3) = "22|" Then dtrace = False
            If Left(lsRegel, 3) = "23|" Then dtrace = False
            If Left(lsRegel, 3) = "24|" Then dtrace = False
            If Left(lsRegel, 3) = "25|" Then dtrace = False
            If Left(lsRegel, 3) = "26|" Then dtrace = False
            If Left(lsRegel, 3) = "27|" Then dtrace = False
            If Left(lsRegel, 3) = "28|" Then dtrace = False
            If Left(lsRegel, 3) = "29|" Then dtrace = False
            If Left(lsRegel, 3) = "30|" Then dtrace = False
            If Left(lsRegel, 3) = "31|" Then dtrace = False
            If Left(lsRegel, 3) = "32|" Then dtrace = False
            If Left(lsRegel, 3) = "33|" Then dtrace = False
            If Left(lsRegel, 3) = "34|" Then dtrace = False
            If Left(lsRegel, 3) = "35|" Then dtrace = False
            If Left(lsRegel, 3) = "36|" Then dtrace = False
            If Left(lsRegel, 3) = "37|" Then dtrace = False
            If Left(lsRegel, 3) = "38|" Then dtrace = False
            If Left(lsRegel, 3) = "39|" Then dtrace = False
            If Left(lsRegel, 3) = "40|" Then dtrace = False
            If Left(lsRegel, 3) = "41|" Then dtrace = False
            If Left(lsRegel, 3) = "42|" Then dtrace = False
            If Left(lsRegel, 3) = "43|" Then dtrace = False
            If Left(lsRegel, 3) = "44|" Then dtrace = False
            If Left(lsRegel, 3) = "45|" Then dtrace = False
            If Left(lsRegel, 3) = "46|" Then dtrace = False
            If Left(lsRegel, 3) = "47|" Then dtrace = False
            If Left(lsRegel, 3) = "48|" Then dtrace = False
            If Left(lsRegel, 3) = "49|" Then dtrace = False
            If Left(lsRegel, 3) = "50|" Then dtrace = False
            If Left(lsRegel, 3) = "51|" Then dtrace = False
            If Left(lsRegel, 3) = "52|" Then dtrace = False
            If Left(lsRegel, 3) = "53|" Then dtrace = False
            If Left(lsRegel, 3) = "54|" Then dtrace = False
            If Left(lsRegel, 3) = "55|" Then dtrace = False
            If Left(lsRegel, 3) = "56|" Then dtrace = False
            If Left(lsRegel, 3) = "57|" Then dtrace = False
            If Left(lsRegel, 3) = "58|" Then dtrace = False
            If Left(lsRegel, 3) = "59|" Then dtrace = False
            If Left(lsRegel, 3) = "60|" Then dtrace = False
            If Left(lsRegel, 3) = "61|" Then dtrace = False
            If Left(lsRegel, 3) = "62|" Then dtrace = False
            If Left(lsRegel, 3) = "63|" Then dtrace = False
            If Left(lsRegel, 3) = "64|" Then dtrace = False
            If Left(lsRegel, 3) = "65|" Then dtrace = False
            If Left(lsRegel, 3) = "66|" Then dtrace = False
            If Left(lsRegel, 3) = "67|" Then dtrace = False
            If Left(lsRegel, 3) = "68|" Then dtrace = False
            If Left(lsRegel, 3) = "69|" Then dtrace = False
            If Left(lsRegel, 3) = "70|" Then dtrace = False
            If Left(lsRegel, 3) = "71|" Then dtrace = False
            If Left(lsRegel, 3) = "72|" Then dtrace = False
            If Left(lsRegel, 3) = "73|" Then dtrace = False
            If Left(lsRegel, 3) = "74|" Then dtrace = False
            If Left(lsRegel, 3) = "75|" Then dtrace = False
            If Left(lsRegel, 3) = "76|" Then dtrace = False
            If Left(lsRegel, 3) = "77|" Then dtrace = False
            If Left(lsRegel, 3) = "78|" Then dtrace = False
            If Left(lsRegel, 3) = "79|" Then dtrace = False
            If Left(lsRegel, 3) = "80|" Then dtrace = False
            If Left(lsRegel, 3) = "81|" Then dtrace = False
            If Left(lsRegel, 3) = "82|" Then dtrace = False
            If Left(lsRegel, 3) = "83|" Then dtrace = False
            If Left(lsRegel, 3) = "84|" Then dtrace = False
            If Left(lsRegel, 3) = "85|" Then dtrace = False
            If Left(lsRegel, 3) = "86|" Then dtrace = False
            If Left(lsRegel, 3) = "87|" Then dtrace = False
            If Left(lsRegel, 3) = "88|" Then dtrace = False
            If Left(lsRegel, 3) = "89|" Then dtrace = False

            ' Only a matched prefix returns early here; otherwise dtrace is still True and the
            ' line goes on to the chunk loop below.
            If dtrace = False Then KEYWORD = lsRegel : Exit Function
        End If
        ' EINDE TRACE
        R = ""
        ' InputString loses 100 characters on each pass until 100 or fewer remain, so a
        ' 250-character line becomes pieces of 100, 100 and 50 whose results are joined in order.
        Dim InputString As String
        InputString = lsRegel
        Do
            If Len(InputString) > 100 Then
                lsZin = Mid(InputString, 1, 100)
                InputString = Mid(InputString, 101)
                R = R & KEYWORD1(WORD, lsZin, FUNC)
            Else
                ' An empty line still makes one call, and that call returns an empty string.
                R = R & KEYWORD1(WORD, InputString, FUNC)
                Exit Do
            End If
        Loop
        KEYWORD = R
    End Function
    ''' <summary>
    ''' Shifts each character code by the code of the key character at the same position and wraps
    ''' the result inside the range 32 to 254. With the same WORD, decryption undoes encryption for
    ''' characters in that range.
    ''' </summary>
    Public Function KEYWORD1(ByVal WORD As String, ByVal STRING1 As String, ByVal FUNC As Integer) As String
        '-----------------------------------------
        'ENCRYPTEREN
        '  1  = ENCRYPT
        'DECRYPTEREN
        '  2  = DECRYPT
        '-----------------------------------------
        Dim I As Integer
        Dim C As String
        Dim S As String
        Dim M As String
        Dim lsWORD As String
        lsWORD = ""
        ' The key is stretched to at least 128 characters, so every position of a piece of up to
        ' 100 characters has a key character.
        If Len(WORD) >= 128 Then
            lsWORD = WORD
        Else
            Dim Count As Object
            ' With a 10-character WORD, Count is 128/10+1 = 13.8, which the loop bound rounds to
            ' 14, so the key is 140 characters long.
            Count = ((128 / Len(WORD)) + 1)
            For I = 1 To Count
                lsWORD = lsWORD & WORD
            Next
        End If

        ' The arrays are used from index 1 to match the 1-based positions of Mid, and index 0
        ' stays unused.
        Dim Code(Len(lsWORD)) As Object
        Dim STRING_IN(Len(STRING1)) As Object
        Dim STRING_OUT(Len(STRING1)) As Object
        Dim N As Integer
        N = Len(lsWORD)
        ' Both the key and the input are turned into character codes with Asc before the
        ' arithmetic below, and the result is turned back into text with Chr.
        For I = 1 To N
            C = Mid$(lsWORD, I, 1)
            Code(I) = Asc(C)
        Next
        N = Len(STRING1)
        For I = 1 To N
            C = Mid$(STRING1, I, 1)
            STRING_IN(I) = Asc(C)
        Next
        If FUNC = 1 Then

            N = Len(STRING1)
            ' For example, 'A' (65) with key character 'z' (122) gives 187, which needs no wrap.
            ' Codes 200 and 100 sum to 300, which wraps to 300-254+31 = 77.
            For I = 1 To N
                ' Add the value to the Code
                S = STRING_IN(I) + Code(I)

                ' Adjust it if it went past 254
                If S > 254 Then S = S - 254 + 31

                STRING_OUT(I) = Chr(S)
            Next
        Else
            N = Len(STRING1)
            ' Decryption subtracts the same key code at the same position. For 77 with key 100 the
            ' difference is -23, which is below 32, so adding 223 restores 200 and inverts the
            ' encrypt wrap.
            For I = 1 To N
                S = STRING_IN(I) - Code(I)
                If S < 32 Then S = S + 254 - 31
                STRING_OUT(I) = Chr(S)
            Next
        End If


        ' The output characters are joined in position order, so the result is as long as STRING1.
        M = ""
        N = Len(STRING1)
        For I = 1 To N
            M = M & STRING_OUT(I)
        Next
        KEYWORD1 = M
    End Function


End Module
