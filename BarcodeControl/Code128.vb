''' <summary>
''' Builds Code 128 bar patterns and draws them as rectangles into a GraphicsPath. Code128_Init must
''' run first: it fills di with strings of 0s and 1s, and until then every slot is Nothing.
''' Code128_GetPos turns a character code from 0 to 127 into a value from 0 to 95, which is always a
''' filled row of di. Code128_DrawPattern reads one row and adds a rectangle for each 1. It also
''' advances the shared x, so consecutive calls with the same x variable lay patterns side by side.
''' </summary>
Module Code128

    ''' <summary>
    ''' di has 108 slots, 0 to 107, and Code128_Init fills 0 to 106, so di(107) stays Nothing.
    ''' Passing an unfilled slot to Code128_DrawPattern, or any slot before Init has run, throws
    ''' NullReferenceException at di(index).Length.
    ''' </summary>
    Public di(107) As String

    ''' <summary>
    ''' Each call reassigns the same strings, so running it more than once leaves di unchanged.
    ''' </summary>
    Public Sub Code128_Init()
        ' Rows 0 to 105 are each 11 characters long. Code128_DrawPattern spends one module width
        ' per character, so each of these rows is drawn 11 * width wide.
        di(0) = "11011001100"
        di(1) = "11001101100"
        di(2) = "11001100110"
        di(3) = "10010011000"
        di(4) = "10010001100"
        di(5) = "10001001100"
        di(6) = "10011001000"
        di(7) = "10011000100"
        di(8) = "10001100100"
        di(9) = "11001001000"
        di(10) = "11001000100"
        di(11) = "11000100100"
        di(12) = "10110011100"
        di(13) = "10011011100"
        di(14) = "10011001110"
        di(15) = "10111001100"
        di(16) = "10011101100"
        di(17) = "10011100110"
        di(18) = "11001110010"
        di(19) = "11001011100"
        di(20) = "11001001110"
        di(21) = "11011100100"
        di(22) = "11001110100"
        di(23) = "11101101110"
        di(24) = "11101001100"
        di(25) = "11100101100"
        di(26) = "11100100110"
        di(27) = "11101100100"
        di(28) = "11100110100"
        di(29) = "11100110010"
        di(30) = "11011011000"
        di(31) = "11011000110"
        di(32) = "11000110110"
        di(33) = "10100011000"
        di(34) = "10001011000"
        di(35) = "10001000110"
        di(36) = "10110001000"
        di(37) = "10001101000"
        di(38) = "10001100010"
        di(39) = "11010001000"
        di(40) = "11000101000"
        di(41) = "11000100010"
        di(42) = "10110111000"
        di(43) = "10110001110"
        di(44) = "10001101110"
        di(45) = "10111011000"
        di(46) = "10111000110"
        di(47) = "10001110110"
        di(48) = "11101110110"
        di(49) = "11010001110"
        di(50) = "11000101110"
        di(51) = "11011101000"
        di(52) = "11011100010"
        di(53) = "11011101110"
        di(54) = "11101011000"
        di(55) = "11101000110"
        di(56) = "11100010110"
        di(57) = "11101101000"
        di(58) = "11101100010"
        di(59) = "11100011010"
        di(60) = "11101111010"
        di(61) = "11001000010"
        di(62) = "11110001010"
        di(63) = "10100110000"
        di(64) = "10100001100"
        di(65) = "10010110000"
        di(66) = "10010000110"
        di(67) = "10000101100"
        di(68) = "10000100110"
        di(69) = "10110010000"
        di(70) = "10110000100"
        di(71) = "10011010000"
        di(72) = "10011000010"
        di(73) = "10000110100"
        di(74) = "10000110010"
        di(75) = "11000010010"
        di(76) = "11001010000"
        di(77) = "11110111010"
        di(78) = "11000010100"
        di(79) = "10001111010"
        di(80) = "10100111100"
        di(81) = "10010111100"
        di(82) = "10010011110"
        di(83) = "10111100100"
        di(84) = "10011110100"
        di(85) = "10011110010"
        di(86) = "11110100100"
        di(87) = "11110010100"
        di(88) = "11110010010"
        di(89) = "11011011110"
        di(90) = "11011110110"
        di(91) = "11110110110"
        di(92) = "10101111000"
        di(93) = "10100011110"
        di(94) = "10001011110"
        di(95) = "10111101000"
        di(96) = "10111100010"
        di(97) = "11110101000"
        di(98) = "11110100010"
        di(99) = "10111011110"
        di(100) = "10111101110"
        di(101) = "11101011110"
        di(102) = "11110101110"
        di(103) = "11010000100"
        di(104) = "11010010000"
        di(105) = "11010011100"
        ' This row is 13 characters long, so drawing it moves x on by 13 widths instead of 11.
        di(106) = "1100011101011"
    End Sub

    ''' <summary>
    ''' Codes 32 to 127 map to code - 32, so "A" (65) gives 33. Codes 0 to 31 map to code + 64, so
    ''' 13 gives 77. Results 64 to 95 therefore come from both ranges: 1 and 97 both give 65, and
    ''' the result alone does not say which character it was. A code outside 0 to 127 matches no
    ''' case, and the function ends returning Integer's default, 0, which is the same result as for
    ''' a space.
    ''' </summary>
    Public Function Code128_GetPos(ByVal ASCII As Integer) As Integer
        Select Case ASCII
            ' Codes 0 to 31 continue after 63: each returns code + 64, up to 31, which returns 95.
            Case 0
                Return 64
            Case 1
                Return 65
            Case 2
                Return 66
            Case 3
                Return 67
            Case 4
                Return 68
            Case 5
                Return 69
            Case 6
                Return 70
            Case 7
                Return 71
            Case 8
                Return 72
            Case 9
                Return 73
            Case 10
                Return 74
            Case 11
                Return 75
            Case 12
                Return 76
            Case 13
                Return 77
            Case 14
                Return 78
            Case 15
                Return 79
            Case 16
                Return 80
            Case 17
                Return 81
            Case 18
                Return 82
            Case 19
                Return 83
            Case 20
                Return 84
            Case 21
                Return 85
            Case 22
                Return 86
            Case 23
                Return 87
            Case 24
                Return 88
            Case 25
                Return 89
            Case 26
                Return 90
            Case 27
                Return 91
            Case 28
                Return 92
            Case 29
                Return 93
            Case 30
                Return 94
            Case 31
                Return 95
            ' From 32 on, each result is code - 32: 32 gives 0, and the run continues to 127,
            ' which gives 95.
            Case 32
                Return 0
            Case 33
                Return 1
            Case 34
                Return 2
            Case 35
                Return 3
            Case 36
                Return 4
            Case 37
                Return 5
            Case 38
                Return 6
            Case 39
                Return 7
            Case 40
                Return 8
            Case 41
                Return 9
            Case 42
                Return 10
            Case 43
                Return 11
            Case 44
                Return 12
            Case 45
                Return 13
            Case 46
                Return 14
            Case 47
                Return 15
            Case 48
                Return 16
            Case 49
                Return 17
            Case 50
                Return 18
            Case 51
                Return 19
            Case 52
                Return 20
            Case 53
                Return 21
            Case 54
                Return 22
            Case 55
                Return 23
            Case 56
                Return 24
            Case 57
                Return 25
            Case 58
                Return 26
            Case 59
                Return 27
            Case 60
                Return 28
            Case 61
                Return 29
            Case 62
                Return 30
            Case 63
                Return 31
            Case 64
                Return 32
            Case 65
                Return 33
            Case 66
                Return 34
            Case 67
                Return 35
            Case 68
                Return 36
            Case 69
                Return 37
            Case 70
                Return 38
            Case 71
                Return 39
            Case 72
                Return 40
            Case 73
                Return 41
            Case 74
                Return 42
            Case 75
                Return 43
            Case 76
                Return 44
            Case 77
                Return 45
            Case 78
                Return 46
            Case 79
                Return 47
            Case 80
                Return 48
            Case 81
                Return 49
            Case 82
                Return 50
            Case 83
                Return 51
            Case 84
                Return 52
            Case 85
                Return 53
            Case 86
                Return 54
            Case 87
                Return 55
            Case 88
                Return 56
            Case 89
                Return 57
            Case 90
                Return 58
            Case 91
                Return 59
            Case 92
                Return 60
            Case 93
                Return 61
            Case 94
                Return 62
            Case 95
                Return 63
            ' Codes 96 to 127 give 64 to 95 again, the same values already returned for codes 0 to
            ' 31.
            Case 96
                Return 64
            Case 97
                Return 65
            Case 98
                Return 66
            Case 99
                Return 67
            Case 100
                Return 68
            Case 101
                Return 69
            Case 102
                Return 70
            Case 103
                Return 71
            Case 104
                Return 72
            Case 105
                Return 73
            Case 106
                Return 74
            Case 107
                Return 75
            Case 108
                Return 76
            Case 109
                Return 77
            Case 110
                Return 78
            Case 111
                Return 79
            Case 112
                Return 80
            Case 113
                Return 81
            Case 114
                Return 82
            Case 115
                Return 83
            Case 116
                Return 84
            Case 117
                Return 85
            Case 118
                Return 86
            Case 119
                Return 87
            Case 120
                Return 88
            Case 121
                Return 89
            Case 122
                Return 90
            Case 123
                Return 91
            Case 124
                Return 92
            Case 125
                Return 93
            Case 126
                Return 94
            Case 127
                Return 95
        End Select
    End Function

    ''' <summary>
    ''' x is ByRef and ends at its start value plus di(index).Length * width, so the caller's x is
    ''' already positioned for the next pattern. Example: x = 10, width = 2, index = 0 leaves x =
    ''' 32. An index outside 0 to 107 throws IndexOutOfRangeException.
    ''' </summary>
    Public Sub Code128_DrawPattern(ByRef path As Drawing.Drawing2D.GraphicsPath, ByRef x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal index As Integer)
        Dim I As Integer

        ' Walks the pattern one character at a time, and each character takes one module of the
        ' given width.
        For I = 0 To di(index).Length - 1
            ' Each character is parsed with CInt: a 1 adds a bar and a 0 adds nothing, so a 0 only
            ' moves x on.
            If CInt(di(index).Substring(I, 1)) = 1 Then
                ' CInt rounds to the nearest integer, with ties going to even, while x keeps its
                ' unrounded Single value. With width 1.5 and x at 0, 1.5, 3 and 4.5, the
                ' rectangles start at 0, 2, 3 and 4, and each is CInt(1.5) = 2 wide. Adjacent 1s
                ' add separate touching rectangles, not one wide bar.
                path.AddRectangle(New Rectangle(CInt(x), CInt(y), CInt(width), CInt(height)))
            End If
            ' x advances for every character, 0 or 1, so spaces take the same width as bars.
            x += width
        Next
    End Sub

End Module
