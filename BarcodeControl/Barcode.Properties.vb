' Holds the option enums, event delegates and public properties through which forms and the
' designer configure the barcode control. Nearly every setter stores its value in a backing field
' and then calls Refresh, so the control repaints at once with the new setting; BorderStyle and
' LicenseKey are the exceptions. The four font properties share one Font object and rebuild it
' while keeping whatever attributes they do not change. Image renders the current drawing into a
' new bitmap through PaintAt, and CopyToClipboard and Save both go through Image, so they show
' exactly what a fresh paint would draw.
#Region "Imports"

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Imaging

#End Region

Partial Public Class Barcode
    Inherits UserControl

#Region "Declaration"

#Region "ENUMS"

    ''' <summary>
    ''' Chosen through ScaleMode, which defaults to Millimeters; changing it only stores the value
    ''' and forces a repaint.
    ''' </summary>
    Public Enum ScaleModeEnum
        Inches
        Millimeters
        Centimeters
        Points
        Pixels
    End Enum

    ''' <summary>
    ''' BorderStyle casts this enum to System.Windows.Forms.BorderStyle by its numeric value, so
    ''' None (0) and FixedSingle (1) must keep the same numbers as the framework members of the same
    ''' names; reordering or inserting members here would map to a different framework style.
    ''' </summary>
    Public Enum BorderStyleEnum
        None
        FixedSingle
    End Enum

    ''' <summary>
    ''' Selected through QRCodeErrorCorrectionLevel, whose designer default is M.
    ''' </summary>
    Public Enum QRCodeErrorCorrectionLevelEnum
        L
        M
        Q
        H
    End Enum

    ''' <summary>
    ''' Nine levels, numbered 0 to 8 in declaration order, selected through
    ''' PDF417ErrorCorrectionLevel with a designer default of Level2.
    ''' </summary>
    Public Enum PDF417ErrorCorrectionLevelEnum
        Level0
        Level1
        Level2
        Level3
        Level4
        Level5
        Level6
        Level7
        Level8
    End Enum

    ''' <summary>
    ''' Thirty-one members, valued 0 to 30 in declaration order, so each member's number matches its
    ''' suffix; the designer default is Column0.
    ''' </summary>
    Public Enum PDF417ColumnsEnum
        Column0
        Column1
        Column2
        Column3
        Column4
        Column5
        Column6
        Column7
        Column8
        Column9
        Column10
        Column11
        Column12
        Column13
        Column14
        Column15
        Column16
        Column17
        Column18
        Column19
        Column20
        Column21
        Column22
        Column23
        Column24
        Column25
        Column26
        Column27
        Column28
        Column29
        Column30
    End Enum

    Public Enum RotateEnum
        None
        Degree90
        Degree180
        Degree270
    End Enum

    ''' <summary>
    ''' Selected through BarcodeTextAlign, whose designer default is BottomCenter.
    ''' </summary>
    Public Enum BarcodeTextAlignEnum
        TopLeft
        TopCenter
        TopRight
        TopJustify
        BottomLeft
        BottomCenter
        BottomRight
        BottomJustify
    End Enum

    ''' <summary>
    ''' Twenty-two members with implicit values 0 to 21 in declaration order; inserting a member
    ''' before others shifts the number of every later member for any code that stores or compares
    ''' the number.
    ''' </summary>
    Public Enum BarcodeTypeEnum
        Ean13
        Ean8
        Code39
        Code39Extended
        Code93
        Code93Extended
        Codabar
        Code128
        Code128A
        Code128B
        Code128C
        Code11
        UPCA
        UPCE
        Standard2of5
        Interleaved2of5
        EAN128
        UCC128
        PDF417
        QRCode
        Aztec
        DataMatrix
    End Enum

    ''' <summary>
    ''' Selected through SupplementType, whose designer default is None.
    ''' </summary>
    Public Enum SupplementTypeEnum
        None
        Digits2
        Digits5
    End Enum

#End Region

#Region "Delegates"

    ''' <summary>
    ''' Click and DblClick pass plain EventArgs, while the three mouse handlers receive
    ''' MouseEventArgs with the pointer position and buttons.
    ''' </summary>
    Public Delegate Sub ClickEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Public Delegate Sub DblClickEventHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Public Delegate Sub MouseDownEventHandler(ByVal Sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal Sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal Sender As Object, ByVal e As MouseEventArgs)

#End Region

#Region "Fields"
    ''' <summary>
    ''' These starting values match the DefaultValue attributes on the supplement properties (None,
    ''' empty text, 0.0 gaps), so a fresh control leaves them out of designer code.
    ''' </summary>
    Dim m_SupplementType As SupplementTypeEnum
    Dim m_SupplementText As String = ""
    Dim m_SupplementLeftGap As Single
    Dim m_SupplementTopGap As Single
    ''' <summary>
    ''' Starts empty to agree with DefaultValue("") on LicenseKey.
    ''' </summary>
    Dim m_LicenseKey As String = ""

