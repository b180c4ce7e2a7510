''' <summary>
''' Reversibly scrambles a text of up to 30 characters with a key taken from a second string, and
''' stores the result as 240 '0'/'1' characters. To encrypt, hash folds the key text into a number.
''' Each of the 30 positions then gets a seed: that number modulo the code of a key character, with
''' the key characters reused in a cycle. Each plain character is XORed with its seed after the seed
''' has been advanced by the previous cipher byte, and CharToBin writes the bytes out as bits. To
''' decode, BinToChar turns the bits back into bytes, MakeKey rebuilds the same seeds through
''' DoubleMod, and the same chaining undoes the XOR. The Mill pair runs the same steps as the
''' Password pair.
''' </summary>
Module Encrypt
''' <summary>
''' Produces 240 bit characters that PasswordDecode reverses only when it is given the same
''' UserName.
''' </summary>
Public Function PasswordEncrypt(ByRef UserName As String, ByRef Password As String) As String

Dim seed(30) As Short

Dim n As Short

Dim iseed As Integer

Dim ModVal As Double

Dim PWFactor As Double

Dim EncK(30) As Short

Dim temp As Double

Dim keylen As Short

Dim pwlen As Short

Dim S As String

Dim BPwd As String

Dim TPWd As String

Dim intk As Short

Dim CounterLimit As Short

PasswordEncrypt = ""
S = ""
BPwd = ""
	' Multiple loops more efficient
	If (UserName = "") Then
		Exit Function
	Else
		ModVal = hash(UserName)
		Dim KeyName As String = KeyText(UserName)
		keylen = Len(KeyName)
		CounterLimit = keylen
		' Because Password is ByRef, the caller's variable is padded with spaces up to 30
		' characters too. Characters past the 30th are never read.
		Do While (Len(Password) < 30)
			Password = Password & " "
		Loop
		For n = 0 To 29
			' Both branches pick key character (n Mod keylen)+1, so a 4-character key is used as
			' 1,2,3,4,1,2,… A key text of only spaces leaves keylen at zero, and n Mod 0 throws.
			If (n + 1) >= keylen Then
				intk = n Mod keylen
				temp = Asc(Mid(KeyName, intk + 1, 1))
			Else
				temp = Asc(Mid(KeyName, n + 1, 1))
			End If

			PWFactor = ModVal / temp

			' Assigning to an Integer rounds, so one is taken off when it rounds up, which gives
			' floor(ModVal/temp). Example: 1349/65 = 20.75 rounds to 21, which is dropped to 20,
			' and the seed is 1349 - 1300 = 49.
			iseed = ModVal / temp
			If iseed > PWFactor Then
				iseed = iseed - 1
			End If

			' The seed is ModVal modulo the key character code, so it lies between 0 and temp-1.
			' MakeKey's DoubleMod must give the same value.
			seed(n) = ModVal - (iseed * temp)
		Next n 'found the seed values to encode always constant

		EncK(0) = Asc(Mid(Password, 1, 1)) Xor seed(0)
		For n = 1 To 29
			' Each seed is shifted by the previous cipher byte, so changing one plain character
			' changes every later cipher byte. Decoding repeats this shift using the cipher bytes
			' it reads.
			seed(n) = (seed(n) + EncK(n - 1)) Mod 256
			EncK(n) = Asc(Mid(Password, n + 1, 1)) Xor seed(n)
		Next n

		For n = 0 To 29
			S = S & Chr(EncK(n))
		Next n

		BPwd = CharToBin(S)
		PasswordEncrypt = BPwd

	End If
End Function


