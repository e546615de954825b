''' <summary>
''' Holds EAN-13 digit patterns and computes the check digit. Ean13_Init fills three rows of
''' 7-character patterns per digit and a 6-character Parity string per digit. CheckDigit and ToInt
''' parse digits with CInt, which throws InvalidCastException on a non-digit character.
''' </summary>
Module Ean13

    Public ValidChars As String
    ''' <summary>
    ''' Only rows 0 to 2 and columns 0 to 9 are filled, so row 3 and column 10 stay Nothing.
    ''' </summary>
    Public Encodings(3, 10) As String
    Public Parity(10) As String

    Public Sub Ean13_Init()
        ValidChars = "0123456789"

        Encodings(0, 0) = "0001101"
        Encodings(0, 1) = "0011001"
        Encodings(0, 2) = "0010011"
        Encodings(0, 3) = "0111101"
        Encodings(0, 4) = "0100011"
        Encodings(0, 5) = "0110001"
        Encodings(0, 6) = "0101111"
        Encodings(0, 7) = "0111011"
        Encodings(0, 8) = "0110111"
        Encodings(0, 9) = "0001011"

        Encodings(1, 0) = "0100111"
        Encodings(1, 1) = "0110011"
        Encodings(1, 2) = "0011011"
        Encodings(1, 3) = "0100001"
        Encodings(1, 4) = "0011101"
        Encodings(1, 5) = "0111001"
        Encodings(1, 6) = "0000101"
        Encodings(1, 7) = "0010001"
        Encodings(1, 8) = "0001001"
        Encodings(1, 9) = "0010111"

        Encodings(2, 0) = "1110010"
        Encodings(2, 1) = "1100110"
        Encodings(2, 2) = "1101100"
        Encodings(2, 3) = "1000010"
        Encodings(2, 4) = "1011100"
        Encodings(2, 5) = "1001110"
        Encodings(2, 6) = "1010000"
        Encodings(2, 7) = "1000100"
        Encodings(2, 8) = "1001000"
        Encodings(2, 9) = "1110100"

        Parity(0) = "000000"
        Parity(1) = "001011"
        Parity(2) = "001101"
        Parity(3) = "001110"
        Parity(4) = "010011"
        Parity(5) = "011001"
        Parity(6) = "011100"
        Parity(7) = "010101"
        Parity(8) = "010110"
        Parity(9) = "011010"
    End Sub

    ''' <summary>
    ''' Only 7 or 12 digits are accepted; any other length returns 0. The text is left-padded with
    ''' zeros to 17 digits and weighted 3, 1, 3, ... from the left, so the last given digit always
    ''' has weight 3. The result is 10 - (sum Mod 10), or 0 when that remainder is 0. Example:
    ''' "400638133393" sums to 89, giving 1.
    ''' </summary>
    Public Function CheckDigit(ByVal text As String) As Byte
        Dim cd As Integer = 0
        Dim coeff As Integer
        Dim tmp As String
        Dim checksum As Integer = 0
        Select Case text.Length
            Case 7, 12
                tmp = "0000000000000000" & text
                tmp = tmp.Substring(tmp.Length - 17, 17)

                coeff = 3

                For i As Integer = 0 To 16
                    checksum += CInt(tmp.Substring(i, 1)) * coeff
                    coeff = 4 - coeff
                Next i

                cd = checksum Mod 10

                If cd <> 0 Then cd = 10 - cd
        End Select

        Return CByte(cd)
    End Function

    Public Function ToInt(ByVal fc As String, ByVal Pos As Integer) As Integer
        Return CInt(fc.Substring(Pos, 1))
    End Function

End Module