#End Region

#End Region

    ''' <summary>
    ''' DefaultValue only tells the designer when to write the property into form code. It does not
    ''' assign m_ShowCheckSum, so the starting value and this attribute must agree.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Data")> _
    Public Property CheckSum() As Boolean
        Get
            Return m_ShowCheckSum
        End Get
        Set(ByVal value As Boolean)
            m_ShowCheckSum = value
            ' Control.Refresh invalidates and redraws the control at once, so setting several
            ' properties in a row causes one full redraw per assignment.
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(BarcodeTextAlignEnum), "BottomCenter"), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property BarcodeTextAlign() As BarcodeTextAlignEnum
        Get
            Return m_TextAlign
        End Get
        Set(ByVal value As BarcodeTextAlignEnum)
            m_TextAlign = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' The colour is kept in m_BackgroundColor and never passed to the base control; the Image
    ''' getter clears its bitmap with this same field.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return m_BackgroundColor
        End Get
        Set(ByVal value As Color)
            m_BackgroundColor = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Reading ForeColor returns m_BarsColor, the field this setter writes, not the base control's
    ''' colour.
    ''' </summary>
    Public Overrides Property ForeColor() As Color
        Get
            Return m_BarsColor
        End Get
        Set(ByVal value As Color)
            m_BarsColor = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Unlike FontName and FontSize this property has no DefaultValue attribute, so the designer
    ''' decides on its own whether to write it out.
    ''' </summary>
    <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Overrides Property Font() As Font
        Get
            Return m_Font
        End Get
        Set(ByVal value As Font)
            m_Font = value
            Refresh()
        End Set
    End Property

    <Browsable(True), Category("Appearance"), DefaultValue("Tahoma")> _
    Public Property FontName() As String
        Get
            Return m_Font.Name
        End Get
        Set(ByVal value As String)
            ' FontName, FontSize, FontBold and FontItalic all read m_Font. Each one builds a new
            ' Font that keeps the other attributes.
            m_Font = New Font(value, m_Font.Size, m_Font.Style)
            Refresh()
        End Set
    End Property

    <DefaultValue(10), Browsable(True), Category("Appearance")> _
    Public Property FontSize() As Single
        Get
            Return m_Font.Size
        End Get
        Set(ByVal value As Single)
            ' The three-argument Font constructor measures size in points, so the new value is
            ' always taken as a point size.
            m_Font = New Font(m_Font.Name, value, m_Font.Style)
            Refresh()
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(False), System.ComponentModel.Category("Appearance")> _
    Public Property FontBold() As Boolean
        Get
            Return m_Font.Bold
        End Get
        Set(ByVal value As Boolean)
            ' Or sets only the Bold bit and And Not clears only that bit, so the other style flags
            ' survive; for example Bold|Italic set to False becomes Italic alone.
            If value = True Then
                m_Font = New Font(m_Font.Name, m_Font.Size, m_Font.Style Or FontStyle.Bold)
            Else
                m_Font = New Font(m_Font.Name, m_Font.Size, m_Font.Style And Not FontStyle.Bold)
            End If

            Refresh()
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True)> _
    Public Property FontItalic() As Boolean
        Get
            Return m_Font.Italic
        End Get
        Set(ByVal value As Boolean)
            ' Same bit handling as FontBold, so bold, underline and strikeout are left as they
            ' were.
            If value = True Then
                m_Font = New Font(m_Font.Name, m_Font.Size, m_Font.Style Or FontStyle.Italic)
            Else
                m_Font = New Font(m_Font.Name, m_Font.Size, m_Font.Style And Not FontStyle.Italic)
            End If
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(BorderStyleEnum), "None"), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Shadows Property BorderStyle() As BorderStyleEnum
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal value As BorderStyleEnum)
            ' The stored enum and the base control are both updated; no Refresh call follows,
            ' because the base BorderStyle setter redraws the frame itself.
            m_BorderStyle = value
            MyBase.BorderStyle = CType(m_BorderStyle, System.Windows.Forms.BorderStyle)
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(GetType(ScaleModeEnum), "Millimeters"), System.ComponentModel.Category("Appearance")> _
    Public Property ScaleMode() As ScaleModeEnum
        Get
            Return m_ScaleMode
        End Get
        Set(ByVal value As ScaleModeEnum)
            m_ScaleMode = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(30), System.ComponentModel.Category("Appearance")> _
    Public Property BarcodeWidth() As Single
        Get
            Return m_BarcodeWidth
        End Get
        Set(ByVal value As Single)
            ' Zero or negative widths are dropped without an exception and the old width stays, so
            ' assigning -5 when the width is 30 leaves 30.
            If value <= 0 Then Exit Property
            m_BarcodeWidth = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(20), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property BarcodeHeight() As Single
        Get
            Return m_BarcodeHeight
        End Get
        Set(ByVal value As Single)
            ' Same guard as BarcodeWidth: a value of 0 or less leaves the height unchanged and
            ' causes no repaint.
            If value <= 0 Then Exit Property
            m_BarcodeHeight = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(1), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property MarginLeft() As Single
        Get
            Return m_LeftPos
        End Get
        Set(ByVal value As Single)
            ' Margins have no range check, so negative values are stored and passed on to drawing
            ' as they are.
            m_LeftPos = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(1), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property MarginTop() As Single
        Get
            Return m_TopPos
        End Get
        Set(ByVal value As Single)
            m_TopPos = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(RotateEnum), "None"), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property Rotate() As RotateEnum
        Get
            Return m_Rotate
        End Get
        Set(ByVal value As RotateEnum)
            m_Rotate = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new bitmap that the caller owns and must dispose, and the property
    ''' performs a full render every time it is read.
    ''' </summary>
    Public ReadOnly Property Image() As Image
        Get
            Dim gr As Graphics
            Dim bm As Bitmap
            ' The screen Graphics only gives the bitmap the display's resolution and is disposed
            ' at once; a client area with zero width or height makes the Bitmap constructor throw
            ' ArgumentException.
            Using sg As Graphics = CreateGraphics()
            bm = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height, sg)
            End Using
            gr = Graphics.FromImage(bm)
            ' Clearing first fills the bitmap with the control's own background, so areas the
            ' paint routine leaves untouched are not transparent.
            gr.Clear(m_BackgroundColor)
            PaintAt(gr, -1, -1, 100)
            gr.Dispose()
            Return bm
        End Get
    End Property

    ''' <summary>
    ''' Any exception from showing the dialog is caught and discarded, so callers never see a
    ''' failure.
    ''' </summary>
    Public Sub AboutBox()
        Try
            About.ShowDialog()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The clipboard is emptied before the new image is placed; the empty Finally lets any
    ''' exception, such as one from calling off an STA thread, reach the caller.
    ''' </summary>
    Public Sub CopyToClipboard()
        Try
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(Me.Image)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The caller's format decides the encoding regardless of the file extension; Using disposes
    ''' the rendered bitmap after saving, and errors propagate through the empty Finally.
    ''' </summary>
    Public Sub Save(ByVal FileName As String, ByVal Format As ImageFormat)
        Try
            Using img As Image = Image
            img.Save(FileName, Format)
            End Using
        Finally
        End Try
    End Sub

    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property ShowIndicator() As Boolean
        Get
            ' ShowIndicator is backed by m_AddOnMode, so code that reads the field sees this flag.
            Return m_AddOnMode
        End Get
        Set(ByVal value As Boolean)
            m_AddOnMode = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' GuardHeight is backed by m_AddOnDistance and has a designer default of 1.65; no range check
    ''' is applied.
    ''' </summary>
    <System.ComponentModel.DefaultValue(1.65), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property GuardHeight() As Single
        Get
            Return m_AddOnDistance
        End Get
        Set(ByVal value As Single)
            m_AddOnDistance = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property ShowStartStopChar() As Boolean
        Get
            Return m_ShowStartStopChar
        End Get
        Set(ByVal value As Boolean)
            m_ShowStartStopChar = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(PDF417ErrorCorrectionLevelEnum), "Level2"), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property PDF417ErrorCorrectionLevel() As PDF417ErrorCorrectionLevelEnum
        Get
            Return m_ErrorCorrection
        End Get
        Set(ByVal value As PDF417ErrorCorrectionLevelEnum)
            m_ErrorCorrection = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(PDF417ColumnsEnum), "Column0"), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property PDF417Columns() As PDF417ColumnsEnum
        Get
            Return m_Columns
        End Get
        Set(ByVal value As PDF417ColumnsEnum)
            m_Columns = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property PDF417IsTruncated() As Boolean
        Get
            ' PDF417IsTruncated is backed by m_Wrap, so code that reads m_Wrap sees this flag.
            Return m_Wrap
        End Get
        Set(ByVal value As Boolean)
            m_Wrap = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(QRCodeErrorCorrectionLevelEnum), "M"), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property QRCodeErrorCorrectionLevel() As QRCodeErrorCorrectionLevelEnum
        Get
            Return m_ErrorCorrectionLevel
        End Get
        Set(ByVal value As QRCodeErrorCorrectionLevelEnum)
            m_ErrorCorrectionLevel = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(SupplementTypeEnum), "None"), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Data")> _
    Public Property SupplementType() As SupplementTypeEnum
        Get
            Return m_SupplementType
        End Get
        Set(ByVal value As SupplementTypeEnum)
            m_SupplementType = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(""), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Data")> _
    Public Property SupplementText() As String
        Get
            Return m_SupplementText
        End Get
        Set(ByVal value As String)
            ' The text is stored unchecked; its length is not compared with SupplementType here.
            m_SupplementText = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(0.0F), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property SupplementLeftGap() As Single
        Get
            Return m_SupplementLeftGap
        End Get
        Set(ByVal value As Single)
            m_SupplementLeftGap = value
            Refresh()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(0.0F), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property SupplementTopGap() As Single
        Get
            Return m_SupplementTopGap
        End Get
        Set(ByVal value As Single)
            m_SupplementTopGap = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Kept and returned only: no key unlocks anything, and the DEMO mark stays on every symbol.
    ''' </summary>
    <System.ComponentModel.DefaultValue(""), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Data")> _
    Public Property LicenseKey() As String
        Get
            Return m_LicenseKey
        End Get
        Set(ByVal value As String)
            ' Unlike the other setters, no Refresh follows, so changing the key does not repaint
            ' the control.
            m_LicenseKey = value
        End Set
    End Property

End Class
