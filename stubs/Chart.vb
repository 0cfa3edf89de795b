' Stand-in for the chart control of System.Windows.Forms.DataVisualization, whose only Mono build
' throws NotImplementedException. It holds only the members that frmMain calls, and SaveImage
' draws the series' points as columns.

Public Class Chart
    Inherits Control
    Implements ISupportInitialize

    Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
    Public ReadOnly Property Series As New Collection(Of Series)
    Public Property BorderlineWidth As Integer = 1

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>
    ''' Draws each series' points as columns side by side across a bitmap of the chart's size. A
    ''' column's height is its Y value within the first area's AxisY Minimum..Maximum.
    ''' </summary>
    Public Sub SaveImage(imageStream As Stream, format As ImageFormat)
        Using theBmp As New Bitmap(Width, Height), g As Graphics = Graphics.FromImage(theBmp)
            g.Clear(Color.White)
            Dim YAxis As Axis = ChartAreas(0).AxisY
            For Each s In Series
                Dim ColumnWidth As Single = CSng(Width / Math.Max(1, s.Points.Count))
                For i = 0 To s.Points.Count - 1
                    Dim Fraction As Double = (s.Points(i).YValue - YAxis.Minimum) / (YAxis.Maximum - YAxis.Minimum)
                    Dim ColumnHeight As Single = CSng(Height * Math.Min(1, Math.Max(0, Fraction)))
                    Using b As New SolidBrush(s.Points(i).Color)
                        g.FillRectangle(b, i * ColumnWidth, Height - ColumnHeight, ColumnWidth, ColumnHeight)
                    End Using
                Next
            Next
            theBmp.Save(imageStream, format)
        End Using
    End Sub

End Class

Public Class ChartArea
    Public Property Name As String
    Public Property BorderWidth As Integer = 1
    Public ReadOnly Property AxisX As New Axis
    Public ReadOnly Property AxisY As New Axis
    Public ReadOnly Property Position As New ElementPosition
End Class

Public Class ElementPosition
    Public Property Auto As Boolean = True
    Public Property Height As Single
    Public Property Width As Single
End Class

Public Class Axis
    Public Property LineWidth As Integer = 1
    Public Property Minimum As Double = 0
    Public Property Maximum As Double = 1
    Public ReadOnly Property LabelStyle As New Grid
    Public ReadOnly Property MajorGrid As New Grid
    Public ReadOnly Property MajorTickMark As New Grid
    Public ReadOnly Property MinorTickMark As New Grid
End Class

''' <summary>
''' Stands for the label style, grid and tick marks of an axis, of which only Enabled is set.
''' </summary>
Public Class Grid
    Public Property Enabled As Boolean = True
End Class

Public Class Series
    Public Property Name As String
    Public Property ChartArea As String
    Public Property CustomProperties As String
    Public Property BorderWidth As Integer = 1
    Public Property IsVisibleInLegend As Boolean = True
    Public Property LabelBorderWidth As Integer = 1
    Public Property MarkerSize As Integer = 5
    Public ReadOnly Property Points As New DataPointCollection
End Class

Public Class DataPointCollection
    Inherits Collection(Of DataPoint)

    ''' <summary>Adds a point with the given Y value and returns its index.</summary>
    Public Function AddY(yValue As Double) As Integer
        Add(New DataPoint With {.YValue = yValue})
        Return Count - 1
    End Function
End Class

Public Class DataPoint
    Public Property YValue As Double
    Public Property Color As Color
End Class