''' <summary>
''' Writes each of the first 30 characters as 8 bit characters, most significant bit first.
''' </summary>
Public Function CharToBin(ByRef in_str As String) As String

    Dim byteval As Short
    Dim OutArray(30 * 8) As String
    Dim bval As Short
    Dim tas As Short

    For tas = 0 To 29
        byteval = Asc(Mid(in_str, tas + 1, 1))

        For bval = 7 To 0 Step -1
            If byteval >= 2 ^ bval Then
                OutArray(tas * 8 + 7 - bval) = "1"
                byteval = byteval - 2 ^ bval
            Else
                OutArray(tas * 8 + 7 - bval) = "0"
            End If
        Next bval
    Next tas

    Dim temp As String
    temp = ""

    ' Slot 240 is never written, so the result is exactly 240 characters.
    For tas = 0 To 240
        temp = temp & OutArray(tas)
    Next tas

    CharToBin = temp

End Function
''' <summary>
''' Returns a number built from the run lengths in the bit pattern of the first 30 characters of
''' text, with spaces trimmed from both ends.
''' </summary>
Public Function hash(ByRef text As String) As Double

    Dim Bin_space(30 * 8) As Short
    Dim tray1, tray2 As Double
    Dim str_len, mcrowd, rat, cnt1, cnt2 As Short
    Dim i As Short
    Dim temp As Short
    Dim consum As Short
    Dim prev As Short

    Dim work As String = Left(text & Space(30), 30)
    str_len = Len(Trim(work))
    ' The start value is the code of the second character before trimming. A one-character text
    ' therefore starts at 32, the code of a space.
    tray2 = Asc(Mid(work, 2, 1))

    consum = 0

    work = Trim(work)

    For mcrowd = 0 To str_len - 1
        temp = Asc(Mid(work, mcrowd + 1, 1))
        For i = 7 To 0 Step -1
            If temp >= 2 ^ i Then
                Bin_space(mcrowd * 8 + 7 - i) = 1
                temp = temp - 2 ^ i
            Else
                Bin_space(mcrowd * 8 + 7 - i) = 0
            End If
        Next i
    Next

    ' Each pass walks the whole bit string rather than one character, so the two walks below are
    ' repeated str_len times.
    For mcrowd = 0 To str_len - 1

        cnt1 = 0
        cnt2 = 0
        consum = 0
        prev = Bin_space(0)

        If (Bin_space(0) = 0) Then
            cnt2 = cnt2 + 1
        Else
            cnt1 = cnt1 + 1
        End If

        consum = consum + 1
        ' First walk: a run of 1s adds its length and a run of 0s multiplies by its length. For
        ' "AB", tray2 starts at 66 and the bits 0100000101000010 give 66×1+1, ×5, +1, ×1, +1, ×4,
        ' +1, ×1 = 1349.
        Do While (consum < str_len * 8)
            If (Bin_space(consum) = prev) Then
                If (prev = 1) Then
                    cnt1 = cnt1 + 1
                Else
                    cnt2 = cnt2 + 1
                End If
            Else
                If (prev = 1) Then
                    tray2 = tray2 + cnt1
                    cnt1 = 0
                    cnt2 = 1
                Else
                    tray2 = tray2 * cnt2
                    cnt2 = 0
                    cnt1 = 1
                End If
                ' This subtraction keeps only values at or above 2^32 in range. Values that go
                ' below zero are left as they are.
                Do While (tray2 >= 2 ^ 32)
                    tray2 = tray2 - 2 ^ 32
                Loop
            End If
            prev = Bin_space(consum)
            consum = consum + 1
        Loop

        If (Bin_space(str_len * 8 - 1) = 1) Then
            tray2 = tray2 + cnt1
        Else
            tray2 = tray2 * cnt2
        End If
        Do While (tray2 >= 2 ^ 32)
            tray2 = tray2 - 2 ^ 32
        Loop

        ' Second walk: a run of 1s multiplies by its length and a run of 0s subtracts its length.
        cnt1 = 0
        cnt2 = 0
        consum = 0
        prev = Bin_space(0)

        If (Bin_space(0) = 0) Then
            cnt2 = cnt2 + 1
        Else
            cnt1 = cnt1 + 1
        End If
        consum = consum + 1
        Do While (consum < str_len * 8)
            If (Bin_space(consum) = prev) Then
                If (prev = 1) Then
                    cnt1 = cnt1 + 1
                Else
                    cnt2 = cnt2 + 1
                End If
            Else
                If (prev = 1) Then
                    tray2 = tray2 * cnt1
                    cnt1 = 0
                    cnt2 = 1
                Else
                    tray2 = tray2 - cnt2
                    cnt2 = 0
                    cnt1 = 1
                End If
                Do While (tray2 >= 2 ^ 32)
                    tray2 = tray2 - 2 ^ 32
                Loop
            End If
            prev = Bin_space(consum)
            consum = consum + 1
        Loop

        If (Bin_space(str_len * 8 - 1) = 1) Then
            tray2 = tray2 * cnt1
        Else
            tray2 = tray2 - cnt2
        End If
        Do While (tray2 >= 2 ^ 32)
            tray2 = tray2 - 2 ^ 32
        Loop

    Next mcrowd

    hash = tray2
End Function
''' <summary>
''' Returns X minus Y times the whole part of X/Y, cut at the decimal point of the text form.
''' Example: 1349 and 65 give 20.75…, then "20", and 1349 - 1300 = 49.
''' </summary>
Private Function DoubleMod(ByRef X As Double, ByRef Y As Double) As Double

 ' Implement your own MOD-Routine for cyphering as follows:

    Dim R As Double
    Dim Res As String
    Dim virgule As Short
    R = X / Y
    Res = R
    ' The separator is looked up in the current culture because CStr formats with it.
    virgule = InStr(CStr(R), System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
    If (virgule <> 0) Then
        Res = Left(R, virgule - 1)
    End If

    R = Res * Y

    DoubleMod = X - R

End Function
''' <summary>
''' Reverses PasswordEncrypt. If either argument is empty, the result is an empty string.
''' </summary>
Public Function PasswordDecode(ByRef UserName As String, ByRef encPwd As String) As String


    Dim Skey As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(30)
    Dim wr As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(30)
    Dim n As Integer
    ' A fixed-length string holds 30 spaces here, and Mid overwrites it one character at a time.
    wr.Value = ""
    If (encPwd <> "") And (UserName <> "") Then
        Dim encChars As String = BinToChar(encPwd)
        Skey.Value = MakeKey(UserName)
        With wr
            Mid(.Value, 1, 1) = Chr(Asc(Mid(encChars, 1, 1)) Xor Asc(Mid(Skey.Value, 1, 1)))
        End With

        For n = 1 To 29

            With Skey
                ' Advances the key byte by the previous cipher byte, matching the seed chaining in
                ' the encrypt functions.
                Mid(.Value, n + 1, 1) = Chr((Asc(Mid(Skey.Value, n + 1, 1)) + Asc(Mid(encChars, n, 1))) Mod 256)
            End With
            With wr
                Mid(.Value, n + 1, 1) = Chr(Asc(Mid(encChars, n + 1, 1)) Xor Asc(Mid(Skey.Value, n + 1, 1)))
            End With
        Next
    End If
    ' Trim removes the space padding added when encrypting, and also any spaces at either end of
    ' the original text.
    PasswordDecode = Trim(wr.Value)

