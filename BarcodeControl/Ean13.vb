Module Ean13

    Public dn As String
    Public dq(3, 10) As String
    Public dp(10) As String

    Public Sub Ean13_Init()
        dn = "0123456789"

        dq(0, 0) = "0001101"
        dq(0, 1) = "0011001"
        dq(0, 2) = "0010011"
        dq(0, 3) = "0111101"
        dq(0, 4) = "0100011"
        dq(0, 5) = "0110001"
        dq(0, 6) = "0101111"
        dq(0, 7) = "0111011"
        dq(0, 8) = "0110111"
        dq(0, 9) = "0001011"

        dq(1, 0) = "0100111"
        dq(1, 1) = "0110011"
        dq(1, 2) = "0011011"
        dq(1, 3) = "0100001"
        dq(1, 4) = "0011101"
        dq(1, 5) = "0111001"
        dq(1, 6) = "0000101"
        dq(1, 7) = "0010001"
        dq(1, 8) = "0001001"
        dq(1, 9) = "0010111"

        dq(2, 0) = "1110010"
        dq(2, 1) = "1100110"
        dq(2, 2) = "1101100"
        dq(2, 3) = "1000010"
        dq(2, 4) = "1011100"
        dq(2, 5) = "1001110"
        dq(2, 6) = "1010000"
        dq(2, 7) = "1000100"
        dq(2, 8) = "1001000"
        dq(2, 9) = "1110100"

        ' The first digit selects the parity of the six left-hand digits: 0 picks row 0, 1 picks
        ' row 1.
        dp(0) = "000000"
        dp(1) = "001011"
        dp(2) = "001101"
        dp(3) = "001110"
        dp(4) = "010011"
        dp(5) = "011001"
        dp(6) = "011100"
        dp(7) = "010101"
        dp(8) = "010110"
        dp(9) = "011010"
    End Sub

    ''' <summary>
    ''' Accepts 7 or 12 digits without the check digit; any other length returns 0. Left
    ''' zero-padding to 17 gives the last digit weight 3 in both cases. Example: "400638133393" sums
    ''' to 89, check digit 1.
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

                ' Without this, a sum ending in 0 would give 10.
                If cd <> 0 Then cd = 10 - cd
        End Select

        Return CByte(cd)
    End Function

    Public Function ToInt(ByVal fc As String, ByVal Pos As Integer) As Integer
        Return CInt(fc.Substring(Pos, 1))
    End Function

End Module
