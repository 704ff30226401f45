' Reconciles a carrier's invoice with the company's own shipment records for the same carrier.
' Invoice lines are read row by row from an Excel sheet into prts_facturas_agencias, or reloaded
' if already stored, and shown in DataGridView2 from table4_0. The shipments of a date range come
' into DataGridView1 from table3_0. cruzar_portes pairs rows of the two grids by shipment number
' or by subject plus date and snapshots both grids into tabla_cruzada_m and tabla_cruzada_a, which
' every filter button requires first. casar_factura then writes the pairs back to both database
' tables, and the Integer fields act as toggle flags for the button groups.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports MySqlConnector
Public Class Certificar_Agencia
    ''' <summary>
    ''' Pasted unquoted into the INSERT and UPDATE statements as the employee value, so it must hold
    ''' a plain number before any invoice is loaded or married.
    ''' </summary>
    Public _auth_id As String
    Public _permisos As ArrayList
    ''' <summary>
    ''' Bound as the DataSource of ComboBox1, so it must live as long as the form; ValueMember gives
    ''' the agency id used in every query.
    ''' </summary>
    Dim tabla01 As New DataTable
    ''' <summary>
    ''' Holds the subject and classification summary that resumen_analitica shows in DataGridView3.
    ''' </summary>
    Dim table1_0 As New DataTable
    ''' <summary>
    ''' Shipment rows exactly as read from the database. Grids only ever get copies of it, so the
    ''' marks cruzar_portes writes into the grid never reach this table, and rebinding a copy
    ''' restores the state from before crossing.
    ''' </summary>
    Dim table3_0 As New DataTable
    ''' <summary>
    ''' Carrier invoice lines as read from the database; like table3_0, grids get copies, so it
    ''' keeps the state from before crossing.
    ''' </summary>
    Dim table4_0 As New DataTable

    ''' <summary>
    ''' Snapshots of both grids taken after a crossing, with every column as String. An empty table
    ''' means no crossing has been done since the last reload, which both filter methods check
    ''' before they run.
    ''' </summary>
    Dim tabla_cruzada_m As New DataTable
    Dim tabla_cruzada_a As New DataTable

    Private bt_total_portes As Integer = 0 'boton de totales de portes welveren
    Private bt_portes_casados As Integer = 0 'boton de portes casados de portes welveren
    Private bt_portes_sin_casar As Integer = 0 'boton de portes sin casar de portes welveren
    ''' <summary>
    ''' Values used by filtrado_cruce: 0 no filter button on, 1 all rows, 2 matched rows only, 3
    ''' unmatched rows only.
    ''' </summary>
    Private bt_pulsado As Integer = 0 'boton que se ha pulsado de los botones de portes welveren

    ''' <summary>
    ''' These three flags are joined as "porte_asunto_fecha" into the key that cruzar_portes reads.
    ''' The button handlers keep subject and date set together, so the buttons can only produce
    ''' "1_0_0", "0_1_1" or "0_0_0".
    ''' </summary>
    Private bt_cruzar_n_porte As Integer = 0
    Private bt_cruzar_n_asunto As Integer = 0
    Private bt_cruzar_fecha As Integer = 0

    ''' <summary>
    ''' 1 while Button25 hides married shipments, 0 while all are shown; read by
    ''' filtrado_ocultar_casados_solvirel.
    ''' </summary>
    Private bt_ocultar_casados As Integer = 0

    Private Sub Certificar_Agencia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fills the carrier list when the form opens; every other query takes the agency from this
        ' combo.
        cargaAgenciastr(ComboBox1, tabla01)
    End Sub
    ''' <summary>
    ''' Loads every carrier ordered by name into tbl and binds it to the given combo, showing the
    ''' name and returning id_agencia as SelectedValue.
    ''' </summary>
    Private Sub cargaAgenciastr(sender As ComboBox, tbl As DataTable)
        Dim CONN As New Conexion
        If Not CONN.isOpen Then CONN.abrirConexion()
        Dim query As String = "SELECT id_agencia, agencia FROM agencias_de_transporte ORDER BY agencia"
        Dim da As New MySqlDataAdapter(query, CONN.conexion)
        ' Fill appends to existing rows, so the table is emptied first to keep a repeated call
        ' from listing each carrier twice.
        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = "agencia"
        sender.ValueMember = "id_agencia"
        CONN.cerrarConexion()
    End Sub
    ''' <summary>
    ''' Imports a new invoice. An invoice number already stored for the chosen carrier is refused,
    ''' so the same file cannot be inserted twice under that number.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'Recupera la información de la agencia y la guarda en la BBDD
        Dim num_factura_mirar As String = IIf(TextBox1.Text = "", "#", TextBox1.Text)
        ' -1 stands for no carrier chosen and is rejected just below.
        Dim id_agencia As Integer = IIf(ComboBox1.Text = "", -1, ComboBox1.SelectedValue)
        If num_factura_mirar = "#" Or id_agencia = -1 Then
            MsgBox("Falta agencia o número de factura")
            Exit Sub
        End If
        ' 0 means no stored line has this invoice number for this carrier.
        Dim existe_factura As Integer = GetExisteFactura(num_factura_mirar, id_agencia)
        If existe_factura = 0 Then
            'lanza el método para abrir el archivo de la agencia
            Call leer_Archivo_certificacion_norravex_para_casar_unicos(1, num_factura_mirar, id_agencia)
        Else
            MsgBox("La factura ya existe en base de datos")
        End If
    End Sub
    ''' <summary>
    ''' With opcion 1 the Excel sheet is read and each row inserted as a line of the given invoice;
    ''' any other value (Button24 passes 2) skips the import. In every case where the file dialog is
    ''' not cancelled, the stored lines of that invoice and carrier are then queried into table4_0,
    ''' copied into DataGridView2 and totalled into TextBox6, Excel is closed and both cross tables
    ''' are emptied. The return value is table4_0.
    ''' </summary>
    Public Function leer_Archivo_certificacion_norravex_para_casar_unicos(opcion As Integer, factura As String, agencia As Integer) As DataTable
        Dim CONN As New Conexion
        'extrae los datos del excel
        'PRIMERO EL ARCHIVO PARA DESPUES CASAR
        Dim APP, libro, hoja As Object

        ' This is the first sheet row to read, and the loop includes both ends. An empty box gives
        ' 1, the sheet's first row.
        Dim linea_inicio As Integer = IIf(TextBox17.Text = "", 1, TextBox17.Text)
        ' Set from the sheet once it is opened; it is the last row the loop reads.
        Dim linea_fin As Integer
        Dim n_porte, asunto, fecha_salida, origen, importe As String
        If opcion = 1 Then
            ' Each box holds a single column letter (MaxLength 1), so only columns A to Z can be
            ' used. "#" marks a box left empty, whose value is stored as NULL.
            Dim lin_prt As String = IIf(TextBox2.Text = "", "#", TextBox2.Text)
            Dim lin_fch_sal As String = IIf(TextBox4.Text = "", "#", TextBox4.Text)
            ' The column in TextBox3 fills asunto and the one in TextBox5 fills importe, as the
            ' reads inside the loop show.
            Dim lin_n_fact As String = IIf(TextBox3.Text = "", "#", TextBox3.Text)
            Dim lin_fch_fct As String = IIf(TextBox5.Text = "", "#", TextBox5.Text)
            Dim lin_origen As String = IIf(TextBox18.Text = "", "#", TextBox18.Text)
            ' The invoice date chosen in DateTimePicker3, written as fecha_factura_agencia on
            ' every inserted line in the yyyy-MM-dd form MySQL accepts.
            Dim fecha_casar As String = Format(DateTime.Parse(DateTimePicker3.Value.ToShortDateString), "yyyy-MM-dd")

            'abre el Excel como un objeto
            APP = CreateObject("Excel.Application")

            'abre una ventana de diálogo para seleccionar el archivo
            With OpenFileDialog1
                If .ShowDialog() <> DialogResult.OK Then
                    APP.Quit()
                    Return table4_0
                End If
            End With
            Dim archivo As String = OpenFileDialog1.FileName

            ' A failure while reading is shown, and Excel is still closed below.
            Try
                ' Opened read-only with the password argument empty, so the chosen workbook itself
                ' is not changed by the import.
                libro = APP.Workbooks.Open(archivo, True, True, , "")
                ' The sheet must be named Hoja1; any other name raises an error that the Catch
                ' below shows, and nothing is inserted.
                hoja = libro.Worksheets("Hoja1")
                ' The last row is found by jumping up from B60000 to the last filled cell of
                ' column B, whatever columns are mapped. Example: B filled through row 250 with a
                ' start row of 2 reads rows 2 to 250, 249 inserts; rows past 60000 are never
                ' reached.
                linea_fin = hoja.Range("B60000").End(Excel.XlDirection.xlUp).Row
                For fila As Integer = linea_inicio To linea_fin
                    ' A field becomes "#" when its column box was empty or its cell is empty; "#"
                    ' later turns into SQL NULL. A cell whose own text is "#" is also stored as
                    ' NULL.
                    n_porte = If(lin_prt = "#" OrElse IsNothing(hoja.Cells(fila, lin_prt).Value), "#", hoja.Cells(fila, lin_prt).Value)
                    ' An empty date cell is stored as NULL. A date that does not parse stops the loop,
                    ' and the rows inserted before it stay in the table.
                    fecha_salida = If(lin_fch_sal = "#" OrElse IsNothing(hoja.Cells(fila, lin_fch_sal).Value), "#", Format(DateTime.Parse(hoja.Cells(fila, lin_fch_sal).Value), "yyyy-MM-dd"))
                    ' Dashes become slashes, so "12-345" is stored as "12/345"; cruzar_portes
                    ' compares subjects in that stored form.
                    asunto = If(lin_n_fact = "#" OrElse IsNothing(hoja.Cells(fila, lin_n_fact).Value), "#", hoja.Cells(fila, lin_n_fact).Value.ToString().Replace("-", "/"))
                    ' The amount is kept as read; its decimal comma is turned into a dot only when
                    ' the INSERT is built.
                    importe = If(lin_fch_fct = "#" OrElse IsNothing(hoja.Cells(fila, lin_fch_fct).Value), "#", hoja.Cells(fila, lin_fch_fct).Value)
                    origen = If(lin_origen = "#" OrElse IsNothing(hoja.Cells(fila, lin_origen).Value), "#", hoja.Cells(fila, lin_origen).Value)

                    ' The connection is opened and closed once per sheet row, so a failure
                    ' mid-loop leaves it closed by the Catch below.
                    If Not CONN.isOpen Then CONN.abrirConexion()
                    'insertar en prts_facturas_agencias (una por una)
                    Dim query As String = "INSERT INTO prts_facturas_agencias (porte_agencia, fecha_agencia, asunto_agencia, base_imp_agencia, origen_agencia, num_factura_agencia, fecha_factura_agencia, 
