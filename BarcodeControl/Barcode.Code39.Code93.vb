' Draws Code 39, extended Code 39 and Code 93 barcodes for the Barcode control onto a caller's
' Graphics. Each routine first checks m_Text and, if it cannot be encoded, draws an error message
' and returns. Otherwise it adds the bars as rectangles to a GraphicsPath in unscaled units. A
' matrix then stretches that path across the target width and over the height left after the text
' line, and the readable text is drawn above or below according to m_TextAlign. The routines read
' shared control fields (m_Font, m_BarsColor, m_ShowText, m_ShowCheckSum, m_TextAlign), and a
' successful draw ends by calling DrawDemo.
Option Strict On
Option Explicit On

Imports System
Imports System.Array
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO
Imports System.Math


Partial Public Class Barcode
    Inherits System.Windows.Forms.UserControl

#Region " Public Declarations "
    ''' <summary>
    ''' Set by ShowStartStopChar: Code 39 prints its start and stop characters in the text.
    ''' </summary>
    Private m_ShowStartStopChar As Boolean
#End Region

#Region " Code 39 "
    ''' <summary>
    ''' Renders m_Text as Code 39 into a width by height area of g, with the font scaled by
    ''' imageScalePercent. The bar pattern for each character is read from Code39.Encodings, at the
    ''' row given by the character's position in Code39.ValidChars.
    ''' </summary>
    Private Sub DrawCode39(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal imageScalePercent As Integer)

        Dim n, i, j, k, q As Integer
        Dim r As RectangleF
        Dim sf As New StringFormat
        Dim bufsize As SizeF
        Dim pts(2) As PointF
        Dim bounds As RectangleF
        Dim path As New Drawing2D.GraphicsPath
        Dim px, py, tx As Integer
        Dim ch, shownText, barText As String
        Dim isValidBarcode As Boolean = True

        px = 0
        py = 0
        tx = 1
        ' Ratio of wide to narrow elements: a wide bar or space is k times tx, so with k = 2 it is
        ' twice a narrow one.
        k = 2

        ch = m_Text

        ' "*" is rejected here because Code39.ValidChars also holds it as the start and stop character
        ' added below. Without this check it would pass validation.
        If String.IsNullOrEmpty(ch) OrElse ch.Contains("*") Then
            isValidBarcode = False
        Else
            ' Upper-casing happens before the check, so lower-case letters are accepted, and the
            ' printed text is upper case too.
            ch = ch.ToUpper()
            For i = 0 To ch.Length - 1
                If Code39.ValidChars.Contains(ch.Substring(i, 1)) = False Then
                    isValidBarcode = False
                    Exit For
                End If
            Next i
        End If

        ' Invalid input draws this message in place of the barcode and returns before
        ' DrawDemo. A null value shows only the prefix.
        If isValidBarcode = False Then
            ' Shows what Code string contains barcode error
            g.DrawString("Invalid Code:" & vbLf & ch, New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), New SolidBrush(m_BarsColor), px, py)
            sf.Dispose()
            Return
        End If

        ' The check value is the sum of the characters' positions in Code39.ValidChars mod 43, so it
        ' always picks one of the first 43 entries. A sum of 50 gives position 7.
        If m_ShowCheckSum Then
            ' n starts at 0 because VB initializes local Integers to zero; it is reused below as
            ' the encoding row index.
            For i = 0 To ch.Length - 1
                n += Code39.ValidChars.IndexOf(ch.Substring(i, 1))
            Next
            n = n Mod 43
            shownText = Code39.ValidChars.Substring(n, 1)
            barText = "*" & ch & shownText & "*"
        Else
            shownText = ""
            barText = "*" & ch & "*"
        End If

        ' The height of one "Z" in the scaled font sets the height of the text line. In justify
        ' mode its width is also the width of each character cell.
        bufsize = g.MeasureString("Z", _
                New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), _
                New SizeF, _
                New StringFormat)

        ' With k = 2 the denominator is 13 units per character less one. For barText "*AB*"
        ' (length 4) it is 51, so a width of 204 gives tx = 4. The final size comes from the
        ' matrix transform below, so tx only sets the unscaled module size.
        tx = CInt(width / (7 * barText.Length + (3 * k * barText.Length) - 1))
        ' A narrow area makes the division round to 0, and this keeps every element at least one
        ' unit wide.
        If tx <= 0 Then tx = 1
        If m_ShowText = False Then
            q = height
        Else
            ' q is the bar height left after reserving one text line. It is clamped to 1 so the
            ' rectangles and the matrix target are never empty or inverted.
            q = CInt(height - bufsize.Height)
            If q <= 0 Then q = 1
            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    r.X = 0 : r.Y = 0
                    ' Top alignments draw the text at y = 0 and move the bars down by the text
                    ' height through py. The path itself is built at y = 0 and moved into place by
                    ' the transform.
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near
                ' Justify uses Near alignment here, because the spacing is done later by drawing
                ' each character at its own offset.
                Case BarcodeTextAlignEnum.TopJustify
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    ' Bottom alignments leave py at 0 and start the text rectangle at q, right
                    ' under the bars.
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If

        For i = 0 To barText.Length - 1
            ' Every character in barText passed validation or is the added "*", so IndexOf finds a
            ' valid row in Code39.Encodings.
            n = Code39.ValidChars.IndexOf(barText.Substring(i, 1))
            For j = 0 To Code39.Encodings(n).Length - 1
                ' Even positions (0, 2, 4, ...) are bars and odd positions are spaces. A digit 1
                ' marks a wide element and any other digit a narrow one.
                If ((j + 1) Mod 2) <> 0 Then
                    ' bar
                    If CInt(Code39.Encodings(n).Substring(j, 1)) = 1 Then
                        path.AddRectangle(New Rectangle(px, 0, tx * k, q))
                        px += tx * k
                    Else
                        path.AddRectangle(New Rectangle(px, 0, tx, q))
                        px += tx
                    End If
                Else
                    ' space
                    If CInt(Code39.Encodings(n).Substring(j, 1)) = 1 Then
                        px += tx * k
                    Else
                        px += tx
                    End If
                End If
            Next
            ' Adds a narrow gap between characters. The tx left after the last character is not
            ' part of the path bounds, because GetBounds covers only the rectangles.
            px += tx
        Next i

        bounds = path.GetBounds()
        ' Widens the source rectangle by one unit. Together with the width + 1 target, this maps
        ' the bars onto the destination.
        bounds = New RectangleF(bounds.X, bounds.Y, bounds.Width + 1, bounds.Height)
        ' The three points are the upper-left, upper-right and lower-left corners of the
        ' destination. The matrix maps the bounds' corners onto them, so the bars fill from x = 0
        ' across width + 1 and from py down q pixels.
        pts(0) = New PointF(0, py)
        pts(1) = New PointF(width + 1, py)
        pts(2) = New PointF(0, py + q)

        Using mtx As New Drawing2D.Matrix(bounds, pts), br As New SolidBrush(m_BarsColor)
        path.Transform(mtx)

        ' Default smoothing keeps bar edges from being antialiased into partly filled pixels.
        g.SmoothingMode = SmoothingMode.Default
        g.FillPath(br, path)
        End Using

        path.Dispose()

        If m_ShowText Then
            ' Shows the data plus the check character, if any. The start and stop stars appear
            ' only with m_ShowStartStopChar.
            shownText = ch & shownText
            If m_ShowStartStopChar Then
                shownText = "*" & shownText & "*"
            End If
            r.Width = width
            r.Height = bufsize.Height
            Using fnt As New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), br As New SolidBrush(m_BarsColor)
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse _
                m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                ' Spreads the characters so the first starts at 0 and the last ends at the right
                ' edge. For a width of 200, a "Z" width of 10 and 5 characters, stretch is 47.5,
                ' so the cells start at 0, 47.5, 95, 142.5 and 190.
                Dim stretch As Single = (r.Width - bufsize.Width) / (shownText.Length - 1)
                ' Each character is drawn in a cell one "Z" wide. With Near alignment it sits at
                ' the cell's left edge.
                r.Width = bufsize.Width
                ' This function renders string characters individually by resizing 
                ' r.X to make the string look justified relative to all of the other 
                ' text elevements
                For i = 0 To shownText.Length - 1
                    g.DrawString(shownText.Substring(i, 1), fnt, br, r, sf)
                    r.X += stretch
                Next
            Else
                g.DrawString(shownText, _
                        fnt, _
                        br, _
                        r, _
                        sf)
            End If
            End Using
        End If
        sf.Dispose()
        ' Runs only on the success path, after the bars and text are drawn. The invalid-input
        ' branch returns before reaching it.
        DrawDemo(g, width, height, imageScalePercent, False)

    End Sub
