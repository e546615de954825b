Module Interleaved2of5

    Public du As String
    Public dv(10) As String

    Public Sub Interleaved2of5_Init()
        du = "0123456789"

        ' Five elements per digit, N narrow and W wide; exactly two are wide.
        dv(0) = "NNWWN"
        dv(1) = "WNNNW"
        dv(2) = "NWNNW"
        dv(3) = "WWNNN"
        dv(4) = "NNWNW"
        dv(5) = "WNWNN"
        dv(6) = "NWWNN"
        dv(7) = "NNNWW"
        dv(8) = "WNNWN"
        dv(9) = "NWNWN"
    End Sub

End Module
