' Stand-in for Microsoft Excel's COM server (Microsoft.Office.Interop.Excel), which cannot be
' had off Windows. It keeps the workbooks in EPPlus packages and does the real reading and
' writing of .xlsx files: Workbooks.Open reads a file; a workbook made with Workbooks.Add
' while the application is visible (the user would see it on screen) is written after each
' change to Libro<n>.xlsx in the folder Excel.Application.Carpeta (the temp folder's "excel").
' Only the members that the program calls are here.
Imports System.IO
Imports System.Runtime.InteropServices
Imports OfficeOpenXml

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum

    <ProgId("Excel.Application")>
    Public Class Application
        Public Shared ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "excel")
        Private Shared nuevos As Integer

        Public Property Visible As Boolean
        ''' <summary>
        ''' Nothing in this stub reads DisplayAlerts. In Excel it decides whether prompts, such as
        ''' the save question on Close or Quit, are shown.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Friend Function SiguienteLibro() As String
            nuevos += 1
            Return Path.Combine(Carpeta, "Libro" & nuevos & ".xlsx")
        End Function

        Public Sub Quit()
            For Each libro As Workbook In Workbooks.Abiertos.ToArray()
                libro.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application
        Friend ReadOnly Abiertos As New List(Of Workbook)

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored here, whereas Excel builds the new workbook from the given
            ' template or file.
            Dim libro As New Workbook(app, New ExcelPackage(), app.SiguienteLibro(), True)
            libro.Paquete.Workbook.Worksheets.Add("Hoja1")
            Abiertos.Add(libro)
            libro.Cambiado()
            Return libro
        End Function

        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing) As Workbook
            ' UpdateLinks, ReadOnly, Format and Password are ignored here. A Filename with no file
            ' behind it gives an empty new EPPlus package instead of the error Excel raises.
            Dim libro As New Workbook(app, New ExcelPackage(New FileInfo(Filename)), Filename, False)
            Abiertos.Add(libro)
            Return libro
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly app As Application
        Friend ReadOnly Paquete As ExcelPackage
        Private ReadOnly archivo As String
        Private ReadOnly nuevo As Boolean

        Friend Sub New(app As Application, paquete As ExcelPackage, archivo As String, nuevo As Boolean)
            Me.app = app
            Me.Paquete = paquete
            Me.archivo = archivo
            Me.nuevo = nuevo
        End Sub

        Public ReadOnly Property Sheets(Index As Object) As Worksheet
            Get
                Return Worksheets(Index)
            End Get
        End Property

        Public ReadOnly Property Worksheets(Index As Object) As Worksheet
            Get
                Dim hoja As ExcelWorksheet = If(TypeOf Index Is String, Paquete.Workbook.Worksheets(CStr(Index)), Paquete.Workbook.Worksheets(CInt(Index)))
                If hoja Is Nothing Then Throw New COMException("Subíndice fuera del intervalo", &H8002000B)
                Return New Worksheet(Me, hoja)
            End Get
        End Property

        ' A new workbook on screen is what the user sees: it is written as a file after each change.
        Friend Sub Cambiado()
            If nuevo AndAlso app.Visible Then
                Directory.CreateDirectory(Path.GetDirectoryName(archivo))
                Paquete.SaveAs(New FileInfo(archivo))
            End If
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' When SaveChanges is omitted, this stub drops the changes without asking, while Excel
            ' with alerts on asks the user whether to save.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Paquete.SaveAs(New FileInfo(archivo))
            Paquete.Dispose()
            app.Workbooks.Abiertos.Remove(Me)
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Libro As Workbook
        Friend ReadOnly Hoja As ExcelWorksheet

        Friend Sub New(libro As Workbook, hoja As ExcelWorksheet)
            Me.Libro = libro
            Me.Hoja = hoja
        End Sub

        ' Cell1 is an address ("B60000", "A2:Q10") or a Range; Cell2, when given, the other corner.
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim desde As ExcelAddressBase = Direccion(Cell1)
                If Cell2 Is Nothing OrElse Cell2 Is Type.Missing Then Return New Range(Me, desde.Start.Row, desde.Start.Column, desde.End.Row, desde.End.Column)
                Dim hasta As ExcelAddressBase = Direccion(Cell2)
                Return New Range(Me, desde.Start.Row, desde.Start.Column, hasta.End.Row, hasta.End.Column)
            End Get
        End Property

        ' RowIndex is a number; ColumnIndex a number or the column's letters ("B").
        Public ReadOnly Property Cells(RowIndex As Object, ColumnIndex As Object) As Range
            Get
                Dim columna As Integer
                If TypeOf ColumnIndex Is String AndAlso Not IsNumeric(ColumnIndex) Then
                    columna = New ExcelAddressBase(CStr(ColumnIndex).Trim() & "1").Start.Column
                Else
                    columna = CInt(ColumnIndex)
                End If
                Return New Range(Me, CInt(RowIndex), columna, CInt(RowIndex), columna)
            End Get
        End Property

        Private Shared Function Direccion(celda As Object) As ExcelAddressBase
            If TypeOf celda Is Range Then
                Dim r As Range = celda
                Return New ExcelAddressBase(r.Row, r.Column, r.UltimaFila, r.UltimaColumna)
            End If
            Return New ExcelAddressBase(CStr(celda))
        End Function
    End Class

    Public Class Range
        Private ReadOnly hoja As Worksheet
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Friend ReadOnly UltimaFila As Integer
        Friend ReadOnly UltimaColumna As Integer

        Friend Sub New(hoja As Worksheet, fila As Integer, columna As Integer, ultimaFila As Integer, ultimaColumna As Integer)
            Me.hoja = hoja
            Row = fila
            Column = columna
            Me.UltimaFila = ultimaFila
            Me.UltimaColumna = ultimaColumna
        End Sub

        ' One cell gives its value (a date-formatted number as a Date, as Excel does); several give
        ' a 1-based two-dimensional array. An empty cell gives Nothing.
        Public Property Value As Object
            Get
                If Row = UltimaFila AndAlso Column = UltimaColumna Then Return Celda(Row, Column)
                ' The bounds run from 0, so the array has an extra row and column of Nothing at
                ' index 0, while Excel's array starts at 1 and has exactly the range's size. A 2
                ' by 3 range gives a 3 by 4 array here.
                Dim valores(UltimaFila - Row + 1, UltimaColumna - Column + 1) As Object
                For f As Integer = Row To UltimaFila
                    For c As Integer = Column To UltimaColumna
                        valores(f - Row + 1, c - Column + 1) = Celda(f, c)
                    Next
                Next
                Return valores
            End Get
            Set(valor As Object)
                Value2 = valor
            End Set
        End Property

        ' A two-dimensional array fills the range from its first element; anything else fills every cell.
        Public Property Value2 As Object
            Get
                ' Excel's Value2 gives dates as plain serial numbers, but here it returns Value,
                ' so a date-formatted cell comes back as a Date.
                Return Value
            End Get
            Set(valor As Object)
                Dim tabla As Array = TryCast(valor, Array)
                For f As Integer = Row To UltimaFila
                    For c As Integer = Column To UltimaColumna
                        Dim v As Object = valor
                        If tabla IsNot Nothing AndAlso tabla.Rank = 2 Then
                            Dim i As Integer = tabla.GetLowerBound(0) + f - Row, j As Integer = tabla.GetLowerBound(1) + c - Column
                            v = If(i <= tabla.GetUpperBound(0) AndAlso j <= tabla.GetUpperBound(1), tabla.GetValue(i, j), Nothing)
                        End If
                        hoja.Hoja.Cells(f, c).Value = If(TypeOf v Is DBNull, Nothing, v)
                        If TypeOf v Is Date Then hoja.Hoja.Cells(f, c).Style.Numberformat.Format = "dd/mm/yyyy"
                    Next
                Next
                hoja.Libro.Cambiado()
            End Set
        End Property

        ' Like Ctrl+arrow: from this cell, the last filled cell before an empty one in that
        ' direction (xlUp from an empty cell stops at the first filled one above, or at row 1).
        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Dim f As Integer = Row, c As Integer = Column
                Dim df As Integer = If(Direction = XlDirection.xlUp, -1, If(Direction = XlDirection.xlDown, 1, 0))
                Dim dc As Integer = If(Direction = XlDirection.xlToLeft, -1, If(Direction = XlDirection.xlToRight, 1, 0))
                If Celda(f, c) IsNot Nothing AndAlso Dentro(f + df, c + dc) AndAlso Celda(f + df, c + dc) IsNot Nothing Then
                    Do While Dentro(f + df, c + dc) AndAlso Celda(f + df, c + dc) IsNot Nothing
                        f += df : c += dc
                    Loop
                Else
                    Do While Dentro(f + df, c + dc)
                        f += df : c += dc
                        If Celda(f, c) IsNot Nothing Then Exit Do
                    Loop
                End If
                Return New Range(hoja, f, c, f, c)
            End Get
        End Property

        Private Shared Function Dentro(f As Integer, c As Integer) As Boolean
            Return f >= 1 AndAlso c >= 1 AndAlso f <= ExcelPackage.MaxRows AndAlso c <= ExcelPackage.MaxColumns
        End Function

        Private Function Celda(f As Integer, c As Integer) As Object
            Dim rango As ExcelRange = hoja.Hoja.Cells(f, c)
            Dim v As Object = rango.Value
            If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then Return Nothing
            If TypeOf v Is Double AndAlso EsFecha(rango.Style.Numberformat.NumFmtID, rango.Style.Numberformat.Format) Then Return Date.FromOADate(CDbl(v))
            Return v
        End Function

        Private Shared Function EsFecha(id As Integer, formato As String) As Boolean
            If id >= 14 AndAlso id <= 22 Then Return True
            Dim f As String = If(formato, "").ToLowerInvariant()
            Return f.Contains("yy") OrElse f.Contains("dd") OrElse f.Contains("mmm")
        End Function
    End Class

End Namespace
