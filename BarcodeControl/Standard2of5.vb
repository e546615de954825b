''' <summary>
''' Holds the ten digits and, once Standard2of5_Init runs, a 14-character pattern of 0s and 1s for
''' each digit, indexed by its value. Encodings(10) stays Nothing.
''' </summary>
Module Standard2of5

    Public ValidChars As String
    Public Encodings(10) As String

    Public Sub Standard2of5_Init()
        ValidChars = "0123456789"

        Encodings(0) = "10101110111010"
        Encodings(1) = "11101010101110"
        Encodings(2) = "10111010101110"
        Encodings(3) = "11101110101010"
        Encodings(4) = "10101110101110"
        Encodings(5) = "11101011101010"
        Encodings(6) = "10111011101010"
        Encodings(7) = "10101011101110"
        Encodings(8) = "11101010111010"
        Encodings(9) = "10111010111010"
    End Sub

End Module
