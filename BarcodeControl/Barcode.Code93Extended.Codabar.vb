' Renders two barcode symbologies, an extended Code 93 and Codabar, from the control's m_Text onto
' a caller-supplied Graphics. Both methods follow the same path: they check the text and, if it
' fails, write an "Invalid Code" message and return. Otherwise they measure a sample letter to
' size a text row and build every dark bar as a rectangle in a GraphicsPath, in whole-module
' units. A matrix then stretches that path so its bounds fill the given width. Human-readable text
' is drawn next according to m_TextAlign, and DrawDemo is called last; both methods read the
' shared fields m_Text, m_Font, m_BarsColor, m_ShowText and m_TextAlign and the pattern tables
' held by Code93 and Codabar.
Partial Public Class Barcode
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Draws a Code 93 symbol for m_Text into the width-by-height area of g, with fonts scaled by ff
    ''' percent. The drawn order is the index-47 pattern, one or two symbols per character, two
    ''' check symbols, the index-47 pattern again, and a termination bar.
    ''' </summary>
    Private Sub DrawCode93e(ByVal g As System.Drawing.Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)
        Dim LittleCode As Integer
        Dim BigCode As Integer
        Dim i As Integer
        Dim j As Integer
        Dim c As Integer
        Dim CheckSum As Integer
        Dim s As System.Drawing.StringFormat
        Dim StartPoint As Integer
        Dim StartTop As Integer
        Dim realwidth As Integer
        Dim MyBarcodeGraphics As System.Drawing.Drawing2D.GraphicsPath
        Dim rect As System.Drawing.RectangleF
        Dim strTextRect As System.Drawing.RectangleF
        Dim BarcodeHeight As Integer
        Dim BarcodeText As String
        Dim PointArray() As System.Drawing.PointF
        Dim i_text As Integer
        Dim StringLengthInPixels As Single
        Dim TM As System.Drawing.SizeF

        StartPoint = 0
        StartTop = 0
        realwidth = 1

        ' The StringFormat is only configured by the alignment Select below and only used for the
        ' text row; it is disposed on both the invalid and the normal exit.
        s = New System.Drawing.StringFormat
        BarcodeText = Me.m_Text
        MyBarcodeGraphics = New System.Drawing.Drawing2D.GraphicsPath
        Dim BarcodeIsGood As Boolean = True
        ' Empty or null text is rejected, as is any character whose Asc code falls outside 0 to
        ' 127, because every character must be passed to Code93Extended_Split.
        If String.IsNullOrEmpty(BarcodeText) Then
            BarcodeIsGood = False
        Else
            For i = 0 To BarcodeText.Length - 1
                If Asc(BarcodeText.Substring(i, 1)) < 0 OrElse Asc(BarcodeText.Substring(i, 1)) > 127 Then
                    BarcodeIsGood = False
                    Exit For
                End If
            Next
        End If
        ' This path returns before DrawDemo, so an invalid code is drawn without the DEMO mark.
        If Not BarcodeIsGood Then
            ' The font size is scaled by ff as a percentage, so a 10-point font with ff = 150 is
            ' drawn at 15 points; the same scaling is repeated wherever a font is created.
            Using fnt As New System.Drawing.Font(Me.m_Font.Name, CType(Me.m_Font.SizeInPoints * ff / 100, Single), Me.m_Font.Style), br As New System.Drawing.SolidBrush(Me.m_BarsColor)
            g.DrawString("Invalid Code:" & vbLf & BarcodeText, fnt, br, StartPoint, StartTop)
            End Using
            MyBarcodeGraphics.Dispose()
            s.Dispose()
            Exit Sub
        End If
        ' Counts the symbols the data will occupy: one per character, plus one more whenever the
        ' split returns a second code (BigCode other than -1). For three characters where one
        ' splits, j ends at 4.
        j = 0
        For i = 0 To BarcodeText.Length - 1
            Code93.Code93Extended_Split(Asc(BarcodeText.Substring(i, 1)), LittleCode, BigCode)
            j = j + 1
            If BigCode <> (-1) Then
                j = j + 1
            End If
        Next
        Using fnt As New System.Drawing.Font(Me.m_Font.Name, CType(Me.m_Font.SizeInPoints * ff / 100, Single), Me.m_Font.Style), sf As New System.Drawing.StringFormat
        ' A single "Z" is measured to get one line's height, which is reserved for the text row,
        ' and one character's width, which the justify spacing uses.
        TM = g.MeasureString("Z", fnt, New System.Drawing.SizeF(0F, 0F), sf)
        End Using
        ' Each symbol is treated as 9 modules; the 4 extra symbols are the start pattern, two
        ' check symbols and the stop pattern, and the final 1 is the termination bar. With j = 4
        ' and width = 400 the divisor is 73, and 400 / 73 = 5.48 rounds to 5. The matrix below
        ' rescales the path to the width anyway, so this value mainly fixes the path's unit size
        ' and must stay at least 1.
        realwidth = CInt(width / ((j + 4) * 9 + 1))
        If realwidth <= 0 Then
            realwidth = 1
        End If
        If Me.m_ShowText = False Then
            BarcodeHeight = height
        Else
            ' TM.Height is a Single, so the subtraction is converted back to Integer; a control
            ' shorter than one text line still gets a 1-pixel-high bar area.
            BarcodeHeight = height - TM.Height
            If BarcodeHeight <= 0 Then
                BarcodeHeight = 1
            End If
            ' Top alignments push StartTop down by one text line so the bars sit under the text,
            ' while bottom alignments place the text rectangle at BarcodeHeight. The justify cases
            ' use Near alignment because the justify drawing below positions each character
            ' itself.
            Select Case Me.m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Center
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Far
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Center
                    s.LineAlignment = System.Drawing.StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Far
                    s.LineAlignment = System.Drawing.StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Far
            End Select
        End If

        ' Each digit of the pattern is one module: a "1" adds a dark rectangle, and every digit,
        ' dark or light, advances StartPoint by one module.
        For i = 0 To Code93.Encodings(47).Length - 1
            If CInt(Code93.Encodings(47).Substring(i, 1)) = 1 Then
                MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))
            End If
            StartPoint = StartPoint + realwidth
        Next

        ' Data symbols are emitted left to right, with a character's second code placed directly
        ' after its first when the split produces one; this must match the count taken earlier.
        For i = 0 To BarcodeText.Length - 1
            Code93.Code93Extended_Split(Asc(BarcodeText.Substring(i, 1)), LittleCode, BigCode)
            For j = 0 To Code93.Encodings(LittleCode).Length - 1
                If CInt(Code93.Encodings(LittleCode).Substring(j, 1)) = 1 Then
                    MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))
                End If
                StartPoint = StartPoint + realwidth
            Next
            If BigCode <> (-1) Then
                For j = 0 To Code93.Encodings(BigCode).Length - 1
                    If CInt(Code93.Encodings(BigCode).Substring(j, 1)) = 1 Then
                        MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))
                    End If
                    StartPoint = StartPoint + realwidth
                Next
            End If
        Next

        ' The first check sums the codes from the rightmost character leftward with weights 1, 2,
        ' 3, and so on, wrapping from 20 back to 1. Because the walk runs right to left, a split
        ' character's BigCode takes its weight before its LittleCode. For unsplit codes 10 then 20
        ' (left to right), the sum is 20*1 + 10*2 = 40, and 40 mod 47 gives a first check of 40.
        CheckSum = 0
        c = 1
        For i = BarcodeText.Length - 1 To 0 Step -1
            Code93.Code93Extended_Split(Asc(BarcodeText.Substring(i, 1)), LittleCode, BigCode)
            If BigCode <> (-1) Then
                CheckSum = CheckSum + BigCode * c
                c += 1 : If c > 20 Then c = 1
            End If
            CheckSum = CheckSum + LittleCode * c
            c += 1 : If c > 20 Then c = 1
        Next
        CheckSum = CheckSum Mod 47
        For i = 0 To Code93.Encodings(CheckSum).Length - 1
            If CInt(Code93.Encodings(CheckSum).Substring(i, 1)) = 1 Then
                MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))
            End If
            StartPoint = StartPoint + realwidth
        Next
        ' CheckSum is not reset, so the first check value is carried in with an effective weight
        ' of 1, and the data weights start at 2 and wrap after 15. Continuing the example, 40 +
        ' 20*2 + 10*3 = 110, and 110 mod 47 gives a second check of 16. Both checks must be
        ' computed in this order.
        c = 2
        For i = BarcodeText.Length - 1 To 0 Step -1
            Code93.Code93Extended_Split(Asc(BarcodeText.Substring(i, 1)), LittleCode, BigCode)
            If BigCode <> (-1) Then
                CheckSum = CheckSum + BigCode * c
                c += 1 : If c > 15 Then c = 1
            End If
            CheckSum = CheckSum + LittleCode * c
            c += 1 : If c > 15 Then c = 1
        Next
        CheckSum = CheckSum Mod 47
        For i = 0 To Code93.Encodings(CheckSum).Length - 1
            If CInt(Code93.Encodings(CheckSum).Substring(i, 1)) = 1 Then
                MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))
            End If
            StartPoint = StartPoint + realwidth
        Next
        For i = 0 To Code93.Encodings(47).Length - 1
            If CInt(Code93.Encodings(47).Substring(i, 1)) = 1 Then
                MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))
            End If
            StartPoint = StartPoint + realwidth
        Next
        ' The termination bar is a single dark module after the stop pattern; it marks the
        ' symbol's right edge, which GetBounds uses below.
        MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))

        ' The path bounds are widened by 1 before mapping. The matrix sends the bounds' top-left
        ' to (0, StartTop), top-right to (width + 1, StartTop) and bottom-left to (0, StartTop +
        ' BarcodeHeight), so the bars are stretched horizontally to the full width and placed
        ' below any top text row.
        rect = MyBarcodeGraphics.GetBounds()
        rect = New System.Drawing.RectangleF(rect.X, rect.Y, rect.Width + 1, rect.Height)
        PointArray = New System.Drawing.PointF(2) {}
        PointArray(0) = New System.Drawing.PointF(0, StartTop)
        PointArray(1) = New System.Drawing.PointF(width + 1, StartTop)
        PointArray(2) = New System.Drawing.PointF(0, StartTop + BarcodeHeight)
        Using mtx As New System.Drawing.Drawing2D.Matrix(rect, PointArray), br As New System.Drawing.SolidBrush(Me.m_BarsColor)
        MyBarcodeGraphics.Transform(mtx)
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        g.FillPath(br, MyBarcodeGraphics)
        End Using
        MyBarcodeGraphics.Dispose()

        If Me.m_ShowText = True Then
            ' The text rectangle spans the full width and is one measured line high; its Y was set
            ' by the alignment Select.
            strTextRect.Width = width
            strTextRect.Height = TM.Height
            Using fnt As New System.Drawing.Font(Me.m_Font.Name, CType(Me.m_Font.SizeInPoints * ff / 100, Single), Me.m_Font.Style), br As New System.Drawing.SolidBrush(Me.m_BarsColor)
            If Me.m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse Me.m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                ' Characters are spaced so the first sits at X = 0 and the last starts at width
                ' minus one character width. With width 400, TM.Width 10 and 5 characters, the
                ' step is 390 / 4 = 97.5. With a single character the divisor is 0 and the float
                ' division gives infinity, but the loop draws only that character at X = 0.
                StringLengthInPixels = (strTextRect.Width - TM.Width) / (BarcodeText.Length - 1)
                strTextRect.Width = TM.Width
                For i_text = 0 To BarcodeText.Length - 1
                    g.DrawString(BarcodeText.Substring(i_text, 1), fnt, br, strTextRect, s)
                    strTextRect.X = strTextRect.X + StringLengthInPixels
                Next
            Else
                g.DrawString(BarcodeText, fnt, br, strTextRect, s)
            End If
            End Using
        End If
        s.Dispose()
        ' DrawDemo runs after the bars and text, so anything it draws lands on top of them.
        DrawDemo(g, width, height, ff, False)
    End Sub


    ''' <summary>
    ''' Draws a Codabar symbol for m_Text. The text is upper-cased before checking, so the error message
    ''' also shows the upper-cased form.
    ''' </summary>
    Private Sub DrawCodabar(ByVal g As System.Drawing.Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim StartPoint As Integer
        Dim StartTop As Integer
        Dim realwidth As Integer
        Dim MyBarcodeGraphics As System.Drawing.Drawing2D.GraphicsPath
        Dim rect As System.Drawing.RectangleF
        Dim strTextRect As System.Drawing.RectangleF
        Dim BarcodeHeight As Integer
        Dim BarcodeText As String
        Dim PointArray() As System.Drawing.PointF
        Dim i_text As Integer
        Dim StringLengthInPixels As Single
        Dim TM As System.Drawing.SizeF
        Dim s As System.Drawing.StringFormat
        Dim start_ As Integer
        Dim certain_width As Integer

        StartPoint = 0
        StartTop = 0
        realwidth = 1

        s = New System.Drawing.StringFormat
        BarcodeText = Me.m_Text
        MyBarcodeGraphics = New System.Drawing.Drawing2D.GraphicsPath

        Dim BarcodeIsGood As Boolean = True
        ' Valid Codabar text has at least three characters after upper-casing: the first and last
        ' must be found in Codabar_ABCDChars and every character between them in
        ' Codabar_NumsChars.
        If String.IsNullOrEmpty(BarcodeText) OrElse BarcodeText.Length <= 2 Then
            BarcodeIsGood = False
        Else
            BarcodeText = BarcodeText.ToUpper
            For i = 0 To BarcodeText.Length - 1
                If i = 0 Then
                    If Not Codabar.Codabar_ABCDChars.Contains(BarcodeText.Substring(i, 1)) Then
                        BarcodeIsGood = False
                        Exit For
                    End If
                ElseIf i = BarcodeText.Length - 1 Then
                    If Not Codabar.Codabar_ABCDChars.Contains(BarcodeText.Substring(i, 1)) Then
                        BarcodeIsGood = False
                        Exit For
                    End If
                Else
                    If Not Codabar.Codabar_NumsChars.Contains(BarcodeText.Substring(i, 1)) Then
                        BarcodeIsGood = False
                        Exit For
                    End If
                End If
            Next
        End If
        ' As in DrawCode93e, this path returns before DrawDemo, so no DEMO mark is drawn.
        If Not BarcodeIsGood Then
            Using fnt As New System.Drawing.Font(Me.m_Font.Name, CType(Me.m_Font.SizeInPoints * ff / 100, Single), Me.m_Font.Style), br As New System.Drawing.SolidBrush(Me.m_BarsColor)
            g.DrawString("Invalid Code:" & vbLf & BarcodeText, fnt, br, StartPoint, StartTop)
            End Using
            MyBarcodeGraphics.Dispose()
            s.Dispose()
            Exit Sub
        End If

        ' Sums the module width of every character as given by Codabar_Width; this total excludes
        ' the gaps between characters.
        certain_width = 0
        For i = 0 To BarcodeText.Length - 1
            certain_width = certain_width + Codabar.Codabar_Width(BarcodeText.Substring(i, 1))
        Next

        Using fnt As New System.Drawing.Font(Me.m_Font.Name, CType(Me.m_Font.SizeInPoints * ff / 100, Single), Me.m_Font.Style), sf As New System.Drawing.StringFormat
        TM = g.MeasureString("Z", fnt, New System.Drawing.SizeF(0F, 0F), sf)
        End Using

        ' One narrow gap is added after every character, but the last gap has no bar after it, so
        ' GetBounds never includes it; only Length - 1 gaps are counted. With certain_width = 40,
        ' four characters and width 430, the divisor is 43 and realwidth is 10.
        realwidth = CInt(width / (certain_width + BarcodeText.Length - 1))
        If realwidth <= 0 Then
            realwidth = 1
        End If

        If Me.m_ShowText = False Then
            BarcodeHeight = height
        Else
            BarcodeHeight = height - TM.Height
            If BarcodeHeight <= 0 Then
                BarcodeHeight = 1
            End If
            Select Case Me.m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Center
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Far
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    strTextRect.X = 0
                    strTextRect.Y = 0
                    StartTop = StartTop + TM.Height
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Center
                    s.LineAlignment = System.Drawing.StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Far
                    s.LineAlignment = System.Drawing.StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    strTextRect.X = 0
                    strTextRect.Y = BarcodeHeight
                    s.Alignment = System.Drawing.StringAlignment.Near
                    s.LineAlignment = System.Drawing.StringAlignment.Far
            End Select
        End If

        ' Each character's pattern string is found at the character's index in Codabar_Chars. Even
        ' 0-based positions (odd 1-based) are bars and the others are spaces; a digit 1 means a
        ' wide element of two modules and 0 a narrow element of one. Spaces only advance
        ' StartPoint and add no rectangle.
        For i = 0 To BarcodeText.Length - 1
            start_ = Codabar.Codabar_Chars.IndexOf(BarcodeText.Substring(i, 1))
            For j = 0 To Codabar.Codabar_Nums(start_).Length - 1
                If (j + 1) Mod 2 <> 0 Then
                    If CInt(Codabar.Codabar_Nums(start_).Substring(j, 1)) = 1 Then
                        MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth * 2, BarcodeHeight))
                        StartPoint = StartPoint + realwidth * 2
                    Else
                        MyBarcodeGraphics.AddRectangle(New System.Drawing.Rectangle(StartPoint, 0, realwidth, BarcodeHeight))
                        StartPoint = StartPoint + realwidth
                    End If
                Else
                    If CInt(Codabar.Codabar_Nums(start_).Substring(j, 1)) = 1 Then
                        StartPoint = StartPoint + realwidth * 2
                    Else
                        StartPoint = StartPoint + realwidth
                    End If
                End If
            Next
            ' The one-module gap between characters; it is what the Length - 1 term in the width
            ' divisor accounts for.
            StartPoint = StartPoint + realwidth
        Next

        ' The same bounds-to-width mapping as in DrawCode93e. The bars alternate with spaces, so
        ' the first bar begins at X = 0 and the last ends at the right edge of the bounds.
        rect = MyBarcodeGraphics.GetBounds()
        rect = New System.Drawing.RectangleF(rect.X, rect.Y, rect.Width + 1, rect.Height)
        PointArray = New System.Drawing.PointF(2) {}
        PointArray(0) = New System.Drawing.PointF(0, StartTop)
        PointArray(1) = New System.Drawing.PointF(width + 1, StartTop)
        PointArray(2) = New System.Drawing.PointF(0, StartTop + BarcodeHeight)
        Using mtx As New System.Drawing.Drawing2D.Matrix(rect, PointArray), br As New System.Drawing.SolidBrush(Me.m_BarsColor)
        MyBarcodeGraphics.Transform(mtx)
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        g.FillPath(br, MyBarcodeGraphics)
        End Using
        MyBarcodeGraphics.Dispose()

        If Me.m_ShowText = True Then
            strTextRect.Width = width
            strTextRect.Height = TM.Height
            Using fnt As New System.Drawing.Font(Me.m_Font.Name, CType(Me.m_Font.SizeInPoints * ff / 100, Single), Me.m_Font.Style), br As New System.Drawing.SolidBrush(Me.m_BarsColor)
            If Me.m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse Me.m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                ' The text has at least three characters here, so the divisor is never zero; the
                ' first character is drawn at X = 0 and the last ends at the right edge.
                StringLengthInPixels = (strTextRect.Width - TM.Width) / (BarcodeText.Length - 1)
                strTextRect.Width = TM.Width
                For i_text = 0 To BarcodeText.Length - 1
                    g.DrawString(BarcodeText.Substring(i_text, 1), fnt, br, strTextRect, s)
                    strTextRect.X = strTextRect.X + StringLengthInPixels
                Next
            Else
                g.DrawString(BarcodeText, fnt, br, strTextRect, s)
            End If
            End Using
        End If
        s.Dispose()
        ' As in DrawCode93e, DrawDemo is called last, after the bars and text.
        DrawDemo(g, width, height, ff, False)
    End Sub

End Class
