' Stand-in for System.Windows.Forms.DataVisualization.Charting, whose Mono implementation is not
' implemented. It holds what pdf_formasPago uses: a chart of named areas, series and legends whose
' SaveImage draws each pie series with System.Drawing, with its point labels and a legend.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartColorPalette
        Bright
    End Enum

    Public Enum SeriesChartType
        Pie
    End Enum

    Public Class ChartNamedElement
        Public Property Name As String
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Public Property ChartArea As String
        Public Property ChartType As SeriesChartType
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValue As Double
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        Public Sub AddXY(xValue As Object, yValue As Double)
            Add(New DataPoint With {.AxisLabel = Convert.ToString(xValue), .YValue = yValue})
        End Sub
    End Class

    Public Class ChartNamedCollection(Of T As {ChartNamedElement, New})
        Inherits List(Of T)

        Public Overloads Function Add(name As String) As T
            Dim element As New T With {.Name = name}
            Add(element)
            Return element
        End Function
    End Class

    Public Class Chart
        Private Shared ReadOnly colores As Color() = {Color.FromArgb(0, 128, 255), Color.FromArgb(255, 128, 0), Color.FromArgb(0, 192, 64), Color.FromArgb(224, 32, 64), Color.FromArgb(160, 64, 224)}

        Public ReadOnly Property ChartAreas As New ChartNamedCollection(Of ChartArea)
        Public ReadOnly Property Series As New ChartNamedCollection(Of Series)
        Public ReadOnly Property Legends As New ChartNamedCollection(Of Legend)
        Public Property Palette As ChartColorPalette

        ''' <summary>
        ''' Unlike the real Chart, which renders at its own size and draws each series by its chart
        ''' type and area, this always draws a 450 by 300 image with every series as a pie in the
        ''' same 260-pixel square, ignoring ChartType, ChartArea and Palette; colours cycle through
        ''' the five fixed ones, so point 5 reuses point 0's colour.
        ''' </summary>
        Public Sub SaveImage(imageStream As Stream, format As ImageFormat)
            Using imagen As New Bitmap(450, 300), g As Graphics = Graphics.FromImage(imagen), letra As New Font(FontFamily.GenericSansSerif, 9)
                g.Clear(Color.White)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Dim pie As New Rectangle(20, 20, 260, 260)
                For Each serie As Series In Series
                    Dim suma As Double = serie.Points.Sum(Function(p) p.YValue)
                    Dim inicio As Single = -90
                    For n As Integer = 0 To serie.Points.Count - 1
                        Dim punto As DataPoint = serie.Points(n)
                        Dim barrido As Single = If(suma = 0, 0, CSng(punto.YValue / suma * 360))
                        Using pincel As New SolidBrush(colores(n Mod colores.Length))
                            g.FillPie(pincel, pie, inicio, barrido)
                            If Legends.Count > 0 Then
                                g.FillRectangle(pincel, 300, 40 + n * 40, 12, 12)
                                g.DrawString(punto.AxisLabel, letra, Brushes.Black, 318, 38 + n * 40)
                            End If
                        End Using
                        Dim medio As Double = (inicio + barrido / 2) * Math.PI / 180
                        Dim texto As SizeF = g.MeasureString(punto.AxisLabel, letra)
                        g.DrawString(punto.AxisLabel, letra, Brushes.Black, CSng(150 + Math.Cos(medio) * 80 - texto.Width / 2), CSng(150 + Math.Sin(medio) * 80 - texto.Height / 2))
                        inicio += barrido
                    Next
                Next
                imagen.Save(imageStream, format)
            End Using
        End Sub
    End Class

End Namespace
