''' <summary>
''' Holds the Code 93 character table and patterns, and expands character codes 0 to 127 into
''' full-ASCII symbol pairs. Code93_Init fills ValidChars and 48 patterns, with rows 0 to 42 aligned
''' to ValidChars. Code93Extended_Split returns indices into Encodings directly, so its results can
''' be drawn without searching ValidChars. Both tables are Nothing until Code93_Init runs.
''' </summary>
Module Code93

    ''' <summary>
    ''' ValidChars covers Encodings(0) to Encodings(42) only: digits at 0-9, letters at 10-35,
    ''' - . space $ / + % at 36-42. The shift symbols at 43-46 and start/stop at 47 have no character
    ''' here and are reached only by index.
    ''' </summary>
    Public ValidChars As String
    ''' <summary>
    ''' Code93_Init fills Encodings(0) to Encodings(47); Encodings(48) stays Nothing, as does every
    ''' entry until Code93_Init runs.
    ''' </summary>
    Public Encodings(48) As String

    ''' <summary>
    ''' Must run before any lookup, since ValidChars and every pattern are Nothing until then.
    ''' Running it again reassigns the same values.
    ''' </summary>
    Public Sub Code93_Init()
        ValidChars = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%"
        ' Each pattern is a 9-character string of 0s and 1s. For rows 0 to 42, the row number is
        ' the character's position in ValidChars, so "A" uses Encodings(10).
        Encodings(0) = "100010100"
        Encodings(1) = "101001000"
        Encodings(2) = "101000100"
        Encodings(3) = "101000010"
        Encodings(4) = "100101000"
        Encodings(5) = "100100100"
        Encodings(6) = "100100010"
        Encodings(7) = "101010000"
        Encodings(8) = "100010010"
        Encodings(9) = "100001010"
        Encodings(10) = "110101000"
        Encodings(11) = "110100100"
        Encodings(12) = "110100010"
        Encodings(13) = "110010100"
        Encodings(14) = "110010010"
        Encodings(15) = "110001010"
        Encodings(16) = "101101000"
        Encodings(17) = "101100100"
        Encodings(18) = "101100010"
        Encodings(19) = "100110100"
        Encodings(20) = "100011010"
        Encodings(21) = "101011000"
        Encodings(22) = "101001100"
        Encodings(23) = "101000110"
        Encodings(24) = "100101100"
        Encodings(25) = "100010110"
        Encodings(26) = "110110100"
        Encodings(27) = "110110010"
        Encodings(28) = "110101100"
        Encodings(29) = "110100110"
        Encodings(30) = "110010110"
        Encodings(31) = "110011010"
        Encodings(32) = "101101100"
        Encodings(33) = "101100110"
        Encodings(34) = "100110110"
        Encodings(35) = "100111010"
        Encodings(36) = "100101110"
        Encodings(37) = "111010100"
        Encodings(38) = "111010010"
        Encodings(39) = "111001010"
        Encodings(40) = "101101110"
        Encodings(41) = "101110110"
        Encodings(42) = "110101110"
        ' Code93Extended_Split uses rows 43 to 46 as the first symbol of a pair. It uses 43 for
        ' codes 1 to 26, 45 for punctuation and 46 for lowercase letters. It uses 44 for 0, 27 to
        ' 31, 59 to 64, 91 to 96 and 123 to 127.
        Encodings(43) = "100100110"
        Encodings(44) = "111011010"
        Encodings(45) = "111010110"
        Encodings(46) = "100110010"
        ' Row 47 is the last one filled. Encodings(48) is never set.
        Encodings(47) = "101011110"
    End Sub

    ''' <summary>
    ''' Translates the real ASCII Values into Value Pairs.
    ''' </summary>
    ''' <param name="ASCII">Real ASCII Value</param>
    ''' <param name="aw">Value Pair of Real One</param>
    ''' <param name="ey">Second Value needed</param>
    Public Sub Code93Extended_Split(ByVal ASCII As Integer, ByRef aw As Integer, ByRef ey As Integer)
        ' Unlike Code39Extended_Split, aw and ey are indices into Encodings, not character codes, because
        ' the shift symbols 43-46 have no entry in ValidChars. ey = -1 means only aw is drawn. Example:
        ' "a" (97) gives 46 and 10, the (+) shift then A; NUL gives 44 and 30, (%)U; "7" (55)
        ' gives 7 and -1. A code outside 0 to 127 matches no case, so aw and ey keep the caller's
        ' values.
        Select Case ASCII
            ' NUL gets shift 44 with "U" (30), the same shift as codes 27 to 31 but with a
            ' different letter.
            Case 0
                aw = 44
                ey = 30
            ' Codes 1 to 26 give shift 43 with A to Z, with ey = code + 9. So 1 gives 43 and 10
            ' ("A"), 13 gives 43 and 22 ("M"), and 26 gives 43 and 35 ("Z").
            Case 1
                aw = 43
                ey = 10
            Case 2
                aw = 43
                ey = 11
            Case 3
                aw = 43
                ey = 12
            Case 4
                aw = 43
                ey = 13
            Case 5
                aw = 43
                ey = 14
            Case 6
                aw = 43
                ey = 15
            Case 7
                aw = 43
                ey = 16
            Case 8
                aw = 43
                ey = 17
            Case 9
                aw = 43
                ey = 18
            Case 10
                aw = 43
                ey = 19
            Case 11
                aw = 43
                ey = 20
            Case 12
                aw = 43
                ey = 21
            Case 13
                aw = 43
                ey = 22
            Case 14
                aw = 43
                ey = 23
            Case 15
                aw = 43
                ey = 24
            Case 16
                aw = 43
                ey = 25
            Case 17
                aw = 43
                ey = 26
            Case 18
                aw = 43
                ey = 27
            Case 19
                aw = 43
                ey = 28
            Case 20
                aw = 43
                ey = 29
            Case 21
                aw = 43
                ey = 30
            Case 22
                aw = 43
                ey = 31
            Case 23
                aw = 43
                ey = 32
            Case 24
                aw = 43
                ey = 33
            Case 25
                aw = 43
                ey = 34
            Case 26
                aw = 43
                ey = 35
            ' Codes 27 to 31 give shift 44 with A to E, with ey = code - 17, so 27 gives 44 and
            ' 10, and 31 gives 44 and 14.
            Case 27
                aw = 44
                ey = 10
            Case 28
                aw = 44
                ey = 11
            Case 29
                aw = 44
                ey = 12
            Case 30
                aw = 44
                ey = 13
            Case 31
                aw = 44
                ey = 14
            ' A space is drawn as one symbol, index 38, which is its own position in ValidChars.
            Case 32
                aw = 38
                ey = -1
            ' Codes 33 to 35, 38 to 42, 44 and 58 give shift 45 with ey = code - 23 throughout. So
            ' 33 gives 45 and 10 ("A"), and 58 gives 45 and 35 ("Z"). The run skips codes that
            ' have a symbol of their own.
            Case 33
                aw = 45
                ey = 10
            Case 34
                aw = 45
                ey = 11
            Case 35
                aw = 45
                ey = 12
            ' "$", "%", "+", "-", "." and "/" each map to their own symbol (39, 42, 41, 36, 37 and
            ' 40) with ey = -1. Code39Extended_Split instead sends "$", "%", "+" and "/" through
            ' "/" and a letter.
            Case 36
                aw = 39
                ey = -1
            Case 37
                aw = 42
                ey = -1
            Case 38
                aw = 45
                ey = 15
            Case 39
                aw = 45
                ey = 16
            Case 40
                aw = 45
                ey = 17
            Case 41
                aw = 45
                ey = 18
            Case 42
                aw = 45
                ey = 19
            Case 43
                aw = 41
                ey = -1
            Case 44
                aw = 45
                ey = 21
            Case 45
                aw = 36
                ey = -1
            Case 46
                aw = 37
                ey = -1
            Case 47
                aw = 40
                ey = -1
            ' Digits and uppercase letters map to their own position in ValidChars: code - 48 for digits,
            ' code - 55 for letters.
            Case 48
                aw = 0
                ey = -1
            Case 49
                aw = 1
                ey = -1
            Case 50
                aw = 2
                ey = -1
            Case 51
                aw = 3
                ey = -1
            Case 52
                aw = 4
                ey = -1
            Case 53
                aw = 5
                ey = -1
            Case 54
                aw = 6
                ey = -1
            Case 55
                aw = 7
                ey = -1
            Case 56
                aw = 8
                ey = -1
            Case 57
                aw = 9
                ey = -1
            Case 58
                aw = 45
                ey = 35
            ' Codes 59 to 63 give shift 44 with F to J, with ey = code - 44, so 59 gives 44 and
            ' 15. Code 64 then gives 44 and 31 ("V").
            Case 59
                aw = 44
                ey = 15
            Case 60
                aw = 44
                ey = 16
            Case 61
                aw = 44
                ey = 17
            Case 62
                aw = 44
                ey = 18
            Case 63
                aw = 44
                ey = 19
            Case 64
                aw = 44
                ey = 31
            Case 65
                aw = 10
                ey = -1
            Case 66
                aw = 11
                ey = -1
            Case 67
                aw = 12
                ey = -1
            Case 68
                aw = 13
                ey = -1
            Case 69
                aw = 14
                ey = -1
            Case 70
                aw = 15
                ey = -1
            Case 71
                aw = 16
                ey = -1
            Case 72
                aw = 17
                ey = -1
            Case 73
                aw = 18
                ey = -1
            Case 74
                aw = 19
                ey = -1
            Case 75
                aw = 20
                ey = -1
            Case 76
                aw = 21
                ey = -1
            Case 77
                aw = 22
                ey = -1
            Case 78
                aw = 23
                ey = -1
            Case 79
                aw = 24
                ey = -1
            Case 80
                aw = 25
                ey = -1
            Case 81
                aw = 26
                ey = -1
            Case 82
                aw = 27
                ey = -1
            Case 83
                aw = 28
                ey = -1
            Case 84
                aw = 29
                ey = -1
            Case 85
                aw = 30
                ey = -1
            Case 86
                aw = 31
                ey = -1
            Case 87
                aw = 32
                ey = -1
            Case 88
                aw = 33
                ey = -1
            Case 89
                aw = 34
                ey = -1
            Case 90
                aw = 35
                ey = -1
            ' Codes 91 to 95 give shift 44 with K to O, with ey = code - 71, so 91 gives 44 and
            ' 20. Code 96 then gives 44 and 32 ("W").
            Case 91
                aw = 44
                ey = 20
            Case 92
                aw = 44
                ey = 21
            Case 93
                aw = 44
                ey = 22
            Case 94
                aw = 44
                ey = 23
            Case 95
                aw = 44
                ey = 24
            Case 96
                aw = 44
                ey = 32
            ' Lowercase letters give shift 46 with the uppercase letter's index, with ey = code -
            ' 87. So "a" (97) gives 10 and "z" (122) gives 35.
            Case 97
                aw = 46
                ey = 10
            Case 98
                aw = 46
                ey = 11
            Case 99
                aw = 46
                ey = 12
            Case 100
                aw = 46
                ey = 13
            Case 101
                aw = 46
                ey = 14
            Case 102
                aw = 46
                ey = 15
            Case 103
                aw = 46
                ey = 16
            Case 104
                aw = 46
                ey = 17
            Case 105
                aw = 46
                ey = 18
            Case 106
                aw = 46
                ey = 19
            Case 107
                aw = 46
                ey = 20
            Case 108
                aw = 46
                ey = 21
            Case 109
                aw = 46
                ey = 22
            Case 110
                aw = 46
                ey = 23
            Case 111
                aw = 46
                ey = 24
            Case 112
                aw = 46
                ey = 25
            Case 113
                aw = 46
                ey = 26
            Case 114
                aw = 46
                ey = 27
            Case 115
                aw = 46
                ey = 28
            Case 116
                aw = 46
                ey = 29
            Case 117
                aw = 46
                ey = 30
            Case 118
                aw = 46
                ey = 31
            Case 119
                aw = 46
                ey = 32
            Case 120
                aw = 46
                ey = 33
            Case 121
                aw = 46
                ey = 34
            Case 122
                aw = 46
                ey = 35
            ' Codes 123 to 127 give shift 44 with P to T, with ey = code - 98, so 127 gives 44 and
            ' 29.
            Case 123
                aw = 44
                ey = 25
            Case 124
                aw = 44
                ey = 26
            Case 125
                aw = 44
                ey = 27
            Case 126
                aw = 44
                ey = 28
            Case 127
                aw = 44
                ey = 29
        End Select
    End Sub

End Module
