''' <summary>
''' Holds the Code 11 character set and its patterns as module state, which Code11_Init must fill
''' before use. A character's index in Code11_Chars selects its entry in Code11_Nums, and '*' at
''' index 11 marks start or stop. Code11_Width returns the length of that pattern, for example 6 for
''' '0' (101011) and 7 for '1' (1101011). Characters not in the set return 0.
''' </summary>
Module Code11
    Public Code11_Chars As String
    Public Code11_Nums(12) As String

    Public Sub Code11_Init()
        Code11_Chars = "0123456789-*"

        Code11_Nums(0) = "101011"
        Code11_Nums(1) = "1101011"
        Code11_Nums(2) = "1001011"
        Code11_Nums(3) = "1100101"
        Code11_Nums(4) = "1011011"
        Code11_Nums(5) = "1101101"
        Code11_Nums(6) = "1001101"
        Code11_Nums(7) = "1010011"
        Code11_Nums(8) = "1101001"
        Code11_Nums(9) = "110101"
        Code11_Nums(10) = "101101"
        Code11_Nums(11) = "1011001" 'start or stop
    End Sub

    Public Function Code11_Width(ByVal sChar As String) As Integer
        Select Case sChar
            Case "0"
                Return 6
            Case "1"
                Return 7
            Case "2"
                Return 7
            Case "3"
                Return 7
            Case "4"
                Return 7
            Case "5"
                Return 7
            Case "6"
                Return 7
            Case "7"
                Return 7
            Case "8"
                Return 7
            Case "9"
                Return 6
            Case "-"
                Return 6
            Case "*"
                Return 7
        End Select
    End Function
End Module
