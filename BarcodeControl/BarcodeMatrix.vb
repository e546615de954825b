''' <summary>
''' Builds a grid of signed-byte cells one row at a time and returns it as a jagged array,
''' optionally enlarged. A caller calls startRow, takes that row with getCurrentRow and appends bars
''' with addBar. getScaledMatrix repeats rows and cells and reverses the row order, so row 0 comes
''' out last.
''' </summary>
Friend NotInheritable Class BarcodeMatrix
    Private m_matrix As BarcodeRow()
    Private m_currentRow As Integer
    Private m_height, m_width As Integer

    Friend Sub New(ByVal height As Integer, ByVal width As Integer)
        ' The upper bound height + 1 gives height + 2 rows, which matches m_height. Each row holds
        ' (width + 4) * 17 + 1 cells.
        m_matrix = New BarcodeRow(height + 1) {}
        For i As Integer = 0 To m_matrix.Length - 1
            m_matrix(i) = New BarcodeRow((width + 4) * 17 + 1)
        Next
        Me.m_width = width * 17
        Me.m_height = height + 2
        m_currentRow = 0
    End Sub

    Friend Sub [set](ByVal x As Integer, ByVal y As Integer, ByVal value As SByte)
        m_matrix(y)(x) = value
    End Sub

    Friend Sub setMatrix(ByVal x As Integer, ByVal y As Integer, ByVal black As Boolean)
        [set](x, y, CSByte(IIf(black, 1, 0)))
    End Sub

    Friend Sub startRow()
        ' The cursor starts at 0 and is raised before use, so the first row reached through
        ' startRow is index 1.
        m_currentRow += 1
    End Sub

    Friend Function getCurrentRow() As BarcodeRow
        Return m_matrix(m_currentRow)
    End Function

    Friend Function getMatrix() As SByte()()
        Return getScaledMatrix(1, 1)
    End Function

    Friend Function getScaledMatrix(ByVal Scale As Integer) As SByte()()
        Return getScaledMatrix(Scale, Scale)
    End Function

    Friend Function getScaledMatrix(ByVal xScale As Integer, ByVal yScale As Integer) As SByte()()
        Dim bigmatrix As SByte()() = New SByte((m_height * yScale) - 1)() {}
        For i As Integer = 0 To (m_height * yScale) - 1
            bigmatrix(i) = New SByte(m_width * xScale - 1) {}
        Next
        Dim yMax As Integer = m_height * yScale
        For i As Integer = 0 To yMax - 1
            ' Integer division repeats each source row yScale times, filled from the bottom up.
            ' With height 1 and yScale 2, source rows 0,0,1,1,2,2 fill output rows 5 down to 0.
            bigmatrix(yMax - i - 1) = m_matrix(i \ yScale).getScaledRow(xScale)
        Next
        Return bigmatrix
    End Function
End Class

Friend NotInheritable Class BarcodeRow
    Private m_row As SByte()
    Private m_currentLocation As Integer

    Friend Sub New(ByVal width As Integer)
        m_row = New SByte(width - 1) {}
        m_currentLocation = 0
    End Sub

    Default Friend Property Item(ByVal x As Integer) As SByte
        Get
            Return m_row(x)
        End Get
        Set(ByVal value As SByte)
            m_row(x) = value
        End Set
    End Property

    Friend Sub [set](ByVal x As Integer, ByVal black As Boolean)
        m_row(x) = CSByte(IIf(black, 1, 0))
    End Sub

    ''' <summary>
    ''' Writes width cells from a cursor that only moves forward, so calls in sequence lay bars side
    ''' by side. Running past the row's end throws IndexOutOfRangeException.
    ''' </summary>
    Friend Sub addBar(ByVal black As Boolean, ByVal width As Integer)
        For i As Integer = 0 To width - 1
            [set](m_currentLocation, black)
            m_currentLocation += 1
        Next
    End Sub

    Friend ReadOnly Property Row() As SByte()
        Get
            Return m_row
        End Get
    End Property

    Friend Function getScaledRow(ByVal scale As Integer) As SByte()
        Dim output As SByte() = New SByte(m_row.Length * scale - 1) {}
        For i As Integer = 0 To output.Length - 1
            ' Repeats each source cell scale times, so a 3-cell row at scale 2 gives cells
            ' 0,0,1,1,2,2.
            output(i) = m_row(i \ scale)
        Next
        Return output
    End Function
End Class
