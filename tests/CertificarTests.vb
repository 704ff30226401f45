' Certificar_Agencia: a carrier's invoice read from a .xlsx made here, crossed with two own
' shipments of a new agency, married and summed. Opened as the requests form's Button25 does.
Imports System.IO
Imports OfficeOpenXml
Imports WindowsApp3

Public Class CertificarTests
    Implements IDisposable

    ''' <summary>
    ''' Id of the agency created by Preparar; the form's agency combo is set to it, and every
    ''' invoice line the tests count is filed under it.
    ''' </summary>
    Private agencia As Integer
    ''' <summary>
    ''' Own shipment numbers, one above the current maximum plus 1000 and the next, so they land
    ''' clear of existing headers.
    ''' </summary>
    Private porteA, porteB As Integer
    ''' <summary>
    ''' Invoice number, also the .xlsx file name and the key under which Linea looks up imported
    ''' lines.
    ''' </summary>
    Private factura As String
    Private c As Certificar_Agencia

    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
    End Sub

    ' A new agency with shipment A (subject 3) and shipment B (subject 2, leaving on 15/01/2031),
    ' the form opened by the logged-in requester, and a five-line invoice imported: line 1 names
    ' shipment A, line 2 has B's subject and date, line 3 B's subject on another date.
    Private Sub Preparar()
        ' The ticks remainder makes the agency name and the invoice number differ from run to run,
        ' so the duplicate-invoice check cannot trip on an earlier run.
        Dim n As Long = Date.Now.Ticks Mod 1000000000L
        agencia = Consulta("INSERT INTO agencias_de_transporte (agencia, telefono) VALUES (@p0, '900000002'); SELECT LAST_INSERT_ID()", "Agencia prueba " & n)
        porteA = Consulta("SELECT COALESCE(MAX(id_propio), 0) + 1000 FROM prts_cabecera_portes")
        porteB = porteA + 1
        For Each p In {New Object() {porteA, 3, "2031-01-10"}, New Object() {porteB, 2, "2031-01-15"}}
            ' Header, route and transport data go in one batch; LAST_INSERT_ID() in the third
            ' statement is the prts_ruta row just inserted, and codigo_agencia ties both shipments
            ' to the new agency.
            Consulta("INSERT INTO prts_cabecera_portes (id_propio, revision_porte, id_asunto, solicitante, fecha, clasificacion_envio) VALUES (@p0, 0, @p1, 1001, NOW(), 'Herramientas (Interno)');
                      INSERT INTO prts_ruta (id_porte_cabecera, Origen, Destino, Fecha_salida) VALUES (@p0, 1, 2, @p2);
                      INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, id_ruta, transporte, codigo_agencia) VALUES (@p0, 0, LAST_INSERT_ID(), 'Agencia', @p3)", p(0), p(1), p(2), agencia)
        Next
        factura = "F-" & n
        Dim xlsx As String = Path.Combine(Path.GetTempPath(), factura & ".xlsx")
        Using pq As New ExcelPackage()
            Dim h = pq.Workbook.Worksheets.Add("Hoja1")
            ' Row 1 is a header and rows 2 to 6 are the lines, so Linea(2) is shipment A's line
            ' and Linea(4) is the 15/01 line that matches B's departure date.
            Dim filas = {New Object() {"Porte", "Fecha", "Asunto", "Importe", "Origen"},
                         New Object() {CStr(porteA), #1/10/2031#, "Varios-1", 10.5, "Madrid"},
                         New Object() {"AG-2", #1/20/2031#, "Obra Hospital Norte", 7, "Madrid"},
                         New Object() {"AG-3", #1/15/2031#, "Obra Hospital Norte", 20.25, "Madrid"},
                         New Object() {"AG-4", #1/16/2031#, "Otro", 3, "Coruña"},
                         New Object() {"AG-5", #1/17/2031#, "Otro", 4, Nothing}}
            For f = 0 To 5
                For k = 0 To 4
                    h.Cells(f + 1, k + 1).Value = filas(f)(k)
                    ' Only Date cells get a date format; the other cells keep the value they were
                    ' given.
                    If TypeOf filas(f)(k) Is Date Then h.Cells(f + 1, k + 1).Style.Numberformat.Format = "dd/mm/yyyy"
                Next
            Next
            pq.SaveAs(New FileInfo(xlsx))
        End Using

        Dim p0 = Login()
        p0.email.Text = "solicitante"
        p0.password.Text = "Solicitante1"
        Using d As New Dialogos
            p0.btn_autenticar.PerformClick()
        End Using
        Dim s = Abierto(Of SolicitudPorteBasica)()
        c = New Certificar_Agencia With {._auth_id = s._auth_id, ._permisos = s._permisos}
        c.Show()
        c.ComboBox1.SelectedValue = agencia
        c.TextBox1.Text = factura
        c.DateTimePicker3.Value = #2/1/2031#
        ' TextBox17 is the first row to read, so 2 skips the header; the next line fills TextBox2,
        ' TextBox4, TextBox3, TextBox5 and TextBox18 with the column letters of shipment, date,
        ' subject, amount and origin.
        c.TextBox17.Text = "2"
        c.TextBox2.Text = "A" : c.TextBox4.Text = "B" : c.TextBox3.Text = "C" : c.TextBox5.Text = "D" : c.TextBox18.Text = "E"
        c.OpenFileDialog1.FileName = xlsx
        Using d As New Dialogos
            c.Button4.PerformClick()
        End Using
        ' Yesterday to tomorrow brackets the NOW() stamped on both headers, so the shipment list
        ' holds A and B.
        c.DateTimePicker1.Value = Date.Today.AddDays(-1)
        c.DateTimePicker2.Value = Date.Today.AddDays(1)
    End Sub

    ''' <summary>
    ''' Turns a spreadsheet row number into the id of the line stored from it.
    ''' </summary>
    Private Function Linea(fila As Integer) As Integer
        Return Consulta("SELECT id_linea_factura_agencia FROM prts_facturas_agencias WHERE num_factura_agencia = @p0 AND num_linea_excel = @p1", factura, fila)
    End Function

    ''' <summary>
    ''' Lists the period's shipments, picks the matching criterion, then presses Button17; the last
    ''' test repeats Button20 and Button17 without a criterion to cross again.
    ''' </summary>
    Private Sub Cruzar(criterio As Button)
        c.Button20.PerformClick()
        criterio.PerformClick()
        c.Button17.PerformClick()
    End Sub

    <Fact>
    Public Sub Importa_la_factura_y_rechaza_repetirla()
        Preparar()
        ' All five data rows are stored; the header row is not.
        Assert.Equal(5L, Consulta("SELECT COUNT(*) FROM prts_facturas_agencias WHERE num_factura_agencia = @p0 AND agencia = @p1", factura, agencia))
        Assert.Equal("Obra Hospital Norte|2031-01-15|20.25|2031-02-01|1001",
                     Consulta("SELECT CONCAT_WS('|', asunto_agencia, fecha_agencia, base_imp_agencia, fecha_factura_agencia, empleado_registrar) FROM prts_facturas_agencias WHERE id_linea_factura_agencia = @p0", Linea(4)))
        ' The test expects the hyphen in "Varios-1" to be stored as a slash.
        Assert.Equal("Varios/1", Consulta("SELECT asunto_agencia FROM prts_facturas_agencias WHERE id_linea_factura_agencia = @p0", Linea(2)))
        ' An empty origin cell is stored as NULL.
        Assert.Equal(1L, Consulta("SELECT origen_agencia IS NULL FROM prts_facturas_agencias WHERE id_linea_factura_agencia = @p0", Linea(6)))
        Assert.Equal(5, c.DataGridView2.Rows.Count)
        ' The total of the five amounts: 10.5 + 7 + 20.25 + 3 + 4 = 44.75, shown with a decimal
        ' comma.
        Assert.Equal("44,75 €", c.TextBox6.Text)
        Using d As New Dialogos
            c.Button4.PerformClick()
            Assert.Equal({"La factura ya existe en base de datos"}, d.Textos)
        End Using
        Assert.Equal(5L, Consulta("SELECT COUNT(*) FROM prts_facturas_agencias WHERE num_factura_agencia = @p0", factura))
    End Sub

    ' A sheet with no header row, read from its first row when the start box is empty, with the
    ' origin column box empty and a line without date; the file dialog cancelled first.
    <Fact>
    Public Sub Importa_sin_fila_de_inicio_ni_columna_de_origen()
        Preparar()
        Dim xlsx As String = Path.Combine(Path.GetTempPath(), factura & "-b.xlsx")
        Using pq As New ExcelPackage()
            Dim h = pq.Workbook.Worksheets.Add("Hoja1")
            h.Cells("A1").LoadFromArrays({New Object() {"AG-7", Nothing, "Otro", 5}, New Object() {"AG-8", #1/18/2031#, "Otro", 6}})
            h.Cells("B2").Style.Numberformat.Format = "dd/mm/yyyy"
            pq.SaveAs(New FileInfo(xlsx))
        End Using
        c.TextBox1.Text = factura & "-b"
        c.TextBox17.Text = ""
        c.TextBox18.Text = ""
        c.OpenFileDialog1.FileName = xlsx
        Using d As New Dialogos With {.Respuesta = DialogResult.Cancel}
            c.Button4.PerformClick()
        End Using
        Assert.Equal(0L, Consulta("SELECT COUNT(*) FROM prts_facturas_agencias WHERE num_factura_agencia = @p0", factura & "-b"))
        Using d As New Dialogos
            c.Button4.PerformClick()
            Assert.Empty(d.Textos.Where(Function(t) t.StartsWith("Error")))
        End Using
        ' With the start box empty, reading starts at row 1. The empty date and the empty origin
        ' column both come out as NULL.
        Assert.Equal("1 AG-7 NULL NULL|2 AG-8 2031-01-18 NULL", Consulta("SELECT GROUP_CONCAT(CONCAT_WS(' ', num_linea_excel, porte_agencia, IFNULL(fecha_agencia, 'NULL'), IFNULL(origen_agencia, 'NULL')) ORDER BY num_linea_excel SEPARATOR '|') FROM prts_facturas_agencias WHERE num_factura_agencia = @p0", factura & "-b"))
    End Sub

    <Fact>
    Public Sub Recupera_la_factura_guardada()
        Preparar()
        ' A second form given only the requester id rebuilds the invoice from the database through
        ' Button24, with the same five lines and the same total.
        Dim otra As New Certificar_Agencia With {._auth_id = c._auth_id}
        otra.Show()
        otra.ComboBox1.SelectedValue = agencia
        otra.TextBox1.Text = factura
        otra.Button24.PerformClick()
        Assert.Equal(5, otra.DataGridView2.Rows.Count)
        Assert.Equal("44,75 €", otra.TextBox6.Text)
    End Sub

    <Fact>
    Public Sub Lista_los_portes_del_periodo_de_la_agencia()
        Preparar()
        ' The period ends today, the day both were requested.
        c.DateTimePicker2.Value = Date.Today
        c.Button20.PerformClick()
        Dim filas = c.DataGridView1.Rows.Cast(Of DataGridViewRow)()
        Assert.Equal({porteA, porteB}, filas.Select(Function(r) CInt(r.Cells("num_porte").Value)).OrderBy(Function(x) x))
        ' B's subject 2 appears by name in the shipment grid.
        Assert.Equal("Obra Hospital Norte", filas.First(Function(r) r.Cells("num_porte").Value = porteB).Cells("asunto").Value)
    End Sub

    <Fact>
    Public Sub Cruza_por_numero_de_porte()
        Preparar()
        Cruzar(c.Button5)
        ' Column 1 holds the shipment number and column 0 the matched invoice line id.
        Dim a = c.DataGridView1.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(1).Value = porteA)
        Dim b = c.DataGridView1.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(1).Value = porteB)
        Assert.Equal(CStr(Linea(2)), CStr(a.Cells(0).Value))
        ' Only row 2 names a shipment by number, so B stays unmatched.
        Assert.Equal("", CStr(b.Cells(0).Value))
        ' One line matched and four free; the matched amount is 10.50, and the free amount is 7 +
        ' 20.25 + 3 + 4 = 34.25.
        Assert.Equal("1,00", c.TextBox8.Text)
        Assert.Equal("4,00", c.TextBox14.Text)
        Assert.Equal("10,50 €", c.TextBox19.Text)
        Assert.Equal("34,25 €", c.TextBox20.Text)
    End Sub

    ' The subject alone is not enough: line 2 has B's subject on another date and stays free.
    <Fact>
    Public Sub Cruza_por_asunto_y_fecha()
        Preparar()
        ' Shipment A has no subject.
        Consulta("UPDATE prts_cabecera_portes SET id_asunto = NULL WHERE id_propio = @p0", porteA)
        Cruzar(c.Button6)
        Dim b = c.DataGridView1.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(1).Value = porteB)
        Assert.Equal(CStr(Linea(4)), CStr(b.Cells(0).Value))
        ' Column 8 of the invoice grid holds the shipment a line was matched to; only one line
        ' carries it.
        Assert.Equal({CStr(porteB)}, c.DataGridView2.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(8).Value)).Where(Function(x) x <> ""))
        Assert.Equal("1,00", c.TextBox8.Text)
    End Sub

    <Fact>
    Public Sub Filtra_casados_y_sin_casar()
        Preparar()
        Cruzar(c.Button5)
        ' Matched only: shipment A and its single line. Button14 then shows the unmatched B and
        ' the four free lines.
        c.Button13.PerformClick()
        Assert.Equal({CStr(porteA)}, c.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
        Assert.Equal(1, c.DataGridView2.Rows.Count)
        c.Button14.PerformClick()
        Assert.Equal({CStr(porteB)}, c.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
        Assert.Equal(4, c.DataGridView2.Rows.Count)
    End Sub

    ' CASAR from the filtered "Total Portes" view, where the unmatched rows hold DBNull.
    <Fact>
    Public Sub Casa_la_factura_despues_de_filtrar()
        Preparar()
        Cruzar(c.Button5)
        c.Button12.PerformClick()
        Using d As New Dialogos
            c.Button22.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        ' Marrying copies the invoice number, invoice date and line amount onto the header and
        ' records the logged-in employee.
        Assert.Equal("1|" & factura & "|2031-02-01|10.50|1001", Consulta("SELECT CONCAT_WS('|', casado, factura, fecha_factura, importe_factura, empleado_casar) FROM prts_cabecera_portes WHERE id_propio = @p0", porteA))
        Assert.Equal(0, Consulta("SELECT casado FROM prts_cabecera_portes WHERE id_propio = @p0", porteB))
        ' The line records the shipment and its classification, plus "Almacén central" as
        ' asunto_welveren, shipment A's subject 3.
        Assert.Equal("1|" & porteA & "|Herramientas (Interno)|Almacén central", Consulta("SELECT CONCAT_WS('|', casado, id_porte_welveren, clasificacion_envio_welveren, asunto_welveren) FROM prts_facturas_agencias WHERE id_linea_factura_agencia = @p0", Linea(2)))
        ' SUM comes back as a decimal, hence 1D.
        Assert.Equal(1D, Consulta("SELECT SUM(casado) FROM prts_facturas_agencias WHERE num_factura_agencia = @p0", factura))
        ' Crossed again with another line naming A: A is refused as married and that line stays
        ' free.
        Consulta("UPDATE prts_facturas_agencias SET porte_agencia = IF(id_linea_factura_agencia = @p0, 'AG-1', @p2) WHERE id_linea_factura_agencia IN (@p0, @p1)", Linea(2), Linea(3), CStr(porteA))
        ' Button24 reloads the invoice so the changed shipment numbers reach the grid before
        ' crossing again.
        c.Button24.PerformClick()
        c.Button20.PerformClick()
        c.Button17.PerformClick()
        Using d As New Dialogos
            c.Button22.PerformClick()
            Assert.Contains("El porte está casado, no se puede modificar", d.Textos)
        End Using
        Assert.Equal(1D, Consulta("SELECT SUM(casado) FROM prts_facturas_agencias WHERE num_factura_agencia = @p0", factura))
        ' "Ocultar Casados" hides the married shipment A; "Mostrar Casados" shows both again.
        c.Button25.PerformClick()
        Assert.Equal({CStr(porteB)}, c.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
        c.Button25.PerformClick()
        Assert.Equal(2, c.DataGridView1.Rows.Count)
    End Sub

    ' A matched carrier line without amount marries its shipment with no invoice amount.
    <Fact>
    Public Sub Casa_una_linea_sin_importe()
        Preparar()
        Consulta("UPDATE prts_facturas_agencias SET base_imp_agencia = NULL WHERE id_linea_factura_agencia = @p0", Linea(2))
        ' Reloaded so the NULL amount is what gets crossed.
        c.Button24.PerformClick()
        Cruzar(c.Button5)
        c.Button22.PerformClick()
        ' Both tables are filtered to one row each, so the cross join yields a single row; the
        ' header's importe_factura must stay NULL.
        Assert.Equal("1|" & factura & "|NULL", Consulta("SELECT CONCAT_WS('|', c.casado, c.factura, IFNULL(c.importe_factura, 'NULL')) FROM prts_facturas_agencias AS fa, prts_cabecera_portes AS c WHERE c.id_propio = @p0 AND fa.id_linea_factura_agencia = @p1", porteA, Linea(2)))
    End Sub

    <Fact>
    Public Sub Analitica_por_asunto_y_clasificacion()
        Preparar()
        Cruzar(c.Button6)
        c.Button22.PerformClick()
        c.Button19.PerformClick()
        Dim filas = c.DataGridView3.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("asunto").Value.ToString() & "|" & r.Cells("clasificacion").Value.ToString() & "|" & CDec(r.Cells("importe").Value).ToString("0.00"))
        ' The subject crossing marries only B's 20.25 line, which keeps its subject and
        ' classification. The other four lines sum to 10.5 + 7 + 3 + 4 = 24.50 under an empty
        ' subject and classification.
        Assert.Equal({"||24,50", "Obra Hospital Norte|Herramientas (Interno)|20,25"}, filas.OrderBy(Function(x) x))
    End Sub
End Class
