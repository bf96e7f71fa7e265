' Stand-in for ComponentOne's C1Chart3D (C1.Win.C1Chart3D), which no package registry serves,
' and no served package draws a surface in Windows Forms. It holds only the members that WCS
' calls and draws the grid plainly: with View3D on as a projected wire-frame surface of the
' values, with it off seen from above, a grey level per cell.
Namespace C1.Win.C1Chart3D

    Public Enum View3DEnum
        sngOff
        sngOn
    End Enum

    Public Class C1Chart3D
        Inherits Control

        Public ReadOnly Property ChartArea As New ChartArea
        Public ReadOnly Property ChartGroups As ChartGroup() = {New ChartGroup}

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.Black
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim grid As Grid = ChartGroups(0).ChartData.SetGrid
            If grid.RowCount = 0 Or grid.ColumnCount = 0 Then Return
            Dim low As Double = Double.MaxValue
            Dim high As Double = Double.MinValue
            For Each value As Double In grid.Values
                low = Math.Min(low, value)
                high = Math.Max(high, value)
            Next
            Dim span As Double = Math.Max(high - low, 1)

            If ChartArea.View.View3D = View3DEnum.sngOff Then
                Dim cellW As Single = CSng(Width / grid.RowCount)
                Dim cellH As Single = CSng(Height / grid.ColumnCount)
                For row As Integer = 0 To grid.RowCount - 1
                    For column As Integer = 0 To grid.ColumnCount - 1
                        Dim level As Integer = CInt((grid(row, column) - low) / span * 255)
                        Using brush As New SolidBrush(Color.FromArgb(level, level, level))
                            e.Graphics.FillRectangle(brush, row * cellW, column * cellH, cellW + 1, cellH + 1)
                        End Using
                    Next
                Next
            Else
                ' A diamond seen from the front: the first cell at the back, rows running down to the
                ' right, columns down to the left, each value lifting its point.
                Dim stepX As Single = CSng(Width / (grid.RowCount + grid.ColumnCount))
                Dim stepY As Single = stepX / 2
                Dim lift As Single = Height - 8 - (grid.RowCount + grid.ColumnCount) * stepY
                Dim point As Func(Of Integer, Integer, PointF) = Function(row, column) New PointF(
                    Width / 2.0F + (row - column) * stepX,
                    Height - 4 - (grid.RowCount - 1 - row + grid.ColumnCount - 1 - column) * stepY -
                    CSng((grid(row, column) - low) / span * lift))
                For row As Integer = 0 To grid.RowCount - 1
                    For column As Integer = 0 To grid.ColumnCount - 1
                        If row > 0 Then e.Graphics.DrawLine(Pens.LightGreen, point(row - 1, column), point(row, column))
                        If column > 0 Then e.Graphics.DrawLine(Pens.LightGreen, point(row, column - 1), point(row, column))
                    Next
                Next
            End If
        End Sub
    End Class

    Public Class ChartArea
        Public ReadOnly Property View As New View
    End Class

    Public Class View
        Public Property View3D As View3DEnum
    End Class

    Public Class ChartGroup
        Public ReadOnly Property ChartData As New ChartData
    End Class

    Public Class ChartData
        Public ReadOnly Property SetGrid As New Grid
    End Class

    ''' <summary>The values of a surface, RowCount x ColumnCount; a new count clears them.</summary>
    Public Class Grid
        Friend Values(-1, -1) As Double

        Public Property RowCount As Integer
            Get
                Return Values.GetLength(0)
            End Get
            Set(ByVal count As Integer)
                ReDim Values(count - 1, ColumnCount - 1)
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return Values.GetLength(1)
            End Get
            Set(ByVal count As Integer)
                ReDim Values(RowCount - 1, count - 1)
            End Set
        End Property

        Default Public Property Item(ByVal row As Integer, ByVal column As Integer) As Double
            Get
                Return Values(row, column)
            End Get
            Set(ByVal value As Double)
                Values(row, column) = value
            End Set
        End Property
    End Class

End Namespace
