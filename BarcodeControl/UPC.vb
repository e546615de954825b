' Holds per-digit tables of seven-character 0/1 patterns and E/O strings, and computes the check
' digit of an 11-digit code. UPC_Init must run before any table is read, because the arrays start
' with no values.
Imports VB = Microsoft.VisualBasic

Module UPC

    Public Digits As String
    Public EncodeA(10) As String
    Public EncodeB(10) As String
    Public EncodePms(10) As String
    Public EncodeDs(10) As String
    Public EncodeMs(10) As String

    Public Sub UPC_Init()

        Digits = "0123456789"

        EncodeA(0) = "0001101"
        EncodeA(1) = "0011001"
        EncodeA(2) = "0010011"
        EncodeA(3) = "0111101"
        EncodeA(4) = "0100011"
        EncodeA(5) = "0110001"
        EncodeA(6) = "0101111"
        EncodeA(7) = "0111011"
        EncodeA(8) = "0110111"
        EncodeA(9) = "0001011"

        EncodeB(0) = "1110010"
        EncodeB(1) = "1100110"
        EncodeB(2) = "1101100"
        EncodeB(3) = "1000010"
        EncodeB(4) = "1011100"
        EncodeB(5) = "1001110"
        EncodeB(6) = "1010000"
        EncodeB(7) = "1000100"
        EncodeB(8) = "1001000"
        EncodeB(9) = "1110100"

        EncodePms(0) = "0001101"
        EncodePms(1) = "0011001"
        EncodePms(2) = "0010011"
        EncodePms(3) = "0111101"
        EncodePms(4) = "0100011"
        EncodePms(5) = "0110001"
        EncodePms(6) = "0101111"
        EncodePms(7) = "0111011"
        EncodePms(8) = "0110111"
        EncodePms(9) = "0001011"

        EncodeDs(0) = "0100111"
        EncodeDs(1) = "0110011"
        EncodeDs(2) = "0011011"
        EncodeDs(3) = "0100001"
        EncodeDs(4) = "0011101"
        EncodeDs(5) = "0111001"
        EncodeDs(6) = "0000101"
        EncodeDs(7) = "0010001"
        EncodeDs(8) = "0001001"
        EncodeDs(9) = "0010111"

        EncodeMs(0) = "EEEOOO"
        EncodeMs(1) = "EEOEOO"
        EncodeMs(2) = "EEOOEO"
        EncodeMs(3) = "EEOOOE"
        EncodeMs(4) = "EOEEOO"
        EncodeMs(5) = "EOOEEO"
        EncodeMs(6) = "EOOOEE"
        EncodeMs(7) = "EOEOEO"
        EncodeMs(8) = "EOEOOE"
        EncodeMs(9) = "EOOEOE"

    End Sub

    Function UPC_CheckDigit(ByVal sBarcode As String) As Short

        Dim iSum As Short
        Dim i As Integer

        iSum = 0

        ' Reads only the first 11 characters and ignores any after them. A shorter string makes
        ' Substring throw, and a character that is not a digit makes CShort throw.
        For i = 0 To 10

            ' Characters at even zero-based indexes, meaning the first, third and so on, are
            ' weighted 3. The others are weighted 1.
            If (i + 1) Mod 2 = 0 Then
                iSum = iSum + CShort(sBarcode.Substring(i, 1))
            Else
                iSum = iSum + CShort(sBarcode.Substring(i, 1)) * 3
            End If

        Next

        ' The outer Mod turns a sum that is already a multiple of 10 into 0 instead of 10. For
        ' "03600029145" the weighted sum is 3 × 14 + 16 = 58, so the result is (10 − 8) Mod 10 =
        ' 2.
        iSum = (10 - (iSum Mod 10)) Mod 10

        Return iSum

    End Function

End Module