#End Region

#Region " Code 39 Extended"
    ''' <summary>
    ''' Renders m_Text as extended Code 39. Each source character is first expanded into one or two
    ''' Code 39 characters, and those are then drawn with the same bar, check and text layout as
    ''' DrawCode39.
    ''' </summary>
    Private Sub DrawCode39e(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal imageScalePercent As Integer)

        Dim n, i, j, k, q As Integer
        Dim c1, c2 As Integer
        Dim r As RectangleF
        Dim sf As New StringFormat
        Dim bufsize As SizeF
        Dim pts(2) As PointF
        Dim bounds As RectangleF
        Dim path As New Drawing2D.GraphicsPath
        Dim px, py, tx As Integer
        Dim ch, shownText As String
        Dim isValidBarcode As Boolean = True

        px = 0
        py = 0
        tx = 1
        k = 2

        ch = m_Text

        If String.IsNullOrEmpty(ch) Then
            isValidBarcode = False
        Else
            For i = 0 To ch.Length - 1
                ' Only character codes 0 through 127 pass. Case is kept as entered, because the
                ' expansion below encodes lower-case letters itself.
                If (Asc(ch.Substring(i, 1)) < 0) OrElse (Asc(ch.Substring(i, 1)) > 127) Then
                    isValidBarcode = False
                    Exit For
                End If
            Next i
        End If

        If isValidBarcode = False Then
            ' Shows what Code string contains barcode error
            g.DrawString("Invalid Code:" & vbLf & ch, New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), New SolidBrush(m_BarsColor), px, py)
            Return
        End If

        shownText = ""
        For i = 0 To ch.Length - 1
            ' Code39Extended_Split returns up to two codes through c1 and c2, and c2 = -1 means
            ' the character maps to a single symbol. The expanded symbols build shownText, which
            ' holds the bar characters, not the printed text.
            Code39.Code39Extended_Split(Asc(ch.Substring(i, 1)), c1, c2)
            shownText = shownText & Chr(c1)
            If c2 <> -1 Then shownText = shownText & Chr(c2)
        Next

        ' q serves first as the check-sum accumulator, starting at 0, and is reassigned as the bar
        ' height below. The sum runs over the expanded symbols, so a character that expands to two
        ' adds both positions.
        If m_ShowCheckSum Then
            For n = 0 To shownText.Length - 1
                q = q + Code39.ValidChars.IndexOf(shownText.Substring(n, 1))
            Next n
            q = q Mod 43
            ' ch is reused to hold the check character, or an empty string, so it can be appended
            ' to the printed text later.
            ch = Code39.ValidChars.Substring(q, 1)
            shownText = "*" & shownText & ch & "*"
        Else
            ch = ""
            shownText = "*" & shownText & "*"
        End If

        bufsize = g.MeasureString("Z", _
                New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), _
                New SizeF, _
                New StringFormat)

        ' Same module formula as DrawCode39, but based on the expanded length. Characters that
        ' expand to two symbols therefore narrow every bar.
        tx = CInt(width / (7 * shownText.Length + (3 * k * shownText.Length) - 1))
        If tx <= 0 Then tx = 1
        If m_ShowText = False Then
            q = height
        Else
            ' Overwrites the check-sum value in q now that the check character has been taken from
            ' it.
            q = CInt(height - bufsize.Height)
            If q <= 0 Then q = 1
            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    r.X = 0 : r.Y = q
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If

        For i = 0 To shownText.Length - 1
            ' Every symbol returned by the split is looked up in Code39.ValidChars to find its
            ' pattern row.
            n = Code39.ValidChars.IndexOf(shownText.Substring(i, 1))
            For j = 0 To Code39.Encodings(n).Length - 1
                If ((j + 1) Mod 2) <> 0 Then
                    ' bar
                    If CInt(Code39.Encodings(n).Substring(j, 1)) = 1 Then
                        path.AddRectangle(New Rectangle(px, 0, tx * k, q))
                        px += tx * k
                    Else
                        path.AddRectangle(New Rectangle(px, 0, tx, q))
                        px += tx
                    End If
                Else
                    ' space
                    If CInt(Code39.Encodings(n).Substring(j, 1)) = 1 Then
                        px += tx * k
                    Else
                        px += tx
                    End If
                End If
            Next
            px += tx
        Next i

        bounds = path.GetBounds()
        bounds = New RectangleF(bounds.X, bounds.Y, bounds.Width + 1, bounds.Height)
        pts(0) = New PointF(0, py)
        pts(1) = New PointF(width + 1, py)
        pts(2) = New PointF(0, py + q)

        ' Same corner mapping as in DrawCode39: the bars are stretched to width + 1 across and q
        ' down, starting at py.
        path.Transform(New Drawing2D.Matrix(bounds, pts))

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath(New SolidBrush(m_BarsColor), path)

        path.Dispose()

        If m_ShowText Then
            ' The printed text is the original m_Text plus the check character, not the expanded
            ' symbols. A two-symbol character therefore shows as one.
            shownText = m_Text & ch
            If m_ShowStartStopChar Then
                shownText = "*" & shownText & "*"
            End If
            r.Width = width
            r.Height = bufsize.Height
            Using fnt As New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), br As New SolidBrush(m_BarsColor)
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse _
                m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                ' Same justification as in DrawCode39. Here the cell count is the length of the
                ' original text plus the check character.
                Dim stretch As Single = (r.Width - bufsize.Width) / (shownText.Length - 1)
                r.Width = bufsize.Width
                ' This function renders string characters individually by resizing 
                ' r.X to make the string look justified relative to all of the other 
                ' text elevements
                For i = 0 To shownText.Length - 1
                    g.DrawString(shownText.Substring(i, 1), fnt, br, r, sf)
                    r.X += stretch
                Next
            Else
                g.DrawString(shownText, _
                        fnt, _
                        br, _
                        r, _
                        sf)
            End If
            End Using
        End If
        ' Called only after a valid code has been drawn.
        DrawDemo(g, width, height, imageScalePercent, False)

    End Sub
#End Region

#Region " Code 93 "
    ''' <summary>
    ''' Renders m_Text as Code 93: a start pattern, the data, two check characters, a stop pattern
    ''' and a final single-module bar. Each digit of a Code93.Encodings row is one module, and 1
    ''' fills it.
    ''' </summary>
    Private Sub DrawCode93(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal imageScalePercent As Integer)

        Dim l, i, j, k, m As Integer
        Dim r As RectangleF
        Dim sf As New StringFormat
        Dim bufsize As SizeF
        Dim pts(2) As PointF
        Dim bounds As RectangleF
        Dim path As New Drawing2D.GraphicsPath
        Dim px, py, tx As Integer
        Dim ch As String
        Dim isValidBarcode As Boolean = True

        px = 0
        py = 0
        tx = 1

        ch = m_Text

        If String.IsNullOrEmpty(ch) Then
            isValidBarcode = False
        Else
            ' Upper-casing before validation lets lower-case input through. The text drawn below
            ' is this upper-cased string.
            ch = ch.ToUpper()
            For i = 0 To ch.Length - 1
                If Code93.ValidChars.Contains(ch.Substring(i, 1)) = False Then
                    isValidBarcode = False
                    Exit For
                End If
            Next i
        End If

        If isValidBarcode = False Then
            ' Shows what Code string contains barcode error
            g.DrawString("Invalid Code:" & vbLf & ch, New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), New SolidBrush(m_BarsColor), px, py)
            Return
        End If

        bufsize = g.MeasureString("Z", _
                New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), _
                New SizeF, _
                New StringFormat)

        ' Each symbol is 9 modules: the data plus start, two checks and stop makes ch.Length + 4
        ' symbols, plus one module for the closing bar. For "AB" this is 55, so a width of 110
        ' gives tx = 2.
        tx = CInt(width / (9 * (ch.Length + 4) + 1))
        If tx <= 0 Then tx = 1
        If m_ShowText = False Then
            l = height
        Else
            ' l plays the role that q plays in the Code 39 routines: the bar height left after the
            ' text line, kept at least 1.
            l = CInt(height - bufsize.Height)
            If l <= 0 Then l = 1
            Select Case m_TextAlign
                Case BarcodeTextAlignEnum.TopLeft
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopCenter
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopRight
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.TopJustify
                    r.X = 0 : r.Y = 0
                    py += CInt(bufsize.Height)
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near
                Case BarcodeTextAlignEnum.BottomLeft
                    r.X = 0 : r.Y = l
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomCenter
                    r.X = 0 : r.Y = l
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomRight
                    r.X = 0 : r.Y = l
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far
                Case BarcodeTextAlignEnum.BottomJustify
                    r.X = 0 : r.Y = l
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
            End Select
        End If

        ' Code93.Encodings(47) is the start and stop pattern. Each digit is one module, and 1 draws a bar
        ' module.
        For i = 0 To Code93.Encodings(47).Length - 1
            If CInt(Code93.Encodings(47).Substring(i, 1)) = 1 Then
                path.AddRectangle(New Rectangle(px, 0, tx, l))
            End If
            px += tx
        Next i

        For k = 0 To ch.Length - 1
            ' m is the pattern row of the character. Validation above guarantees it is found.
            m = Code93.ValidChars.IndexOf(ch.Substring(k, 1))
            For i = 0 To Code93.Encodings(m).Length - 1
                If CInt(Code93.Encodings(m).Substring(i, 1)) = 1 Then
                    path.AddRectangle(New Rectangle(px, 0, tx, l))
                End If
                px += tx
            Next
        Next k

        ' The first check value weights characters from the right end, starting at 1. The weight
        ' rises by one per character and wraps back to 1 after 20.
        Dim c As Integer = 0
        Dim kk As Integer = 1

        ' With indices 10 for A and 11 for B, "AB" gives 11*1 + 10*2 = 31, and 31 mod 47 = 31.
        For k = ch.Length - 1 To 0 Step -1
            c += Code93.ValidChars.IndexOf(ch.Substring(k, 1)) * kk
            kk += 1
            If kk > 20 Then kk = 1
        Next k
        ' The result is below 47, so it selects one of the rows before the start/stop row at 47.
        c = c Mod 47

        For i = 0 To Code93.Encodings(c).Length - 1
            If CInt(Code93.Encodings(c).Substring(i, 1)) = 1 Then
                path.AddRectangle(New Rectangle(px, 0, tx, l))
            End If
            px += tx
        Next i

        ' c is not reset, so the first check value enters this second sum once, with weight 1. The
        ' data weights start at 2 and wrap back to 1 after 15.
        kk = 2

        ' Continuing the "AB" example: 31 + 11*2 + 10*3 = 83, and 83 mod 47 = 36.
        For k = ch.Length - 1 To 0 Step -1
            c += Code93.ValidChars.IndexOf(ch.Substring(k, 1)) * kk
            kk += 1
            If kk > 15 Then kk = 1
        Next k
        c = c Mod 47

        For i = 0 To Code93.Encodings(c).Length - 1
            If CInt(Code93.Encodings(c).Substring(i, 1)) = 1 Then
                path.AddRectangle(New Rectangle(px, 0, tx, l))
            End If
            px += tx
        Next i

        ' Closes the symbol with the same pattern used to open it.
        For i = 0 To Code93.Encodings(47).Length - 1
            If CInt(Code93.Encodings(47).Substring(i, 1)) = 1 Then
                path.AddRectangle(New Rectangle(px, 0, tx, l))
            End If
            px += tx
        Next i

        ' Adds one more bar module after the stop pattern. It is part of the bounds, so it is
        ' included when the path is mapped to the width.
        path.AddRectangle(New Rectangle(px, 0, tx, l))

        bounds = path.GetBounds()
        bounds = New RectangleF(bounds.X, bounds.Y, bounds.Width + 1, bounds.Height)
        pts(0) = New PointF(0, py)
        pts(1) = New PointF(width + 1, py)
        pts(2) = New PointF(0, py + l)

        ' Maps the path onto the destination in the same way as in DrawCode39: from x = 0 across
        ' width + 1, and from py down l pixels.
        path.Transform(New Drawing2D.Matrix(bounds, pts))

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath(New SolidBrush(m_BarsColor), path)

        path.Dispose()

        ' Only the data is shown. The two check characters are always drawn in the bars, whatever
        ' m_ShowCheckSum says, but never appear in the text.
        If m_ShowText Then
            r.Width = width
            r.Height = bufsize.Height
            Using fnt As New Font(m_Font.Name, m_Font.SizeInPoints * imageScalePercent / 100, m_Font.Style), br As New SolidBrush(m_BarsColor)
            If m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse _
                m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
                ' Spreads the characters across the width as in the Code 39 routines, using the
                ' data length only.
                Dim stretch As Single = (r.Width - bufsize.Width) / (ch.Length - 1)
                r.Width = bufsize.Width
                ' This function renders string characters individually by resizing 
                ' r.X to make the string look justified relative to all of the other 
                ' text elevements
                For i = 0 To ch.Length - 1
                    g.DrawString(ch.Substring(i, 1), fnt, br, r, sf)
                    r.X += stretch
                Next
            Else
                g.DrawString(ch, _
                        fnt, _
                        br, _
                        r, _
                        sf)
            End If
            End Using
        End If
        ' Called after the bars and text on a valid code. The invalid-input return skips it.
        DrawDemo(g, width, height, imageScalePercent, False)

    End Sub
#End Region

End Class