empleado_registrar, fecha_registrar, archivo_excel, num_linea_excel, agencia) VALUES (" & IIf(n_porte = "#", "Null", "'" & MySqlHelper.EscapeString(n_porte) & "'") & ", " & IIf(fecha_salida = "#", "Null", "'" & fecha_salida & "'") & ",
" & IIf(asunto = "#", "Null", "'" & MySqlHelper.EscapeString(asunto) & "'") & ", " & IIf(importe = "#", "Null", "'" & MySqlHelper.EscapeString(importe.Replace(",", ".")) & "'") & ", " & IIf(origen = "#", "Null", "'" & MySqlHelper.EscapeString(origen) & "'") & ", 
'" & MySqlHelper.EscapeString(factura) & "', '" & fecha_casar & "', " & _auth_id & ", Now(), '" & MySqlHelper.EscapeString(archivo) & "', " & fila & ", " & agencia & ")"
                    CONN.manipuladorDatos(query)
                    CONN.cerrarConexion()
                Next
            Catch ex As Exception
                ' Rows inserted before the failure are already committed one by one, so the report
                ' below still shows them.
                MsgBox("Error: " & ex.Message)
                CONN.cerrarConexion()
            End Try
        End If

        'INFORME
        If Not CONN.isOpen Then CONN.abrirConexion()
        ' id_porte starts as an empty string in every row; cruzar_portes writes the matched
        ' shipment number there, and the filters tell matched from unmatched lines by it.
        Dim informe As String = "SELECT
	fa.id_linea_factura_agencia as id,
	fa.porte_agencia as num_porte,
	fa.asunto_agencia as asunto,
    fa.fecha_agencia as fecha_porte,
    fa.base_imp_agencia as importe,
    fa.num_factura_agencia as num_factura,
    fa.fecha_factura_agencia as fecha_factura,
    fa.origen_agencia,
    '' as id_porte
    FROM prts_facturas_agencias AS fa 
	WHERE fa.num_factura_agencia = '" & MySqlHelper.EscapeString(factura) & "' AND fa.agencia = " & agencia
        Dim direccion As String = CONN.conectionString
        Dim da As New MySqlDataAdapter
        Dim bs As New BindingSource
        da = New MySqlDataAdapter(informe, direccion)
        Dim cmdb As New MySqlCommandBuilder(da)
        ' Reset drops the columns as well as the rows, so the schema always comes from this query;
        ' the invariant culture keeps parsing and filtering independent of the user's regional
        ' settings.
        table4_0.Reset()
        table4_0.Locale = System.Globalization.CultureInfo.InvariantCulture
        da.Fill(table4_0)
        bs.DataSource = table4_0
        ' The grid receives a row-by-row copy, so marks made while crossing stay out of table4_0.
        Dim tableDestination As DataTable = table4_0.Clone()
        Dim casados() As DataRow = table4_0.Select()
        Dim r As DataRow
        For Each r In casados
            tableDestination.ImportRow(r)
        Next
        DataGridView2.DataSource = tableDestination
        CONN.cerrarConexion()
        ' Each name here must match an alias of the query above, or the lookup fails at run time.
        DataGridView2.Columns("id").Visible = True
        DataGridView2.Columns("num_porte").Visible = True
        DataGridView2.Columns("asunto").Visible = True
        DataGridView2.Columns("fecha_porte").Visible = True
        DataGridView2.Columns("importe").Visible = True
        DataGridView2.Columns("num_factura").Visible = True
        DataGridView2.Columns("fecha_factura").Visible = True
        DataGridView2.Columns("origen_agencia").Visible = True
        DataGridView2.Columns("id_porte").Visible = True

        DataGridView2.Columns("id").Width = 50
        DataGridView2.Columns("num_porte").Width = 75
        DataGridView2.Columns("asunto").Width = 75
        DataGridView2.Columns("fecha_porte").Width = 75
        DataGridView2.Columns("importe").Width = 75
        DataGridView2.Columns("num_factura").Width = 75
        DataGridView2.Columns("fecha_factura").Width = 75
        DataGridView2.Columns("origen_agencia").Width = 150
        DataGridView2.Columns("id_porte").Width = 75

        DataGridView2.AllowUserToAddRows = False
        DataGridView2.RowHeadersVisible = False
        Dim importe_total_agencia As Decimal
        ' Column 4 is importe; NULL amounts count as 0. Example: 10.50, NULL and 4.25 give 14.75.
        For Each fila As DataGridViewRow In DataGridView2.Rows
            importe_total_agencia += IIf(IsDBNull(fila.Cells(4).Value), 0, fila.Cells(4).Value)
        Next
        ' cruzar_portes later reads the total back by splitting this text on its space, so the
        ' "number €" shape must be kept.
        TextBox6.Text = Format(Decimal.Parse(importe_total_agencia), "N") & " €"

        ' The workbook is closed without saving; on option 2 neither Excel object was created, so
        ' both checks skip.
        If libro IsNot Nothing Then libro.Close(False)
        If APP IsNot Nothing Then APP.Quit()
        hoja = Nothing
        libro = Nothing
        APP = Nothing
        ' Reloading the invoice empties the snapshots, so the filter buttons demand a fresh
        ' crossing against the new lines.
        tabla_cruzada_m.Clear()
        tabla_cruzada_a.Clear()

        Return table4_0
    End Function
    ''' <summary>
    ''' Returns 1 when the summed line ids of this invoice and carrier are above 0, else 0. The
    ''' GROUP BY yields no row at all when no line matches, which gives 0 through the HasRows
    ''' branch.
    ''' </summary>
    Private Function GetExisteFactura(factura As String, agencia As Integer)
        'Recupera la información de la agencia y la guarda en la BBDD
        Dim conn As New Conexion()
        Dim reader As MySqlDataReader
        Dim existe_factura As Integer = 0

        'CONEXION para recoger las delegaciones
        If Not conn.isOpen Then conn.abrirConexion()
        Dim query As String = "SELECT 
    SUM(fa.id_linea_factura_agencia) as cuenta
FROM prts_facturas_agencias AS fa 
	WHERE fa.num_factura_agencia = '" & MySqlHelper.EscapeString(factura) & "' AND fa.agencia = " & agencia & "
    GROUP BY fa.num_factura_agencia, fa.agencia"
        reader = conn.consulta(query)
        If reader.HasRows = False Then
            reader.Close()
            conn.cerrarConexion()
        Else
            While reader.Read()
                If reader.Item("cuenta") > 0 Then
                    existe_factura = 1
                End If
            End While
            reader.Close()
            conn.cerrarConexion()
        End If
        Return existe_factura
    End Function
    ''' <summary>
    ''' Reloads an invoice already stored for the chosen carrier without opening any file; an
    ''' unknown number is refused.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Dim num_factura_mirar As String = IIf(TextBox1.Text = "", "#", TextBox1.Text)
        Dim id_agencia As Integer = ComboBox1.SelectedValue
        If num_factura_mirar = "#" Or id_agencia = -1 Then
            MsgBox("Falta agencia o número de factura")
            Exit Sub
        End If

        Dim existe_factura As Integer = GetExisteFactura(num_factura_mirar, id_agencia)
        If existe_factura = 1 Then
            'lanza el método para recuperar la factura de la agencia
            Call leer_Archivo_certificacion_norravex_para_casar_unicos(2, num_factura_mirar, id_agencia)
        Else
            MsgBox("La factura no existe en base de datos")
        End If
    End Sub

    ''' <summary>
    ''' Loads into table3_0 the own shipments of one carrier whose request date falls in the
    ''' DateTimePicker1 to DateTimePicker2 range, copies them into DataGridView1, empties the cross
    ''' tables and paints rows already married lime. The lower bound compares the full datetime with
    ''' midnight of the first day; the upper bound truncates with DATE(), so every time on the last
    ''' day is included.
    ''' </summary>
    Private Function recuperar_portes_periodo(agencia As Integer) As DataTable
        DataGridView1.DataSource = Nothing
        Dim CONN As New Conexion
        Dim fecha_uno, fecha_dos As String
        fecha_uno = DateTimePicker1.Value.ToString("yyyy-MM-dd")
        fecha_dos = DateTimePicker2.Value.ToString("yyyy-MM-dd")
        If Not CONN.isOpen Then CONN.abrirConexion()
        ' id_agencia and importe start empty and are filled by cruzar_portes with the matched
        ' carrier line id and amount. Grouping by shipment collapses the package join:
        ' MAX(orden_bulto) gives the package count and sum(peso) the weight. The column order
        ' matters, since the crossing and the colouring read cells 0, 1, 2, 3, 16 and 17 by
        ' position.
        Dim query As String = "SELECT
'' as id_agencia,
c.id_propio as num_porte,
s.asunto,
r.Fecha_salida,
a.agencia,
c.palabra_clave,
d.entrega_servicio,
c.fecha as fecha_solicitud,
CONCAT(e.nombre_direccion, ', ', e.cod_postal, ', ', e.localidad, ', ',e.provincia) as origen,
CONCAT(e1.nombre_direccion, ', ', e1.cod_postal, ', ', e1.localidad, ', ',e1.provincia) as destino,
r.Camion as Tipo_Bulto,
d.transporte,
MAX(b.orden_bulto) as bultos,
sum(b.peso) as peso,
c.clasificacion_envio,
r.Observaciones,
'' as importe,
c.casado
FROM prts_cabecera_portes as c
LEFT JOIN prts_datos_porte as d on d.id_porte_cabecera=c.id_propio and d.revision_porte=c.revision_porte
LEFT JOIN prts_ruta as r on r.id_ruta=d.id_ruta
LEFT JOIN agencias_de_transporte as a on a.id_agencia=d.codigo_agencia
LEFT JOIN prts_direcciones_envio as e on e.id_direccionDelegacion=r.Origen
LEFT JOIN prts_direcciones_envio as e1 on e1.id_direccionDelegacion=r.Destino
LEFT JOIN prts_bultos as b on b.id_ruta=r.id_ruta
LEFT JOIN asuntos as s on s.id_asunto=c.id_asunto
WHERE c.fecha >= '" & fecha_uno & "' AND DATE(c.fecha)<= '" & fecha_dos & "' AND d.codigo_agencia = " & agencia & "
GROUP BY c.id_porte_cabecera"
        Dim direccion As String = CONN.conectionString
        Dim da As New MySqlDataAdapter
        Dim bs As New BindingSource
        da = New MySqlDataAdapter(query, direccion)
        Dim cmdb As New MySqlCommandBuilder(da)
        ' Same Reset, invariant culture and copy steps as for the carrier side, so table3_0 keeps
        ' the uncrossed state.
        table3_0.Reset()
        table3_0.Locale = System.Globalization.CultureInfo.InvariantCulture
        da.Fill(table3_0)
        bs.DataSource = table3_0
        Dim tableDestination As DataTable = table3_0.Clone()
        Dim casados() As DataRow = table3_0.Select()
        Dim r As DataRow
        For Each r In casados
            tableDestination.ImportRow(r)
        Next
        DataGridView1.DataSource = tableDestination
        CONN.cerrarConexion()
        DataGridView1.Columns("id_agencia").Visible = True
        DataGridView1.Columns("num_porte").Visible = True
        DataGridView1.Columns("asunto").Visible = True
        DataGridView1.Columns("Fecha_salida").Visible = True
        DataGridView1.Columns("agencia").Visible = False
        DataGridView1.Columns("entrega_servicio").Visible = True
        DataGridView1.Columns("palabra_clave").Visible = True
        DataGridView1.Columns("fecha_solicitud").Visible = True
        DataGridView1.Columns("origen").Visible = True
        DataGridView1.Columns("destino").Visible = True
        DataGridView1.Columns("Tipo_Bulto").Visible = True
        DataGridView1.Columns("transporte").Visible = True
        DataGridView1.Columns("bultos").Visible = True
        DataGridView1.Columns("peso").Visible = True
        DataGridView1.Columns("clasificacion_envio").Visible = True
        DataGridView1.Columns("Observaciones").Visible = True
        DataGridView1.Columns("importe").Visible = True
        DataGridView1.Columns("casado").Visible = True

        DataGridView1.Columns("id_agencia").Width = 75
        DataGridView1.Columns("num_porte").Width = 75
        DataGridView1.Columns("asunto").Width = 75
        DataGridView1.Columns("Fecha_salida").Width = 75
        DataGridView1.Columns("agencia").Width = 75
        DataGridView1.Columns("entrega_servicio").Width = 50
        DataGridView1.Columns("palabra_clave").Width = 150
        DataGridView1.Columns("fecha_solicitud").Width = 75
        DataGridView1.Columns("origen").Width = 125
        DataGridView1.Columns("destino").Width = 125
        DataGridView1.Columns("Tipo_Bulto").Width = 50
        DataGridView1.Columns("transporte").Width = 75
        DataGridView1.Columns("bultos").Width = 50
        DataGridView1.Columns("peso").Width = 50
        DataGridView1.Columns("clasificacion_envio").Width = 75
        DataGridView1.Columns("Observaciones").Width = 250
        DataGridView1.Columns("importe").Width = 75
        DataGridView1.Columns("casado").Width = 75

        DataGridView1.AllowUserToAddRows = False
        DataGridView1.RowHeadersVisible = False

        'limpia las tablas de cruzar
        tabla_cruzada_m.Clear()
        tabla_cruzada_a.Clear()

        ' Cell 17 is casado; only a value of 1 paints the row.
        For Each row As DataGridViewRow In DataGridView1.Rows 'para poner en verde si está casado
            If IsDBNull(row.Cells(17).Value) Then 'sin esto da error
            ElseIf row.Cells(17).Value = 1 Then
                row.DefaultCellStyle.BackColor = Color.Lime
            End If
        Next
        Return table3_0
    End Function
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        'Muestra los portes entre las fechas que ha especificado el usuario
        Dim id_agencia As Integer = IIf(ComboBox1.Text = "", -1, ComboBox1.SelectedValue)
        ' Only the carrier is needed here; the date range always has a value.
        If id_agencia = -1 Then
            MsgBox("Falta agencia o número de factura")
            Exit Sub
        End If
        recuperar_portes_periodo(id_agencia)
    End Sub

    ''' <summary>
    ''' Rebinds fresh copies of table3_0 and table4_0, then for each shipment scans the carrier
    ''' lines in order and takes the first free line that meets the chosen criterion. A match copies
    ''' the line id and amount into the shipment row and the shipment number into the line's
    ''' id_porte, so each line pairs with at most one shipment and each shipment with at most one
    ''' line. It then counts totals and amounts into the text boxes and snapshots both grids for the
    ''' filters.
    ''' </summary>
    Public Function cruzar_portes(prts As String, asnt As Integer, fch As String)
        DataGridView1.DataSource = Nothing
        DataGridView2.DataSource = Nothing
        Dim cruz_m_porte As Integer
        Dim cruz_m_asunto, cruz_m_fecha As String
        Dim c_porte_mirar_a As String = "#"
        Dim c_a_mirar_a As String = "#"
        Dim f_mirar_a As String = "#"
        Dim suma_imp_agencia_totales As Decimal = 0

        ' Example: with only the shipment-number button on, the key is "1_0_0"; the subject button
        ' also sets the date flag, giving "0_1_1". Any other key matches nothing, and the method
        ' then only recounts.
        Dim x_cruz As String = prts & "_" & asnt & "_" & fch

        Dim total_portes_m, total_portes_a, portes_casados As Decimal
        total_portes_m = 0
        total_portes_a = 0
        portes_casados = 0

        Dim salto_de_linea As Integer = 0

        ' Starting from the stored tables wipes the marks of any earlier crossing before this run.
        Dim tableDestination_m As DataTable = table3_0.Clone()
        Dim casados_m() As DataRow = table3_0.Select()
        Dim r_m As DataRow
        For Each r_m In casados_m
            tableDestination_m.ImportRow(r_m)
        Next
        DataGridView1.DataSource = tableDestination_m
        Dim tableDestination_a As DataTable = table4_0.Clone()
        Dim casados_a() As DataRow = table4_0.Select()
        Dim r_a As DataRow
        For Each r_a In casados_a
            tableDestination_a.ImportRow(r_a)
        Next
        DataGridView2.DataSource = tableDestination_a

        For Each fila_m As DataGridViewRow In DataGridView1.Rows
            ' Column 1 is the shipment number, read as an Integer.
            cruz_m_porte = fila_m.Cells(1).Value 'linea_porte
            ' A shipment without subject or route date has "" there, which no carrier line matches.
            cruz_m_asunto = If(IsDBNull(fila_m.Cells(2).Value), "", fila_m.Cells(2).Value)
            ' Both sides are compared as text, so a date matches only when its cell renders the
            ' same way in both grids.
            cruz_m_fecha = If(IsDBNull(fila_m.Cells(3).Value), "", fila_m.Cells(3).Value)

            For Each fila_a As DataGridViewRow In DataGridView2.Rows
                'recupera solo la parte importante
                ' An empty cell gives "#", so no value of the line before is kept.
                c_porte_mirar_a = If(IsDBNull(fila_a.Cells(1).Value), "#", fila_a.Cells(1).Value)
                c_a_mirar_a = If(IsDBNull(fila_a.Cells(2).Value), "#", fila_a.Cells(2).Value)
                f_mirar_a = If(IsDBNull(fila_a.Cells(3).Value), "#", fila_a.Cells(3).Value)

                If x_cruz = "1_0_0" Then '(Por Nº Porte)
                    ' Compared as text: shipment 1234 matches a line holding "1234" but not
                    ' "01234".
                    If cruz_m_porte.ToString = c_porte_mirar_a.ToString() Then
                        ' An empty id_porte means the line is still free; filling it below keeps
                        ' later shipments from taking it.
                        If fila_a.Cells(8).Value = "" Then
                            fila_m.Cells(0).Value = fila_a.Cells(0).Value
                            fila_m.Cells(16).Value = fila_a.Cells(4).Value
                            fila_m.DefaultCellStyle.BackColor = Color.PaleGreen
                            'pone el número de porte con color verde en la tabla de la derecha
                            fila_a.Cells(8).Value = fila_m.Cells(1).Value
                            fila_a.DefaultCellStyle.BackColor = Color.PaleGreen
                            ' Exit For ends the scan of carrier lines, so the shipment keeps its
                            ' first match and the outer loop moves on.
                            salto_de_linea = 1
                            If salto_de_linea = 1 Then
                                salto_de_linea = 0
                                Exit For
                            End If
                        End If
                    End If
                ElseIf x_cruz = "0_1_1" Then '(Por Asunto + Fecha)
                    ' Subject and date must both be equal; either one alone is not a match.
                    If cruz_m_asunto.ToString = c_a_mirar_a.ToString() And cruz_m_fecha.ToString = f_mirar_a.ToString() Then
                        If fila_a.Cells(8).Value = "" Then
                            fila_m.Cells(0).Value = fila_a.Cells(0).Value
                            fila_m.Cells(16).Value = fila_a.Cells(4).Value
                            fila_m.DefaultCellStyle.BackColor = Color.PaleGreen
                            'pone el número de porte con color verde en la tabla de la derecha
                            fila_a.Cells(8).Value = fila_m.Cells(1).Value
                            fila_a.DefaultCellStyle.BackColor = Color.PaleGreen
                            salto_de_linea = 1
                            If salto_de_linea = 1 Then
                                salto_de_linea = 0
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next
        Next

        ' A shipment counts as matched when its id_agencia cell is no longer empty. Because
        ' pairing is one-to-one, the same count serves as the matched total of both sides.
        For Each fila_m As DataGridViewRow In DataGridView1.Rows
            total_portes_m = total_portes_m + 1
            If fila_m.Cells(0).Value <> "" Then
                portes_casados = portes_casados + 1
            End If
        Next
        For Each fila_a As DataGridViewRow In DataGridView2.Rows
            total_portes_a = total_portes_a + 1
            If fila_a.Cells(8).Value <> "" Then
                If Not IsDBNull(fila_a.Cells(4).Value) Then
                    ' Only matched lines with an amount add to the matched total.
                    suma_imp_agencia_totales = Decimal.Parse(suma_imp_agencia_totales) + Decimal.Parse(fila_a.Cells(4).Value)
                End If
            End If
        Next
        TextBox7.Text = Format(Decimal.Parse(total_portes_m), "N") 'portes welveren con formato
        TextBox8.Text = Format(Decimal.Parse(portes_casados), "N") 'portes welveren casados con formato
        TextBox9.Text = Format(Decimal.Parse(total_portes_m - portes_casados), "N") 'portes welveren sin casar con formato
        TextBox12.Text = Format(Decimal.Parse(total_portes_a), "N") 'portes agencia con formato
        TextBox13.Text = Format(Decimal.Parse(portes_casados), "N") 'portes agencia casados con formato
        TextBox14.Text = Format(Decimal.Parse(total_portes_a - portes_casados), "N") 'portes agencia sin casar con formato
        TextBox19.Text = Format(Decimal.Parse(suma_imp_agencia_totales), "N") & " €"
        ' Pending amount is the invoice total shown in TextBox6 minus the matched total. Example:
        ' a total of 1250.00 and matched lines worth 1000.00 leave 250.00 €.
        TextBox20.Text = Format(Decimal.Parse(TextBox6.Text.ToString().Split(" ")(0)) - Decimal.Parse(suma_imp_agencia_totales), "N") & " €" 'IMPORTE PENDIENTE LEER FACTURA (Total portes Agencia leer factura - importe casado)

        'modifica las tablas de la derecha para cruzarlas
        tabla_cruzada_m = convertir_dtg_to_dt(DataGridView1)
        tabla_cruzada_a = convertir_dtg_to_dt(DataGridView2)

    End Function
    ''' <summary>
    ''' Crossing needs rows on both sides and at least one criterion switched on.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        If DataGridView1.Rows.Count = 0 Or DataGridView2.Rows.Count = 0 Then
            MsgBox("No hay datos para cruzar")
        ElseIf bt_cruzar_n_porte = 0 And bt_cruzar_n_asunto = 0 And bt_cruzar_fecha = 0 Then
            MsgBox("Seleccione un criterio para cruzar los datos")
        Else
            ' The Integer flags are converted to the String parameters, so 1 becomes "1" in the
            ' key.
            Call cruzar_portes(bt_cruzar_n_porte, bt_cruzar_n_asunto, bt_cruzar_fecha)
        End If

    End Sub
    ''' <summary>
    ''' Copies every visible grid row into a new table with one String column per grid column name.
    ''' Empty text becomes DBNull, so a free carrier line with id_porte "" ends up NULL and the IS
    ''' NULL filter finds it. Returns Nothing only for a missing grid.
    ''' </summary>
    Private Function convertir_dtg_to_dt(dtg As DataGridView) As DataTable
        If dtg Is Nothing Then
            Return Nothing
        End If

        Dim datos As New DataTable

        ' Crear Columnas
        For Each columna As DataGridViewColumn In dtg.Columns
            Dim columnaDT As New DataColumn(columna.Name, GetType(String))
            datos.Columns.Add(columnaDT)
        Next

        'añadir filas
        For Each fila As DataGridViewRow In dtg.Rows
            Dim row As DataRow
            row = datos.NewRow()
            For Each celda As DataGridViewColumn In dtg.Columns
                Dim value As String = fila.Cells(celda.Name).Value.ToString()
                If value Is Nothing OrElse value = "" Then
                    row(celda.Name) = DBNull.Value
                Else
                    row(celda.Name) = value
                End If
            Next
            datos.Rows.Add(row)
        Next
        Return datos
    End Function
    ''' <summary>
    ''' Returns a new table with the source's columns holding only the rows that pass selectFilter.
    ''' A Nothing or empty filter lets every row through, which is how the unfiltered cases show
    ''' everything.
    ''' </summary>
    Private Function seleccionarDentroTabla(ByVal selectFilter As String, ByVal sourceDataTable As DataTable) As DataTable

        'Clone copies only the schema of a DataTable--the columns, not the rows.
        Dim tableDestination As DataTable = sourceDataTable.Clone()
        Dim foundDataRows() As DataRow = sourceDataTable.Select(selectFilter)
        Dim foundRow As DataRow

        For Each foundRow In foundDataRows
            tableDestination.ImportRow(foundRow)
        Next

        Return tableDestination
    End Function
    ''' <summary>
    ''' Buttons 12, 13 and 14 behave as one group: turning one on sets bt_pulsado, filters,
    ''' highlights it and switches the other two off; pressing it again sets bt_pulsado back to 0.
    ''' </summary>
    Private Sub Button12_Click(sender As Button, e As EventArgs) Handles Button12.Click
        'Pulsa el botón para ver todos los portes
        If bt_total_portes = 0 Then
            bt_pulsado = 1 'se ha pulsado el botón de totales
            ' The filter only reads bt_pulsado, which is already set, so the colour flags can be
            ' updated afterwards.
            Call filtrado_cruce()
            sender.BackColor = Color.PaleGreen
            sender.ForeColor = SystemColors.ControlText
            bt_total_portes = 1
            'Cambiar el color de los demás botones y cambiar los botones_A
            Button13.BackColor = SystemColors.Control
            Button13.ForeColor = SystemColors.ControlText
            bt_portes_casados = 0
            Button14.BackColor = SystemColors.Control
            Button14.ForeColor = SystemColors.ControlText
            bt_portes_sin_casar = 0
        ElseIf bt_total_portes = 1 Then
            bt_pulsado = 0 'no se ha pulsado ningún botón
            Call filtrado_cruce()
            sender.BackColor = SystemColors.Control
            sender.ForeColor = SystemColors.ControlText
            bt_total_portes = 0
        End If
    End Sub
    Private Sub Button13_Click(sender As Button, e As EventArgs) Handles Button13.Click
        'Pulsa el botón para ver todos los portes casados
        If bt_portes_casados = 0 Then
            bt_pulsado = 2 'se ha pulsado el botón de casados
            Call filtrado_cruce()
            sender.BackColor = Color.PaleGreen
            sender.ForeColor = SystemColors.ControlText
            bt_portes_casados = 1
            'Cambiar el color de los demás botones y cambiar los botones_A
            Button12.BackColor = SystemColors.Control
            Button12.ForeColor = SystemColors.ControlText
            bt_total_portes = 0
            Button14.BackColor = SystemColors.Control
            Button14.ForeColor = SystemColors.ControlText
            bt_portes_sin_casar = 0
        ElseIf bt_portes_casados = 1 Then
            bt_pulsado = 0 'no se ha pulsado ningún botón
            Call filtrado_cruce()
            sender.BackColor = SystemColors.Control
            sender.ForeColor = SystemColors.ControlText
            bt_portes_casados = 0
        End If
    End Sub
    Private Sub Button14_Click(sender As Button, e As EventArgs) Handles Button14.Click
        'Pulsa el botón para ver todos los portes sin casar
        If bt_portes_sin_casar = 0 Then
            bt_pulsado = 3 'se ha pulsado el botón de portes welveren sin casar
            Call filtrado_cruce()
            sender.BackColor = Color.PaleGreen
            sender.ForeColor = SystemColors.ControlText
            bt_portes_sin_casar = 1
            'Cambiar el color de los demás botones y cambiar los botones_A
            Button12.BackColor = SystemColors.Control
            Button12.ForeColor = SystemColors.ControlText
            bt_total_portes = 0
            Button13.BackColor = SystemColors.Control
            Button13.ForeColor = SystemColors.ControlText
            bt_portes_casados = 0
        ElseIf bt_portes_sin_casar = 1 Then
            bt_pulsado = 0 'no se ha pulsado ningún botón
            Call filtrado_cruce()
            sender.BackColor = SystemColors.Control
            sender.ForeColor = SystemColors.ControlText
            bt_portes_sin_casar = 0
        End If
    End Sub
    ''' <summary>
    ''' Shows rows of the crossed snapshots according to bt_pulsado. Every branch ends by binding
    ''' both grids to filtered copies of tabla_cruzada_m and tabla_cruzada_a; for 0 and 1 the filter
    ''' strings stay Nothing, so all rows are shown.
    ''' </summary>
    Private Sub filtrado_cruce()
        'Desequilibrio = (solo cuando se haya hecho cruce) si portes welveren pulsado (totales/sin_casar) o si portes agencia pulsado (totales/sin_casar). Al menos una de ellas
        If tabla_cruzada_m.Rows.Count = 0 Or tabla_cruzada_a.Rows.Count = 0 Then
            MsgBox("Hay que cruzar primero los datos")
        Else
            Dim sel_t3, sel_t4 As String
            If bt_pulsado = 0 Then
                Dim tableDestination_m As DataTable = table3_0.Clone()
                Dim casados_m() As DataRow = table3_0.Select()
                Dim r_m As DataRow
                For Each r_m In casados_m
                    tableDestination_m.ImportRow(r_m)
                Next
                DataGridView1.DataSource = tableDestination_m
                Dim tableDestination_a As DataTable = table4_0.Clone()
                Dim casados_a() As DataRow = table4_0.Select()
                Dim r_a As DataRow
                For Each r_a In casados_a
                    tableDestination_a.ImportRow(r_a)
                Next
                DataGridView2.DataSource = tableDestination_a
            ElseIf bt_pulsado = 1 Then
                'Muestra todos los del cruce, sin filtro
            ElseIf bt_pulsado = 2 Then
                'Selecciona desde el cruce los que tienen el campo de casar relleno
                sel_t3 = "id_agencia like '%'"
                sel_t4 = "id_porte like '%'"
            ElseIf bt_pulsado = 3 Then
                'Selecciona desde el cruce los que el campo de "casar" sea nulo (is null)
                sel_t3 = "id_agencia IS NULL"
                sel_t4 = "id_porte IS NULL"
            End If
            DataGridView1.DataSource = seleccionarDentroTabla(sel_t3, tabla_cruzada_m) ' filtra la dataTable (convertida en DataGridView) y la muestra en el DataGridView
            DataGridView2.DataSource = seleccionarDentroTabla(sel_t4, tabla_cruzada_a) ' filtra la dataTable (convertida en DataGridView) y la muestra en el DataGridView
        End If
    End Sub
    ''' <summary>
    ''' Writes the matches in the two grids to the database. Shipments first: one already married in
    ''' the database is refused with a message and remembered; a matched one gets casado = 1, the
    ''' invoice number from TextBox1, the date, amount and employee. Then every carrier line that
    ''' holds a shipment number not refused is marked married with that shipment's subject and
    ''' classification. Each written row turns lime in its grid.
    ''' </summary>
    Private Function casar_factura()
        Dim CONN As New Conexion
        Dim factura As String = TextBox1.Text
        ' The same invoice date as the one stored on the imported lines, taken from
        ' DateTimePicker3.
        Dim fecha_casar As String = DateTimePicker3.Value.ToString("yyyy-MM-dd")


        If Not CONN.isOpen Then CONN.abrirConexion()

        'PARA LA TABLA prts_cabecera_portes
        Dim porte_casado As Integer
        Dim rechazados As New List(Of Integer)
        For Each row As Object In DataGridView1.Rows
            Dim id_pte_ver As Integer = row.cells(1).value
            ' Checked for every shown shipment, matched or not, so each shipment already married
            ' raises its own message.
            porte_casado = GetPorteCasado(id_pte_ver)
            If porte_casado = 1 Then 'Si el porte ya ha sido casado
                MsgBox("El porte está casado, no se puede modificar")
                rechazados.Add(id_pte_ver)
                Continue For
            End If
            ' Shipments without a matched line are left unchanged.
            If IsDBNull(row.cells(0).value) OrElse row.cells(0).value = "" Then
                Continue For
            End If
            ' A carrier line without an amount leaves the invoice amount NULL.
            Dim importe_f_dec As Object = If(row.cells(16).value.ToString() = "", "Null", Decimal.Parse(row.cells(16).value.ToString()))
            ' Only revision 0 of the shipment header is updated; an empty amount cell writes NULL,
            ' and a decimal comma becomes a dot.
            Dim query = "UPDATE prts_cabecera_portes SET casado= 1, factura = '" & MySqlHelper.EscapeString(factura) & "', fecha_factura = '" & fecha_casar & "', importe_factura = " & importe_f_dec.ToString().Replace(",", ".") & ", 
                empleado_casar = " & _auth_id & ", fecha_casar= Now() WHERE id_propio= " & id_pte_ver & " and revision_porte = 0"
            CONN.manipuladorDatos(query)
            row.DefaultCellStyle.BackColor = Color.Lime
        Next

        'PARA LA TABLA prts_facturas_agencias
        For Each row As Object In DataGridView2.Rows
            Dim primera_columna As Integer = row.cells(0).value
            If IsDBNull(row.cells(8).value) OrElse row.cells(8).value = "" Then
                Continue For
            End If
            Dim id_pte_welveren As Integer = row.cells(8).value
            ' A line of a shipment refused above is not married.
            If rechazados.Contains(id_pte_welveren) Then Continue For
            ' The lookup returns "clasificacion_asunto"; piece 0 is the classification and piece 1
            ' the subject, so "X_Y" gives X and Y. The lookup runs twice, one query each.
            Dim asunto As String = Getasunto_clasificacion(id_pte_welveren).Split("_")(1)
            Dim clasificacion As String = Getasunto_clasificacion(id_pte_welveren).Split("_")(0)
            Dim query As String = "UPDATE prts_facturas_agencias SET casado= 1, id_porte_welveren = " & id_pte_welveren & ", clasificacion_envio_welveren = '" & MySqlHelper.EscapeString(clasificacion) & "', 
                asunto_welveren = '" & MySqlHelper.EscapeString(asunto) & "', empleado_casar = " & _auth_id & ", fecha_casar = Now() WHERE id_linea_factura_agencia = " & primera_columna
            CONN.manipuladorDatos(query)
            row.DefaultCellStyle.BackColor = Color.Lime
        Next

        CONN.cerrarConexion()
    End Function
    ''' <summary>
    ''' Matching by shipment number excludes the subject and date mode, so turning it on switches
    ''' both of those off.
    ''' </summary>
    Private Sub Button5_Click(sender As Button, e As EventArgs) Handles Button5.Click
        If bt_cruzar_n_porte = 0 Then
            sender.BackColor = Color.PaleGreen
            sender.ForeColor = SystemColors.ControlText
            bt_cruzar_n_porte = 1
            Button6.BackColor = SystemColors.Control
            Button6.ForeColor = SystemColors.ControlText
            bt_cruzar_n_asunto = 0
            Button9.BackColor = SystemColors.Control
            Button9.ForeColor = SystemColors.ControlText
            bt_cruzar_fecha = 0
        ElseIf bt_cruzar_n_porte = 1 Then
            sender.BackColor = SystemColors.Control
            sender.ForeColor = SystemColors.ControlText
            bt_cruzar_n_porte = 0
        End If
    End Sub
    ''' <summary>
    ''' Subject and date are always switched together, keeping the key at "0_1_1" whenever this mode
    ''' is on.
    ''' </summary>
    Private Sub Button6_Click(sender As Button, e As EventArgs) Handles Button6.Click
        If bt_cruzar_n_asunto = 0 Then
            sender.BackColor = Color.PaleGreen
            sender.ForeColor = SystemColors.ControlText
            bt_cruzar_n_asunto = 1
            Button5.BackColor = SystemColors.Control
            Button5.ForeColor = SystemColors.ControlText
            bt_cruzar_n_porte = 0
            Button9.BackColor = Color.PaleGreen
            Button9.ForeColor = SystemColors.ControlText
            bt_cruzar_fecha = 1
        ElseIf bt_cruzar_n_asunto = 1 Then
            sender.BackColor = SystemColors.Control
            sender.ForeColor = SystemColors.ControlText
            bt_cruzar_n_asunto = 0
            Button9.BackColor = SystemColors.Control
            Button9.ForeColor = SystemColors.ControlText
            bt_cruzar_fecha = 0
        End If
    End Sub
    ''' <summary>
    ''' Mirrors Button6: the date button also switches the subject flag on or off.
    ''' </summary>
    Private Sub Button9_Click(sender As Button, e As EventArgs) Handles Button9.Click
        If bt_cruzar_fecha = 0 Then
            sender.BackColor = Color.PaleGreen
            sender.ForeColor = SystemColors.ControlText
            bt_cruzar_fecha = 1
            Button5.BackColor = SystemColors.Control
            Button5.ForeColor = SystemColors.ControlText
            bt_cruzar_n_porte = 0
            Button6.BackColor = Color.PaleGreen
            Button6.ForeColor = SystemColors.ControlText
            bt_cruzar_n_asunto = 1
        ElseIf bt_cruzar_fecha = 1 Then
            sender.BackColor = SystemColors.Control
            sender.ForeColor = SystemColors.ControlText
            bt_cruzar_fecha = 0
            Button6.BackColor = SystemColors.Control
            Button6.ForeColor = SystemColors.ControlText
            bt_cruzar_n_asunto = 0
        End If
    End Sub
    Private Sub Button25_Click(sender As Button, e As EventArgs) Handles Button25.Click
        ' The flag changes first, so the filter shows the state that the button now names.
        If bt_ocultar_casados = 0 Then
            bt_ocultar_casados = 1
            Call filtrado_ocultar_casados_solvirel()
            sender.BackColor = Color.PaleGreen
            sender.ForeColor = SystemColors.ControlText
            sender.Text = "Mostrar Casados"
        ElseIf bt_ocultar_casados = 1 Then
            bt_ocultar_casados = 0
            Call filtrado_ocultar_casados_solvirel()
            sender.BackColor = SystemColors.Control
            sender.ForeColor = SystemColors.ControlText
            sender.Text = "Ocultar Casados"
        End If
    End Sub
    ''' <summary>
    ''' Applies to the shipment side only. With the flag at 1 the filter keeps rows whose casado
    ''' text is exactly "0", so a NULL casado is hidden too; with 0 the filter stays Nothing and
    ''' every snapshot row is shown.
    ''' </summary>
    Private Sub filtrado_ocultar_casados_solvirel()
        'Desequilibrio = (solo cuando se haya hecho cruce) si portes welveren pulsado (totales/sin_casar) o si portes agencia pulsado (totales/sin_casar). Al menos una de ellas
        If tabla_cruzada_m.Rows.Count = 0 Or tabla_cruzada_a.Rows.Count = 0 Then
            MsgBox("Hay que cruzar primero los datos")
        Else
            Dim sel_t3 As String
            If bt_ocultar_casados = 0 Then
                Dim tableDestination_m As DataTable = table3_0.Clone()
                Dim casados_m() As DataRow = table3_0.Select()
                Dim r_m As DataRow
                For Each r_m In casados_m
                    tableDestination_m.ImportRow(r_m)
                Next
                DataGridView1.DataSource = tableDestination_m
            ElseIf bt_ocultar_casados = 1 Then
                sel_t3 = "casado like '0'"
            End If
            DataGridView1.DataSource = seleccionarDentroTabla(sel_t3, tabla_cruzada_m) ' filtra la dataTable (convertida en DataGridView) y la muestra en el DataGridView
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when revision 0 of the shipment has casado above 0; a NULL value or a missing row
    ''' gives 0.
    ''' </summary>
    Private Function GetPorteCasado(id_porte As Integer) As Integer
        'Comprueba si el porte ya está casado
        Dim conn As New Conexion()
        Dim reader As MySqlDataReader
        Dim casado_or_not As Integer = 0

        If Not conn.isOpen Then conn.abrirConexion()
        Dim query As String = "SELECT id_propio, casado FROM prts_cabecera_portes	WHERE id_propio = '" & id_porte & "' AND revision_porte = 0"
        reader = conn.consulta(query)
        If reader.HasRows = False Then
            reader.Close()
            conn.cerrarConexion()
        Else
            While reader.Read()
                If IsDBNull(reader.Item("casado")) Then
                    casado_or_not = 0
                Else
                    If reader.Item("casado") > 0 Then
                        casado_or_not = 1
                    End If
                End If
            End While
            reader.Close()
            conn.cerrarConexion()
        End If
        Return casado_or_not
    End Function
    ''' <summary>
    ''' Returns the classification and subject of revision 0 of the shipment joined by "_"; when no
    ''' row is found the string stays unassigned and Nothing is returned.
    ''' </summary>
    Private Function Getasunto_clasificacion(id_porte As Integer) As String
        'Recupera la clasificación y el asunto del porte
        Dim conn As New Conexion()
        Dim reader As MySqlDataReader
        Dim asunto_clasificacion As String

        If Not conn.isOpen Then conn.abrirConexion()
        Dim query As String = "SELECT c.clasificacion_envio, a.asunto FROM prts_cabecera_portes as c
LEFT JOIN asuntos as a on a.id_asunto=c.id_asunto
WHERE id_propio = '" & id_porte & "' AND revision_porte = 0"
        reader = conn.consulta(query)
        If reader.HasRows = False Then
            reader.Close()
            conn.cerrarConexion()
        Else
            While reader.Read()
                asunto_clasificacion = reader.Item("clasificacion_envio") & "_" & reader.Item("asunto")
            End While
            reader.Close()
            conn.cerrarConexion()
        End If
        Return asunto_clasificacion
    End Function

    ''' <summary>
    ''' Marrying needs rows in both grids; the crossing itself is what fills the match columns that
    ''' casar_factura reads.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        'Button para CASAR
        If DataGridView1.Rows.Count = 0 Or DataGridView2.Rows.Count = 0 Then
            MsgBox("No hay datos para casar")
        Else
            casar_factura()
        End If
    End Sub
    ''' <summary>
    ''' Sums the stored amounts of one invoice number per subject and classification pair and shows
    ''' them in DataGridView3. No carrier filter is applied, and lines not yet married have NULL
    ''' subject and classification, so they form one group of their own.
    ''' </summary>
    Private Function resumen_analitica(factura As String) As DataTable
        Dim CONN As New Conexion
        If Not CONN.isOpen Then CONN.abrirConexion()
        Dim query As String = "SELECT
	fa.asunto_welveren as asunto,
	fa.clasificacion_envio_welveren as clasificacion,
	sum(fa.base_imp_agencia) as importe
    FROM prts_facturas_agencias AS fa 
	WHERE fa.num_factura_agencia = '" & MySqlHelper.EscapeString(factura) & "' GROUP BY fa.asunto_welveren, fa.clasificacion_envio_welveren"
        Dim direccion As String = CONN.conectionString
        Dim da As New MySqlDataAdapter
        Dim bs As New BindingSource
        da = New MySqlDataAdapter(query, direccion)
        Dim cmdb As New MySqlCommandBuilder(da)
        table1_0.Reset()
        table1_0.Locale = System.Globalization.CultureInfo.InvariantCulture
        da.Fill(table1_0)
        bs.DataSource = table1_0
        Dim tableDestination As DataTable = table1_0.Clone()
        Dim casados() As DataRow = table1_0.Select()
        Dim r As DataRow
        For Each r In casados
            tableDestination.ImportRow(r)
        Next
        DataGridView3.DataSource = tableDestination
        CONN.cerrarConexion()
        DataGridView3.Columns("asunto").Visible = True
        DataGridView3.Columns("clasificacion").Visible = True
        DataGridView3.Columns("importe").Visible = True

        DataGridView3.Columns("asunto").Width = 70
        DataGridView3.Columns("clasificacion").Width = 125
        DataGridView3.Columns("importe").Width = 70

        DataGridView3.AllowUserToAddRows = False
        DataGridView3.RowHeadersVisible = False
        Return table1_0
    End Function
    ''' <summary>
    ''' Uses TextBox1 as typed, with no empty check; an empty box looks up the invoice number "".
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        'recupera la factura
        Dim factura As String = TextBox1.Text
        'comprueba si la factura tiene casados con asunto y clasificación la factura de solvirel expres y devuelve la información de los asunto-clasificación conjuntos y su suma de importes
        resumen_analitica(factura)
    End Sub


End Class
