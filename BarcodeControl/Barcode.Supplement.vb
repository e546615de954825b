Imports System.Drawing.Drawing2D

Partial Public Class Barcode
    Inherits System.Windows.Forms.UserControl

#Region "Supplement"

    ''' <summary>
    ''' Draws the 2 or 5 digit EAN/UPC add-on of SupplementText at the right of the area and leaves
    ''' the main symbol the rest of it: width comes back as the main symbol's width. modules is the
    ''' main symbol's module count (95 for EAN-13 and UPC-A, 67 for EAN-8, 51 for UPC-E). An add-on
    ''' text that isn't that many digits is shown as invalid, as the draw routines show a bad main
    ''' text, and False tells the caller to draw nothing more. SupplementType None draws nothing.
    ''' </summary>
    Private Function DrawSupplement(ByVal g As Graphics, ByRef width As Integer, ByVal height As Integer, ByVal ff As Integer, ByVal modules As Integer) As Boolean
        Dim text As String = m_SupplementText
        Dim digits, i, k, nW, gap, top, bottom As Integer
        Dim parity, pattern As String
        Dim m, x As Single
        Dim letterwidth As SizeF
        Dim font As New Font(m_Font.Name, m_Font.SizeInPoints * ff / 100, m_Font.Style)
        Dim gp As GraphicsPath

        Select Case m_SupplementType
            Case SupplementTypeEnum.Digits2
                digits = 2
            Case SupplementTypeEnum.Digits5
                digits = 5
            Case Else
                Return True
        End Select

        Dim bOK As Boolean = Not String.IsNullOrEmpty(text) AndAlso text.Length = digits
        If bOK Then
            For i = 0 To digits - 1
                If Not UPC.Digits.Contains(text.Substring(i, 1)) Then
                    bOK = False
                    Exit For
                End If
            Next
        End If
        If Not bOK Then
            g.DrawString("Invalid Code:" & vbLf & text, font, New SolidBrush(m_BarsColor), 0, 0)
            Return False
        End If

        ' The parity letters are those of UPC.EncodeMs: O takes the L set (UPC.EncodeA), E the G
        ' set (UPC.EncodeDs).
        If digits = 2 Then
            ' The value Mod 4 gives 0 LL, 1 LG, 2 GL, 3 GG.
            k = CInt(text) Mod 4
            parity = IIf(k >= 2, "E", "O") & IIf(k Mod 2 = 1, "E", "O")
        Else
            ' Digits 1, 3 and 5 weigh 3, digits 2 and 4 weigh 9. The ten parity patterns of the five
            ' digit add-on are the last five letters of UPC-E's patterns in UPC.EncodeMs.
            For i = 0 To 4
                k += CInt(text.Substring(i, 1)) * IIf(i Mod 2 = 0, 3, 9)
            Next
            parity = UPC.EncodeMs(k Mod 10).Substring(1, 5)
        End If

        ' Start 1011, then each digit in 7 modules with 01 between the digits.
        pattern = "1011"
        For i = 0 To digits - 1
            If i > 0 Then pattern &= "01"
            If parity.Substring(i, 1) = "O" Then
                pattern &= UPC.EncodeA(CInt(text.Substring(i, 1)))
            Else
                pattern &= UPC.EncodeDs(CInt(text.Substring(i, 1)))
            End If
        Next

        letterwidth = g.MeasureString("0", font, New SizeF, New StringFormat)
        gap = ScaleWidth(g, m_SupplementLeftGap, m_ScaleMode, ff)
        top = ScaleHeight(g, m_SupplementTopGap, m_ScaleMode, ff)
        ' SupplementTopGap below the top of the main bars, the add-on's digits stand in a band of
        ' the text's height, and its bars start under that band (with ShowText off, at the gap).
        ' They end where the main symbol's guard bars end, worked out as the main routines do.
        bottom = height
        If m_ShowText Then
            top += CInt(letterwidth.Height)
            bottom = Math.Min(CInt(height - letterwidth.Height), height - ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff))
            If bottom <= 0 Then bottom = 1
            bottom += ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff)
        End If

        ' Both symbols take one module width: a letter wide margin, the main symbol's bars, the gap
        ' from its last bar (the main symbol's right margin lies in it), the add-on, a letter wide
        ' margin.
        m = CSng((width - letterwidth.Width * 2 - gap) / (modules + pattern.Length))
        width = CInt(letterwidth.Width * 2 + modules * m)
        ' The main routines stretch modules * nW + 1 pixels of path over their bars, so the last bar
        ' ends that one pixel's share short of the right margin.
        nW = CInt((width - letterwidth.Width * 2) / modules)
        If nW <= 0 Then nW = 1
        x = CSng(letterwidth.Width + (width - letterwidth.Width * 2) * modules * nW / (modules * nW + 1) + gap)

        gp = New GraphicsPath
        For i = 0 To pattern.Length - 1
            If pattern.Substring(i, 1) = "1" Then gp.AddRectangle(New RectangleF(x + i * m, top, m, bottom - top))
        Next
        g.SmoothingMode = SmoothingMode.Default
        g.FillPath(New SolidBrush(m_BarsColor), gp)
        gp.Dispose()

        If m_ShowText Then
            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Center
            ' Each digit stands centred above its 7 modules, in the band over the bars: the start
            ' takes 4, each digit and its separator 9.
            For i = 0 To digits - 1
                g.DrawString(text.Substring(i, 1), font, New SolidBrush(m_BarsColor), x + (7.5F + 9 * i) * m, top - CInt(letterwidth.Height), sf)
            Next
        End If
        Return True
    End Function

#End Region

End Class
