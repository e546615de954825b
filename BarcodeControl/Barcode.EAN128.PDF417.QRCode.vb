' Renders the control's text as a barcode image on a Graphics within a given area. The barcode is
' a linear Code 128 symbol with FNC1 after the start code and between "<FNC1>"-separated fields,
' or a PDF417, QR Code, Aztec or Data Matrix symbol built by external writers. Each draw method
' takes the area size and a percentage factor ff, which every size in this file is multiplied by
' and divided by 100. Each method draws and then calls DrawDemo. The Code 128 path runs the same
' code-set logic twice, once to total the checksum and the symbol count and once to draw, so the
' two passes must stay in step. The properties store a value and repaint the control.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Partial Public Class Barcode : Inherits System.Windows.Forms.UserControl

 ''' <summary>
 ''' Builds every bar pattern into one GraphicsPath at a provisional module width, then stretches
 ''' the path onto the area with a matrix, so rounding in the module width never leaves a gap at the
 ''' right edge.
 ''' </summary>
 Private Sub DrawEAN128(ByVal g As Graphics, ByVal areaWidth As Integer, ByVal areaHeight As Integer, ByVal ff As Integer)
  Dim i As Integer
  Dim j As Integer
  Dim k As Integer
  Dim m As Integer
  Dim n As Integer
  Dim o As Integer
  Dim p As Integer
  Dim q As Integer
  Dim r As Integer
  Dim t As Integer
  Dim u As Integer
  Dim v As RectangleF
  Dim w As RectangleF
  Dim x As String
  Dim y As String
  Dim z() As String
  Dim aa As SizeF
  Dim bb As String
  Dim cc As Integer
  Dim dd As Integer
  Dim gg1 As Integer
  Dim hh1 As Integer
  Dim hh As PointF()
  Dim ii As Boolean
  Dim jj As Drawing2D.GraphicsPath
  Dim kk As Single
  Dim ll As Drawing2D.Matrix
  Dim mm As StringFormat
  Dim nn As Single

  ' cc is the running x position of the next pattern and dd is the top of the bars; dd grows by
  ' the text height when the text sits above the bars.
  cc = 0
  dd = 0
  gg1 = 1
  mm = New StringFormat
  x = Me.BarcodeText
  jj = New Drawing2D.GraphicsPath

#Region " Check character "
  ' Asc gives the character code, so any character outside 0..127, or an empty text, draws
  ' "Invalid Code" instead of bars and leaves before anything else is drawn.
  ii = True
  If String.IsNullOrEmpty(x) = True Then
   ii = False
  Else
   For i = 0 To x.Length - 1
    If Asc(x.Substring(i, 1)) < 0 OrElse Asc(x.Substring(i, 1)) > 127 Then
     ii = False
     Exit For
    End If
   Next
  End If
  If ii = False Then
   Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), br As New SolidBrush(Me.m_BarsColor)
   g.DrawString("Invalid Code:" & vbLf & x, fnt, br, cc, dd)
   End Using
   jj.Dispose()
   mm.Dispose()
   Exit Sub
  End If
#End Region

  ' Leading "<FNC1>" markers are dropped because an FNC1 (value 102) follows the start code
  ' anyway; spaces are not encoded.
  y = x.Replace(" ", "")
  While y.StartsWith("<FNC1>") = True : y = y.Remove(0, 6) : End While
  ' n becomes the fallback set: 105 (C) if only digits remain, 103 (A) if a control or
  ' punctuation/upper-case character appears, and 104 (B) as soon as any code 96..127 appears. For
  ' example, "AB12" gives 103 and "Ab" gives 104.
  bb = y.Replace("(", "").Replace(")", "").Replace("<FNC1>", "")
  n = 105
  For i = 0 To bb.Length - 1
   If (Asc(bb.Substring(i, 1)) >= 0 AndAlso Asc(bb.Substring(i, 1)) <= 47) OrElse (Asc(bb.Substring(i, 1)) >= 58 AndAlso Asc(bb.Substring(i, 1)) <= 95) Then
    If n <> 103 Then n = 103
   ElseIf (Asc(bb.Substring(i, 1)) >= 96 AndAlso Asc(bb.Substring(i, 1)) <= 127) Then
    n = 104
    Exit For
   End If
  Next
  ' Each piece between FNC1 markers is a field; parentheses are removed, so "(01)123" encodes as
  ' "01123". Two adjacent markers give an empty field, which gets no FNC1 of its own.
  z = y.Split(New String() {"<FNC1>"}, StringSplitOptions.None)
  For i = 0 To UBound(z)
   z(i) = z(i).Replace("(", "").Replace(")", "")
  Next
  ' The start set is chosen from the leading digit run q of the first field. For example,
  ' "0112345678901231" (q=16, one field) starts in C, "AB12" (q=0) starts in A, and "12ab" (q=2,
  ' more follows) starts in the fallback set n.
  q = 0
  For i = 0 To z(0).Length - 1
   If Asc(z(0).Substring(i, 1)) < 48 OrElse Asc(z(0).Substring(i, 1)) > 57 Then Exit For
   q += 1
  Next
  ' One or three leading digits are not worth set C; B is used only when the fallback is B and the
  ' first character is printable, otherwise A.
  If q <= 1 OrElse q = 3 Then
   If n = 104 AndAlso (z(0).Length = 0 OrElse Asc(z(0).Substring(0, 1)) >= 32 AndAlso Asc(z(0).Substring(0, 1)) <= 127) Then
    o = 104
   Else
    o = 103
   End If
  ElseIf q = 2 Then
   If UBound(z) = 0 Then
    If q < z(0).Length Then
     o = n
    Else
     o = 105
    End If
   Else
    ' A two-digit first field starts in C only when the next field also opens with at least two
    ' digits, so C can carry across the FNC1.
    If q < z(0).Length Then
     o = n
    Else
     q = 0
     For i = 0 To z(1).Length - 1
      If Asc(z(1).Substring(i, 1)) < 48 OrElse Asc(z(1).Substring(i, 1)) > 57 Then Exit For
      q += 1
     Next
     If q >= 2 Then
      o = 105
     Else
      o = n
     End If
    End If
   End If
  Else
   If UBound(z) = 0 Then
    o = 105
   Else
    ' An even run of four or more starts in C. An odd run starts in C if text follows it in the
    ' field; if it fills the field and the next field opens with two or more digits, it starts in
    ' n and the odd digit is sent before the switch.
    If (q Mod 2) = 0 Then
     o = 105
    Else
     If q < z(0).Length Then
      o = 105
     Else
      q = 0
      For i = 0 To z(1).Length - 1
       If Asc(z(1).Substring(i, 1)) < 48 OrElse Asc(z(1).Substring(i, 1)) > 57 Then Exit For
       q += 1
      Next
      If q < 2 Then
       o = 105
      Else
       o = n
      End If
     End If
    End If
   End If
  End If
  ' The checksum begins with the start value at weight 1 plus FNC1 (102) at weight 1; u is the
  ' weight, that is the position, of the next symbol.
  p = o
  p += 102
  u = 2
  For i = 0 To UBound(z)
   j = 0
   Do While j < z(i).Length
    ' In set C two digits make one symbol whose value is the number itself, so "34" adds 34*u. A
    ' non-digit or a lone last digit emits a switch (100 to B or 101 to A) without advancing j, so
    ' the same character is read again in the new set.
    If o = 105 Then
     If (j + 2) <= z(i).Length Then
      bb = z(i).Substring(j, 2)
     Else
      bb = z(i).Substring(j, 1)
     End If
     If bb.Length = 2 AndAlso (Asc(bb.Substring(0, 1)) >= 48 AndAlso Asc(bb.Substring(0, 1)) <= 57) AndAlso (Asc(bb.Substring(1, 1)) >= 48 AndAlso Asc(bb.Substring(1, 1)) <= 57) Then
      p += CInt(bb) * u
      j += 2
      u += 1
     Else
      If n = 104 AndAlso Asc(bb.Substring(0, 1)) >= 32 AndAlso Asc(bb.Substring(0, 1)) <= 127 Then
       o = 104
       p += 100 * u
      Else
       o = 103
       p += 101 * u
      End If
      u += 1
     End If
    Else
     ' In A or B a digit run is measured from j; k ends on the first non-digit or on the field
     ' length.
     If Asc(z(i).Substring(j, 1)) >= 48 AndAlso Asc(z(i).Substring(j, 1)) <= 57 Then
      q = 0
      For k = j To z(i).Length - 1
       If Asc(z(i).Substring(k, 1)) < 48 OrElse Asc(z(i).Substring(k, 1)) > 57 Then Exit For
       q += 1
      Next
      If q <= 1 Then
       For t = j To k - 1
        p += Code128.Code128_GetPos(Asc(z(i).Substring(t, 1))) * u
        u += 1
       Next
       j = t
      ElseIf q = 2 OrElse q = 3 Then
       r = 0
       If i < UBound(z) Then
        For t = 0 To z(i + 1).Length - 1
         If Asc(z(i + 1).Substring(t, 1)) < 48 OrElse Asc(z(i + 1).Substring(t, 1)) > 57 Then Exit For
         r += 1
        Next
       End If
       ' A run of two or three digits that ends the field moves to C (99) only if the next field
       ' opens with two or more digits. An odd first digit is sent in the current set so the rest
       ' pairs up; otherwise the digits are sent singly.
       If k >= z(i).Length AndAlso i < UBound(z) AndAlso r >= 2 Then
        If (q Mod 2) = 1 Then
         p += Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))) * u
         j += 1
         u += 1
        End If
        o = 105
        p += 99 * u
        u += 1
       Else
        For t = j To k - 1
         p += Code128.Code128_GetPos(Asc(z(i).Substring(t, 1))) * u
         u += 1
        Next
        j = t
       End If
      Else
       ' A run of four or more always moves to C, sending one digit first when the count is odd.
       If (q Mod 2) = 1 Then
        p += Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))) * u
        j += 1
        u += 1
       End If
       o = 105
       p += 99 * u
       u += 1
      End If
     ElseIf o = 104 Then
      ' Set B takes codes 32..127 and set A takes 0..95; anything else emits the switch symbol and
      ' the character is retried.
      If Asc(z(i).Substring(j, 1)) >= 32 AndAlso Asc(z(i).Substring(j, 1)) <= 127 Then
       p += Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))) * u
       j += 1
       u += 1
      Else
       o = 103
       p += 101 * u
       u += 1
      End If
     Else
      If Asc(z(i).Substring(j, 1)) >= 0 AndAlso Asc(z(i).Substring(j, 1)) <= 95 Then
       p += Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))) * u
       j += 1
       u += 1
      Else
       o = 104
       p += 100 * u
       u += 1
      End If
     End If
    End If
   Loop
   ' An FNC1 separator is counted only between fields and only when the following field is not
   ' empty.
   If UBound(z) > 0 AndAlso i < UBound(z) AndAlso z(i + 1).Length > 0 Then
    p += 102 * u
    u += 1
   End If
  Next
  ' Worked example, "1234": p = 105+102 + 12*2 + 34*3 = 333, and 333 Mod 103 = 24.
  p = p Mod 103
  ' u now equals the number of symbols before the checksum. Adding the checksum and the stop gives
  ' u+2 symbols of 11 modules, plus 2 because the stop is 13 wide. "1234" gives (4+2)*11+2 = 68
  ' modules.
  m = (u + 2) * 11 + 2
  Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), sf As New StringFormat
  aa = g.MeasureString("Z", fnt, New SizeF(0.0F, 0.0F), sf)
  End Using
  ' The module width is rounded and kept at least 1; the final matrix corrects the overall width.
  gg1 = CInt(areaWidth / m)
  If gg1 <= 0 Then gg1 = 1
  If Me.m_ShowText = False Then
   hh1 = areaHeight
  Else
   ' The text band height comes from measuring one "Z"; the bars get what is left of the area, at
   ' least 1.
   hh1 = CInt(areaHeight - aa.Height)
   If hh1 <= 0 Then hh1 = 1
   Select Case Me.m_TextAlign
    Case BarcodeTextAlignEnum.TopLeft
     v.X = 0
     v.Y = 0
     ' Top alignments push the bars down by the text height, while bottom alignments place the
     ' text rectangle at the bar height.
     dd = CInt(dd + aa.Height)
     mm.Alignment = StringAlignment.Near
     mm.LineAlignment = StringAlignment.Near
    Case BarcodeTextAlignEnum.TopCenter
     v.X = 0
     v.Y = 0
     dd = CInt(dd + aa.Height)
     mm.Alignment = StringAlignment.Center
     mm.LineAlignment = StringAlignment.Near
    Case BarcodeTextAlignEnum.TopRight
     v.X = 0
     v.Y = 0
     dd = CInt(dd + aa.Height)
     mm.Alignment = StringAlignment.Far
     mm.LineAlignment = StringAlignment.Near
    Case BarcodeTextAlignEnum.TopJustify
     v.X = 0
     v.Y = 0
     dd = CInt(dd + aa.Height)
     mm.Alignment = StringAlignment.Near
     mm.LineAlignment = StringAlignment.Near
    Case BarcodeTextAlignEnum.BottomLeft
     v.X = 0
     v.Y = hh1
     mm.Alignment = StringAlignment.Near
     mm.LineAlignment = StringAlignment.Far
    Case BarcodeTextAlignEnum.BottomCenter
     v.X = 0
     v.Y = hh1
     mm.Alignment = StringAlignment.Center
     mm.LineAlignment = StringAlignment.Far
    Case BarcodeTextAlignEnum.BottomRight
     v.X = 0
     v.Y = hh1
     mm.Alignment = StringAlignment.Far
     mm.LineAlignment = StringAlignment.Far
    Case BarcodeTextAlignEnum.BottomJustify
     v.X = 0
     v.Y = hh1
     mm.Alignment = StringAlignment.Near
     mm.LineAlignment = StringAlignment.Far
   End Select
  End If

  ' The start set is recomputed because the checksum pass changed o; this block must match the one
  ' above exactly, or the drawn symbols would disagree with the checksum.
  q = 0
  For i = 0 To z(0).Length - 1
   If Asc(z(0).Substring(i, 1)) < 48 OrElse Asc(z(0).Substring(i, 1)) > 57 Then Exit For
   q += 1
  Next
  If q <= 1 OrElse q = 3 Then
   If n = 104 AndAlso (z(0).Length = 0 OrElse Asc(z(0).Substring(0, 1)) >= 32 AndAlso Asc(z(0).Substring(0, 1)) <= 127) Then
    o = 104
   Else
    o = 103
   End If
  ElseIf q = 2 Then
   If UBound(z) = 0 Then
    If q < z(0).Length Then
     o = n
    Else
     o = 105
    End If
   Else
    If q < z(0).Length Then
     o = n
    Else
     q = 0
     For i = 0 To z(1).Length - 1
      If Asc(z(1).Substring(i, 1)) < 48 OrElse Asc(z(1).Substring(i, 1)) > 57 Then Exit For
      q += 1
     Next
     If q >= 2 Then
      o = 105
     Else
      o = n
     End If
    End If
   End If
  Else
   If UBound(z) = 0 Then
    o = 105
   Else
    If (q Mod 2) = 0 Then
     o = 105
    Else
     If q < z(0).Length Then
      o = 105
     Else
      q = 0
      For i = 0 To z(1).Length - 1
       If Asc(z(1).Substring(i, 1)) < 48 OrElse Asc(z(1).Substring(i, 1)) > 57 Then Exit For
       q += 1
      Next
      If q < 2 Then
       o = 105
      Else
       o = n
      End If
     End If
    End If
   End If
  End If

  ' The x position is passed in kk and read back into cc after each pattern, so every pattern
  ' continues where the last one ended.
  kk = cc
  Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, o)
  cc = CInt(kk)
  kk = cc
  Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 102)
  cc = CInt(kk)
  ' This loop mirrors the checksum loop branch for branch, drawing each symbol value that the
  ' first pass weighted.
  For i = 0 To UBound(z)
   j = 0
   Do While j < z(i).Length
    If o = 105 Then
     If (j + 2) <= z(i).Length Then
      bb = z(i).Substring(j, 2)
     Else
      bb = z(i).Substring(j, 1)
     End If
     If bb.Length = 2 AndAlso (Asc(bb.Substring(0, 1)) >= 48 AndAlso Asc(bb.Substring(0, 1)) <= 57) AndAlso (Asc(bb.Substring(1, 1)) >= 48 AndAlso Asc(bb.Substring(1, 1)) <= 57) Then
      kk = cc
      Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, CInt(bb))
      cc = CInt(kk)
      j += 2
     Else
      If n = 104 AndAlso Asc(bb.Substring(0, 1)) >= 32 AndAlso Asc(bb.Substring(0, 1)) <= 127 Then
       o = 104
       kk = cc
       Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 100)
       cc = CInt(kk)
      Else
       o = 103
       kk = cc
       Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 101)
       cc = CInt(kk)
      End If
     End If
    Else
     If Asc(z(i).Substring(j, 1)) >= 48 AndAlso Asc(z(i).Substring(j, 1)) <= 57 Then
      q = 0
      For k = j To z(i).Length - 1
       If Asc(z(i).Substring(k, 1)) < 48 OrElse Asc(z(i).Substring(k, 1)) > 57 Then Exit For
       q += 1
      Next
      If q <= 1 Then
       For t = j To k - 1
        kk = cc
        Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, Code128.Code128_GetPos(Asc(z(i).Substring(t, 1))))
        cc = CInt(kk)
       Next
       j = t
      ElseIf q = 2 OrElse q = 3 Then
       r = 0
       If i < UBound(z) Then
        For t = 0 To z(i + 1).Length - 1
         If Asc(z(i + 1).Substring(t, 1)) < 48 OrElse Asc(z(i + 1).Substring(t, 1)) > 57 Then Exit For
         r += 1
        Next
       End If
       If k >= z(i).Length AndAlso i < UBound(z) AndAlso r >= 2 Then
        If (q Mod 2) = 1 Then
         kk = cc
         Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))))
         cc = CInt(kk)
         j += 1
        End If
        o = 105
        kk = cc
        Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 99)
        cc = CInt(kk)
       Else
        For t = j To k - 1
         kk = cc
         Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, Code128.Code128_GetPos(Asc(z(i).Substring(t, 1))))
         cc = CInt(kk)
        Next
        j = t
       End If
      Else
       If (q Mod 2) = 1 Then
        kk = cc
        Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))))
        cc = CInt(kk)
        j += 1
       End If
       o = 105
       kk = cc
       Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 99)
       cc = CInt(kk)
      End If
     ElseIf o = 104 Then
      If Asc(z(i).Substring(j, 1)) >= 32 AndAlso Asc(z(i).Substring(j, 1)) <= 127 Then
       kk = cc
       Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))))
       cc = CInt(kk)
       j += 1
      Else
       o = 103
       kk = cc
       Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 101)
       cc = CInt(kk)
      End If
     Else
      If Asc(z(i).Substring(j, 1)) >= 0 AndAlso Asc(z(i).Substring(j, 1)) <= 95 Then
       kk = cc
       Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, Code128.Code128_GetPos(Asc(z(i).Substring(j, 1))))
       cc = CInt(kk)
       j += 1
      Else
       o = 104
       kk = cc
       Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 100)
       cc = CInt(kk)
      End If
     End If
    End If
   Loop
   If UBound(z) > 0 AndAlso i < UBound(z) AndAlso z(i + 1).Length > 0 Then
    kk = cc
    Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 102)
    cc = CInt(kk)
   End If
  Next
  kk = cc
  ' The checksum symbol and the stop (106) close the symbol.
  Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, p)
  cc = CInt(kk)
  kk = cc
  Code128.Code128_DrawPattern(jj, kk, dd, gg1, hh1, 106)
  cc = CInt(kk)

  w = jj.GetBounds
  ' The extra pixel of width widens the source rectangle; the three points map its top-left,
  ' top-right and bottom-left corners onto (0,dd), (areaWidth+1,dd) and (0,dd+hh1), so the bars
  ' fill the full width and the bar height.
  w = New RectangleF(w.X, w.Y, w.Width + 1, w.Height)
  hh = New PointF() {New PointF(0, dd), New PointF(areaWidth + 1, dd), New PointF(0, dd + hh1)}
  ll = New Drawing2D.Matrix(w, hh)
  jj.Transform(ll)
  ll.Dispose()
  g.SmoothingMode = SmoothingMode.Default
  Using br As New SolidBrush(Me.m_BarsColor)
  g.FillPath(br, jj)
  End Using
  jj.Dispose()

  If Me.m_ShowText = True Then
   v.Width = areaWidth
   v.Height = aa.Height
   Using fnt As New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), br As New SolidBrush(Me.m_BarsColor)
   If Me.m_TextAlign = BarcodeTextAlignEnum.TopJustify OrElse Me.m_TextAlign = BarcodeTextAlignEnum.BottomJustify Then
    ' Justified text spreads the characters evenly, putting the first at the left edge and the
    ' last one "Z" width short of the right edge.
    nn = (v.Width - aa.Width) / (x.Length - 1)
    v.Width = aa.Width
    For i = 0 To x.Length - 1
     g.DrawString(x.Substring(i, 1), fnt, br, v, mm)
     v.X += nn
    Next
   Else
    ' The text drawn is the raw BarcodeText, so parentheses and "<FNC1>" markers still appear
    ' under the bars.
    g.DrawString(x, fnt, br, v, mm)
   End If
   End Using
  End If
  mm.Dispose()

  ' The linear mark is a white "DEMO" on a black box in the middle of the area.
  DrawDemo(g, areaWidth, areaHeight, ff, False)
 End Sub

 Private Sub DrawPDF417(ByVal g As Graphics, ByVal areaWidth As Integer, ByVal areaHeight As Integer, ByVal ff As Integer)
  Try
   ' Any exception from the writer replaces the symbol with the "Invalid Code" text and skips the
   ' demo mark.
   PDF417Writer.encode(g, Me.m_Text, areaWidth, areaHeight, Me.m_ErrorCorrection, Me.m_BarsColor, Me.m_BackgroundColor, Me.m_Columns, Me.m_Wrap)
  Catch ex As Exception
   g.DrawString("Invalid Code:" & vbLf & Me.m_Text, New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), New SolidBrush(Me.m_BarsColor), 0, 0)
   Exit Sub
  End Try
  DrawDemo(g, areaWidth, areaHeight, ff, True)
 End Sub

 Private Sub DrawQRCode(ByVal g As Graphics, ByVal areaWidth As Integer, ByVal areaHeight As Integer, ByVal ff As Integer)
  Dim level As ErrorCorrectionLevel
  Dim s As Integer

  ' M is used when the property holds none of the four listed values.
  level = ErrorCorrectionLevel.M
  Select Case Me.m_ErrorCorrectionLevel
   Case QRCodeErrorCorrectionLevelEnum.L
    level = ErrorCorrectionLevel.L
   Case QRCodeErrorCorrectionLevelEnum.M
    level = ErrorCorrectionLevel.M
   Case QRCodeErrorCorrectionLevelEnum.Q
    level = ErrorCorrectionLevel.Q
   Case QRCodeErrorCorrectionLevelEnum.H
    level = ErrorCorrectionLevel.H
  End Select

  ' The QR Code is drawn in a square whose side is the smaller of the area's width and height.
  s = CInt(IIf((areaWidth < areaHeight), areaWidth, areaHeight))
  Try
   QRCodeWriter.encode(g, Me.m_Text, s, s, level, Me.m_BarsColor, Me.m_BackgroundColor)
  Catch ex As Exception
   g.DrawString("Invalid Code:" & vbLf & Me.m_Text, New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), New SolidBrush(Me.m_BarsColor), 0, 0)
   Exit Sub
  End Try
  DrawDemo(g, areaWidth, areaHeight, ff, True)
 End Sub

 ''' <summary>
 ''' Draws the text as an Aztec or a Data Matrix symbol (format), encoded by ZXing.Net and painted
 ''' as the QR Code is, in the smaller side of the area; an encoder error draws the "Invalid Code"
 ''' text instead and skips the demo mark.
 ''' </summary>
 Private Sub DrawMatrixCode(ByVal g As Graphics, ByVal areaWidth As Integer, ByVal areaHeight As Integer, ByVal ff As Integer, ByVal format As ZXing.BarcodeFormat)
  Dim hints As New Dictionary(Of ZXing.EncodeHintType, Object)
  Dim s As Integer

  ' Data Matrix is made square, as the area is. The one-module quiet zone that Data Matrix needs
  ' keeps the demo mark off the corner of its finder pattern.
  hints(ZXing.EncodeHintType.DATA_MATRIX_SHAPE) = ZXing.Datamatrix.Encoder.SymbolShapeHint.FORCE_SQUARE
  hints(ZXing.EncodeHintType.MARGIN) = 1
  s = CInt(IIf((areaWidth < areaHeight), areaWidth, areaHeight))
  Try
   QRCodeWriter.Paint(g, New ZXing.MultiFormatWriter().encode(Me.m_Text, format, 0, 0, hints), s, s, Me.m_BarsColor, Me.m_BackgroundColor)
  Catch ex As Exception
   g.DrawString("Invalid Code:" & vbLf & Me.m_Text, New Font(Me.m_Font.Name, Me.m_Font.SizeInPoints * ff / 100, Me.m_Font.Style), New SolidBrush(Me.m_BarsColor), 0, 0)
   Exit Sub
  End Try
  DrawDemo(g, areaWidth, areaHeight, ff, True)
 End Sub

 ''' <summary>
 ''' Converts a length in the given unit to device pixels using the horizontal DPI and the
 ''' percentage ff; any other mode treats x as pixels. For example, 10 mm at 96 DPI with ff 100
 ''' gives 10/25.4*96 = 37.8, rounded to 38.
 ''' </summary>
 Private Function ScaleWidth(ByVal g As Graphics, ByVal x As Single, ByVal scaleMode As ScaleModeEnum, ByVal ff As Integer) As Integer
  Select Case scaleMode
   Case ScaleModeEnum.Inches
    Return CInt(x * g.DpiX * ff / 100)
   Case ScaleModeEnum.Millimeters
    Return CInt(x / 25.4 * g.DpiX * ff / 100)
   Case ScaleModeEnum.Centimeters
    Return CInt(x * 10 / 25.4 * g.DpiX * ff / 100)
   Case ScaleModeEnum.Points
    Return CInt(x / 72.0 * g.DpiX * ff / 100)
   Case Else
    Return CInt(x * ff / 100)
  End Select
 End Function

 ''' <summary>
 ''' The same conversion as ScaleWidth but with the vertical DPI, so units stay true on devices with
 ''' unequal DPI.
 ''' </summary>
 Private Function ScaleHeight(ByVal g As Graphics, ByVal y As Single, ByVal scaleMode As ScaleModeEnum, ByVal ff As Integer) As Integer
  Select Case scaleMode
   Case ScaleModeEnum.Inches
    Return CInt(y * g.DpiY * ff / 100)
   Case ScaleModeEnum.Millimeters
    Return CInt(y / 25.4 * g.DpiY * ff / 100)
   Case ScaleModeEnum.Centimeters
    Return CInt(y * 10 / 25.4 * g.DpiY * ff / 100)
   Case ScaleModeEnum.Points
    Return CInt(y / 72.0 * g.DpiY * ff / 100)
   Case Else
    Return CInt(y * ff / 100)
  End Select
 End Function

#Region " Demo "

 ''' <summary>
 ''' bt selects the mark: False for linear codes (a centered white-on-black "DEMO" sized to the
 ''' measured text), True for 2D codes (red "DEMO" at the top-left corner).
 ''' </summary>
 Private Sub DrawDemo(ByVal g As Graphics, ByVal areaWidth As Integer, ByVal areaHeight As Integer, ByVal ff As Integer, ByVal bt As Boolean)
  Dim i As Integer
  Dim j As Integer

  If bt = False Then
   Dim textSize As SizeF = g.MeasureString("DEMO", New Font("Arial", CSng(12 * ff / 100), FontStyle.Bold), New SizeF(0, 0), New StringFormat())
   i = CInt((areaWidth - textSize.Width) / 2)
   j = CInt((areaHeight - textSize.Height) / 2)
   g.FillRectangle(Brushes.Black, i, j, textSize.Width, textSize.Height)
   g.DrawString("DEMO", New Font("Arial", CSng(12 * ff / 100), FontStyle.Bold), Brushes.White, i, j)
  Else
   g.DrawString("DEMO", New Font("Arial", CSng(12 * ff / 100), FontStyle.Bold), Brushes.Red, 0, 0)
  End If
 End Sub

#End Region

#Region " Properties "


 ''' <summary>
 ''' DefaultValue only guides the designer's reset and serialization; it does not set the field.
 ''' </summary>
 <Browsable(True), Category("Data"), DefaultValue(GetType(BarcodeTypeEnum), "Code39")> _
 Public Property BarcodeType() As BarcodeTypeEnum
  Get
   Return Me.m_Barcode
  End Get
  Set(ByVal value As BarcodeTypeEnum)
   Me.m_Barcode = value
   ' Refresh repaints at once, so every change to a drawing setting shows immediately.
   Me.Refresh()
  End Set
 End Property

 ''' <summary>
 ''' Setting the text repaints the control; the Code 128 path reads it back through this property
 ''' and validates it only when drawing.
 ''' </summary>
 <Browsable(True), Category("Data"), DefaultValue("0123456789")> _
 Public Property BarcodeText() As String
  Get
   Return Me.m_Text
  End Get
  Set(ByVal value As String)
   Me.m_Text = value
   Me.Refresh()
  End Set
 End Property

 ''' <summary>
 ''' Turning the text off gives the Code 128 bars the full area height.
 ''' </summary>
 <Browsable(True), Category("Appearance"), DefaultValue(True)> _
 Public Property ShowText() As Boolean
  Get
   Return Me.m_ShowText
  End Get
  Set(ByVal value As Boolean)
   Me.m_ShowText = value
   Me.Refresh()
  End Set
 End Property

#End Region

End Class
