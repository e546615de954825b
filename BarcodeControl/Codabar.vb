''' <summary>
''' Holds the Codabar character set and its bar patterns as shared module state, which Codabar_Init
''' must fill before any other code reads it, because the strings and the array start empty.
''' Codabar_Chars lists twenty symbols in the same order as Codabar_Nums, so a character's position
''' in that string is the index of its seven-digit pattern. The other two strings split the set into
''' the sixteen data symbols and the letters A to D. Codabar_Width returns 7 plus the count of 1s in
''' the pattern: '0' is 0000011, so 9, while ':' is 1000101, so 10. A character outside the set
''' returns 0.
''' </summary>
Module Codabar
    Public Codabar_Chars, Codabar_NumsChars, Codabar_ABCDChars As String
    Public Codabar_Nums(20) As String

    Public Sub Codabar_Init()
        Codabar_Chars = "0123456789-$:/.+ABCD"
        Codabar_NumsChars = "0123456789-$:/.+"
        Codabar_ABCDChars = "ABCD"

        Codabar_Nums(0) = "0000011"
        Codabar_Nums(1) = "0000110"
        Codabar_Nums(2) = "0001001"
        Codabar_Nums(3) = "1100000"
        Codabar_Nums(4) = "0010010"
        Codabar_Nums(5) = "1000010"
        Codabar_Nums(6) = "0100001"
        Codabar_Nums(7) = "0100100"
        Codabar_Nums(8) = "0110000"
        Codabar_Nums(9) = "1001000"
        Codabar_Nums(10) = "0001100"
        Codabar_Nums(11) = "0011000"
        Codabar_Nums(12) = "1000101"
        Codabar_Nums(13) = "1010001"
        Codabar_Nums(14) = "1010100"
        Codabar_Nums(15) = "0010101"
        Codabar_Nums(16) = "0011010"
        Codabar_Nums(17) = "0101001"
        Codabar_Nums(18) = "0001011"
        Codabar_Nums(19) = "0001110"
    End Sub

    Public Function Codabar_Width(ByVal sChar As String) As Integer
        Select Case sChar
            Case "0"
                Return 9
            Case "1"
                Return 9
            Case "2"
                Return 9
            Case "3"
                Return 9
            Case "4"
                Return 9
            Case "5"
                Return 9
            Case "6"
                Return 9
            Case "7"
                Return 9
            Case "8"
                Return 9
            Case "9"
                Return 9
            Case "-"
                Return 9
            Case "$"
                Return 9
            Case ":"
                Return 10
            Case "/"
                Return 10
            Case "."
                Return 10
            Case "+"
                Return 10
            Case "A"
                Return 10
            Case "B"
                Return 10
            Case "C"
                Return 10
            Case "D"
                Return 10
        End Select
    End Function
End Module
