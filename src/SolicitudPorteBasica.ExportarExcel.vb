' Exports the transport orders created in a chosen date range to a new visible Excel workbook,
' rewrites the origin, destination and dates of one route and its dependent rows, and filters the
' orders grid from the search boxes. Each database routine opens the connection only when it is
' not already open and closes it before returning. The export fills one object array and writes it
' in a single range assignment, then writes the column headers into row 1. The grid filter joins
' one condition per typed word on the column named by the label above the edited box.
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop
Imports MySqlConnector
Imports Renci.SshNet
Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Dim cnx As New Conexion
        ' The start date is compared against the full timestamp, while the end date is compared
        ' against DATE(c.fecha), so orders from any time on the end day are included.
        Dim deprtmn As String = DateTimePicker4.Value.ToString("yyyy-MM-dd")
        Dim arrvls As String = DateTimePicker5.Value.ToString("yyyy-MM-dd")
        If cnx.isOpen() = False Then
            cnx.abrirConexion()
        End If


        ' GROUP BY on the order header gives one row per order: bultos is the highest package
        ' sequence number over the route's packages and peso is the sum of their weights.
        Dim SQLQuery As String = "SELECT
s.asunto,
c.id_propio,
c.fecha as fecha_solicitud,
c.palabra_clave,
a.agencia,
d.entrega_servicio,
r.Fecha_salida,
CONCAT(e.nombre_direccion, ', ', e.cod_postal, ', ', e.localidad, ', ',e.provincia) as origen,
CONCAT(e1.nombre_direccion, ', ', e1.cod_postal, ', ', e1.localidad, ', ',e1.provincia) as destino,
r.Camion as Tipo_Bulto,
d.transporte,
MAX(b.orden_bulto) as bultos,
sum(b.peso) as peso,
c.clasificacion_envio,
r.Observaciones
FROM prts_cabecera_portes as c
LEFT JOIN prts_datos_porte as d on d.id_porte_cabecera=c.id_propio and d.revision_porte=c.revision_porte
LEFT JOIN prts_ruta as r on r.id_ruta=d.id_ruta
LEFT JOIN agencias_de_transporte as a on a.id_agencia=d.codigo_agencia
LEFT JOIN prts_direcciones_envio as e on e.id_direccionDelegacion=r.Origen
LEFT JOIN prts_direcciones_envio as e1 on e1.id_direccionDelegacion=r.Destino
LEFT JOIN prts_bultos as b on b.id_ruta=r.id_ruta
LEFT JOIN asuntos as s on s.id_asunto=c.id_asunto
WHERE c.fecha >= '" & deprtmn & "' AND DATE(c.fecha)<= '" & arrvls & "'
GROUP BY c.id_porte_cabecera"
        Dim SDA As New MySqlDataAdapter(SQLQuery, cnx.conexion)
        Dim dbDataSet As New DataTable
        Dim bSource As New BindingSource
        dbDataSet.Clear()
        SDA.Fill(dbDataSet)

        cnx.cerrarConexion()

        'FUNCION PARA EXPORTAR A EXCEL
        Dim xlApp As Excel.Application = Nothing
        Dim xlWorkBooks As Excel.Workbooks = Nothing
        Dim xlWorkBook As Excel.Workbook = Nothing
        Dim xlWorkSheet As Excel.Worksheet = Nothing
        Dim xlWorkSheet1 As Excel.Worksheet = Nothing
        Dim xlCells As Excel.Range = Nothing
        'INICIALIZA HOJA DE EXCEL
        xlApp = New Excel.Application
        xlApp.Visible = True
        xlApp.DisplayAlerts = False

        'CREAR NUEVO WORKBOOK
        xlWorkBooks = xlApp.Workbooks
        xlWorkBook = xlWorkBooks.Add
        ' The new workbook's sheet is looked up by the name "Hoja1", so this depends on that being
        ' its default first-sheet name.
        System.Threading.Thread.Sleep(5000)
        xlWorkSheet = xlWorkBook.Sheets("Hoja1")


        ' volcar el datatable en un array
        Dim i, j As Integer

        ' VB bounds are upper indexes, so the array has one more row and column than the table;
        ' the extra cells stay Nothing.
        Dim dataArray(dbDataSet.Rows.Count, dbDataSet.Columns.Count) As Object


        For i = 0 To dbDataSet.Columns.Count - 1
            For j = 0 To dbDataSet.Rows.Count - 1
                ' Cells go to zero-based (row, column), which Excel maps from cell A2 onward,
                ' leaving row 1 for headers.
                dataArray(j, i) = dbDataSet.Rows(j).ItemArray(i)
            Next
        Next

        'Definir rango para poder insertar array
        Dim columnaLetra As String = String.Empty

        columnaLetra = ExcelColName(dbDataSet.Columns.Count)

        ' With 10 rows the range runs from row 2 to row 12, eleven rows, matching the array's row
        ' count; the column letter comes from the column count.
        Dim rango As String = String.Format("A2:{0}{1}", columnaLetra, dbDataSet.Rows.Count + 2)

        'insertar el array en la hoja excel
        xlWorkSheet1 = xlWorkBook.Sheets("Hoja1")
        xlWorkSheet1.Range(rango, Type.Missing).Value2 = dataArray

        'Insertar Columnas del datatable
        Dim columnaStr As Integer = 1
        For Each col As DataColumn In dbDataSet.Columns
            xlWorkSheet.Cells(1, columnaStr).Value2 = col.ColumnName.ToString
            columnaStr = columnaStr + 1
        Next
    End Sub


    ''' <summary>
    ''' Values are read and converted before the Try, so a non-numeric TextBox28 raises before any
    ''' database work. All three updates use the same route id.
    ''' </summary>
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        Dim origen As Long = ComboBox5.SelectedValue
        Dim destino As Long = ComboBox14.SelectedValue
        Dim persona_contacto_origen As Long = ComboBox2.SelectedValue
        Dim persona_contacto_destino As Long = ComboBox13.SelectedValue
        Dim porte As Long = TextBox28.Text
        Dim fecha_salida As String = DateTimePicker2.Value.ToString("yyyy-MM-dd")
        Dim fecha_llegada As String = DateTimePicker1.Value.ToString("yyyy-MM-dd")
        ' cnx here is the form's shared connection, not a local one as in the export handler.
        If cnx.isOpen() = False Then
            cnx.abrirConexion()
        End If
        Dim SQLQuery As String
        Try
        ' Only Yes runs the updates; No or Cancel falls straight to the Finally block.
        If (MsgBox("va a modificar el el origen y destino del porte seleccionado", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes) Then
            SQLQuery = "UPDATE prts_ruta SET empleado_modificar = @empleado_modificar, fecha_modificar = Now(), Origen= @origen, Destino= @destino, Fecha_Salida = @fecha_salida, Fecha_entrada = @fecha_llegada WHERE id_ruta= @porte"
            Using cmd As New MySqlCommand(SQLQuery, cnx.conexion)
                cmd.Parameters.AddWithValue("@empleado_modificar", _auth_id)
                cmd.Parameters.AddWithValue("@origen", origen)
                cmd.Parameters.AddWithValue("@destino", destino)
                cmd.Parameters.AddWithValue("@fecha_salida", fecha_salida)
                cmd.Parameters.AddWithValue("@fecha_llegada", fecha_llegada)
                cmd.Parameters.AddWithValue("@porte", porte)
                cmd.ExecuteNonQuery()
            End Using
            ' The route's element rows are split by odp: the 'Origen' row takes the departure date
            ' and origin address, the 'Destino' row takes the arrival date and destination
            ' address.
            SQLQuery = "UPDATE prts_elementos_ruta SET Fecha_llegada = '" & fecha_salida & "', id_direccionDelegacion= " & origen & ", Persona_contacto= " & IIf(IsNothing(persona_contacto_origen), 0, persona_contacto_origen) & " WHERE id_ruta= " & porte & " AND odp= 'Origen'"
            cnx.manipuladorDatos(SQLQuery)
            SQLQuery = "UPDATE prts_elementos_ruta SET Fecha_llegada = '" & fecha_llegada & "', id_direccionDelegacion= " & destino & ", Persona_contacto= " & IIf(IsNothing(persona_contacto_destino), 0, persona_contacto_destino) & " WHERE id_ruta= " & porte & " AND odp= 'Destino'"
            cnx.manipuladorDatos(SQLQuery)
            ' Packages of the route are re-pointed so their origin and destination agree with the
            ' route.
            SQLQuery = "UPDATE prts_bultos SET origen= " & origen & ", destino= " & destino & " WHERE id_ruta= " & porte
            cnx.manipuladorDatos(SQLQuery)
            cnx.cerrarConexion()
            MsgBox("ha modificado el porte")
            mandar_email_solicitado(1)
        End If
        Finally
            ' Closes the connection when the dialog was declined or an update threw before the
            ' explicit close.
            If cnx.isOpen() Then
                cnx.cerrarConexion()
            End If
        End Try
    End Sub
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        ' The form's default instance receives the user id and permissions before it is shown.
        Certificar_Agencia._auth_id = _auth_id
        Certificar_Agencia._permisos = _permisos
        Certificar_Agencia.Show()
    End Sub

    ''' <summary>
    ''' Builds a DataView filter on column p with one condition per space-separated word, joined
    ''' with AND. For a String column, "ana lopez" gives "p LIKE '%ana%' AND p LIKE '%lopez%'"; two
    ''' spaces in a row produce an empty word whose '%%' matches any non-null value.
    ''' </summary>
    Public Function GetFiltroportes(ByVal dt As DataTable, tb As String, p As String) As DataTable
        Dim palabras() As String = tb.Split(" "c)
        Dim filtro As String = ""
        Dim tipoColumna As Type = dt.Columns(p).DataType

        For Each palabra As String In palabras
            ' Doubling single quotes keeps a quote inside a word from ending the filter literal.
            Dim palabraEscapada As String = palabra.Replace("'", "''")
            Dim condicion As String = ""

            If tipoColumna Is GetType(String) Then
                condicion = p & " LIKE '%" & palabraEscapada & "%'"

            ElseIf tipoColumna Is GetType(UInteger) OrElse tipoColumna Is GetType(Double) OrElse tipoColumna Is GetType(Decimal) Then
                If IsNumeric(palabraEscapada) Then
                    condicion = p & " = " & palabraEscapada
                End If

            ElseIf tipoColumna Is GetType(DateTime) Then
                Dim fechaInput As DateTime
                If DateTime.TryParse(palabraEscapada, fechaInput) Then
                    ' The filter expression syntax takes dates between # marks in month/day/year
                    ' order, regardless of the parsing culture.
                    condicion = p & " = #" & fechaInput.ToString("MM/dd/yyyy") & "#"
                End If
            End If

            If condicion <> "" Then
                If filtro = "" Then
                    filtro = condicion
                Else
                    filtro &= " AND " & condicion
                End If
            End If
        Next
        Dim bs As New BindingSource()
        bs.DataSource = dt
        bs.Filter = filtro
        Return bs.DataSource
    End Function

    Private Sub TextBoxFiltroPorte_TextChanged(sender As TextBox, e As EventArgs) Handles TextBox51.TextChanged, TextBox50.TextChanged, TextBox49.TextChanged, TextBox48.TextChanged, TextBox43.TextChanged, TextBox42.TextChanged, TextBox40.TextChanged, TextBox39.TextChanged, TextBox38.TextChanged
        ' Timer1 stays stopped while any box in TableLayoutPanel1 holds text and is restarted only
        ' when all of them are empty.
        Timer1.Stop()

        Dim contador As Integer = 0
        For Each Caja As Control In TableLayoutPanel1.Controls
            If TypeOf Caja Is TextBox Then
                Dim new1 As TextBox = DirectCast(Caja, TextBox)
                If new1.Text <> "" Then
                    contador += 1
                End If
            End If
        Next
        If contador = 0 Then
            Timer1.Start()
        End If
        ' The header label sits in the cell directly above the edited box, so the box must not be
        ' in row 0.
        Dim row As Integer = TableLayoutPanel1.GetRow(sender) - 1
        Dim column As Integer = TableLayoutPanel1.GetColumn(sender)
        Dim nombre_columna As String = TableLayoutPanel1.GetControlFromPosition(column, row).Text

        Dim tabla As New DataTable
        nombre_columna = TableLayoutPanel1.GetControlFromPosition(column, row).Text
        tabla = tabla_filtro_portes
        ' Only the edited box's text is applied, to the full tabla_filtro_portes table, so filters
        ' from the other boxes are not combined.
        Dim tb_filtro As DataTable = GetFiltroportes(tabla, sender.Text.ToString, nombre_columna)
        DataGridView2.DataSource = tb_filtro

    End Sub
    ''' <summary>
    ''' Returns a comma-separated list that always starts with the given employee and then adds each
    ''' other active member of their group once; employee 7 in a group with 12 gives "7,12".
    ''' </summary>
    Function obtener_grupo_empleados(id_empleado As Integer) As String
        Dim cod_empleados As String = ""
        If cnx.isOpen() = False Then
            cnx.abrirConexion()
        End If
        ' The subquery must return at most one group. An employee with no active group matches
        ' nothing, leaving only themself. Deleted members of the group are not returned.
        Dim SQL As String = "SELECT cod_empleado FROM prts_grupos_solicitantes WHERE f_eliminar IS NULL AND grupo = (SELECT grupo FROM prts_grupos_solicitantes WHERE f_eliminar IS NULL AND cod_empleado = " & id_empleado & ");"
        Dim dataTable As New DataTable
        Dim DatAdapter As New MySqlDataAdapter(SQL, cnx.conexion)
        dataTable.Clear()
        DatAdapter.Fill(dataTable)
        Dim p As New List(Of String)

        p.Add(id_empleado)

        For Each item In dataTable.Rows
            ' Codes are compared as strings, so the employee's own code, already added, is skipped
            ' when the query returns it.
            If Not p.Contains(item("cod_empleado").ToString()) Then
                p.Add(item("cod_empleado").ToString())
            End If
        Next
        cod_empleados = String.Join(",", p)

        cnx.cerrarConexion()
        Return cod_empleados
    End Function

End Class
