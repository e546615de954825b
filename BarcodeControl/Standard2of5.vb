Module Standard2of5

    Public eh As String
    Public ei(10) As String

    Public Sub Standard2of5_Init()
        eh = "0123456789"

        ' Fourteen modules per digit; 111 is a wide bar, and the trailing 0 separates digits.
        ei(0) = "10101110111010"
        ei(1) = "11101010101110"
        ei(2) = "10111010101110"
        ei(3) = "11101110101010"
        ei(4) = "10101110101110"
        ei(5) = "11101011101010"
        ei(6) = "10111011101010"
        ei(7) = "10101011101110"
        ei(8) = "11101010111010"
        ei(9) = "10111010111010"
    End Sub

End Module
