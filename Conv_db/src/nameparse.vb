''' <summary>
''' Splits a free-form personal name into its title, first, middle and last name, and suffix.
''' fGrabFName, fGrabMName and fGrabLName each first pass the raw text through fPrepName. That step
''' normalizes spacing and punctuation and glues multi-word pieces together with ~, such as double
''' first names, surname particles and parenthesized parts, so that each remaining space separates
''' one name part from the next. Those callers then strip leading titles with fTrimPrefix and/or
''' trailing suffixes with fTrimSuffix, pick a word by position, and turn ~ back into a space.
''' fGrabPrefix and fGrabSuffix instead read the unprepared text, so they see periods and commas as
''' written, and the module keeps no state between calls.
''' </summary>
Module nameparse
    Public Function fPrepName(ByVal InCol As String) As String
        ' A space after each period splits joined initials: "J.R. Smith" becomes "J. R.  Smith",
        ' then the double-space collapse and period removal below leave "J R Smith".
        InCol = RTrim(LTrim(Replace(InCol, ".", ". ")))
        InCol = Replace(InCol, "2nd", "II")
        InCol = Replace(InCol, "3rd", "III")
        InCol = Replace(InCol, "4th", "IV")
        InCol = Replace(InCol, "~", " ")
        InCol = Replace(InCol, ",", ", ")
        InCol = Replace(InCol, "  ", " ")
        InCol = Replace(InCol, ".", "")
        ' Removes spaces around hyphens so a spaced hyphenated surname such as "Smith - Jones"
        ' becomes the single word "Smith-Jones".
        InCol = Replace(Replace(InCol, "- ", "-"), " -", "-")
        InCol = Replace(InCol, "O' ", "O'")
        ' Doubles each apostrophe, so O'Neil becomes O''Neil, but only when the string holds no
        ' doubled apostrophe yet; text already containing "''" is left as is.
        If InStr(InCol, "''") = 0 Then InCol = Replace(InCol, "'", "''")
        ' Periods are already gone at this point, so "Jr." has become "Jr" and these patterns need
        ' no dotted forms.
        InCol = Replace(InCol, ", CLU", " CLU")
        InCol = Replace(InCol, ", CNP", " CNP")
        InCol = Replace(InCol, ", ESQ", " ESQ")
        InCol = Replace(InCol, ", Jr", " Jr")
        InCol = Replace(InCol, ", LPN", " LPN")
        InCol = Replace(InCol, ", RN", " RN")
        InCol = Replace(InCol, ", Sr", " Sr")
        InCol = Replace(InCol, ", II", " II")
        InCol = Replace(InCol, ", III", " III")
        InCol = Replace(InCol, ", IV", " IV")
        ' Each pattern gets a leading space so it also matches at the start of the string, and the
        ' LTrim removes that padding again; the ~ makes "Mary Jo Smith" read as the two words
        ' "Mary~Jo Smith" in the later space-based splitting.
        InCol = LTrim(Replace(" " & InCol, " Ann Marie ", " Ann~Marie "))
        InCol = LTrim(Replace(" " & InCol, " Anna Marie ", " Anna~Marie "))
        InCol = LTrim(Replace(" " & InCol, " Barbara Jo ", " Barbara~Jo "))
        InCol = LTrim(Replace(" " & InCol, " Betty Lou ", " Betty~Lou "))
        InCol = LTrim(Replace(" " & InCol, " Billie Jo ", " Billie~Jo "))
        InCol = LTrim(Replace(" " & InCol, " Bobbi Jo ", " Bobbi~Jo "))
        InCol = LTrim(Replace(" " & InCol, " Dee Dee ", " Dee~Dee "))
        InCol = LTrim(Replace(" " & InCol, " Fannie Mae ", " Fannie~Mae "))
        InCol = LTrim(Replace(" " & InCol, " Lisa Marie ", " Lisa~Marie "))
        InCol = LTrim(Replace(" " & InCol, " Mary Beth ", " Mary~Beth "))
        InCol = LTrim(Replace(" " & InCol, " Mary Ellen ", " Mary~Ellen "))
        InCol = LTrim(Replace(" " & InCol, " Mary Jane ", " Mary~Jane "))
        InCol = LTrim(Replace(" " & InCol, " Mary Jo ", " Mary~Jo "))
        InCol = LTrim(Replace(" " & InCol, " Mary Lou ", " Mary~Lou "))
        InCol = LTrim(Replace(" " & InCol, " Rose Mary ", " Rose~Mary "))
        InCol = LTrim(Replace(" " & InCol, " Rose Marie ", " Rose~Marie "))
        InCol = LTrim(Replace(" " & InCol, " Sugar Rae ", " Sugar~Rae "))

        ' These patterns also join the second part when it is spelled with a final e, e.g.
        ' "Jo Anne Lee" becomes "Jo~Anne Lee".
        InCol = fJoinAnn(InCol, "Beth")
        InCol = fJoinAnn(InCol, "Dee")
        InCol = fJoinAnn(InCol, "Dorothy")
        InCol = fJoinAnn(InCol, "Ellen")
        InCol = fJoinAnn(InCol, "Jo")
        InCol = fJoinAnn(InCol, "Lea")
        InCol = fJoinAnn(InCol, "Lee")
        InCol = fJoinAnn(InCol, "Leigh")
        InCol = fJoinAnn(InCol, "Lu")
        InCol = fJoinAnn(InCol, "Mary")
        InCol = fJoinAnn(InCol, "Rae")
        InCol = fJoinAnn(InCol, "Ruth")

        ' Surname particles are glued to the word that follows, so "Dos Santos" becomes one word
        ' and is taken whole as the last name.
        InCol = LTrim(Replace(" " & InCol, " Dos ", " Dos~"))
        ' St is written back with a period, since the earlier period removal dropped it.
        InCol = LTrim(Replace(" " & InCol, " St ", " St.~"))
        InCol = LTrim(Replace(" " & InCol, " St. ", " St.~"))
        InCol = LTrim(Replace(" " & InCol, " Da ", " Da~"))
        InCol = LTrim(Replace(" " & InCol, " Di ", " Di~"))
        InCol = LTrim(Replace(" " & InCol, " Del ", " Del~"))
        InCol = LTrim(Replace(" " & InCol, " Des ", " Des~"))
        InCol = LTrim(Replace(" " & InCol, " Vanden ", " Vanden~"))
        ' Multi-word particles must run before the single "Van": otherwise "Van De Berg" would
        ' become "Van~De Berg", the space before De would be gone, and De would never be glued to
        ' Berg.
        InCol = LTrim(Replace(" " & InCol, " Van De ", " Van~De~"))
        InCol = LTrim(Replace(" " & InCol, " Van Den ", " Van~Den~"))
        InCol = LTrim(Replace(" " & InCol, " Van Der ", " Van~Der~"))
        InCol = LTrim(Replace(" " & InCol, " Vander ", " Vander~"))
        InCol = LTrim(Replace(" " & InCol, " Van ", " Van~"))
        InCol = LTrim(Replace(" " & InCol, " Ver ", " Ver~"))
        InCol = LTrim(Replace(" " & InCol, " Von Der ", " Von~Der~"))
        InCol = LTrim(Replace(" " & InCol, " Von ", " Von~"))
        InCol = LTrim(Replace(" " & InCol, " Mc ", " Mc~"))
        InCol = LTrim(Replace(" " & InCol, " Mac ", " Mac~"))
        ' joins La or De written as a separate word to the following word, e.g., La Donna, De Anna
        InCol = LTrim(Replace(" " & InCol, " La ", " La~"))
        InCol = LTrim(Replace(" " & InCol, " De ", " De~"))
        ' An opening parenthesis is glued to the word before it, so "John (Jack) Smith" becomes
        ' "John~(Jack) Smith" and the parenthesized part stays with John.
        InCol = LTrim(Replace(" " & InCol, " (", "~("))
        InCol = LTrim(Replace(InCol, ",", ""))
        fPrepName = Trim(InCol)
    End Function
    ''' <summary>
    ''' Pads both ends with a space so the pattern matches at the start and at the end of the
    ''' string, then Mid drops the first and last character to remove the padding; " Beth Ann "
    ''' becomes " Beth~Ann " and then "Beth~Ann".
    ''' </summary>
    Private Function fJoinAnn(ByVal InCol As String, ByVal FirstName As String) As String
        InCol = Replace(" " & InCol & " ", " " & FirstName & " Ann ", " " & FirstName & "~Ann ")
        InCol = Replace(InCol, " " & FirstName & " Anne ", " " & FirstName & "~Anne ")
        fJoinAnn = LTrim(Mid(InCol, 2, Len(InCol) - 2))
    End Function
    ''' <summary>
    ''' Removes at most two leading title words, matched without periods since the two callers here
    ''' pass text already through fPrepName. "Mr &amp; Mrs John Smith" becomes "Mr Mrs John Smith",
    ''' then loses Mr and Mrs to leave "John Smith". Text with no space, or whose first space is at
    ''' position 1, comes back unchanged.
    ''' </summary>
    Public Function fTrimPrefix(ByVal InCol As String) As String
        Dim TitlePart As String
        fTrimPrefix = ""
        ' Dropping the joining word makes "Mr and Mrs" read as two titles in a row, which the two
        ' passes below can both strip.
        TitlePart = Replace(Replace(InCol, " and ", " "), " & ", " ")
        If InStr(TitlePart, " ") > 1 Then
            Select Case Left(TitlePart, InStr(TitlePart, " ") - 1)
                  Case "Coach", "Admiral", "Adm", _
                        "Captain", "Cpt", "Capt", _
                        "Commander", "Cmd", _
                        "Corporal", "Cpl", _
                        "Doctor", "Dr", _
                        "Father", "Fr", _
                        "General", "Gen", _
                        "Governor", "Gov", _
                        "Honorable", "Hon", _
                        "Lieutenant", "Lt", _
                        "Madam", "Mdm", "Madame", "Mme", "Mademoiselle", "Mlle", _
                        "Major", "Maj", _
                        "Miss", "Ms", "Mr", "Mrs", _
                        "President", "Pres", _
                        "Private", "Pvt", _
                        "Professor", "Prof", _
                        "Rabbi", "Reverend", "Rev", _
                        "Senior", "Sr", "Seniora", "Sra", "Seniorita", "Srta", _
                        "Sergeant", "Sgt", _
                        "Sir", "Sister"
                    TitlePart = Trim(Mid(TitlePart, InStr(TitlePart, " ") + 1, Len(TitlePart)))
                Case Else
                    TitlePart = TitlePart
            End Select
            ' A second pass removes one more title left at the front by the first pass.
            If InStr(Trim(TitlePart), " ") > 0 Then
            Select Case Left(Trim(TitlePart), InStr(Trim(TitlePart), " ") - 1)
               Case "Coach", "Admiral", "Adm", _
                        "Captain", "Cpt", "Capt", _
                        "Commander", "Cmd", _
                        "Corporal", "Cpl", _
                        "Doctor", "Dr", _
                        "Father", "Fr", _
                        "General", "Gen", _
                        "Governor", "Gov", _
                        "Honorable", "Hon", _
                        "Lieutenant", "Lt", _
                        "Madam", "Mdm", "Madame", "Mme", "Mademoiselle", "Mlle", _
                        "Major", "Maj", _
                        "Miss", "Ms", "Mr", "Mrs", _
                        "President", "Pres", _
                        "Private", "Pvt", _
                        "Professor", "Prof", _
                        "Rabbi", "Reverend", "Rev", _
                        "Senior", "Sr", "Seniora", "Sra", "Seniorita", "Srta", _
                        "Sergeant", "Sgt", _
                        "Sir", "Sister"
                    TitlePart = Trim(Mid(TitlePart, InStr(Trim(TitlePart), " ") + 1, Len(Trim(TitlePart))))
                 Case Else
                    TitlePart = TitlePart
            End Select
            End If
        Else
            TitlePart = TitlePart
        End If
        fTrimPrefix = TitlePart
    End Function
    ''' <summary>
    ''' Removes one trailing suffix word; callers call it twice to drop up to two, as in "John Smith
    ''' Jr MD". For "John Smith Jr" the first space in the reversed string is at 3, so the last word
    ''' is " Jr" and Left keeps 13 - 3 = 10 characters, "John Smith".
    ''' </summary>
    Public Function fTrimSuffix(ByVal InCol As String) As String
        Dim LeftName As String
        Dim RightName As String
        fTrimSuffix = ""
        LeftName = InCol
        ' With no space InStr gives 0, Right returns an empty string, and Case Else hands the name
        ' back unchanged.
        RightName = Trim(Right(LeftName, InStr(StrReverse(LeftName), " ")))
        Select Case RightName
            Case "MD", "Jr.", "II", "III", "IV", "V", _
                "Jr", "M.D.", "DDS", "D.D.S.", _
                "PhD", "Ph.D.", "PHD", _
                "DVM", "D.V.M.", _
                "OD", "O.D.", _
                "DC", "D.C.", _
                "EdD", "Ed.D.", "EDD", _
                "esq", "ESQ", _
                "CLU", "CNP", "LPN", "RN"
                LeftName = Left(LeftName, Len(LeftName) - InStr(StrReverse(LeftName), " "))
                LeftName = Replace(LeftName, ",", "")
            Case Else
                LeftName = LeftName
        End Select
        fTrimSuffix = LeftName
    End Function

    ''' <summary>
    ''' Returns the first word after titles are stripped, or the whole text if no space remains;
    ''' "Mary Ann Smith" is prepared to "Mary~Ann Smith" and yields "Mary Ann".
    ''' </summary>
    Public Function fGrabFName(ByVal InCol As String) As String
        InCol = fPrepName(InCol)
        Dim FNPart As String
        FNPart = fTrimPrefix(InCol)
        If InStr(FNPart, " ") > 1 Then
            FNPart = Left(FNPart, InStr(FNPart, " ") - 1)
        End If
        fGrabFName = Replace(FNPart, "~", " ")
    End Function
    ''' <summary>
    ''' Gives a middle name only when at least three words remain after dropping titles and up to
    ''' two suffixes; otherwise it returns an empty string, and with four or more words only the
    ''' second is returned.
    ''' </summary>
    Public Function fGrabMName(ByVal InCol As String) As String
        InCol = fPrepName(InCol)
        Dim MNPart As String
        Dim WhiteSpaceAt As Integer
        MNPart = fTrimSuffix(fTrimSuffix(fTrimPrefix(InCol)))
        WhiteSpaceAt = InStr(Trim(Mid(MNPart, InStr(MNPart, " ") + 1, Len(MNPart))), " ")
        If WhiteSpaceAt > 0 Then
            ' Starts just after the first space and takes the position of the next space in the
            ' rest minus one as length. For "John Paul Smith" the first space is at 5 and the rest
            ' "Paul Smith" has its space at 5, so 4 characters from 6 give "Paul".
            MNPart = Mid(MNPart, InStr(MNPart, " ") + 1, Len(Mid(MNPart, InStr(MNPart, " ") + 1, InStr(Mid(MNPart, InStr(MNPart, " ") + 1, Len(MNPart)), " "))) - 1)
        Else
            MNPart = ""
        End If
        fGrabMName = Replace(MNPart, "~", " ")
    End Function
    ''' <summary>
    ''' Takes the last word after up to two suffixes are removed; titles are not stripped here.
    ''' "Mary Ann Van Der Berg Jr" is prepared to "Mary~Ann Van~Der~Berg Jr", loses Jr, and yields
    ''' "Van Der Berg".
    ''' </summary>
    Public Function fGrabLName(ByVal InCol As String) As String
        InCol = fPrepName(InCol)
        Dim LNPart As String
        Dim WhiteSpaceAt As Integer
        LNPart = RTrim(fTrimSuffix(fTrimSuffix(InCol)))
        If InStr(LNPart, " ") > 1 Then
            ' The last space's position in the reversed string, minus one, is the number of
            ' characters after it.
            WhiteSpaceAt = InStr(StrReverse(LNPart), " ")
            LNPart = Right(LNPart, WhiteSpaceAt - 1)
        End If
        fGrabLName = Replace(LNPart, "~", " ")
    End Function
    ''' <summary>
    ''' Reads the raw input and returns the title as written, periods included. A leading couple
    ''' form of exactly 12 or 10 characters, such as "Mr. and Mrs." or "Dr. &amp; Mrs.", is returned
    ''' whole, because the * must match exactly one first character there. Otherwise the first word
    ''' is compared with its periods removed, so "Dr. John Smith" gives "Dr.", and anything unlisted
    ''' gives an empty string.
    ''' </summary>
    Public Function fGrabPrefix(ByVal InCol As String) As String
        Dim TitlePart As String
        fGrabPrefix = ""
        TitlePart = InCol
        If Left(TitlePart, 12) Like "*r. and Mrs." Then
            TitlePart = Left(TitlePart, 12)
        ElseIf Left(TitlePart, 10) Like "*r. & Mrs." Then
            TitlePart = Left(TitlePart, 10)
        ElseIf InStr(TitlePart, " ") > 0 Then
            Select Case Replace(Left(TitlePart, InStr(TitlePart, " ") - 1), ".", "")
                Case "Coach", "Admiral", "Adm", _
                        "Captain", "Cpt", "Capt", _
                        "Commander", "Cmd", _
                        "Corporal", "Cpl", _
                        "Doctor", "Dr", _
                        "Father", "Fr", _
                        "General", "Gen", _
                        "Governor", "Gov", _
                        "Honorable", "Hon", _
                        "Lieutenant", "Lt", _
                        "Madam", "Mdm", "Madame", "Mme", "Mademoiselle", "Mlle", _
                        "Major", "Maj", _
                        "Miss", "Ms", "Mr", "Mrs", _
                        "President", "Pres", _
                        "Private", "Pvt", _
                        "Professor", "Prof", _
                        "Rabbi", "Reverend", "Rev", _
                        "Senior", "Sr", "Seniora", "Sra", "Seniorita", "Srta", _
                        "Sergeant", "Sgt", _
                        "Sir", "Sister"
                    TitlePart = Left(TitlePart, InStr(TitlePart, " ") - 1)
                Case Else
                    TitlePart = ""
            End Select
        Else
            TitlePart = ""
        End If
        fGrabPrefix = TitlePart
    End Function
    ''' <summary>
    ''' Reads the raw input and returns its last word if it is a listed suffix. This list has no
    ''' CLU, CNP, LPN or RN, though fTrimSuffix strips those.
    ''' </summary>
    Public Function fGrabSuffix(ByVal InCol As String) As String
        Dim SuffixPart As String
        SuffixPart = InCol
        If InStr(SuffixPart, " ") > 0 Then
            Select Case Trim(Right(SuffixPart, InStr(StrReverse(SuffixPart), " ")))
                Case "MD", "Jr.", "II", "III", "IV", "V", _
                        "Jr", "M.D.", "DDS", "D.D.S.", _
                        "PhD", "Ph.D.", "PHD", _
                        "DVM", "D.V.M.", _
                        "OD", "O.D.", _
                        "DC", "D.C.", _
                        "EdD", "Ed.D.", "EDD", _
                        "esq", "ESQ"
                    SuffixPart = Right(SuffixPart, InStr(StrReverse(SuffixPart), " ") - 1)
                ' A retired marker is returned together with the word before it. For "John Smith
                ' Jr Ret" the text up to the last space, right-trimmed, is "John Smith Jr", whose
                ' last space is at 11, so Mid from 12 gives "Jr" and the result is "Jr Ret".
                Case "Ret", "Ret."
                    SuffixPart = Mid(RTrim(Left(SuffixPart, InStrRev(SuffixPart, " "))), InStrRev(RTrim(Left(SuffixPart, InStrRev(SuffixPart, " "))), " ") + 1) _
                                & " " & Right(SuffixPart, InStr(StrReverse(SuffixPart), " ") - 1)
                Case Else
                    SuffixPart = ""
            End Select
        Else
            SuffixPart = ""
        End If
        fGrabSuffix = SuffixPart
    End Function
End Module
