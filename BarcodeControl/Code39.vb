''' <summary>
''' Holds the Code 39 character table and its patterns, and expands character codes 0 to 127 into
''' full-ASCII character pairs. Code39_Init fills ValidChars and Encodings together. A character's
''' position in ValidChars selects its 9-character pattern in Encodings, so the two tables must stay
''' aligned. Code39Extended_Split returns character codes rather than positions, so each returned
''' code still has to be found in ValidChars before its pattern can be read. ValidChars is Nothing
''' and every Encodings slot is empty until Code39_Init runs.
''' </summary>
Module Code39

    ''' <summary>
    ''' Position in ValidChars is the index into Encodings: digits at 0-9, letters at 10-35, then
    ''' - . space $ / + % at 36-42 and * at 43. Both must keep the same order when either is edited.
    ''' </summary>
    Public ValidChars As String
    ''' <summary>
    ''' Code39_Init fills Encodings(0) to Encodings(43); Encodings(44) stays Nothing, as does every
    ''' entry until Code39_Init runs.
    ''' </summary>
    Public Encodings(44) As String

    ''' <summary>
    ''' Must run before any lookup, since ValidChars is Nothing until this line sets it. Running it
    ''' again reassigns the same values.
    ''' </summary>
    Public Sub Code39_Init()
        ValidChars = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%*"
        ' Each pattern is a 9-character string of 0s and 1s. Row n belongs to the character at
        ' position n of ValidChars, so "7" at position 7 uses Encodings(7).
        Encodings(0) = "000110100"
        Encodings(1) = "100100001"
        Encodings(2) = "001100001"
        Encodings(3) = "101100000"
        Encodings(4) = "000110001"
        Encodings(5) = "100110000"
        Encodings(6) = "001110000"
        Encodings(7) = "000100101"
        Encodings(8) = "100100100"
        Encodings(9) = "001100100"
        ' Letters start here: "A" is at ValidChars position 10, so it uses Encodings(10), and "Z"
        ' uses Encodings(35).
        Encodings(10) = "100001001"
        Encodings(11) = "001001001"
        Encodings(12) = "101001000"
        Encodings(13) = "000011001"
        Encodings(14) = "100011000"
        Encodings(15) = "001011000"
        Encodings(16) = "000001101"
        Encodings(17) = "100001100"
        Encodings(18) = "001001100"
        Encodings(19) = "000011100"
        Encodings(20) = "100000011"
        Encodings(21) = "001000011"
        Encodings(22) = "101000010"
        Encodings(23) = "000010011"
        Encodings(24) = "100010010"
        Encodings(25) = "001010010"
        Encodings(26) = "000000111"
        Encodings(27) = "100000110"
        Encodings(28) = "001000110"
        Encodings(29) = "000010110"
        Encodings(30) = "110000001"
        Encodings(31) = "011000001"
        Encodings(32) = "111000000"
        Encodings(33) = "010010001"
        Encodings(34) = "110010000"
        Encodings(35) = "011010000"
        ' Rows 36 to 41 belong to - . space $ / + in that order. For example, "$" at position 39
        ' uses Encodings(39).
        Encodings(36) = "010000101"
        Encodings(37) = "110000100"
        Encodings(38) = "011000100"
        Encodings(39) = "010101000"
        Encodings(40) = "010100010"
        Encodings(41) = "010001010"
        ' The start and stop character *, at position 43 of ValidChars.
        Encodings(42) = "000101010"
        ' Row 43 is the last one filled. Encodings(44) is never set.
        Encodings(43) = "010010100"
    End Sub

    ''' <summary>
    ''' Expands a character code 0 to 127 into one or two Code 39 characters for full-ASCII mode.
    ''' Unlike Code93Extended_Split, aw and ey are character codes, not table indices, so they are
    ''' looked up in ValidChars through Chr. ey = -1 means the character is written as aw alone. Example:
    ''' "a" (97) gives 43 and 65, written "+A"; NUL gives "%U"; "B" (66) gives 66 and -1. A code
    ''' outside 0 to 127 matches no case, so aw and ey keep the caller's values.
    ''' </summary>
    Public Sub Code39Extended_Split(ByVal ASCII As Integer, ByRef aw As Integer, ByRef ey As Integer)
        ' The shift characters returned in aw are 36 "$", 37 "%", 43 "+" and 47 "/". In ValidChars
        ' these sit at positions 39, 42, 41 and 40, so "+A" draws Encodings(41) and then
        ' Encodings(10).
        Select Case ASCII
            ' NUL gets "%" with "U", which breaks from the "$" run used for codes 1 to 26.
            Case 0
                aw = 37
                ey = 85
            ' Codes 1 to 26 give "$" followed by a letter, with ey = code + 64. So 1 gives "$A",
            ' 10 gives "$J" and 26 gives "$Z".
            Case 1
                aw = 36
                ey = 65
            Case 2
                aw = 36
                ey = 66
            Case 3
                aw = 36
                ey = 67
            Case 4
                aw = 36
                ey = 68
            Case 5
                aw = 36
                ey = 69
            Case 6
                aw = 36
                ey = 70
            Case 7
                aw = 36
                ey = 71
            Case 8
                aw = 36
                ey = 72
            Case 9
                aw = 36
                ey = 73
            Case 10
                aw = 36
                ey = 74
            Case 11
                aw = 36
                ey = 75
            Case 12
                aw = 36
                ey = 76
            Case 13
                aw = 36
                ey = 77
            Case 14
                aw = 36
                ey = 78
            Case 15
                aw = 36
                ey = 79
            Case 16
                aw = 36
                ey = 80
            Case 17
                aw = 36
                ey = 81
            Case 18
                aw = 36
                ey = 82
            Case 19
                aw = 36
                ey = 83
            Case 20
                aw = 36
                ey = 84
            Case 21
                aw = 36
                ey = 85
            Case 22
                aw = 36
                ey = 86
            Case 23
                aw = 36
                ey = 87
            Case 24
                aw = 36
                ey = 88
            Case 25
                aw = 36
                ey = 89
            Case 26
                aw = 36
                ey = 90
            ' Codes 27 to 31 give "%" with A to E, with ey = code + 38, so 27 gives "%A" and 31
            ' gives "%E".
            Case 27
                aw = 37
                ey = 65
            Case 28
                aw = 37
                ey = 66
            Case 29
                aw = 37
                ey = 67
            Case 30
                aw = 37
                ey = 68
            Case 31
                aw = 37
                ey = 69
            ' Space, digits, uppercase letters, - and . exist directly in ValidChars and come back
            ' unchanged with ey = -1.
            Case 32
                aw = 32
                ey = -1
            ' Codes 33 to 44, plus 47 and 58, give "/" with a letter, with ey = code + 32
            ' throughout. So 33 gives "/A", 47 gives "/O" and 58 gives "/Z". Codes 45 and 46
            ' interrupt the run because "-" and "." exist in ValidChars directly.
            Case 33
                aw = 47
                ey = 65
            Case 34
                aw = 47
                ey = 66
            Case 35
                aw = 47
                ey = 67
            Case 36
                aw = 47
                ey = 68
            Case 37
                aw = 47
                ey = 69
            Case 38
                aw = 47
                ey = 70
            Case 39
                aw = 47
                ey = 71
            Case 40
                aw = 47
                ey = 72
            Case 41
                aw = 47
                ey = 73
            Case 42
                aw = 47
                ey = 74
            Case 43
                aw = 47
                ey = 75
            Case 44
                aw = 47
                ey = 76
            Case 45
                aw = 45
                ey = -1
            Case 46
                aw = 46
                ey = -1
            ' "/" itself is written as "/O", still following ey = code + 32.
            Case 47
                aw = 47
                ey = 79
            Case 48
                aw = 48
                ey = -1
            Case 49
                aw = 49
                ey = -1
            Case 50
                aw = 50
                ey = -1
            Case 51
                aw = 51
                ey = -1
            Case 52
                aw = 52
                ey = -1
            Case 53
                aw = 53
                ey = -1
            Case 54
                aw = 54
                ey = -1
            Case 55
                aw = 55
                ey = -1
            Case 56
                aw = 56
                ey = -1
            Case 57
                aw = 57
                ey = -1
            ' ":" continues the "/" run, with 58 + 32 = 90, which is "Z".
            Case 58
                aw = 47
                ey = 90
            ' Codes 59 to 63 give "%" with F to J, with ey = code + 11, so 59 gives "%F" and 63
            ' gives "%J".
            Case 59
                aw = 37
                ey = 70
            Case 60
                aw = 37
                ey = 71
            Case 61
                aw = 37
                ey = 72
            Case 62
                aw = 37
                ey = 73
            Case 63
                aw = 37
                ey = 74
            ' "@" gives "%V", outside the neighbouring runs.
            Case 64
                aw = 37
                ey = 86
            Case 65
                aw = 65
                ey = -1
            Case 66
                aw = 66
                ey = -1
            Case 67
                aw = 67
                ey = -1
            Case 68
                aw = 68
                ey = -1
            Case 69
                aw = 69
                ey = -1
            Case 70
                aw = 70
                ey = -1
            Case 71
                aw = 71
                ey = -1
            Case 72
                aw = 72
                ey = -1
            Case 73
                aw = 73
                ey = -1
            Case 74
                aw = 74
                ey = -1
            Case 75
                aw = 75
                ey = -1
            Case 76
                aw = 76
                ey = -1
            Case 77
                aw = 77
                ey = -1
            Case 78
                aw = 78
                ey = -1
            Case 79
                aw = 79
                ey = -1
            Case 80
                aw = 80
                ey = -1
            Case 81
                aw = 81
                ey = -1
            Case 82
                aw = 82
                ey = -1
            Case 83
                aw = 83
                ey = -1
            Case 84
                aw = 84
                ey = -1
            Case 85
                aw = 85
                ey = -1
            Case 86
                aw = 86
                ey = -1
            Case 87
                aw = 87
                ey = -1
            Case 88
                aw = 88
                ey = -1
            Case 89
                aw = 89
                ey = -1
            Case 90
                aw = 90
                ey = -1
            ' Codes 91 to 95 give "%" with K to O, with ey = code - 16, so 91 gives "%K" and 95
            ' gives "%O".
            Case 91
                aw = 37
                ey = 75
            Case 92
                aw = 37
                ey = 76
            Case 93
                aw = 37
                ey = 77
            Case 94
                aw = 37
                ey = 78
            Case 95
                aw = 37
                ey = 79
            ' The backquote gives "%W".
            Case 96
                aw = 37
                ey = 87
            ' Lowercase letters 97 to 122 give "+" with the matching uppercase letter, with ey =
            ' code - 32, so "z" (122) gives "+Z".
            Case 97
                aw = 43
                ey = 65
            Case 98
                aw = 43
                ey = 66
            Case 99
                aw = 43
                ey = 67
            Case 100
                aw = 43
                ey = 68
            Case 101
                aw = 43
                ey = 69
            Case 102
                aw = 43
                ey = 70
            Case 103
                aw = 43
                ey = 71
            Case 104
                aw = 43
                ey = 72
            Case 105
                aw = 43
                ey = 73
            Case 106
                aw = 43
                ey = 74
            Case 107
                aw = 43
                ey = 75
            Case 108
                aw = 43
                ey = 76
            Case 109
                aw = 43
                ey = 77
            Case 110
                aw = 43
                ey = 78
            Case 111
                aw = 43
                ey = 79
            Case 112
                aw = 43
                ey = 80
            Case 113
                aw = 43
                ey = 81
            Case 114
                aw = 43
                ey = 82
            Case 115
                aw = 43
                ey = 83
            Case 116
                aw = 43
                ey = 84
            Case 117
                aw = 43
                ey = 85
            Case 118
                aw = 43
                ey = 86
            Case 119
                aw = 43
                ey = 87
            Case 120
                aw = 43
                ey = 88
            Case 121
                aw = 43
                ey = 89
            Case 122
                aw = 43
                ey = 90
            ' Codes 123 to 127 give "%" with P to T, with ey = code - 43, so 127 gives "%T".
            Case 123
                aw = 37
                ey = 80
            Case 124
                aw = 37
                ey = 81
            Case 125
                aw = 37
                ey = 82
            Case 126
                aw = 37
                ey = 83
            Case 127
                aw = 37
                ey = 84
        End Select
    End Sub

End Module
