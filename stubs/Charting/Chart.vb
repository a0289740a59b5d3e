' A plain stand-in for the chart of System.Windows.Forms.DataVisualization, whose Mono build is an
' empty shell. It holds only the members uSLC1GUI calls, and draws each series as a line through
' its points: no legend, labels or grid.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartColorPalette
        None
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Series As New Collection(Of Series)
        Public Property Palette As ChartColorPalette
        Public Property PaletteCustomColors As Color()

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' The scale is worked out again at each paint, so this only asks for one.
        ''' </summary>
        Public Sub ResetAutoValues()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim all = Series.SelectMany(Function(s) s.Points).ToList()
            If all.Count = 0 OrElse ChartAreas.Count = 0 Then Return
            Dim axis = ChartAreas(0).AxisY
            Dim xMin = all.Min(Function(p) p.X), xMax = all.Max(Function(p) p.X)
            Dim yMin = If(Double.IsNaN(axis.Minimum), all.Min(Function(p) p.Y), axis.Minimum)
            Dim yMax = If(Double.IsNaN(axis.Maximum), all.Max(Function(p) p.Y), axis.Maximum)
            If xMax <= xMin Then xMax = xMin + 1
            If yMax <= yMin Then yMax = yMin + 1
            Dim area = New Rectangle(4, 4, Width - 8, Height - 8)
            e.Graphics.SetClip(area)
            For i As Integer = 0 To Series.Count - 1
                Dim s = Series(i)
                If s.Points.Count < 2 Then Continue For
                Dim line = s.Points.Select(Function(p) New PointF(CSng(area.Left + (p.X - xMin) * area.Width / (xMax - xMin)), CSng(area.Bottom - (p.Y - yMin) * area.Height / (yMax - yMin)))).ToArray()
                ' A series with no colour of its own takes the palette's colour for its place.
                Dim color = If(s.Color.IsEmpty AndAlso PaletteCustomColors IsNot Nothing, PaletteCustomColors(i Mod PaletteCustomColors.Length), s.Color)
                Using pen As New Pen(color)
                    e.Graphics.DrawLines(pen, line)
                End Using
            Next
        End Sub
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public ReadOnly Property AxisY As New Axis

        ''' <summary>
        ''' The chart works the scale out at each paint, so there is nothing to do here.
        ''' </summary>
        Public Sub RecalculateAxesScale()
        End Sub
    End Class

    Public Class Axis
        ''' <summary>
        ''' NaN lets the chart take the limit from the points.
        ''' </summary>
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public ReadOnly Property LabelStyle As New LabelStyle
    End Class

    Public Class LabelStyle
        Public Property Format As String
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property Color As Color
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of PointF)

        Public Sub AddXY(x As Double, y As Double)
            Add(New PointF(CSng(x), CSng(y)))
        End Sub
    End Class

End Namespace
