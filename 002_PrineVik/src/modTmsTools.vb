Option Strict Off
Option Explicit On
Module modTmsTools


    '************************************************************************************************
    '************************************************************************************************
    '*****  Verschlüsselungs-Funktionen (verschlüsseln, entschlüsseln, Checksumme berechnen, ...)
    '************************************************************************************************
    '************************************************************************************************

    Public Function Verwurschtel(ByRef s As String) As String
        ' Expects uppercase letters A to Z. Each letter's index n (A=1) selects the n-th character
        ' of the current key alphabet. The alphabet then rotates right by n positions, which moves
        ' the last n characters to the front, so the same letter encodes differently depending on
        ' the letters before it.
        Dim iKey As Short
        Dim cl As String
        Dim KeyString As String
        Dim EncodeString As String
        Dim i As Short
        Dim n As Short

        KeyString = "OBQRSUHLWFAYZCKPVXEGIJMDNT"
        EncodeString = ""
        For i = 1 To Len(s)
            cl = Mid(s, i, 1)
            n = Asc(cl) - 65 + 1
            EncodeString = EncodeString & Mid(KeyString, n, 1)
            iKey = n
            ' Index 26 is reduced to 1. A character below "A" gives n of zero or less: zero is
            ' raised to 1 here, while a negative value makes Right fail.
            Do Until iKey <= 25
                iKey = iKey - 25
            Loop
            If iKey = 0 Then iKey = 1
            KeyString = Right(KeyString, iKey) & Left(KeyString, 26 - iKey)
        Next

        Verwurschtel = EncodeString

    End Function

    ''' <summary>
    ''' Inverts Verwurschtel. The position of each cipher character in the current alphabet equals
    ''' the original letter's index, so the rotation matches the encoder step for step. Text
    ''' comparison accepts lowercase input. A character not in the alphabet gives n=0, which yields
    ''' "@" and a rotation of 1.
    ''' </summary>
    Public Function Entwurschtel(ByRef s As String) As String
        Dim iKey As Short
        Dim cl As String
        Dim KeyString As String
        Dim EncodeString As String
        Dim i As Short
        Dim n As Short

        KeyString = "OBQRSUHLWFAYZCKPVXEGIJMDNT"
        EncodeString = ""
        For i = 1 To Len(s)
            cl = Mid(s, i, 1)
            n = InStr(1, KeyString, cl, CompareMethod.Text)
            EncodeString = EncodeString & Chr(Asc("A") + n - 1)
            iKey = n
            Do Until iKey <= 25
                iKey = iKey - 25
            Loop
            If iKey = 0 Then iKey = 1
            KeyString = Right(KeyString, iKey) & Left(KeyString, 26 - iKey)
        Next

        Entwurschtel = EncodeString

    End Function

    '############################################################################################################
    '
    '   Verschluesselt eine Rufnummer
    '   Verschluesselt wird von links nach rechts, unbekannte Zeichen werden
    '   ausgelassen
    '
    '############################################################################################################

    Public Function EncodePhoneNumber(ByRef s As String) As String
        Dim c As String
        Dim i As Short
        Dim EncodeString As String

        On Error GoTo ErrorHandler

        EncodeString = ""
        For i = 1 To Len(s)
            ' Upper-casing lets "a" to "d" pass as keypad letters. Other characters are dropped
            ' silently.
            c = UCase(Mid(s, i, 1))
            Select Case c
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    ' Digits shift by 23 into "G" to "P", so the whole result consists of letters
                    ' Verwurschtel can handle. For example, "0*1" becomes "GEH" before
                    ' substitution.
                    EncodeString = EncodeString & Chr(Asc(c) + 23)
                Case "*"
                    EncodeString = EncodeString & "E"
                Case "#"
                    EncodeString = EncodeString & "F"
                Case "A"
                    EncodeString = EncodeString & c
                Case "B"
                    EncodeString = EncodeString & c
                Case "C"
                    EncodeString = EncodeString & c
                Case "D"
                    EncodeString = EncodeString & c
                Case Else
                    ' Do Nothing
            End Select
        Next i
        EncodePhoneNumber = Verwurschtel(EncodeString)
        Exit Function