End Function


''' <summary>
''' Rebuilds the 30 seeds of the encrypt functions as characters, from hash and the key characters
''' reused in a cycle.
''' </summary>
Private Function MakeKey(ByRef login As String) As String

    Dim Secretkey As String 'generate 30 char string based on login
    Dim ModVal As Double
    Dim mlogin As Short
    Dim Kval As Short
    Dim getchar As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(1)

    Dim keyLogin As String = KeyText(login)
    mlogin = Len(keyLogin)
    ModVal = hash(login)
    Secretkey = Space(30)

    ' for longer or shorter login, recycle - replace login chars
    For Kval = 0 To 29
        If (Kval + 1 >= mlogin) Then
            getchar.Value = Mid(keyLogin, (Kval Mod mlogin) + 1, 1)
        Else
            getchar.Value = Mid(keyLogin, Kval + 1, 1)
        End If
        ' Every value is below the key character code, so it fits in one character.
        Mid(Secretkey, Kval + 1, 1) = Chr(DoubleMod(ModVal, Asc(getchar.Value)))
    Next Kval

    MakeKey = Secretkey
End Function
''' <summary>
''' Uses the same 30-character cut and trim as hash, so key lengths agree between encrypting and
''' decoding.
''' </summary>
Private Function KeyText(ByVal text As String) As String
    KeyText = Trim(Left(text & Space(30), 30))
