' Stand-in for Microsoft.Office.Interop.Excel: Excel is a host program that cannot be had here.
' It keeps the cells written into each worksheet; when the application is made visible, each
' worksheet is written as a CSV file named after the sheet into the temp folder.
Imports System.Drawing
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public WriteOnly Property Visible As Boolean
            Set(value As Boolean)
                If Not value Then Return
                For Each libro As Workbook In Workbooks.Items
                    For Each hoja As Worksheet In libro.Worksheets.Items
                        hoja.WriteCsv(Path.Combine(Path.GetTempPath(), hoja.Name & ".csv"))
                    Next
                Next
            End Set
        End Property
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)

        Public Function Add() As Workbook
            Dim libro As New Workbook
            Items.Add(libro)
            Return libro
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of Worksheet)

        Public Function Add() As Object
            Dim hoja As New Worksheet With {.Name = "Hoja" & (Items.Count + 1)}
            Items.Add(hoja)
            Return hoja
        End Function
    End Class

    Public Class Worksheet
        Public Property Name As String
        Friend ReadOnly Values As New Dictionary(Of Point, Object)

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me)
            End Get
        End Property

        Friend Sub WriteCsv(archivo As String)
            Dim filas As Integer = 0, columnas As Integer = 0
            For Each celda As Point In Values.Keys
                filas = Math.Max(filas, celda.X)
                columnas = Math.Max(columnas, celda.Y)
            Next
            Using writer As New StreamWriter(archivo, False, Encoding.UTF8)
                For fila As Integer = 1 To filas
                    Dim campos As New List(Of String)
                    For columna As Integer = 1 To columnas
                        Dim valor As Object = Nothing
                        Values.TryGetValue(New Point(fila, columna), valor)
                        campos.Add("""" & Convert.ToString(valor).Replace("""", """""") & """")
                    Next
                    writer.WriteLine(String.Join(",", campos))
                Next
            End Using
        End Sub
    End Class

    Public Class Range
        Private ReadOnly hoja As Worksheet

        Friend Sub New(hoja As Worksheet)
            Me.hoja = hoja
        End Sub

        Public ReadOnly Property Font As New Font
        Public Property HorizontalAlignment As Object

        ''' <summary>
        ''' Reading an item gives a fresh Range bound to no cell, unlike Excel, which returns that
        ''' cell or row, so Font.Bold, HorizontalAlignment and AutoFit set through it are lost; only
        ''' assignment stores a value, and one given a single index lands in column 0, which
        ''' WriteCsv never writes.
        ''' </summary>
        Default Public Property Item(RowIndex As Integer, Optional ColumnIndex As Integer = 0) As Object
            Get
                Return New Range(hoja)
            End Get
            Set(value As Object)
                hoja.Values(New Point(RowIndex, ColumnIndex)) = value
            End Set
        End Property

        Public Sub AutoFit()
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object
    End Class

End Namespace
