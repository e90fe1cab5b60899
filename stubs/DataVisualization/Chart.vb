' Stand-in for System.Windows.Forms.DataVisualization (a renderer that Mono lacks: its Chart
' paints nothing and SaveImage throws). Only what the forms and their designer files use: a Chart
' that draws plain bars (Bar horizontal, Column vertical) with their labels and a legend, on
' screen and into the image that SaveImage writes.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Bar = 7
        Column = 10
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Legends As New Collection(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection

        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.Firebrick}

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
            AddHandler Series.Changed, Sub() Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Draws the chart into a bitmap of the control's size and writes it to the file.</summary>
        Public Sub SaveImage(imageFileName As String, format As ImageFormat)
            Using picture As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using g = Graphics.FromImage(picture)
                    Draw(g, New Rectangle(0, 0, picture.Width, picture.Height))
                End Using
                Using stream As New FileStream(imageFileName, FileMode.Create, FileAccess.Write)
                    picture.Save(stream, format)
                End Using
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
        End Sub

        ''' <summary>
        ''' One slot a point index; each series draws its bar side by side in the slot. The label of a
        ''' slot is the first non-empty AxisLabel of that index. The legend names the series.
        ''' </summary>
        Private Sub Draw(g As Graphics, bounds As Rectangle)
            g.Clear(BackColor)
            Dim shown = Series.Where(Function(s) s.Points.Count > 0).ToList()
            If shown.Count = 0 Then Return
            Dim slots = shown.Max(Function(s) s.Points.Count)
            Dim top = shown.Max(Function(s) s.Points.Max(Function(p) p.YValues(0)))
            If top <= 0 Then top = 1
            Dim horizontal = shown(0).ChartType = SeriesChartType.Bar
            Dim font = Me.Font
            Dim legendHeight = 24
            Dim labelSpace = If(horizontal, 150, 40)
            Dim area As Rectangle
            If horizontal Then
                area = New Rectangle(bounds.Left + labelSpace, bounds.Top + 10, bounds.Width - labelSpace - 20, bounds.Height - legendHeight - 20)
            Else
                area = New Rectangle(bounds.Left + 20, bounds.Top + 10, bounds.Width - 40, bounds.Height - labelSpace - legendHeight - 10)
            End If
            g.DrawRectangle(Pens.Gray, area)
            Dim slotSize = If(horizontal, area.Height, area.Width) / CSng(slots)
            Dim barSize = slotSize * 0.8F / shown.Count
            For i = 0 To slots - 1
                Dim slot = i
                Dim label = shown.Select(Function(s) If(slot < s.Points.Count, s.Points(slot).AxisLabel, "")).FirstOrDefault(Function(t) t <> "")
                For k = 0 To shown.Count - 1
                    If i >= shown(k).Points.Count Then Continue For
                    ' Negative values are clamped to 0 and so draw no bar, while the library draws
                    ' them on the other side of the axis.
                    Dim value = CSng(Math.Max(shown(k).Points(i).YValues(0), 0) / top)
                    Dim offset = slotSize * 0.1F + k * barSize
                    Dim bar As RectangleF
                    If horizontal Then
                        bar = New RectangleF(area.Left, area.Top + i * slotSize + offset, value * area.Width, barSize)
                    Else
                        bar = New RectangleF(area.Left + i * slotSize + offset, area.Bottom - value * area.Height, barSize, value * area.Height)
                    End If
                    Using brush As New SolidBrush(Palette(k Mod Palette.Length))
                        g.FillRectangle(brush, bar)
                    End Using
                Next
                If label IsNot Nothing Then
                    If horizontal Then
                        g.DrawString(label, font, Brushes.Black, New RectangleF(bounds.Left, area.Top + i * slotSize, labelSpace - 4, slotSize))
                    Else
                        g.DrawString(label, font, Brushes.Black, area.Left + i * slotSize, area.Bottom + 4)
                    End If
                End If
            Next
            Dim x = bounds.Left + 20
            For k = 0 To shown.Count - 1
                Using brush As New SolidBrush(Palette(k Mod Palette.Length))
                    g.FillRectangle(brush, x, bounds.Bottom - legendHeight + 4, 12, 12)
                End Using
                g.DrawString(shown(k).Name, font, Brushes.Black, x + 16, bounds.Bottom - legendHeight + 3)
                x += 30 + CInt(g.MeasureString(shown(k).Name, font).Width)
            Next
        End Sub
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property CursorY As New Cursor
    End Class

    Public Class Axis
        ''' <summary>
        ''' Interval is only stored: Draw labels every slot, while the library spaces its axis
        ''' labels by it.
        ''' </summary>
        Public Property Interval As Double
    End Class

    Public Class Cursor
        ''' <summary>
        ''' This is only stored, and no drag selection or zoom ever happens here, unlike the
        ''' library's chart area when it is set.
        ''' </summary>
        Public Property IsUserSelectionEnabled As Boolean
    End Class

    Public Class Legend
        Public Property Name As String
        Public Property TextWrapThreshold As Integer
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Friend Event Changed()

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            MyBase.InsertItem(index, item)
            AddHandler item.Points.Changed, Sub() RaiseEvent Changed()
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        ''' <summary>
        ''' Draw puts every series in one area with one legend, whatever names are set here, while
        ''' the library places each series in the named area and legend.
        ''' </summary>
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        ''' <summary>
        ''' The tooltip is never shown, while the library shows it when the pointer rests on a
        ''' point.
        ''' </summary>
        Public Property ToolTip As String
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Event Changed()

        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Add(New DataPoint With {.AxisLabel = Convert.ToString(xValue), .YValues = {Convert.ToDouble(yValue)}})
            RaiseEvent Changed()
            Return Count - 1
        End Function

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed()
        End Sub
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValues As Double()
    End Class
End Namespace