End Function
''' <summary>
''' Reads 8 bit characters per output character, most significant bit first. A missing bit position
''' counts as 0.
''' </summary>
Private Function BinToChar(ByRef in_str As String) As String

	Dim outstring As String

	Dim x1 As Short
	Dim x2 As Short

	outstring = Space(30)
	x1 = 1

	For x2 = 1 To 30
		' Each character starts at code 0 and each '1' ORs in its bit weight.
		Mid(outstring, x2, 1) = vbNullChar
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 128)
		End If
		x1 = x1 + 1
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 64)
		End If
		x1 = x1 + 1
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 32)
		End If
		x1 = x1 + 1
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 16)
		End If
		x1 = x1 + 1
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 8)
		End If
		x1 = x1 + 1
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 4)
		End If
		x1 = x1 + 1
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 2)
		End If
		x1 = x1 + 1
		If Mid(in_str, x1, 1) = "1" Then
			Mid(outstring, x2, 1) = Chr(Asc(Mid(outstring, x2, 1)) Or 1)
		End If
		x1 = x1 + 1
	Next

	BinToChar = outstring
End Function
''' <summary>
''' Runs the same steps as PasswordEncrypt. EncColumn is ByRef, so the caller's variable is padded
''' too.
''' </summary>
Public Function MillEncrypt(ByRef PrimaryKey As String, ByRef EncColumn As String) As String

	Dim seed(30) As Short
	Dim n As Short
	Dim iseed As Integer
	Dim ModVal As Double
	Dim PWFactor As Double
	Dim EncK(30) As Short
	Dim temp As Double
	Dim keylen As Short
	Dim crowd As Short
	Dim TrayMod As Short
	Dim CounterLimit As Short
	Dim S As String
	Dim BPwd As String

	MillEncrypt = ""
	S = ""
	BPwd = ""
	' Multiple loops more efficient
	If (PrimaryKey = "") Then
		Exit Function
	Else
		ModVal = hash(PrimaryKey)
		Dim KeyName As String = KeyText(PrimaryKey)
		keylen = Len(KeyName)
		CounterLimit = keylen
		Do While (Len(EncColumn) < 30)
			EncColumn = EncColumn & " "
		Loop
		For n = 0 To 29
			If (n + 1 >= keylen) Then
				crowd = n Mod keylen
				temp = Asc(Mid(KeyName, crowd + 1, 1))
			Else
				temp = Asc(Mid(KeyName, n + 1, 1))
			End If

			PWFactor = ModVal / temp

			iseed = ModVal / temp
			If (iseed > PWFactor) Then
				iseed = iseed - 1
			End If

			seed(n) = ModVal - (iseed * temp)
		Next n 'found the seed values to encode always constant

		EncK(0) = Asc(Mid(EncColumn, 1, 1)) Xor seed(0)
		For n = 1 To 29
			seed(n) = (seed(n) + EncK(n - 1)) Mod 256
			EncK(n) = Asc(Mid(EncColumn, n + 1, 1)) Xor seed(n)
		Next n
		For n = 0 To 29
			S = S & Chr(EncK(n))
		Next n

		BPwd = CharToBin(S)
		MillEncrypt = BPwd
	End If

End Function

''' <summary>
''' Runs the same steps as PasswordDecode and reverses MillEncrypt for the same PrimaryKey.
''' </summary>
Public Function MillDecode(ByRef PrimaryKey As String, ByRef EncColumn As String) As String


    Dim Skey As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(30)
    Dim wr As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(30)
    Dim n As Integer
    wr.Value = ""
    If (EncColumn <> "") And (PrimaryKey <> "") Then
        Dim encChars As String = BinToChar(EncColumn)
        Skey.Value = MakeKey(PrimaryKey)
        With wr
            Mid(.Value, 1, 1) = Chr(Asc(Mid(encChars, 1, 1)) Xor Asc(Mid(Skey.Value, 1, 1)))
        End With

        For n = 1 To 29

            With Skey
                Mid(.Value, n + 1, 1) = Chr((Asc(Mid(Skey.Value, n + 1, 1)) + Asc(Mid(encChars, n, 1))) Mod 256)
            End With
            With wr
                Mid(.Value, n + 1, 1) = Chr(Asc(Mid(encChars, n + 1, 1)) Xor Asc(Mid(Skey.Value, n + 1, 1)))
            End With
        Next
    End If
    MillDecode = Trim(wr.Value)
End Function


End Module
