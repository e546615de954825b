' Implements a Windows Forms control that draws a barcode of a selectable symbology. The m_ fields
' hold the settings, and the constructor gives them defaults and runs each encoder's Init. OnPaint
' hands off to PaintAt, which converts the configured size and position from m_ScaleMode units to
' pixels and renders into an offscreen bitmap. PaintAt rotates that bitmap's coordinate system,
' dispatches on m_Barcode to one Draw routine, and then copies the bitmap onto the target
' Graphics. DrawEan13 and DrawEan8 validate the text and append a computed check digit. They build
' the bars as rectangles in module units, stretch them into the area between the left and right
' text margins, and then draw the digits underneath.
Imports System.Drawing.Drawing2D

'Note: This module is large it was divided by region under Class File. Code Regions: (ctrl+M+L Collapse All )

#Region "Class File"

''' <summary>Represents a control that displays BarCode.</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<ToolboxBitmap(GetType(Barcode), "Tool.bmp")> _
Partial Public Class Barcode
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Chooses which Draw routine PaintAt dispatches to. A type with no matching Case leaves only
    ''' the background colour.
    ''' </summary>
    Private m_Barcode As BarcodeTypeEnum
    Private m_Text As String
    Private m_ShowText As Boolean
    Private m_LowerCase As Boolean
    Private m_TextAlign As BarcodeTextAlignEnum
    Private m_BackgroundColor As Color
    Private m_BarsColor As Color
    Private m_Font As System.Drawing.Font
    Private m_BorderStyle As BorderStyleEnum
    Private m_ScaleMode As ScaleModeEnum
    ''' <summary>
    ''' Size and position fields are stored in m_ScaleMode units, not pixels. PaintAt converts them
    ''' to pixels on every paint, using the target Graphics and the zoom percentage.
    ''' </summary>
    Private m_BarcodeHeight As Single
    Private m_BarcodeWidth As Single
    Private m_LeftPos As Single
    Private m_TopPos As Single
    Private m_Rotate As RotateEnum
    Private m_AddOnMode As Boolean
    ''' <summary>
    ''' In m_ScaleMode units. The EAN routines use it twice: as one upper limit on the data-bar
    ''' height, and as the extra length by which the guard bars reach below the data bars.
    ''' </summary>
    Private m_AddOnDistance As Single
    Private m_ShowCheckSum As Boolean
    Private m_ErrorCorrection As PDF417ErrorCorrectionLevelEnum
    Private m_Columns As PDF417ColumnsEnum
    Private m_Wrap As Boolean
    Private m_ErrorCorrectionLevel As QRCodeErrorCorrectionLevelEnum

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the designer container is released here, and only on an explicit Dispose. The base
        ' class is called in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '''<summary>Initialize the designer variables.</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        SuspendLayout()
        ' 
        ' Barcode
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 12.0F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        DoubleBuffered = True
        Name = "Barcode"
        Size = New System.Drawing.Size(253, 150)
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' These events are declared Shadows, so code holding a Barcode reference binds to them, while
    ''' code holding a UserControl reference binds to the base events. Both fire, because the
    ''' handlers below forward each base event.
    ''' </summary>
    Public Shadows Event Click As ClickEventHandler

    Public Event DblClick As DblClickEventHandler

    Public Shadows Event MouseDown As MouseDownEventHandler

    Public Shadows Event MouseUp As MouseUpEventHandler

    Public Shadows Event MouseMove As MouseMoveEventHandler

    ''' <summary>Initializes a new instance of the Barcode control.</summary>
    Public Sub New()
        MyBase.New()
        m_Barcode = BarcodeTypeEnum.Code39
        m_Text = "0123456789"
        m_ShowText = True
        m_LowerCase = False
        m_TextAlign = BarcodeTextAlignEnum.BottomCenter
        m_BackgroundColor = Color.White
        m_BarsColor = Color.Black
        m_Font = New Font("Tahoma", 10, FontStyle.Regular)
        m_BorderStyle = BorderStyleEnum.None
        m_ScaleMode = ScaleModeEnum.Millimeters
        m_BarcodeWidth = 30
        m_BarcodeHeight = 20
        m_LeftPos = 1
        m_TopPos = 1
        m_Rotate = RotateEnum.None
        m_AddOnMode = False
        m_AddOnDistance = 1.65F
        m_ShowCheckSum = False
        m_ErrorCorrection = PDF417ErrorCorrectionLevelEnum.Level2
        m_Columns = PDF417ColumnsEnum.Column0
        m_Wrap = False
        m_ErrorCorrectionLevel = QRCodeErrorCorrectionLevelEnum.M
        ' The Font property reads m_Font, which the designer's auto scaling asks for.
        InitializeComponent()
        ' This cast converts by numeric value, so each BorderStyleEnum member must have the same
        ' number as the matching System.Windows.Forms.BorderStyle member.
        MyBase.BorderStyle = CType(m_BorderStyle, System.Windows.Forms.BorderStyle)

        ' Each encoder is initialised before the first paint. DrawEan13 and DrawEan8 read
        ' Ean13.ValidChars, Parity, Encodings and CheckDigit, so these calls must stay ahead of
        ' any drawing.
        Ean13.Ean13_Init()
        Code39.Code39_Init()
        Code93.Code93_Init()
        Codabar.Codabar_Init()
        Code128.Code128_Init()
        Code11.Code11_Init()
        UPC.UPC_Init()
        Standard2of5.Standard2of5_Init()
        Interleaved2of5.Interleaved2of5_Init()

        ' Forces a repaint so that the defaults above are shown right away.
        Refresh()
    End Sub

    ''' <summary>Paint the control.</summary>
    ''' <param name="e">An Object that contains the event data.</param>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Passing -1, -1 makes PaintAt use m_LeftPos and m_TopPos. A zoom of 100 keeps the sizes
        ' as configured; the Draw routines scale font size by ff/100, so 200 would turn a 10 pt
        ' font into 20 pt.
        PaintAt(e.Graphics, -1, -1, 100)
    End Sub

    ''' <summary>Paint the Control on the specifed position on a graphics area.</summary>
    ''' <param name="g">Specify which graphics area the barcode should be painted on.</param>
    ''' <param name="x">Specify the left postion to draw on the graphics area, if left = -1 then paint at left = leftpos.</param>
    ''' <param name="y">Specify the top postion to draw on the graphics area, if top = -1 then paint at top = toppos.</param>
    ''' <param name="ff">Zoom the barcode through the percentage of control size.</param>
    Public Sub PaintAt(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal ff As Integer)
        ' The unrotated bitmap width (xBcWid) is converted from m_BarcodeWidth and the unrotated
        ' height (xBcHei) from m_BarcodeHeight. Every Draw routine below receives them in this
        ' order.
        Dim xWid, xHei, xBcWid, xBcHei As Integer
        ' Both sizes must come out at least one pixel, because the Bitmap constructor below
        ' rejects a zero width or height.
        xBcWid = ScaleWidth(g, m_BarcodeWidth, m_ScaleMode, ff)
        xBcHei = ScaleHeight(g, m_BarcodeHeight, m_ScaleMode, ff)
        xWid = xBcWid
        xHei = xBcHei
        ' Only the sentinel -1 selects the stored position. Any other value, including other
        ' negatives, is used as a pixel offset.
        If x = -1 Then
            x = ScaleWidth(g, m_LeftPos, m_ScaleMode, ff)
        End If
        If y = -1 Then
            y = ScaleHeight(g, m_TopPos, m_ScaleMode, ff)
        End If
        ' For quarter turns the bitmap takes swapped dimensions: a 30 x 20 mm barcode rotated 90
        ' degrees needs a bitmap xBcHei wide and xBcWid tall. The Draw routines still receive the
        ' unrotated width and height and draw as if unrotated.
        If m_Rotate = RotateEnum.Degree90 Or m_Rotate = RotateEnum.Degree270 Then
            xWid = xBcHei
            xHei = xBcWid
        End If
        ' Building the bitmap from g gives it g's resolution. DrawImage at the end then copies it
        ' at the same pixel size instead of rescaling it for a DPI mismatch.
        Using bmp As New Bitmap(xWid, xHei, g)
            Dim gr As Graphics = Graphics.FromImage(bmp)
            gr.PageUnit = GraphicsUnit.Pixel
            ' The background is filled before any transform is set, so it always covers the whole
            ' bitmap whatever the rotation.
            gr.FillRectangle(New SolidBrush(m_BackgroundColor), 0, 0, xWid, xHei)
            Select Case m_Rotate
                Case RotateEnum.None
                Case RotateEnum.Degree90
                    ' Rotation is applied first, then the translation. A drawing point (px, py)
                    ' lands at (xWid - py, px), so the barcode's top-left corner (0, 0) ends up at
                    ' the bitmap's top-right corner (xWid, 0).
                    gr.TranslateTransform(xWid, 0)
                    gr.RotateTransform(90)
                Case RotateEnum.Degree180
                    ' Maps (px, py) to (xWid - px, xHei - py), which turns the barcode upside down
                    ' within the same bounds.
                    gr.TranslateTransform(xWid, xHei)
                    gr.RotateTransform(180)
                Case RotateEnum.Degree270
                    ' Maps (px, py) to (py, xHei - px), so the barcode's top-left corner goes to
                    ' the bitmap's bottom-left corner (0, xHei).
                    gr.TranslateTransform(0, xHei)
                    gr.RotateTransform(270)
            End Select

            Select Case m_Barcode
                Case BarcodeTypeEnum.Ean13
                    DrawEan13(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Ean8
                    DrawEan8(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code39
                    DrawCode39(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code39Extended
                    DrawCode39e(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code93
                    DrawCode93(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code93Extended
                    DrawCode93e(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Codabar
                    DrawCodabar(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code128
                    DrawCode128(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code128A
                    DrawCode128A(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code128B
                    DrawCode128B(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code128C
                    DrawCode128C(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Code11
                    DrawCode11(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.UPCA
                    DrawUPCA(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.UPCE
                    DrawUPCE(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Standard2of5
                    DrawStandard2of5(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Interleaved2of5
                    DrawInterleaved2of5(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.EAN128
                    DrawEAN128(gr, xBcWid, xBcHei, ff)
                ' UCC128 is drawn by the same routine as EAN128, so the two settings render
                ' identically.
                Case BarcodeTypeEnum.UCC128
                    DrawEAN128(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.PDF417
                    DrawPDF417(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.QRCode
                    DrawQRCode(gr, xBcWid, xBcHei, ff)
                Case BarcodeTypeEnum.Aztec
                    ' The two matrix symbologies share one routine, and the ZXing format passed in
                    ' selects the encoder.
                    DrawMatrixCode(gr, xBcWid, xBcHei, ff, ZXing.BarcodeFormat.AZTEC)
                Case BarcodeTypeEnum.DataMatrix
                    DrawMatrixCode(gr, xBcWid, xBcHei, ff, ZXing.BarcodeFormat.DATA_MATRIX)
            End Select
            ' The drawing surface is released before the bitmap is used. The bitmap itself is
            ' released by the Using block, after it has been copied to g.
            gr.Dispose()
            g.DrawImage(bmp, x, y)
        End Using
    End Sub

    ''' <summary>
    ''' Handles MyBase.Click binds to the base UserControl event and re-raises it through this class's
    ''' own Click event. The mouse handlers below work the same way.
    ''' DblClick re-raises the base DoubleClick.
    ''' </summary>
    Private Sub Barcode_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click(Sender, e)
    End Sub

    Private Sub Barcode_DblClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick(Sender, e)
    End Sub

    Private Sub Barcode_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        RaiseEvent MouseDown(sender, e)
    End Sub

    Private Sub Barcode_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        RaiseEvent MouseMove(sender, e)
    End Sub

    Private Sub Barcode_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        RaiseEvent MouseUp(sender, e)
    End Sub

    Private Sub DrawEan13(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)
        Dim xt As Integer = 0
        Dim yt As Integer = 0
        Dim intLeadDigit As Integer = 0
        Dim intLeft, intCode As Integer
        Dim rect2, r As RectangleF
        Dim letterwidth As SizeF
        Dim text As String = m_Text
        Dim intBarWidthPixel, intBarHeightPixel, intBarHeightPixel2 As Integer
        Dim digitSpacing As Single

        Dim gp As GraphicsPath = New GraphicsPath
        Dim retval As Boolean = True
        Dim i, k, M, RI As Integer
        Dim tmpCode As String
        Dim code As PointF()

        ' Only the first 12 characters are checked and encoded. A 13th character, such as a
        ' supplied check digit, is ignored and replaced by the computed one; anything further is
        ' dropped.
        If String.IsNullOrEmpty(text) OrElse text.Length < 12 Then
            retval = False
        Else
            tmpCode = text.Substring(0, 12)
            For k = 0 To tmpCode.Length - 1
                ' A digit that fails this check takes the invalid-text path, so CInt further down
                ' only ever sees characters from Ean13.ValidChars.
                If Not (Ean13.ValidChars.Contains(tmpCode.Substring(k, 1))) Then
                    retval = False
                    Exit For
                End If
            Next k
        End If

        ' An invalid value is shown as text and the routine returns before the DEMO mark is drawn.
        If Not (retval) Then
            Using fnt As New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), br As New SolidBrush(m_BarsColor)
            g.DrawString("Invalid Code:" & vbLf & text, fnt, br, xt, yt)
            End Using
            gp.Dispose()
            Exit Sub
        End If
        ' 95 is the EAN-13 module count: 3 for the start guard, 6 x 7 for the left digits, 5 for
        ' the centre guard, 6 x 7 for the right digits and 3 for the end guard. When
        ' DrawSupplement returns False, nothing else is drawn, including the DEMO mark.
        If Not DrawSupplement(g, width, height, ff, 95) Then Exit Sub

        Using fnt As New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style)
        letterwidth = g.MeasureString("0", fnt, New SizeF(), New StringFormat())
        End Using
        ' One character width is reserved on each side for the lead digit and the add-on marker.
        ' For example, a width of 300 with a letter width of 8 gives CInt(284 / 95) = 3. The path
        ' is rescaled afterwards, so this value mainly sets the module unit that the text
        ' positions use.
        intBarWidthPixel = CInt((width - (letterwidth.Width * 2)) / 95)
        If intBarWidthPixel <= 0 Then
            intBarWidthPixel = 1
        End If

        If m_ShowText Then
            ' Work out the heights of the bar code
            ' Allow for text and padding
            Dim Tmp1, Tmp2 As Integer
            ' Tmp1 leaves room for one line of text and Tmp2 leaves room for the add-on distance;
            ' the smaller of the two wins. With height 100, letter height 15 and a scaled distance
            ' of 6: Tmp1 = 85, Tmp2 = 94, so the data bars are 85 high and the guard bars are 91.
            Tmp1 = CInt(height - letterwidth.Height)
            Tmp2 = height - ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff)

            intBarHeightPixel = CInt(IIf(Tmp1 < Tmp2, Tmp1, Tmp2))
            If intBarHeightPixel <= 0 Then
                intBarHeightPixel = 1
            End If
            intBarHeightPixel2 = intBarHeightPixel + ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff)
        Else
            intBarHeightPixel = height
            intBarHeightPixel2 = height
        End If

        ' The check digit is always recomputed from the first 12 digits, which gives 13 digits for
        ' the loop below.
        text = text.Substring(0, 12) & Ean13.CheckDigit(text.Substring(0, 12))
        For i = 0 To 12
            intCode = CInt(text.Substring(i, 1))
            ' The lead digit gets no bars of its own. It only selects the left-half pattern
            ' through Ean13.Parity.
            If i = 0 Then
                'Works out the LeadDigit
                intLeadDigit = intCode

                'Creates the first margin
                gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                ' The start guard is bar, space, bar (3 modules). Each guard rectangle uses the
                ' taller height, intBarHeightPixel2, so guards reach below the data bars.
                xt += (2 * intBarWidthPixel)
                gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                xt += intBarWidthPixel
            Else
                ' Ean13.ToInt reads position i - 1 of the lead digit's parity entry, and that
                ' value is the row of Ean13.Encodings used for this left-hand digit.
                If i < 7 Then
                    'If within the first six digits, then look up in the 2 tables
                    'to get the encoding structure
                    intLeft = Ean13.ToInt(Ean13.Parity(intLeadDigit), i - 1)
                Else
                    ' Created for the rigt hand digits, always right structure
                    intLeft = 2
                End If

                ' The centre guard is space, bar, space, bar, space (5 modules), inserted just
                ' before the seventh encoded digit.
                If i = 7 Then
                    ' Make middle margin after left digits have been done
                    xt += intBarWidthPixel
                    gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                    xt += (2 * intBarWidthPixel)
                    gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                    xt += (2 * intBarWidthPixel)
                End If

                ' Each digit has 7 modules. A 1 in its pattern adds a bar of the shorter data
                ' height, and a 0 only advances xt.
                For k = 0 To 6
                    If Ean13.ToInt(Ean13.Encodings(intLeft, intCode), k) = 1 Then
                        gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel))
                    End If
                    xt += intBarWidthPixel
                Next k
            End If
        Next i

        'Creates the second margin
        gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
        xt += (2 * intBarWidthPixel)
        gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))

        ' The Matrix maps the path's bounding rectangle onto three points: upper-left, upper-right
        ' and lower-left. Horizontally the bars stretch to fill letterwidth to width -
        ' letterwidth. Vertically the scale stays 1, because the bounds already span 0 to
        ' intBarHeightPixel2.
        Dim bound As RectangleF = gp.GetBounds
        bound = New RectangleF(bound.X, bound.Y, bound.Width + 1, bound.Height)
        Dim path(2) As PointF
        path(0) = New PointF(letterwidth.Width, 0)
        path(1) = New PointF(width - letterwidth.Width, 0)
        path(2) = New PointF(letterwidth.Width, intBarHeightPixel2)
        code = path

        'Displays...
        gp.Transform(New Matrix(bound, code))

        ' SmoothingMode.Default does no antialiasing, so bar edges are not blended into the
        ' background.
        g.SmoothingMode = SmoothingMode.Default
        Using br As New SolidBrush(m_BarsColor)
        g.FillPath(br, gp)
        End Using
        gp.Dispose()

        If m_ShowText = True Then
            Using fnt As New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), br As New SolidBrush(m_BarsColor)
            'Shows the Lead Digit
            g.DrawString(intLeadDigit.ToString(), fnt, br, 0, intBarHeightPixel)

            'Places each digit...
            r = New Rectangle(CInt(letterwidth.Width + (4 * intBarWidthPixel)), intBarHeightPixel, CInt(letterwidth.Width), CInt(letterwidth.Height))
            ' Left digits start after one character width plus 4 modules, past the lead digit and
            ' the start guard.
            rect2 = r
            ' Spreads 6 digits over 5 gaps within half the width. With width 300, letter width 8
            ' and module 3: (150 - 16 - 18) / 5 = 23.2 pixels between digit boxes.
            digitSpacing = CSng(((width / 2) - (letterwidth.Width * 2) - (intBarWidthPixel * 6)) / 5)
            For M = 1 To 6
                g.DrawString(text.Substring(M, 1), fnt, br, rect2)
                rect2.X = rect2.X + digitSpacing
            Next M

            ' The right-hand digits start just past the centre, offset by 2 modules.
            rect2.X = CSng((width / 2) + (intBarWidthPixel * 2))
            For RI = 7 To 12
                g.DrawString(text.Substring(RI, 1), fnt, br, rect2)
                rect2.X = rect2.X + digitSpacing
            Next RI
            If m_AddOnMode = True Then
                ' In add-on mode a ">" is drawn in the reserved right margin, level with the
                ' digits.
                g.DrawString(">", fnt, br, width - letterwidth.Width, intBarHeightPixel)
            End If
            End Using
        End If
        ' This is reached only after a valid code has been drawn; the invalid and
        ' supplement-failure paths return before it.
        DrawDemo(g, width, height, ff, False)
    End Sub

    Private Sub DrawEan8(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal ff As Integer)
        Dim xt As Integer = 0
        Dim yt As Integer = 0
        Dim intLeadDigit As Integer = 0
        Dim intLeft, intCode As Integer
        Dim rect2, r As RectangleF
        Dim letterwidth As SizeF
        Dim text As String = m_Text
        Dim intBarWidthPixel, intBarHeightPixel, intBarHeightPixel2 As Integer
        Dim digitSpacing As Single

        Dim gp As GraphicsPath = New GraphicsPath
        Dim retval As Boolean = True
        Dim i, k, M, RI As Integer
        Dim tmpCode As String
        Dim code As PointF()

        ' EAN-8 takes the first 7 characters, and the eighth digit is computed by
        ' Ean13.CheckDigit.
        If String.IsNullOrEmpty(text) OrElse text.Length < 7 Then
            retval = False
        Else
            tmpCode = text.Substring(0, 7)
            For k = 0 To tmpCode.Length - 1
                If Not (Ean13.ValidChars.Contains(tmpCode.Substring(k, 1))) Then
                    retval = False
                    Exit For
                End If
            Next k
        End If

        ' The invalid path returns here, before DrawSupplement and DrawDemo are called.
        If Not (retval) Then
            g.DrawString("Invalid Code:" & vbLf & text, New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), New SolidBrush(m_BarsColor), xt, yt)
            Exit Sub
        End If
        ' 67 modules: 3 + 4 x 7 + 5 + 4 x 7 + 3.
        If Not DrawSupplement(g, width, height, ff, 67) Then Exit Sub


        letterwidth = g.MeasureString("0", New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), New SizeF(), New StringFormat())
        intBarWidthPixel = CInt((width - (letterwidth.Width * 2)) / 67)
        If intBarWidthPixel <= 0 Then
            intBarWidthPixel = 1
        End If

        If m_ShowText = True Then
            ' Work out the heights of the bar code
            ' Allow for text and padding
            Dim Tmp1, Tmp2 As Integer
            Tmp1 = CInt(height - letterwidth.Height)
            Tmp2 = height - ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff)

            intBarHeightPixel = CInt(IIf(Tmp1 < Tmp2, Tmp1, Tmp2))
            If intBarHeightPixel <= 0 Then
                intBarHeightPixel = 1
            End If
            intBarHeightPixel2 = intBarHeightPixel + ScaleHeight(g, m_AddOnDistance, m_ScaleMode, ff)
        Else
            intBarHeightPixel = height
            intBarHeightPixel2 = height
        End If

        text = text.Substring(0, 7) & Ean13.CheckDigit(text.Substring(0, 7))
        For i = 0 To 7
            intCode = CInt(text.Substring(i, 1))
            ' Unlike EAN-13, digit 0 is also encoded as bars here: after the start guard, control
            ' falls through to the table lookup below.
            If i = 0 Then
                'Works out the LeadDigit
                intLeadDigit = intCode

                'Creates the first margin
                gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                xt += (2 * intBarWidthPixel)
                gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                xt += intBarWidthPixel
            End If

            ' EAN-8 has no lead digit, so the left half always uses table row 0 and never
            ' Ean13.Parity.
            If i < 4 Then
                intLeft = 0
            Else
                ' Created for the rigt hand digits, always right structure
                intLeft = 2
            End If

            ' The centre guard comes before the fifth digit (index 4), which splits the 8 digits
            ' into 4 and 4.
            If i = 4 Then
                ' Make middle margin after left digits have been done
                xt += intBarWidthPixel
                gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                xt += (2 * intBarWidthPixel)
                gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
                xt += (2 * intBarWidthPixel)
            End If

            For k = 0 To 6
                If Ean13.ToInt(Ean13.Encodings(intLeft, intCode), k) = 1 Then
                    gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel))
                End If
                xt += intBarWidthPixel
            Next k
        Next i

        'Creates the second margin
        gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))
        xt += (2 * intBarWidthPixel)
        gp.AddRectangle(New Rectangle(xt, 0, intBarWidthPixel, intBarHeightPixel2))

        ' The same three-point mapping as in DrawEan13 stretches the 67-module path between the
        ' two text margins.
        Dim bound As RectangleF = gp.GetBounds
        bound = New RectangleF(bound.X, bound.Y, bound.Width + 1, bound.Height)
        Dim path(2) As PointF
        path(0) = New PointF(letterwidth.Width, 0)
        path(1) = New PointF(width - letterwidth.Width, 0)
        path(2) = New PointF(letterwidth.Width, intBarHeightPixel2)
        code = path

        'Displays...
        gp.Transform(New Matrix(bound, code))

        g.SmoothingMode = SmoothingMode.Default
        g.FillPath(New SolidBrush(m_BarsColor), gp)
        gp.Dispose()

        If m_ShowText = True Then
            If m_AddOnMode = True Then
                ' In add-on mode a "<" is drawn in the left margin. The right margin gets ">"
                ' below, so both markers appear.
                g.DrawString("<", New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), New SolidBrush(m_BarsColor), 0, intBarHeightPixel)
            End If
            'Places each digit...
            r = New Rectangle(CInt(letterwidth.Width + (4 * intBarWidthPixel)), intBarHeightPixel, CInt(letterwidth.Width), CInt(letterwidth.Height))
            rect2 = r
            ' Spreads 4 digits over 3 gaps in each half. Indices 0 to 3 go on the left and 4 to 7,
            ' including the check digit, go on the right.
            digitSpacing = CSng(((width / 2) - (letterwidth.Width * 2) - (intBarWidthPixel * 6)) / 3)
            For M = 0 To 3
                g.DrawString(text.Substring(M, 1), New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), New SolidBrush(m_BarsColor), rect2)
                rect2.X = rect2.X + digitSpacing
            Next M

            rect2.X = CSng((width / 2) + (intBarWidthPixel * 2))
            For RI = 4 To 7
                g.DrawString(text.Substring(RI, 1), New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), New SolidBrush(m_BarsColor), rect2)
                rect2.X = rect2.X + digitSpacing
            Next RI
            If m_AddOnMode = True Then
                g.DrawString(">", New Font(m_Font.Name, ((m_Font.SizeInPoints * ff) / 100), m_Font.Style), New SolidBrush(m_BarsColor), width - letterwidth.Width, intBarHeightPixel)
            End If
        End If
        ' The DEMO mark is drawn last, on top of the bars and digits.
        DrawDemo(g, width, height, ff, False)
    End Sub
End Class

#End Region
