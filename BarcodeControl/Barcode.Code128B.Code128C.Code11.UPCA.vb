' Draws four barcode types onto a Graphics surface for the control: Code 128 subset B, Code 128
' subset C, Code 11 and UPC-A. Each routine reads m_Text and validates it; on failure it prints
' "Invalid Code:" and the text instead of bars. Otherwise it computes check values, builds every
' bar as a rectangle in one GraphicsPath in unscaled units, maps the path's bounds onto the target
' area with an affine Matrix, and fills the path with m_BarsColor. Fonts are the control font
' scaled by ff percent, and one measured character height reserves a text row when m_ShowText is
' set. Bars are filled before the caption is drawn, and each routine ends by calling DrawDemo with
' the same sizes.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Public Class Barcode

    Inherits System.Windows.Forms.UserControl

#Region "Private Functions"
    ''' <summary>
    ''' Renders m_Text as Code 128 with start value 104. It validates the text, computes the
    ''' weighted mod-103 check value, sizes a module and places the text row. It then hands
    ''' Code128_DrawPattern the path for the start pattern, each character's pattern position, the
    ''' check value and stop value 106. Finally it stretches the path across the control width.
    ''' </summary>
    Private Sub DrawCode128B(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)
        Dim rc As RectangleF
        Dim sf As StringFormat
        Dim sz As Drawing.SizeF
        Dim sp As Drawing2D.GraphicsPath
        Dim i As Integer, j As Integer, k As Integer, l As Integer
        Dim rcFull As RectangleF
        Dim sDraw As String
        Dim listOfPoint() As PointF
        Dim nH As Integer
        Dim nW As Integer
        Dim iXPos As Integer = 0
        ' Origin in path units. Top text alignments move iYPos down by one text row so the bars
        ' start below the caption.
        Dim iYPos As Integer = 0
        nW = 1
        sf = New StringFormat


        sDraw = m_Text
        sp = New Drawing2D.GraphicsPath
        Dim bOK As Boolean = True


        ' Only character codes 32 through 127 pass. Empty or null text, or any character outside
        ' that range, goes to the Invalid Code branch.
        If String.IsNullOrEmpty(sDraw) Then
            bOK = False
        Else
            For i = 0 To sDraw.Length - 1
                If Asc(sDraw.Substring(i, 1)) < 32 OrElse Asc(sDraw.Substring(i, 1)) > 127 Then
                    bOK = False
                    Exit For
                End If
            Next
        End If

        If bOK = False Then
            ' The error text is drawn at the origin with the scaled font and bar colour. The path
            ' is disposed because no bars will be added to it.
            Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("Invalid Code:" & vbLf & sDraw, fnt,
                                    br, iXPos, iYPos)
            End Using
            sp.Dispose()
            Return
        End If

        ' The check value starts at 104 and adds each character's pattern position times its
        ' 1-based place. For positions p1 and p2 it is (104 + p1 + 2*p2) Mod 103.
        k = 104
        j = 1
        For i = 0 To sDraw.Length - 1
            k += Code128.Code128_GetPos(Asc(sDraw.Substring(i, 1))) * j
            j += 1
        Next
        k = k Mod 103

        ' After the loop, j is the text length plus one, so l counts 11 modules for each start,
        ' data and check symbol plus 13 for the stop. For example, text "AB" gives j = 3 and l =
        ' 5*11 + 2 = 57.
        l = (j + 2) * 11 + 2

        ' The height of one "Z" in the scaled font sets the text row. Its width is the character
        ' cell used for justified text.
        Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style)
        sz = g.MeasureString("Z", fnt, New Drawing.SizeF, New StringFormat)
        End Using

        ' Integer assignment rounds the quotient, so width 300 over 57 modules is 5.26 and becomes
        ' 5; a result of 0 is raised to 1. The matrix below sets the final bar size, so nW only
        ' fixes the integer proportions between bars.
        nW = width / l
        If nW <= 0 Then nW = 1

        ' Without text, the bars take the whole height. With text, nH is what remains after one
        ' text row, at least 1. Top cases put the text at y 0 and shift the bars down, while
        ' Bottom cases put the text at y = nH under the bars. Justify cases use Near alignment
        ' here and are spaced character by character later.
        If Not m_ShowText Then
            nH = height
        Else
            nH = height - sz.Height
            If nH <= 0 Then nH = 1

            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If

        ' Patterns go into the path in symbol order: start 104, each character's position, the
        ' check value k, then stop 106.
        Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, 104)
        For i = 0 To sDraw.Length - 1
            Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, Code128.Code128_GetPos(Asc(sDraw.Substring(i, 1))))
        Next
        Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, k)
        Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, 106)

        ' The raw path bounds are widened by one unit. The three points map the bounds' top-left,
        ' top-right and bottom-left corners to (0, iYPos), (width + 1, iYPos) and (0, iYPos + nH),
        ' so the bars stretch to the control width and fill the bar area whatever nW was.
        rcFull = sp.GetBounds()
        rcFull = New RectangleF(rcFull.X, rcFull.Y, rcFull.Width + 1, rcFull.Height)

        listOfPoint = New PointF(2) {}
        listOfPoint(0) = New PointF(0, iYPos)
        listOfPoint(1) = New PointF(width + 1, iYPos)
        listOfPoint(2) = New PointF(0, (iYPos + nH))

        Using mx As New Matrix(rcFull, listOfPoint), br As New SolidBrush(m_BarsColor)
        sp.Transform(mx)

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath(br, sp)
        End Using

        sp.Dispose()

        ' The caption rectangle spans the full width and one text row, at the position chosen by
        ' the alignment above.
        If m_ShowText Then
            rc.Width = width
            rc.Height = sz.Height

            Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), br As New SolidBrush(m_BarsColor)
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse _
                     m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then

                ' Justified text puts each character in a cell one "Z" wide and steps by the
                ' leftover width divided over the gaps. For example, width 200, cell 10 and 5
                ' characters give a step of 47.5, so the last cell sits at 190..200. A
                ' one-character text divides by zero in Single arithmetic, but that character is
                ' drawn at x 0 before the step is used.
                Dim fSingleSpaceWidth As Single = (rc.Width - sz.Width) / (sDraw.Length - 1)
                rc.Width = sz.Width
                For i = 0 To sDraw.Length - 1
                    g.DrawString(sDraw.Substring(i, 1), fnt,
                                 br, rc, sf)
                    rc.X = rc.X + fSingleSpaceWidth
                Next

            Else
                g.DrawString(sDraw, fnt,
                             br, rc, sf)
            End If
            End Using
        End If

        DrawDemo(g, width, height, ff, False)

    End Sub

    ''' <summary>
    ''' Renders m_Text as Code 128 with start value 105. Each pattern value is a two-digit pair
    ''' taken straight from the text rather than looked up through Code128_GetPos. Otherwise it
    ''' follows the same steps as DrawCode128B: validate, check value, module size, text row,
    ''' patterns, matrix stretch, caption.
    ''' </summary>
    Private Sub DrawCode128C(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)
        Dim rc As RectangleF
        Dim sf As StringFormat
        Dim sz As Drawing.SizeF
        Dim sp As Drawing2D.GraphicsPath
        Dim i As Integer, j As Integer, k As Integer, l As Integer
        Dim rcFull As RectangleF
        Dim sDraw As String
        Dim listOfPoint() As PointF

        Dim nH As Integer
        Dim nW As Integer
        Dim iXPos As Integer = 0
        Dim iYPos As Integer = 0

        nW = 1
        sf = New StringFormat

        sDraw = m_Text
        sp = New Drawing2D.GraphicsPath

        Dim bOK As Boolean = True


        If String.IsNullOrEmpty(sDraw) Then
            bOK = False
        Else
            For i = 0 To sDraw.Length - 1
                ' Only the digits 0 to 9 are accepted, and empty or null text is rejected.
                If Asc(sDraw.Substring(i, 1)) < 48 OrElse Asc(sDraw.Substring(i, 1)) > 57 Then
                    bOK = False
                    Exit For
                End If
            Next
        End If

        If bOK = False Then
            Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("Invalid Code:" & vbLf & sDraw, fnt, _
                         br, iXPos, iYPos)
            End Using
            sp.Dispose()
            Exit Sub
        End If

        ' Pairs need an even length, so one leading zero is added. The caption is drawn from this
        ' padded text, so "12345" is shown as "012345".
        If sDraw.Length Mod 2 = 1 Then sDraw = "0" & sDraw

        ' The check value is 105 plus each pair's value times its 1-based pair position, Mod 103.
        ' For "012345", the pairs 01, 23 and 45 give 105 + 1 + 46 + 135 = 287, and 287 Mod 103 =
        ' 81.
        k = 105
        i = 0
        j = 1
        Do While i < sDraw.Length
            k += CInt(sDraw.Substring(i, 2)) * j
            i += 2
            j += 1
        Loop
        k = k Mod 103
        ' j ends at the pair count plus one, so three pairs give (4 + 2) * 11 + 2 = 68 modules.
        l = (j + 2) * 11 + 2

        sz = g.MeasureString("Z", New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), New Drawing.SizeF, New StringFormat)

        nW = width / l
        If nW <= 0 Then nW = 1

        If Not m_ShowText Then
            nH = height
        Else
            nH = height - sz.Height
            If nH <= 0 Then nH = 1

            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If

        ' Symbol order is start 105, one pattern per digit pair, check value k, then stop 106.
        Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, 105)

        i = 0
        Do While i < sDraw.Length
            Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, CInt(sDraw.Substring(i, 2)))
            i += 2
        Loop

        Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, k)
        Code128.Code128_DrawPattern(sp, iXPos, iYPos, nW, nH, 106)

        rcFull = sp.GetBounds()
        rcFull = New RectangleF(rcFull.X, rcFull.Y, rcFull.Width + 1, rcFull.Height)

        listOfPoint = New PointF(2) {}
        listOfPoint(0) = New PointF(0, iYPos)
        listOfPoint(1) = New PointF(width + 1, iYPos)
        listOfPoint(2) = New PointF(0, (iYPos + nH))

        ' Uses the same corner mapping as DrawCode128B: the widened path bounds stretch to
        ' 0..width + 1 across and iYPos..iYPos + nH down.
        sp.Transform(New Matrix(rcFull, listOfPoint))

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath((New SolidBrush(m_BarsColor)), sp)

        sp.Dispose()

        If m_ShowText Then
            rc.Width = width
            rc.Height = sz.Height

            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse _
                m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then

                ' Justified spacing uses the padded length, so an added leading zero gets its own
                ' cell.
                Dim fSingleSpaceWidth As Single = (rc.Width - sz.Width) / (sDraw.Length - 1)
                rc.Width = sz.Width
                For i = 0 To sDraw.Length - 1
                    g.DrawString(sDraw.Substring(i, 1), New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                                 New SolidBrush(m_BarsColor), rc, sf)
                    rc.X = rc.X + fSingleSpaceWidth
                Next
            Else
                g.DrawString(sDraw, New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                             New SolidBrush(m_BarsColor), rc, sf)
            End If
        End If

        DrawDemo(g, width, height, ff, False)

    End Sub

    ''' <summary>
    ''' Renders m_Text as Code 11. It checks the characters against Code11_Chars, optionally appends
    ''' one or two check characters and wraps the result in "*" delimiters. It then builds bars
    ''' directly from each character's Code11_Nums pattern instead of through a shared pattern
    ''' helper. The caption shows only the entered text, without check characters or delimiters.
    ''' </summary>
    Private Sub DrawCode11(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)
        Dim rc As RectangleF
        Dim sf As StringFormat
        Dim sz As Drawing.SizeF
        Dim sp As Drawing2D.GraphicsPath
        Dim i As Integer, j As Integer, k As Integer, l As Integer, m As Integer, n As Integer
        Dim rcFull As RectangleF
        Dim sDraw As String, sDraw2 As String
        Dim listOfPoint() As PointF
        Dim nH As Integer
        Dim nW As Integer
        Dim iXPos As Integer = 0
        Dim iYPos As Integer = 0

        nW = 1
        sf = New StringFormat

        sDraw2 = m_Text

        sp = New Drawing2D.GraphicsPath

        Dim bOK As Boolean = True


        ' Text containing "*" is rejected, so in the encoded string "*" appears only as the two
        ' delimiters added below. Every other character must occur in Code11_Chars.
        If String.IsNullOrEmpty(sDraw2) OrElse sDraw2.Contains("*") Then
            bOK = False
        Else
            For i = 0 To sDraw2.Length - 1
                If Not Code11.Code11_Chars.Contains(sDraw2.Substring(i, 1)) Then
                    bOK = False
                    Exit For
                End If
            Next
        End If


        If bOK = False Then
            Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("Invalid Code:" & vbLf & sDraw2, fnt, _
                         br, iXPos, iYPos)
            End Using
            sp.Dispose()
            Exit Sub
        End If


        ' -1 means no check digit is appended; both stay -1 when m_ShowCheckSum is off.
        j = -1
        k = -1
        If m_ShowCheckSum Then
            l = 0
            m = 1
            i = sDraw2.Length - 1
            ' C check digit: each character's index in Code11.Code11_Chars is weighted 1, 2, ... 10
            ' from the rightmost, cycling after 10, then taken mod 11. For index values 1,2,3 this
            ' gives 3*1 + 2*2 + 1*3 = 10.
            Do While i >= 0
                l += Code11.Code11_Chars.IndexOf(sDraw2.Substring(i, 1)) * m
                m += 1
                If m > 10 Then m = 1
                i -= 1
            Loop
            l = l Mod 11
            j = l

            ' The K check character is added only for texts of 10 or more characters. l is not
            ' reset, so it still holds C, which enters K with weight 1. The text characters are
            ' weighted 2 through 9 from the right, cycling back to 1 after 9, and the sum is taken
            ' Mod 11.
            If sDraw2.Length >= 10 Then
                m = 2
                i = sDraw2.Length - 1
                Do While i >= 0
                    l += Code11.Code11_Chars.IndexOf(sDraw2.Substring(i, 1)) * m
                    m += 1
                    If m > 9 Then m = 1
                    i -= 1
                Loop
                l = l Mod 11
                k = l
            End If
        End If

        sDraw = sDraw2
        If j > -1 Then
            ' A check value of 10 is looked up at index 10, so Code11.Code11_Chars must have at least
            ' eleven entries.
            sDraw = sDraw & Code11.Code11_Chars.Substring(j, 1)
            If k > -1 Then sDraw = sDraw & Code11.Code11_Chars.Substring(k, 1)
        End If

        ' Delimiters go on both ends, outside any check characters.
        sDraw = "*" & sDraw & "*"


        ' l totals Code11_Width over every encoded character, delimiters included.
        l = 0
        For i = 0 To sDraw.Length - 1
            l += Code11.Code11_Width(sDraw.Substring(i, 1))
        Next

        sz = g.MeasureString("Z", New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), New Drawing.SizeF, New StringFormat)

        ' One extra unit per gap between characters matches the narrow space added after each
        ' character in the drawing loop. The space after the last character holds no bar, so it
        ' falls outside the path bounds. The quotient is rounded to an integer and kept at least
        ' 1.
        nW = width / (l + sDraw.Length - 1)
        If nW <= 0 Then nW = 1

        If Not m_ShowText Then
            nH = height
        Else
            nH = height - sz.Height
            If nH <= 0 Then nH = 1

            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    rc.X = 0.0F
                    rc.Y = 0.0F
                    iYPos = iYPos + sz.Height
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    rc.X = 0.0F
                    rc.Y = nH
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If

        ' Each character's Code11_Nums string is read digit by digit: "1" adds a bar nW wide, and
        ' any other value leaves a space of the same width. Rectangles start at y 0 with height
        ' nH; the matrix below moves them down to iYPos.
        For i = 0 To sDraw.Length - 1
            ' The character's index in Code11_Chars selects its pattern, so the "*" delimiters
            ' must also have an entry there to be drawn.
            m = Code11.Code11_Chars.IndexOf(sDraw.Substring(i, 1))
            For n = 0 To Code11.Code11_Nums(m).Length - 1
                If CInt(Code11.Code11_Nums(m).Substring(n, 1)) = 1 Then sp.AddRectangle(New Rectangle(iXPos, 0, nW, nH))
                iXPos = iXPos + nW
            Next
            iXPos = iXPos + nW

        Next

        rcFull = sp.GetBounds()
        rcFull = New RectangleF(rcFull.X, rcFull.Y, rcFull.Width + 1, rcFull.Height)

        listOfPoint = New PointF(2) {}
        listOfPoint(0) = New PointF(0, iYPos)
        listOfPoint(1) = New PointF(width + 1, iYPos)
        listOfPoint(2) = New PointF(0, (iYPos + nH))

        ' Stretches the bars to the control width and to the rows from iYPos to iYPos + nH.
        sp.Transform(New Matrix(rcFull, listOfPoint))

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath((New SolidBrush(m_BarsColor)), sp)

        sp.Dispose()

        If m_ShowText Then
            rc.Width = width
            rc.Height = sz.Height

            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse _
                    m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then

                ' Justified spacing counts only the entered characters, because the caption omits
                ' check characters and delimiters.
                Dim fSingleSpaceWidth As Single = (rc.Width - sz.Width) / (sDraw2.Length - 1)
                rc.Width = sz.Width
                For i = 0 To sDraw2.Length - 1
                    g.DrawString(sDraw2.Substring(i, 1), New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                                 New SolidBrush(m_BarsColor), rc, sf)
                    rc.X = rc.X + fSingleSpaceWidth
                Next
            Else
                g.DrawString(sDraw2, New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                             New SolidBrush(m_BarsColor), rc, sf)
            End If
        End If

        DrawDemo(g, width, height, ff, False)

    End Sub


    ''' <summary>
    ''' Renders the first 11 digits of the trimmed text as UPC-A with a computed 12th check digit,
    ''' 95 modules in total. The layout is a 3-module start guard, six left digits from EncodeA, a
    ''' 5-module centre guard, six right digits from EncodeB and a 3-module end guard. Guard bars
    ''' and the first and last digits use nDatalineHeight. The caption prints the first and last
    ''' digits outside the bars and the other digits in two groups beneath them.
    ''' </summary>
    Private Sub DrawUPCA(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)

        Dim iXPos As Integer = 0
        Dim iYPos As Integer = 0
        Dim nW As Integer = 1
        Dim sz As Drawing.SizeF

        Dim sp As Drawing2D.GraphicsPath
        Dim i As Integer, j As Integer
        Dim rcFull As RectangleF
        Dim sDraw As String, sOri As String
        Dim listOfPoint() As PointF
        Dim nH As Integer, nDatalineHeight As Integer
        Dim nLeftOrRight As Single
        Dim rc As RectangleF

        sp = New Drawing2D.GraphicsPath

        sOri = m_Text

        Dim bOK As Boolean = True

        ' The text is trimmed and must have at least 11 characters. Only the first 11 are checked
        ' against UPC.Digits; later characters do not affect the bars.
        If String.IsNullOrEmpty(sOri) OrElse sOri.Trim.Length < 11 Then
            bOK = False
        Else
            sOri = sOri.Trim
            sDraw = sOri.Substring(0, 11)
            For i = 0 To sDraw.Length - 1
                If Not UPC.Digits.Contains(sDraw.Substring(i, 1)) Then
                    bOK = False
                    Exit For
                End If
            Next
        End If

        If bOK = False Then
            Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("Invalid Code:" & vbLf & sOri, fnt, _
                         br, iXPos, iYPos)
            End Using
            sp.Dispose()
            Exit Sub
        End If
        ' DrawSupplement receives the 95-module width. A False result ends drawing here, after
        ' validation but before any bars.
        If Not DrawSupplement(g, width, height, ff, 95) Then Exit Sub

        sz = g.MeasureString("0", New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), New Drawing.SizeF, New StringFormat)

        ' One digit width is kept free on each side for the first and last digits, and the rest is
        ' split over 95 modules. For example, width 200 with a 10-wide digit gives 180 / 95 =
        ' 1.89, which rounds to 2.
        nW = (width - sz.Width * 2) / 95
        If nW <= 0 Then nW = 1

        ' UPC-A text is always placed below the bars; m_TextAlign is not read here.
        If Not m_ShowText Then
            nH = height
            nDatalineHeight = height
        Else
            ' With text, nH is the smaller of height minus one text row and height minus the
            ' scaled add-on distance, at least 1, and nDatalineHeight adds the scaled distance
            ' back. For example, with height 100, a 15-high text row and ScaleHeight giving 10, nH
            ' = min(85, 90) = 85 and nDatalineHeight = 95.
            Dim num1 As Integer = height - sz.Height
            Dim num2 As Integer = height - ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff)
            nH = IIf(num1 < num2, num1, num2)
            If nH <= 0 Then nH = 1

            nDatalineHeight = nH + ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff)
        End If

        ' Any 12th input character is replaced by the check digit computed from the first 11.
        sOri = sOri.Substring(0, 11) & UPC.UPC_CheckDigit(sOri.Substring(0, 11))

        ' j indexes the 12 digits, and each digit's encoding is read as 7 modules. A bar-space-bar
        ' guard comes before j = 0, a space-bar-space-bar-space guard comes before j = 6, and a
        ' bar-space-bar guard follows j = 11, giving 3 + 42 + 5 + 42 + 3 = 95.
        For j = 0 To 11

            If j = 0 Then
                sp.AddRectangle(New Rectangle(iXPos, 0, nW, nDatalineHeight))
                iXPos = iXPos + 2 * nW
                sp.AddRectangle(New Rectangle(iXPos, 0, nW, nDatalineHeight))
                iXPos = iXPos + nW
            End If

            If j < 6 Then
                sDraw = UPC.EncodeA(CInt(sOri.Substring(j, 1)))
            Else
                sDraw = UPC.EncodeB(CInt(sOri.Substring(j, 1)))
            End If

            If j = 6 Then
                iXPos = iXPos + nW
                sp.AddRectangle(New Rectangle(iXPos, 0, nW, nDatalineHeight))
                iXPos = iXPos + 2 * nW
                sp.AddRectangle(New Rectangle(iXPos, 0, nW, nDatalineHeight))
                iXPos = iXPos + 2 * nW
            End If

            ' The first and last digits and all guard bars use nDatalineHeight; the ten inner
            ' digits use nH.
            If j = 0 OrElse j = 11 Then
                For i = 0 To 6
                    If CInt(sDraw.Substring(i, 1)) = 1 Then sp.AddRectangle(New Rectangle(iXPos, 0, nW, nDatalineHeight))
                    iXPos = iXPos + nW
                Next
            Else
                For i = 0 To 6
                    If CInt(sDraw.Substring(i, 1)) = 1 Then sp.AddRectangle(New Rectangle(iXPos, 0, nW, nH))
                    iXPos = iXPos + nW
                Next
            End If

            If j = 11 Then
                sp.AddRectangle(New Rectangle(iXPos, 0, nW, nDatalineHeight))
                iXPos = iXPos + 2 * nW
                sp.AddRectangle(New Rectangle(iXPos, 0, nW, nDatalineHeight))
            End If

        Next

        rcFull = sp.GetBounds()
        rcFull = New RectangleF(rcFull.X, rcFull.Y, rcFull.Width + 1, rcFull.Height)

        listOfPoint = New PointF(2) {}
        ' Maps the path bounds so the bars run from one digit width in on the left to one digit
        ' width in on the right, and from y 0 down to nDatalineHeight. iYPos is not used here, so
        ' the bars always start at the top.
        listOfPoint(0) = New PointF(sz.Width, 0)
        listOfPoint(1) = New PointF(width - sz.Width, 0)
        listOfPoint(2) = New PointF(sz.Width, nDatalineHeight)
        sp.Transform(New Matrix(rcFull, listOfPoint))

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath((New SolidBrush(m_BarsColor)), sp)

        sp.Dispose()

        If m_ShowText Then
            ' The first digit is drawn at the left margin and the last at width minus one digit
            ' width, both at y = nH just under the short bars.
            g.DrawString(sOri.Substring(0, 1), New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                         New SolidBrush(m_BarsColor), 0, nH)
            ' Digits 1 to 5 start after the margin plus 11 modules. With digit width 10 and nW 2,
            ' that is 10 + 14 + 8 = 32.
            rc = New Rectangle(sz.Width + 7 * nW + 4 * nW, nH, sz.Width, sz.Height)

            ' The step is a quarter of the half width left after two digit widths and 12 modules.
            ' With width 200 it is (100 - 20 - 24) / 4 = 14, placing digits at 32, 46, 60, 74 and
            ' 88.
            nLeftOrRight = (width / 2 - sz.Width * 2 - 7 * nW - 5 * nW) / 4
            For i = 1 To 5
                g.DrawString(sOri.Substring(i, 1), New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                             New SolidBrush(m_BarsColor), rc)

                rc.X = rc.X + nLeftOrRight
            Next

            ' Digits 6 to 10 start 2 modules right of the centre and use the same step, which
            ' gives 104, 118, 132, 146 and 160 in the example above.
            rc.X = width / 2 + nW * 2
            For i = 6 To 10
                g.DrawString(sOri.Substring(i, 1), New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                             New SolidBrush(m_BarsColor), rc)

                rc.X = rc.X + nLeftOrRight
            Next

            g.DrawString(sOri.Substring(11, 1), New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), _
                         New SolidBrush(m_BarsColor), width - sz.Width, nH)
        End If

        DrawDemo(g, width, height, ff, False)
    End Sub


#End Region

End Class
