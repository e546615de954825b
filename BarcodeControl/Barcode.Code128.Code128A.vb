Imports System.Drawing.Drawing2D

Partial Public Class Barcode
    Inherits System.Windows.Forms.UserControl

#Region "Draw Methods"

#Region "Code 128"

    ''' <summary>
    ''' Draws m_Text as Code 128 into g, switching character sets as the text requires. ff scales the
    ''' label font in percent, so a 10 pt font with ff = 150 is drawn at 15 pt. The text is walked
    ''' twice with the same set-switching rules: the first pass only sums the weighted check value,
    ''' and the second pass draws the symbols. Any change to one pass must be made the same way in
    ''' the other, or the drawn check symbol will not match the drawn data.
    ''' </summary>
    Private Sub DrawCode128(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer,
        ByVal ff As Integer)
        Dim label_location As RectangleF
        Dim sf As StringFormat
        Dim siz As SizeF
        Dim x, unit_width As Integer
        Dim bars As Integer
        Dim i, j, checksum, CurCharSet, ActiveCharSet As Integer
        Dim temp, nsLabel As String
        Dim points() As PointF
        Dim path As GraphicsPath

        Dim _leftMargin, _topMargin As Integer
        _leftMargin = 0
        _topMargin = 0
        unit_width = 1

        sf = New StringFormat
        nsLabel = m_Text
        path = New GraphicsPath

        Dim ValidCode As Boolean = True

        If String.IsNullOrEmpty(nsLabel) Then
            ValidCode = False
        Else
            For i = 0 To nsLabel.Length - 1
                ' Only codes 0 to 127 can be encoded in sets A and B. Anything else, like an empty
                ' or null code, draws an error text instead of a barcode.
                If (Asc(nsLabel.Substring(i, 1)) < 0 OrElse Asc(nsLabel.Substring(i, 1)) > 127) Then
                    ValidCode = False
                    Exit For
                End If
            Next
        End If

        If Not ValidCode Then
            ' This path exits before DrawDemo is called at the end of the method.
            Using fnt As New Font(m_Font.Name, (m_Font.SizeInPoints * ff / 100), m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("Invalid Code:" + vbLf + nsLabel, fnt, br, _leftMargin, _topMargin)
            End Using
            path.Dispose()
            Exit Sub
        End If

        'determine checksum
        'first character (ala Code 128)

        CurCharSet = 105
        ' The scan leaves CurCharSet at 105 only if every character is a digit. It sets 104 and
        ' stops at the first character from 96 to 127, and otherwise ends at 103. Later steps
        ' allow set B only when it is 104.
        For i = 0 To nsLabel.Length - 1
            If ((Asc(nsLabel.Substring(i, 1)) >= 0 AndAlso Asc(nsLabel.Substring(i, 1)) <= 47) OrElse (Asc(nsLabel.Substring(i, 1)) >= 58 AndAlso Asc(nsLabel.Substring(i, 1)) <= 95)) Then
                'With numbered punctuation and upper-case letters, you cannot pack data
                If (CurCharSet <> 103) Then
                    CurCharSet = 103
                End If
            ElseIf (Asc(nsLabel.Substring(i, 1)) >= 96 AndAlso Asc(nsLabel.Substring(i, 1)) <= 127) Then
                CurCharSet = 104
                Exit For
            End If
        Next

        If CurCharSet = 105 Then
            ' An all-digit text of length 2 or at least 4 is written as pairs in set C. Lengths 1
            ' and 3 take the per-digit path below.
            If nsLabel.Length = 2 OrElse nsLabel.Length >= 4 Then
                checksum = 105 '(start C)
                i = 0
                j = 1
                While i < nsLabel.Length

                    If (i + 2 <= nsLabel.Length) Then
                        temp = nsLabel.Substring(i, 2)
                    Else
                        temp = nsLabel.Substring(i, 1)
                    End If

                    ' With an odd length the last digit is left over. Code 101 switches out of set
                    ' C and the digit follows as a single symbol, each with its own weight.
                    ' Example for "1234": 105 + 12 × 1 + 34 × 2 = 185, and 185 Mod 103 = 82 is the
                    ' check symbol.
                    If temp.Length = 2 Then
                        checksum += CInt(temp) * j
                    Else
                        checksum += 101 * j
                        j += 1 'can be dangerous, code C reference in the middle (Code B is safer)
                        checksum += Code128.Code128_GetPos(Asc(temp)) * j
                    End If

                    i += 2
                    j += 1
                End While
            Else
                'cannot use Code C
                'I don't think will reach here
                checksum = 103 '(start B)
                i = 0
                j = 1
                While (i < nsLabel.Length)
                    checksum += Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))) * j
                    i += 1
                    j += 1
                End While
            End If
        Else
            'not purely number inside
            'not standard Code C barcode
            'use mixed insert

            'check if the number can end
            x = 0
            ' x counts the leading digits; with four or more, the text starts directly in set C.
            For i = 0 To nsLabel.Length - 1
                If (Asc(nsLabel.Substring(i, 1)) < 48 OrElse Asc(nsLabel.Substring(i, 1)) > 57) Then
                    Exit For
                End If
                x += 1
            Next

            'insert code C directly if more than 4 digits exist
            If (x >= 4) Then
                ActiveCharSet = 105
                'charset = 105 -> code 128C
                checksum = 105
                'checksum = 105 (and mul by 1) -> code 128C
            Else
                ' Set B is the start set only when some character lies in 96 to 127 and the first
                ' character is printable (32 to 127). Otherwise the text starts in set A.
                If (CurCharSet = 104) AndAlso Asc(nsLabel.Substring(0, 1)) >= 32 AndAlso Asc(nsLabel.Substring(0, 1)) <= 127 Then
                    ActiveCharSet = 104
                    checksum = 104
                    'charset = 104 -> code 128B
                    'checksum = 104 (and mul by 1) -> code 128B
                Else
                    ActiveCharSet = 103
                    checksum = 103
                    'charset = 103 -> code 128A
                    'checksum = 103 (and mul by 1) -> code 128A
                End If
            End If
            'end if (x>=4)

            i = 0
            j = 1
            While i < nsLabel.Length

                'deciding to switch chart type
                If (ActiveCharSet = 105) Then

                    If (i + 2 <= nsLabel.Length) Then
                        temp = nsLabel.Substring(i, 2)
                    Else
                        temp = nsLabel.Substring(i, 1)
                    End If

                    ' A switch symbol does not consume a character. Only j advances and i stays
                    ' put, so the next pass re-reads the same character in the newly chosen set.
                    If (temp.Length = 2) AndAlso (Asc(temp.Substring(0, 1)) >= 48 AndAlso Asc(temp.Substring(0, 1)) <= 57) AndAlso (Asc(temp.Substring(1, 1)) >= 48 AndAlso Asc(temp.Substring(1, 1)) <= 57) Then
                        ' stay in code C
                        checksum += CInt(temp) * j
                        i += 2
                        j += 1
                    Else
                        ' Set B is chosen only if the scan found a character from 96 to 127 and
                        ' the current character is printable. Control characters force set A.
                        If (CurCharSet = 104) AndAlso (Asc(temp.Substring(0, 1)) >= 32 AndAlso Asc(temp.Substring(0, 1)) <= 127) Then
                            ActiveCharSet = 104
                            'charset = 104 -> code 128B
                            checksum += 100 * j
                            'checksum += 100 (mul by j) -> code 128B
                        Else
                            ActiveCharSet = 103
                            'charset = 103 -> code 128A
                            checksum += 101 * j
                            'checksum += 101 (mul by j) -> code 128A
                        End If

                        j += 1
                    End If

                ElseIf (Asc(nsLabel.Substring(i, 1)) >= 48 AndAlso Asc(nsLabel.Substring(i, 1)) <= 57) Then
                    'if want to change to code C
                    'current = number and (maybe not premitted type or end of string)

                    'check if the number can end
                    x = 0
                    ' Digits also exist in sets A and B, so this branch handles them before the
                    ' set-specific branches below, whichever of A or B is active.
                    Dim k As Integer
                    ' When this loop runs to the end without Exit For, k ends at nsLabel.Length.
                    ' The test below relies on that to tell whether the digit run reaches the end
                    ' of the text.
                    For k = i To nsLabel.Length - 1
                        If (Asc(nsLabel.Substring(k, 1)) < 48 OrElse Asc(nsLabel.Substring(k, 1)) > 57) Then
                            Exit For
                        End If
                        x += 1
                    Next

                    ' Switching to set C costs one extra symbol (code 99), so it only pays for
                    ' long runs. Six digits in the middle of the text take 6 symbols one by one,
                    ' but 5 through set C (99, three pairs, a switch back). Four digits at the end
                    ' take 4 symbols one by one, but 3 through set C (99 plus two pairs).
                    If (k >= nsLabel.Length AndAlso x >= 4) OrElse x >= 6 Then
                        ' An odd-length run writes its first digit in the current set so the rest
                        ' splits into whole pairs for set C. With 7 digits, one goes out singly
                        ' and three pairs follow.
                        If (x Mod 2 = 1) Then
                            checksum += Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))) * j
                            i += 1
                            j += 1
                        End If

                        'insert code C
                        ActiveCharSet = 105
                        'charset = 105 -> code 128C
                        checksum += 99 * j
                        j += 1
                        'checksum += 99 (mul by j) -> code 128C
                    Else
                        'continue insert code original control
                        Dim m As Integer
                        For m = i To k - 1
                            checksum += Code128.Code128_GetPos(Asc(nsLabel.Substring(m, 1))) * j
                            j += 1
                        Next
                        ' After the For loop m equals k, so i jumps past the whole digit run. k is
                        ' always greater than i here because the current character is a digit.
                        i = m
                        'loop (while) back iteration and continue remaining stirng processing
                    End If

                ElseIf (ActiveCharSet = 104) Then
                    'stay in 128B, and type permitted
                    If Asc(nsLabel.Substring(i, 1)) >= 32 AndAlso Asc(nsLabel.Substring(i, 1)) <= 127 Then
                        'stay in 128B, and type permitted
                        checksum += (Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))) * j)
                        i += 1
                        j += 1
                    Else
                        'change from 128B to 128A
                        ActiveCharSet = 103
                        'charset = 103 -> code 128A
                        checksum += (101 * j)
                        'checksum += 101 (mul by j) -> code 128A
                        j += 1
                    End If
                ElseIf Asc(nsLabel.Substring(i, 1)) >= 0 AndAlso Asc(nsLabel.Substring(i, 1)) <= 95 Then
                    'stay in 128A, and type permitted
                    checksum += Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))) * j
                    i += 1
                    j += 1
                Else
                    'change from 128A to 128B
                    ActiveCharSet = 104
                    'charset = 104 -> code 128B
                    checksum += (100 * j)
                    'checksum += 100 (mul by j) -> code 128B
                    j += 1
                End If

            End While

        End If

        'calculate checksum according to Code128 standards
        checksum = checksum Mod 103

        'end bar = 2(margin)+nsLabel.Length(data)+3(checksum,stop & margin) modules at unit_width each
        bars = (j + 2) * 11 + 2

        'Get text-area width
        'Will be used to position & draw label string
        Dim tempF As New Font(m_Font.Name, (m_Font.SizeInPoints * ff / 100), m_Font.Style)
        ' "Z" gives the height of one text line and the width of one character. The justify layout
        ' treats every character as that wide.
        siz = g.MeasureString("Z", tempF, New SizeF(), New StringFormat)
        tempF.Dispose()

        'Calulate unit width
        unit_width = width / bars
        ' bars is the module count: 11 for each start, data, switch and check symbol, plus 13 for
        ' the stop. j ends one above the number of data symbols, so "AB" in set A gives j = 3 and
        ' bars = (3 + 2) × 11 + 2 = 57. The quotient is rounded to an Integer and can reach 0 for
        ' a narrow control, hence the floor of 1. The final bar widths come from the matrix
        ' scaling, not from unit_width.
        If unit_width <= 0 Then
            unit_width = 1
        End If

        'calculate height
        Dim nBarHeight As Integer
        If m_ShowText = False Then
            nBarHeight = height
        Else
            'Verify & Adjust Bar Height To Fit Label
            nBarHeight = height - siz.Height
            ' If the label is as tall as the control or taller, the bars keep a height of at least
            ' 1.
            If nBarHeight <= 0 Then
                nBarHeight = 1
            End If

            'Set label position and string format according to TextAlign
            Select Case m_TextAlign
                ' For bottom alignments the label box starts at nBarHeight, directly below the
                ' bars.
                Case BarcodeTextAlignEnum.BottomCenter
                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far

                Case BarcodeTextAlignEnum.BottomJustify
                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far

                Case BarcodeTextAlignEnum.TopLeft
                    label_location.X = 0
                    label_location.Y = 0
                    ' For top alignments the label sits at Y = 0 and the bars are pushed down by
                    ' the label height through _topMargin, which every DrawPattern call and the
                    ' scaling points use.
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near

                Case BarcodeTextAlignEnum.TopCenter
                    label_location.X = 0
                    label_location.Y = 0
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near

                Case BarcodeTextAlignEnum.TopRight
                    label_location.X = 0
                    label_location.Y = 0
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near

                Case BarcodeTextAlignEnum.TopJustify
                    label_location.X = 0
                    label_location.Y = 0
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If 'IncludeLabel

        If CurCharSet = 105 Then

            If nsLabel.Length = 2 OrElse nsLabel.Length >= 4 Then
                Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 105)
                i = 0
                While i < nsLabel.Length

                    If (i + 2 <= nsLabel.Length) Then
                        temp = nsLabel.Substring(i, 2)
                    Else
                        temp = nsLabel.Substring(i, 1)
                    End If

                    If temp.Length = 2 Then
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, CInt(temp))
                    Else
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 101)
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, Code128.Code128_GetPos(Asc(temp)))
                    End If
                    i += 2
                End While
            Else
                'cannot use Code C
                'i don't think it will reach here
                Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 103)
                i = 0
                While (i < nsLabel.Length)
                    Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))))
                    i += 1
                End While
            End If
        Else
            'not purely number inside
            'not standard Code C barcode
            'use mixed insert

            'check if the number can end
            x = 0
            For i = 0 To nsLabel.Length - 1
                If (Asc(nsLabel.Substring(i, 1)) < 48 OrElse Asc(nsLabel.Substring(i, 1)) > 57) Then
                    Exit For
                End If
                x += 1
            Next

            'insert code C directly if more than 4 digits exist
            If (x >= 4) Then
                ActiveCharSet = 105
                'charset = 105 -> code 128C
                Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 105)
            Else
                If (CurCharSet = 104) AndAlso (Asc(nsLabel.Substring(0, 1)) >= 32 AndAlso Asc(nsLabel.Substring(0, 1)) <= 127) Then
                    'charset = 104 -> code 128B
                    ActiveCharSet = 104
                    Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 104)
                Else
                    'charset = 103 -> code 128A
                    ActiveCharSet = 103
                    Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 103)
                End If
            End If
            'end if (x>=4)

            i = 0
            While i < nsLabel.Length
                'deciding to switch chart type
                If (ActiveCharSet = 105) Then
                    If (i + 2 <= nsLabel.Length) Then
                        temp = nsLabel.Substring(i, 2)
                    Else
                        temp = nsLabel.Substring(i, 1)
                    End If


                    If (temp.Length = 2) AndAlso (Asc(temp.Substring(0, 1)) >= 48 AndAlso Asc(temp.Substring(0, 1)) <= 57) AndAlso (Asc(temp.Substring(1, 1)) >= 48 AndAlso Asc(temp.Substring(1, 1)) <= 57) Then
                        'stay in code C
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, CInt(temp))
                        i += 2
                    ElseIf (CurCharSet = 104) AndAlso (Asc(temp.Substring(0, 1)) >= 32 AndAlso Asc(temp.Substring(0, 1)) <= 127) Then
                        ActiveCharSet = 104
                        'charset = 104 -> code 128B
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 100)
                    Else
                        'change to code 128A
                        ActiveCharSet = 103
                        'charset = 103 -> code 128A
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 101)
                    End If

                ElseIf (Asc(nsLabel.Substring(i, 1)) >= 48 AndAlso Asc(nsLabel.Substring(i, 1)) <= 57) Then
                    'if want to change to code C
                    'current = number and (maybe not premitted type or end of string)

                    'check if the number can end
                    x = 0
                    Dim k As Integer
                    For k = i To nsLabel.Length - 1
                        If (Asc(nsLabel.Substring(k, 1)) < 48 OrElse Asc(nsLabel.Substring(k, 1)) > 57) Then
                            Exit For
                        End If
                        x += 1
                    Next

                    If (k >= nsLabel.Length AndAlso x >= 4) OrElse x >= 6 Then
                        If (x Mod 2 = 1) Then
                            Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))))

                            i += 1
                        End If
                        'insert code C

                        ActiveCharSet = 105
                        'charset = 105 -> code 128C

                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 99)
                    Else
                        'continue insert code original control
                        Dim m As Integer
                        For m = i To k - 1
                            Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, Code128.Code128_GetPos(Asc(nsLabel.Substring(m, 1))))

                        Next
                        i = m
                        'loop (while) back iteration and continue remaining stirng processing
                    End If

                ElseIf (ActiveCharSet = 104) Then
                    'stay in 128B, and type permitted
                    If Asc(nsLabel.Substring(i, 1)) >= 32 AndAlso Asc(nsLabel.Substring(i, 1)) <= 127 Then
                        'stay in 128B, and type permitted
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))))

                        i += 1
                    Else
                        'change from 128B to 128A
                        ActiveCharSet = 103
                        'charset = 103 -> code 128A
                        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 101)

                    End If
                ElseIf Asc(nsLabel.Substring(i, 1)) >= 0 AndAlso Asc(nsLabel.Substring(i, 1)) <= 95 Then
                    'stay in 128A, and type permitted
                    Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, Code128.Code128_GetPos(Asc(nsLabel.Substring(i, 1))))

                    i += 1
                Else
                    'change from 128A to 128B
                    ActiveCharSet = 104
                    'charset = 104 -> code 128B
                    Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 100)
                End If
            End While

        End If

        ' The check symbol follows the last data symbol, and 106 closes the barcode as the stop
        ' symbol.
        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, checksum)

        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 106)

        'Scale bars to the target area
        Dim bounds As RectangleF = path.GetBounds()
        bounds = New RectangleF(bounds.X, bounds.Y, bounds.Width + 1, bounds.Height)
        points = New PointF() {New PointF(0F, _topMargin), New PointF(width + 1, _topMargin), New PointF(0F, _topMargin + nBarHeight)}

        ' The matrix maps the path's bounds, one unit wider, onto the parallelogram with top-left
        ' (0, _topMargin), top-right (width + 1, _topMargin) and bottom-left (0, _topMargin +
        ' nBarHeight). The bars therefore stretch to the full control width and bar height
        ' regardless of unit_width.
        Dim matrix As New Matrix(bounds, points)
        path.Transform(matrix)

        g.SmoothingMode = SmoothingMode.Default
        Using br As New SolidBrush(m_BarsColor)
        g.FillPath(br, path)
        End Using
        path.Dispose()

        'Draw label
        If (m_ShowText = True) Then

            'use label width = barcode width for easy centering & positioning
            'coz' by default, graphics unit in pixels, so its ok!
            label_location.Width = width
            label_location.Height = siz.Height

            Using fnt As New Font(m_Font.Name, (m_Font.SizeInPoints * ff / 100), m_Font.Style), br As New SolidBrush(m_BarsColor)
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                Dim blankW As Single
                ' Justify places each character in its own box, spaced blankW apart, so the first
                ' starts at 0 and the last ends at the right edge. Width 200, character width 10
                ' and five characters give blankW = 190 / 4 = 47.5 and boxes at 0, 47.5, 95, 142.5
                ' and 190.
                blankW = (label_location.Width - siz.Width) / (m_Text.Length - 1)
                label_location.Width = siz.Width
                For i = 0 To m_Text.Length - 1
                    g.DrawString(m_Text.Substring(i, 1), fnt, br, label_location, sf)
                    label_location.X += blankW
                Next
            Else
                g.DrawString(m_Text, fnt, br, label_location, sf)
            End If
            End Using
        End If
        DrawDemo(g, width, height, ff, False)
    End Sub

#End Region
#Region "Code 128-A"

    ''' <summary>
    ''' Draws m_Text using set A only, with start symbol 103 and no switching. Set A has no
    ''' lower-case letters, so the valid range is 0 to 95 and any other character draws the error
    ''' text.
    ''' </summary>
    Private Sub DrawCode128A(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer,
        ByVal ff As Integer)
        Dim label_location As RectangleF
        Dim sf As StringFormat
        Dim siz As SizeF
        Dim unit_width As Integer
        Dim bars As Integer
        Dim i, j, checksum As Integer
        Dim s As String
        Dim points() As PointF
        Dim path As GraphicsPath
        Dim _leftMargin, _topMargin As Integer
        _leftMargin = 0
        _topMargin = 0
        unit_width = 1
        sf = New StringFormat
        s = m_Text
        path = New GraphicsPath
        Dim ValidCode As Boolean = True

        If String.IsNullOrEmpty(s) Then
            ValidCode = False
        Else
            For i = 0 To s.Length - 1
                If (Asc(s.Substring(i, 1)) < 0 OrElse Asc(s.Substring(i, 1)) > 95) Then
                    ValidCode = False
                    Exit For
                End If
            Next
        End If

        If Not ValidCode Then
            Using fnt As New Font(m_Font.Name, (m_Font.SizeInPoints * ff / 100), m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("Invalid Code:" + vbLf + s, fnt, br, _leftMargin, _topMargin)
            End Using
            path.Dispose()
            Exit Sub
        End If

        'determine checksum
        checksum = 103 '(start A)
        ' Each character is weighted by its position from 1; the start value counts with weight 1.
        j = 1
        For i = 0 To s.Length - 1
            checksum += Code128.Code128_GetPos(Asc(s.Substring(i, 1))) * j
            j += 1
        Next
        checksum = checksum Mod 103

        'end bar = 2(margin)+s.Length(data)+3(checksum,stop & margin) modules at unit_width each
        bars = (j + 2) * 11 + 2

        'Get text-area width
        'Will be used to position & draw label string
        Dim tempF As New Font(m_Font.Name, (m_Font.SizeInPoints * ff / 100), m_Font.Style)
        siz = g.MeasureString("Z", tempF, New SizeF(), New StringFormat)
        tempF.Dispose()

        'Calulate unit width
        unit_width = width / bars
        ' j ends at s.Length + 1, so "AB" gives bars = (3 + 2) × 11 + 2 = 57 modules.
        If unit_width <= 0 Then
            unit_width = 1
        End If

        'calculate height
        Dim nBarHeight As Integer
        If m_ShowText = False Then
            nBarHeight = height
        Else
            'Verify & Adjust Bar Height To Fit Label
            nBarHeight = height - siz.Height
            If nBarHeight <= 0 Then
                nBarHeight = 1
            End If

            'Set label position and string format according to TextAlign
            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.BottomCenter
                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far

                Case BarcodeTextAlignEnum.BottomRight
                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far

                Case BarcodeTextAlignEnum.BottomJustify

                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far

                Case BarcodeTextAlignEnum.TopLeft
                    label_location.X = 0
                    label_location.Y = 0
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near

                Case BarcodeTextAlignEnum.TopCenter
                    label_location.X = 0
                    label_location.Y = 0
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near

                Case BarcodeTextAlignEnum.TopRight
                    label_location.X = 0
                    label_location.Y = 0
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near

                Case BarcodeTextAlignEnum.TopJustify
                    label_location.X = 0
                    label_location.Y = 0
                    _topMargin += siz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near

                Case BarcodeTextAlignEnum.BottomLeft
                    label_location.X = 0
                    label_location.Y = nBarHeight
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If 'IncludeLabel

        ' The drawn sequence must match the checksum loop above symbol for symbol.
        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 103)

        For i = 0 To s.Length - 1
            Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, Code128.Code128_GetPos(Asc(s.Substring(i, 1))))
        Next

        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, checksum)

        Code128.Code128_DrawPattern(path, _leftMargin, _topMargin, unit_width, nBarHeight, 106)

        'Scale bars to the target area
        Dim bounds As RectangleF = path.GetBounds()
        bounds = New RectangleF(bounds.X, bounds.Y, bounds.Width + 1, bounds.Height)
        points = New PointF() {New PointF(0F, _topMargin), New PointF(width + 1, _topMargin), New PointF(0F, _topMargin + nBarHeight)}
        Dim matrix As New Matrix(bounds, points)
        path.Transform(matrix)

        g.SmoothingMode = SmoothingMode.Default
        Using br As New SolidBrush(m_BarsColor)
        g.FillPath(br, path)
        End Using
        path.Dispose()

        'Draw label
        If m_ShowText = True Then
            'use label width= barcode width for easy centering & positioning
            'coz' by default, graphics unit in pixels, so it's ok!
            label_location.Width = width
            label_location.Height = siz.Height

            Using fnt As New Font(m_Font.Name, (m_Font.SizeInPoints * ff / 100), m_Font.Style), br As New SolidBrush(m_BarsColor)
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                Dim blankW As Single
                blankW = (label_location.Width - siz.Width) / (m_Text.Length - 1)
                label_location.Width = siz.Width
                For i = 0 To m_Text.Length - 1
                    g.DrawString(m_Text.Substring(i, 1), fnt, br, label_location, sf)
                    label_location.X += blankW
                Next
            Else
                g.DrawString(m_Text, fnt, br, label_location, sf)
            End If
            End Using
        End If
        DrawDemo(g, width, height, ff, False)
    End Sub

#End Region

#End Region
End Class
