' Draws three barcode types for the Barcode user control: UPC-E, Standard 2 of 5 and Interleaved 2
' of 5. Each method first checks m_Text against a character set and, if the check fails, draws an
' "Invalid Code:" message instead. Otherwise it may extend the data with a check digit and builds
' the bars as rectangles in a GraphicsPath on an integer module grid. It then stretches that path
' with a Matrix to the target width and fills it in m_BarsColor, drawing text afterwards when
' m_ShowText is set and calling DrawDemo last. The methods share state only by reading the
' control's m_ fields and never write them, and resolutionFactor scales every font as a percentage
' of m_Font's point size.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D

Partial Public Class Barcode
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Draws the first six characters of m_Text as a UPC-E symbol and ignores any characters after
    ''' the sixth. The bars sit on a 51-module grid: 3 modules of opening guard, 42 for six
    ''' seven-module digits and 6 of closing guard. One character width is kept free on each side
    ''' for the printed leading "0" and check digit.
    ''' </summary>
    Private Sub DrawUPCE(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal resolutionFactor As Integer)
        'Initialization
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim barWidth As Integer = 1
        Dim i As Integer, j As Integer
        Dim binaryString As String = ""
        Dim ansiString As String = m_Text

        'Validation
        Dim path As New Drawing2D.GraphicsPath
        Dim bOk As Boolean = True
        ' Length is tested before and after Trim, so leading or trailing blanks never count toward
        ' the six required characters. When the second test fails, the message shows the trimmed
        ' text.
        If String.IsNullOrEmpty(ansiString) OrElse ansiString.Length < 6 Then
            bOk = False
        Else
            ansiString = ansiString.Trim()
            If ansiString.Length < 6 Then
                bOk = False
            Else
                binaryString = ansiString.Substring(0, 6)
                For i = 0 To binaryString.Length - 1
                    If Not UPC.Digits.Contains(binaryString.Substring(i, 1)) Then
                        bOk = False
                        Exit For
                    End If
                Next i
            End If
        End If
        If Not bOk Then
            ' An invalid code draws only this message at the top-left corner with the scaled font,
            ' and the method returns before DrawDemo is reached.
            g.DrawString("Invalid Code:" & vbLf & ansiString, New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SolidBrush(m_BarsColor), x, y)
            Exit Sub
        End If
        ' DrawSupplement gets the same 51-module count as the main symbol, and when it returns
        ' False nothing of the UPC-E bars or text is drawn.
        If Not DrawSupplement(g, width, height, resolutionFactor, 51) Then Exit Sub

        'Resolution
        Dim factor As SizeF = g.MeasureString("0", New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SizeF, New StringFormat)

        ' Two character widths are taken off before dividing by the 51 modules. For example, width
        ' 300 with a measured character width of 20 gives CInt(260 / 51) = 5; the Matrix below
        ' absorbs any rounding.
        barWidth = CInt((width - (factor.Width * 2)) / 51)
        If barWidth <= 0 Then barWidth = 1
        Dim h0 As Integer, h1 As Integer, h As Integer
        ' With text shown, data bars end at h, the smaller of the room left above one text line
        ' and height minus the scaled add-on distance. Guard bars run to h0, which is h plus that
        ' distance, so the guards reach down beside the printed digits. Without text, both heights
        ' are the full height.
        If m_ShowText Then
            h0 = CInt(height - factor.Height)
            h1 = height - ScaleHeight(g, m_AddOnDistance, m_ScaleMode, resolutionFactor)
            h = IIf(h0 < h1, h0, h1)
            If h <= 0 Then h = 1
            h0 = h + ScaleHeight(g, m_AddOnDistance, m_ScaleMode, resolutionFactor)
        Else
            h = height
            h0 = height
        End If

        ' Truncating to the six validated characters keeps every later Substring inside the
        ' checked part of the input.
        ansiString = ansiString.Substring(0, 6)

        'Converting to binary UPC
        Dim checknum As Integer
        ' The sixth digit decides how the six digits expand into the 11-digit number whose check
        ' digit is computed below; the result always starts with "0". For example, "123452" ends
        ' in 2, so it becomes "0" & "12" & "2" & "0000" & "345" = "01220000345".
        checknum = CInt(ansiString.Substring(5, 1))
        Select Case checknum
            Case 0, 1, 2
                binaryString = "0" & ansiString.Substring(0, 2) & checknum & "0000" & ansiString.Substring(2, 3)
            Case 3
                binaryString = "0" & ansiString.Substring(0, 3) & "00000" & ansiString.Substring(3, 2)
            Case 4
                binaryString = "0" & ansiString.Substring(0, 4) & "00000" & ansiString.Substring(4, 1)
            Case 5, 6, 7, 8, 9
                binaryString = "0" & ansiString.Substring(0, 5) & "0000" & checknum
        End Select

        ' The check digit of the expanded number picks the odd/even pattern in UPC.EncodeMs
        ' for the six digits. It is printed at the right but never drawn as bars.
        checknum = UPC.UPC_CheckDigit(binaryString)

        'Left Margin
        path.AddRectangle(New Rectangle(x, 0, barWidth, h0))
        ' The opening guard is bar, space, bar on modules 0 to 2, drawn to guard height h0, and
        ' leaves x at module 3.
        x += 2 * barWidth
        'UL
        path.AddRectangle(New Rectangle(x, 0, barWidth, h0))
        x += barWidth

        'First group
        For i = 0 To 5
            ' EncodeMs(checknum) yields one letter per digit position: "O" picks the EncodePms
            ' pattern and anything else picks EncodeDs. Each pattern is read as seven characters,
            ' one per module, so every digit advances x by exactly seven bar widths whatever its
            ' bits are.
            If UPC.EncodeMs(checknum).Substring(i, 1) = "O" Then
                binaryString = UPC.EncodePms(CInt(ansiString.Substring(i, 1)))
            Else
                binaryString = UPC.EncodeDs(CInt(ansiString.Substring(i, 1)))
            End If
            For j = 0 To 6
                If CInt(binaryString.Substring(j, 1)) = 1 Then
                    path.AddRectangle(New Rectangle(x, 0, barWidth, h))
                End If
                x += barWidth
            Next
        Next

        'Central Margin
        x += barWidth
        ' After the sixth digit x is at module 45. The rectangles at modules 46, 48 and 50, with
        ' spaces at 45, 47 and 49, make the six-module closing guard, which ends exactly at the
        ' 51st module.
        path.AddRectangle(New Rectangle(x, 0, barWidth, h0))
        'UR
        x += 2 * barWidth
        path.AddRectangle(New Rectangle(x, 0, barWidth, h0))

        'Right group
        x += 2 * barWidth
        path.AddRectangle(New Rectangle(x, 0, barWidth, h0))

        'Converting
        Dim bound As RectangleF = path.GetBounds
        ' The first rectangle starts at x 0, so the bounds span the whole grid. The Matrix maps
        ' them, widened by one unit, onto the band from factor.Width to width - factor.Width, and
        ' the vertical scale stays 1 because the guards already span 0 to h0.
        bound = New RectangleF(bound.X, bound.Y, bound.Width + 1, bound.Height)
        path.Transform(New Matrix(bound, New PointF() {New PointF(factor.Width, 0), New PointF(width - factor.Width, 0), New PointF(factor.Width, h0)}))

        g.SmoothingMode = Drawing2D.SmoothingMode.Default
        g.FillPath(New SolidBrush(m_BarsColor), path)
        path.Dispose()

        'Numerical text
        If m_ShowText Then
            ' The "0" goes at the left edge and the check digit at width - factor.Width, both at y
            ' h just below the data bars. The six digits start four modules in from the bars' left
            ' edge and step by (width - 3 * factor.Width - 9 * barWidth) / 5 each.
            Using fnt As New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("0", fnt, br, 0, h)
            Dim r As New Rectangle(CType(factor.Width + 4 * barWidth, Integer), h, CType(factor.Width, Integer), CType(factor.Height, Integer))
            Dim rectSize As RectangleF = r
            For i = 0 To 5
                g.DrawString(ansiString.Substring(i, 1), fnt, br, rectSize)
                rectSize.X += (width - (factor.Width * 3) - (9 * barWidth)) / 5
            Next
            g.DrawString(checknum.ToString, fnt, br, width - factor.Width, h)
            End Using
        End If

        ' DrawDemo runs last, so anything it paints lies over the bars and the text.
        DrawDemo(g, width, height, resolutionFactor, False)
    End Sub

    ''' <summary>
    ''' Draws m_Text as Standard 2 of 5, optionally with a check digit, scaled to width by height.
    ''' </summary>
    Private Sub DrawStandard2of5(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal resolutionFactor As Integer)
        'Initialization
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim barWidth As Integer = 1
        Dim index As Integer, i As Integer, j As Integer
        Dim e As New StringFormat
        Dim ansiString As String = m_Text

        'Validation
        Dim path As New Drawing2D.GraphicsPath
        Dim bOk As Boolean = True
        ' Empty input is invalid; otherwise any length is accepted as long as every character is
        ' in Standard2of5.ValidChars.
        If String.IsNullOrEmpty(ansiString) Then
            bOk = False
        Else
            index = CInt(ansiString.Length - 1)
            For i = 0 To index
                If Not Standard2of5.ValidChars.Contains(ansiString.Substring(i, 1)) Then
                    bOk = False
                    Exit For
                End If
            Next
        End If
        If Not bOk Then
            g.DrawString("Invalid Code:" & vbLf & ansiString, New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SolidBrush(m_BarsColor), x, y)
            Exit Sub
        End If

        'Include checksum digit if requested
        Dim data As String = ansiString
        ' The last digit and every second digit to its left get weight 3, the rest weight 1, and
        ' (10 - sum Mod 10) Mod 10 is appended. For example, "123" gives 3*3 + 1*3 + 2 = 14, so
        ' the result is "1236".
        If m_ShowCheckSum Then
            Dim checknum As Integer = 0
            i = CInt(ansiString.Length - 1)
            Do While i >= 0
                ' CInt on each character expects Standard2of5.ValidChars to hold only digits; any
                ' other character would throw here.
                checknum += CInt(ansiString.Substring(i, 1)) * 3
                i += -2
            Loop
            i = CInt(ansiString.Length - 2)
            Do While i >= 0
                checknum += CInt(ansiString.Substring(i, 1))
                i += -2
            Loop
            checknum = (10 - checknum Mod 10) Mod 10
            data = ansiString & checknum.ToString()
        End If

        'Resolution
        Dim factor As SizeF = g.MeasureString("Z", New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SizeF, New StringFormat)
        ' The 15 is the 8-module start pattern plus the 7-module stop pattern, and each data
        ' character is counted as 14 modules. The Matrix later stretches the path to the full
        ' width, so barWidth only sets the grid before scaling; for example, "1236" at width 300
        ' gives CInt(300 / 71) = 4.
        barWidth = CInt(width / ((14 * data.Length) + 15))
        If barWidth <= 0 Then barWidth = 1
        Dim h As Integer
        Dim rectSize As New RectangleF
        ' Top alignments move y down one text line, so the bars are drawn under the text. Bottom
        ' alignments start the text box at h, below the bars. Every case leaves rectSize.X at 0,
        ' and the Justify cases use Near alignment because their spacing is done by hand further
        ' down. A value matching no case leaves y and rectSize.Y at 0.
        If m_ShowText Then
            h = CInt(height - factor.Height)
            If h <= 0 Then h = 1
            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Center
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Far
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Center
                    e.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Far
                    e.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Far
            End Select
        Else
            h = height
        End If

        'UL
        For i = 0 To 7
            ' Each "1" is a one-module bar and each "0" a one-module space; neighbouring "1"s
            ' touch and read as one wider bar.
            If "11011010".Substring(i, 1) = "1" Then path.AddRectangle(New Rectangle(x, 0, barWidth, h))
            x += barWidth
        Next i

        'Converting to binary data
        For i = 0 To data.Length - 1
            ' CInt turns the character into its index in Standard2of5.Encodings. An empty entry
            ' adds no rectangles and does not advance x.
            j = CInt(data.Substring(i, 1))
            If Standard2of5.Encodings(j).Length > 0 Then
                For index = 0 To Standard2of5.Encodings(j).Length - 1
                    If CInt(Standard2of5.Encodings(j).Substring(index, 1)) = 1 Then path.AddRectangle(New Rectangle(x, 0, barWidth, h))
                    x += barWidth
                Next
            End If
        Next

        'UR
        For i = 0 To 6
            ' The stop pattern is read the same way as the start pattern, again with touching "1"s
            ' forming wide bars.
            If "1101011".Substring(i, 1) = "1" Then path.AddRectangle(New Rectangle(x, 0, barWidth, h))
            x += barWidth
        Next

        'Converting
        Dim bound As RectangleF = path.GetBounds
        bound = New RectangleF(bound.X, bound.Y, bound.Width + 1, bound.Height)
        ' The bounds, widened by one unit, map onto a box width + 1 wide and h high whose top is
        ' at y, so the bars fill the full width and sit under any top-aligned text.
        path.Transform(New Matrix(bound, New PointF() {New PointF(0, y), New PointF(width + 1, y), New PointF(0, y + h)}))

        g.SmoothingMode = Drawing2D.SmoothingMode.Default
        g.FillPath(New SolidBrush(m_BarsColor), path)
        path.Dispose()

        'Numerical text
        If m_ShowText Then
            rectSize.Width = CType(width, Single)
            rectSize.Height = factor.Height
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                ' Justify places the first character at X 0 and the last at width - factor.Width,
                ' with even gaps between. One-character data makes the divisor 0, and the Single
                ' division then gives a non-finite step instead of an exception; only that one
                ' character is drawn.
                Dim InterCharSpace As Single = (rectSize.Width - factor.Width) / (data.Length - 1)
                rectSize.Width = factor.Width
                For i = 0 To data.Length - 1
                    g.DrawString(data.Substring(i, 1), New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SolidBrush(m_BarsColor), rectSize, e)
                    rectSize.X += InterCharSpace
                Next
            Else
                g.DrawString(data, New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SolidBrush(m_BarsColor), rectSize, e)
            End If
        End If

        DrawDemo(g, width, height, resolutionFactor, False)
    End Sub

    ''' <summary>
    ''' Draws m_Text as Interleaved 2 of 5, always with an even digit count, scaled to width by
    ''' height.
    ''' </summary>
    Private Sub DrawInterleaved2of5(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal resolutionFactor As Integer)
        'Initializations
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim barWidth As Integer = 1
        Dim newISBN As String, index As Integer, i As Integer, j As Integer
        Dim e As New StringFormat
        Dim ansiString As String = m_Text

        Dim path As New Drawing2D.GraphicsPath
        Dim bOk As Boolean = True
        If String.IsNullOrEmpty(ansiString) Then
            bOk = False
        Else
            index = CInt(ansiString.Length - 1)
            For i = 0 To index
                If Not Interleaved2of5.ValidChars.Contains(ansiString.Substring(i, 1)) Then
                    bOk = False
                    Exit For
                End If
            Next i
        End If
        If Not bOk Then
            g.DrawString("Invalid Code:" & vbLf & ansiString, New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SolidBrush(m_BarsColor), x, y)
            Exit Sub
        End If

        'Include checksum digit if requested
        Dim data As String = ansiString
        If m_ShowCheckSum Then
            ' Digits are encoded in pairs, so data must end up with an even length. With a
            ' checksum, an even input is padded to odd before the digit is appended; without one,
            ' an odd input is padded. For example, "1234" with a checksum becomes "01234", then
            ' 4*3 + 2*3 + 0*3 + 3 + 1 = 22 gives 10 - 2 = 8 and "012348". The padded zero is printed.
            If data.Length Mod 2 = 0 Then data = "0" & data
            Dim checknum As Integer = 0
            index = CInt(data.Length - 1)
            Do While index >= 0
                checknum += CInt(data.Substring(index, 1)) * 3
                index += -2
            Loop
            index = CInt(data.Length - 2)
            Do While index >= 0
                checknum += CInt(data.Substring(index, 1))
                index += -2
            Loop
            checknum = (10 - checknum Mod 10) Mod 10
            data = data & checknum.ToString
        Else
            If data.Length Mod 2 = 1 Then data = "0" & data
        End If

        'Resolution
        Dim factor As SizeF = g.MeasureString("Z", New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SizeF, New StringFormat)
        ' The 8 is the two 4-module patterns, start "1010" and stop "1101". As in
        ' DrawStandard2of5, the Matrix stretches the finished path to the full width, so this
        ' value only sets the module grid before scaling.
        barWidth = CInt(width / ((14 * data.Length) + 8))
        If barWidth <= 0 Then barWidth = 1
        Dim h As Integer
        Dim rectSize As RectangleF
        ' Text placement follows the same alignment rules as DrawStandard2of5: top cases shift the
        ' bars down, bottom cases put the text box at h.
        If m_ShowText Then
            h = CInt(height - factor.Height)
            If h <= 0 Then h = 1
            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Center
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Far
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    rectSize.X = 0
                    rectSize.Y = 0
                    y += CInt(factor.Height)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Center
                    e.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Far
                    e.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    rectSize.X = 0
                    rectSize.Y = CType(h, Single)
                    e.Alignment = StringAlignment.Near
                    e.LineAlignment = StringAlignment.Far
            End Select
        Else
            h = height
        End If

        'UL
        For i = 0 To 3
            ' The start pattern is two narrow bars, each followed by a narrow space.
            If "1010".Substring(i, 1) = "1" Then path.AddRectangle(New Rectangle(x, 0, barWidth, h))
            x += barWidth
        Next

        'Converting to binary UPC
        For i = 0 To data.Length - 1 Step 2
            Dim first As Boolean = True
            ' Both digits of a pair use Interleaved2of5.Encodings. The first digit supplies the bar widths and
            ' the second the space widths, merged element by element into ten.
            Dim strA As String = Interleaved2of5.Encodings(CInt(data.Substring(i, 1)))
            Dim strB As String = Interleaved2of5.Encodings(CInt(data.Substring(i + 1, 1)))
            newISBN = ""
            ' Each Interleaved2of5.Encodings entry must have at least five characters.
            For j = 0 To 4
                newISBN += strA.Substring(j, 1) & strB.Substring(j, 1)
            Next j
            ' Elements alternate bar, space, bar and so on, starting with a bar, because first
            ' flips after each one. Bars add a rectangle; spaces only move x. "N" is one module
            ' and any other character two, so a wide element is exactly twice a narrow one.
            For j = 0 To newISBN.Length - 1
                If first Then
                    If newISBN.Substring(j, 1) = "N" Then
                        path.AddRectangle(New Rectangle(x, 0, barWidth, h))
                        x += barWidth
                    Else
                        path.AddRectangle(New Rectangle(x, 0, barWidth * 2, h))
                        x += barWidth * 2
                    End If
                Else
                    If newISBN.Substring(j, 1) = "N" Then
                        x += barWidth
                    Else
                        x += barWidth * 2
                    End If
                End If
                first = Not first
            Next j
        Next i

        'UR
        For i = 0 To 3
            ' The two leading "1"s touch and make one double-width bar, followed by a narrow space
            ' and a narrow bar.
            If "1101".Substring(i, 1) = "1" Then path.AddRectangle(New Rectangle(x, 0, barWidth, h))
            x += barWidth
        Next

        'Converting
        Dim bound As RectangleF = path.GetBounds
        bound = New RectangleF(bound.X, bound.Y, bound.Width + 1, bound.Height)
        ' This uses the same mapping as DrawStandard2of5: full width plus one across, height h,
        ' and top at y.
        path.Transform(New Matrix(bound, New PointF() {New PointF(0, y), New PointF(width + 1, y), New PointF(0, y + h)}))

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath(New SolidBrush(m_BarsColor), path)
        path.Dispose()

        'Numerical text
        If m_ShowText Then
            rectSize.Width = CType(width, Single)
            rectSize.Height = factor.Height
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                ' data here always has at least two characters, so the divisor is never zero and
                ' the last character always lands at width - factor.Width.
                Dim InterCharSpace As Single = (rectSize.Width - factor.Width) / (data.Length - 1)
                rectSize.Width = factor.Width
                For i = 0 To data.Length - 1
                    g.DrawString(data.Substring(i, 1), New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SolidBrush(m_BarsColor), rectSize, e)
                    rectSize.X += InterCharSpace
                Next
            Else
                g.DrawString(data, New Font(m_Font.Name, m_Font.SizeInPoints * resolutionFactor / 100, m_Font.Style), New SolidBrush(m_BarsColor), rectSize, e)
            End If
        End If

        ' DrawDemo runs last, after the bars and the text, so anything it paints lies over both.
        DrawDemo(g, width, height, resolutionFactor, False)
    End Sub

End Class
