''' <summary>
''' Holds the ten digits and, once Interleaved2of5_Init runs, a five-letter N and W pattern for each
''' digit, indexed by the digit's value.
''' </summary>
Module Interleaved2of5

    Public ValidChars As String
    Public Encodings(10) As String

    Public Sub Interleaved2of5_Init()
        ValidChars = "0123456789"

        Encodings(0) = "NNWWN"
        Encodings(1) = "WNNNW"
        Encodings(2) = "NWNNW"
        Encodings(3) = "WWNNN"
        Encodings(4) = "NNWNW"
        Encodings(5) = "WNWNN"
        Encodings(6) = "NWWNN"
        Encodings(7) = "NNNWW"
        Encodings(8) = "WNNWN"
        Encodings(9) = "NWNWN"
    End Sub

End Module