' Any runtime error in the loop or in Verwurschtel yields an empty string.
ErrorHandler:
        EncodePhoneNumber = ""
        Exit Function
    End Function

    '############################################################################################################
    '
    '   Entschluesselt eine Rufnummer
    '   Entschluesselt wird von links nach rechts
    '
    '############################################################################################################

    Public Function DecodePhoneNumber(ByRef s As String) As String
        Dim c As String
        Dim i As Short
        Dim DecodeString As String
        Dim Clear As String

        On Error GoTo ErrorHandler

        Clear = Entwurschtel(s)

        DecodeString = ""
        ' The loop runs over the length of the input, which equals the length of Clear because
        ' Entwurschtel emits one character per input character.
        For i = 1 To Len(s)
            c = UCase(Mid(Clear, i, 1))
            Select Case c
                Case "E"
                    DecodeString = DecodeString & "*"
                Case "F"
                    DecodeString = DecodeString & "#"
                Case "A"
                    DecodeString = DecodeString & c
                Case "B"
                    DecodeString = DecodeString & c
                Case "C"
                    DecodeString = DecodeString & c
                Case "D"
                    DecodeString = DecodeString & c
                Case Else
                    ' Every letter except A to F is shifted back by 23, so "G" gives "0" and "P"
                    ' gives "9".
                    DecodeString = DecodeString & Chr(Asc(c) - 23)
            End Select
        Next i
        DecodePhoneNumber = DecodeString
        Exit Function
ErrorHandler:
        DecodePhoneNumber = ""
        Exit Function
    End Function

    '############################################################################################################
    '
    '   Checksumme berechnen
    '
    '############################################################################################################

    Public Function CalcChecksum(ByRef s As String, ByRef Stellenzahl As Short) As String
        Dim checksum As Integer
        Dim checkmult As Integer
        Dim cl As String
        Dim v As Short
        Dim i As Short

        ' Each character's value v (A=0) is added, the sum is XORed with the multiplier, and the
        ' multiplier becomes CInt(mult*4/3 - 7v). The result depends on both the letters and their
        ' order.
        checksum = 29167
        checkmult = 43987
        For i = 1 To Len(s)
            cl = Mid(s, i, 1)
            v = Asc(UCase(cl)) - 65
            checksum = checksum + v
            checksum = checksum Xor checkmult
            checkmult = CInt(checkmult * 4 / 3 - 7 * v)
        Next i
        ' Only the last Stellenzahl base-26 letters of the sum are kept, so ReadKey compares four
        ' letters.
        CalcChecksum = Number2String(checksum, Stellenzahl)
    End Function

    ''' <summary>
    ''' Writes num as six base-26 letters (A=0) from 26^5 down to 26^0, then keeps the rightmost
    ''' Stellenzahl letters. For example, num=27 with Stellenzahl=4 gives "AAAABB" and then "AABB".
    ''' </summary>
    Public Function Number2String(ByRef num As Integer, ByRef Stellenzahl As Short) As String
        Dim s As String
        Dim tnum As Integer
        Dim Power As Integer
        Dim i As Integer
        Dim a As Short
        Dim powers(5) As Integer

        powers(0) = 1
        powers(1) = 26
        powers(2) = 676
        powers(3) = 17576
        powers(4) = 456976
        powers(5) = 11881376

        s = ""
        tnum = num
        For Power = 5 To 0 Step -1
            a = CInt(Int(tnum / powers(Power)))
            s = s & Chr(65 + a)
            tnum = tnum - a * powers(Power)
        Next Power
        ' This padding loop runs only when Stellenzahl is greater than 6.
        Do Until Len(s) >= Stellenzahl  'kein Overflow möglich, wegen Call-Parameter
            s = "A" & s
        Loop

        Number2String = Right(s, Stellenzahl) 'nur die Anzahl Stellen zurückgeben
    End Function

    ''' <summary>
    ''' Inverse of Number2String: "BA" gives 1*26+0=26, and an empty string gives 0. Characters
    ''' other than letters produce values outside 0 to 25 without an error. Five letters, the
    ''' longest field ReadKey passes, reach at most 11881375.
    ''' </summary>
    Public Function String2Number(ByRef s As String) As Integer
        Dim t As String
        Dim c As String
        Dim i As Short
        Dim v As Short
        Dim num As Integer

        t = UCase(s)
        If Len(t) = 0 Then
            String2Number = 0
        Else
            num = 0
            For i = 1 To Len(t)
                c = Mid(t, i, 1)
                v = Asc(c) - 65
                num = (num * 26) + v
            Next
            String2Number = num
        End If
    End Function

End Module
