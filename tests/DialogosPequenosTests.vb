' Imprimir (PDF labels), DestinatariosAdicionales (extra recipients) and SubirArchivos (course
' certificates to the SFTP server), each opened as its caller on the requests form opens it.
Imports System.IO
Imports System.Reflection
Imports WindowsApp3

Public Class DialogosPequenosTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
    End Sub


    ' A new shipment with a route Delegación Madrid (contact 1001) -> Delegación Coruña (1004).
    Private Function NuevoPorte(ByRef ruta As Integer) As Integer
        ' Number above the current maximum plus 1000, so it lands clear of existing headers.
        Dim porte As Integer = Consulta("SELECT COALESCE(MAX(id_propio), 0) + 1000 FROM prts_cabecera_portes")
        ' The trailing LAST_INSERT_ID() is the new prts_ruta id, handed back through ruta;
        ' otros_destinatarios starts empty so the saved list holds only what the dialog adds.
        ruta = Consulta("INSERT INTO prts_cabecera_portes (id_propio, revision_porte, id_asunto, solicitante, fecha) VALUES (@p0, 0, 2, 1001, NOW());
                         INSERT INTO prts_ruta (id_porte_cabecera, Origen, Destino) VALUES (@p0, 1, 2); SELECT LAST_INSERT_ID()", porte)
        Consulta("INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, id_ruta, otros_destinatarios) VALUES (@p0, 0, @p1, '');
                  INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto) VALUES (@p1, 'Origen', 1, 1001), (@p1, 'Destino', 2, 1004)", porte, ruta)
        Return porte
    End Function

    ' Two packages; "Todos" ticks both, each gets its note, and each label is saved through the
    ' save dialog's own name box and Save button.
    <Fact>
    Public Sub Imprimir_hace_una_etiqueta_pdf_por_bulto()
        Dim s = Entrar("solicitante", "Solicitante1")
        Dim ruta As Integer
        Dim porte = NuevoPorte(ruta)
        For orden = 1 To 2
            Dim bulto = Consulta("INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, orden_bulto, PersonaDestino) VALUES (@p0, 0, @p1, 1, 2, @p2, 'Pedro López Castro'); SELECT LAST_INSERT_ID()", porte, ruta, orden)
            ' Each package's cost is split 50/50 between subject 2 and subject 3 or 4, so each
            ' label lists a different second subject.
            Consulta("INSERT INTO prts_porcentajecostebulto (id_bulto, id_asunto, porcentaje) VALUES (@p0, 2, 50), (@p0, @p1, 50)", bulto, orden + 2)
        Next
        Dim f As New Imprimir With {.codporteimpr = porte, .revisionimpr = 0, .rutaimpr = ruta}
        f.Show()
        ' Package groups are found by their caption and sorted so index 0 is package 1.
        Dim grupos = f.Controls.OfType(Of GroupBox)().Where(Function(g) g.Text.StartsWith("Bulto")).OrderBy(Function(g) g.Text).ToList()
        Assert.Equal({"Bulto 1", "Bulto 2"}, grupos.Select(Function(g) g.Text))
        ' OnMouseHover is protected, so it is called through reflection to raise the hover that
        ' fills the origin delegation and contact boxes.
        GetType(Control).GetMethod("OnMouseHover", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grupos(0), {EventArgs.Empty})
        Assert.Equal("Delegación Madrid", f.TextBox21.Text)
        Assert.Equal("Sara Solicitante Ruiz", f.TextBox22.Text)

        f.CheckBox2.Checked = True
        ' Unticking one package leaves the others ticked; ticked again, both print.
        Dim casillas = grupos.Select(Function(g) g.Controls.OfType(Of CheckBox)().First()).ToList()
        ' OnClick raises Click as a user click would; setting Checked directly would not run the
        ' form's click handling.
        Dim clic = GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        clic.Invoke(casillas(1), {EventArgs.Empty})
        Assert.Equal({True, False, False}, {casillas(0).Checked, casillas(1).Checked, f.CheckBox2.Checked})
        clic.Invoke(casillas(1), {EventArgs.Empty})
        For i = 0 To 1
            ' Each group's notes box is found by its control name "observaciones".
            grupos(i).Controls("observaciones").Text = "Nota " & (i + 1)
        Next
        Dim carpeta = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "etiquetas" & Date.Now.Ticks)).FullName
        Dim nombres As New Queue(Of String)({Path.Combine(carpeta, "b1.pdf"), Path.Combine(carpeta, "b2.pdf")})
        ' The save dialog is modal; this form timer ticks while the dialog's message loop runs. It
        ' reads FileDialog's non-public name box and Save button through reflection, and acts only
        ' while the dialog form is visible and names remain.
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   Dim fl = BindingFlags.NonPublic Or BindingFlags.Instance
                                   Dim nombre As ComboBox = GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(f.Save)
                                   If nombre IsNot Nothing AndAlso nombre.FindForm()?.Visible AndAlso nombres.Count > 0 Then
                                       nombre.Text = nombres.Dequeue()
                                       CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(f.Save), Button).PerformClick()
                                   End If
                               End Sub
        reloj.Start()
        ' Button1 opens one save dialog per ticked package; the queue answers them in order, so
        ' package 1 is saved as b1.pdf.
        f.Button1.PerformClick()
        reloj.Dispose()

        For i = 1 To 2
            Dim texto = Pdf(Path.Combine(carpeta, "b" & i & ".pdf"))
            For Each parte In {"ORIGEN", "(SOLVIREL) Delegación Madrid", "Calle de Alcalá, 100", "CUENTA DE BULTOS", i & "/2",
                               "Asunto: , Obra Hospital Norte, " & If(i = 1, "Almacén central", "Obra terminada Sur"), "DESTINO",
                               "Delegación Coruña", "15003 A Coruña (A Coruña). España", "Observaciones: Nota " & i,
                               "Sara Solicitante Ruiz", "600100101", "Pedro López Castro", "600100106"}
                Assert.Contains(parte, texto)
            Next
        Next
    End Sub

    Private Function Pdf(archivo As String) As String
        ' "-" sends the text to standard output, and the quotes keep a path with spaces as one
        ' argument.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & archivo & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Output is read to the end before waiting, so a full pipe cannot block the child before
        ' it exits.
        Dim texto = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return texto
    End Function

    ' The designer row takes a typed name, an added row ("+") a picked one.
    <Fact>
    Public Sub Destinatarios_adicionales_se_guardan_en_el_porte()
        Dim s = Entrar("solicitante", "Solicitante1")
        Dim ruta As Integer
        Dim porte = NuevoPorte(ruta)
        Dim f As New DestinatariosAdicionales With {.id_propio_ = CStr(porte), .revision_ = "0"}
        f.Show()
        ' A typed name must fill in its address.
        f.ComboBox1.Text = "Laura Martín Vega"
        Assert.Equal("laura.martin@empresa.example", f.TextBox2.Text)
        ' Button3 ("+") adds a row as the last GroupBox inside GroupBox1.
        f.Button3.PerformClick()
        Dim fila = f.GroupBox1.Controls.OfType(Of GroupBox)().Last()
        Dim combo = fila.Controls.OfType(Of ComboBox)().Single()
        combo.SelectedIndex = combo.FindStringExact("Pedro López Castro")
        Assert.Equal("pedro.lopez@empresa.example", fila.Controls.OfType(Of TextBox)().Single().Text)
        f.Button1.PerformClick()
        ' Button1 joins the rows' addresses with ";" in row order.
        Assert.Equal("laura.martin@empresa.example;pedro.lopez@empresa.example", Consulta("SELECT otros_destinatarios FROM prts_datos_porte WHERE id_porte_cabecera = @p0 AND revision_porte = 0", porte))
    End Sub

    ' A folder "[course] (date)" with the PDFs of employees 5647 and 5043; the folder dialog keeps
    ' the path set on it and is closed with OK.
    <Fact>
    Public Sub Subir_certificados_de_un_curso()
        Dim s = Entrar("usuario5647@empresa.example", "Usuario5647")
        Assert.Equal("5647", s._auth_id)
        Dim curso As Integer = Consulta("INSERT INTO cursos (curso, id_tipo_curso, siglas, id_periodo_validez) VALUES (@p0, 1, 'CP', 1); SELECT LAST_INSERT_ID()", "Curso prueba " & Date.Now.Ticks)
        ' A type-11 course with a record without document, made before the window loads its course list.
        Dim curso3 As Integer = Consulta("INSERT INTO cursos (curso, id_tipo_curso, siglas, id_periodo_validez) VALUES (@p0, 11, 'CP', 1); SELECT LAST_INSERT_ID()", "Curso prueba 3 " & Date.Now.Ticks)
        Dim registro = Consulta("INSERT INTO empleados_uploads_cursos (id_empleado, id_curso, f_realizacion) VALUES (5647, @p0, '2023-01-01'); SELECT LAST_INSERT_ID()", curso3)
        ' The folder name carries the course id in brackets and the completion date, which is
        ' later stored as 2024-03-12.
        Dim carpeta = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "cursos" & Date.Now.Ticks, "Curso [" & curso & "] (12-03-2024)")).FullName
        ' 99999999 is nobody's DNI: its row is not "Correcto" and is left out.
        For Each dni In {"33333333", "44444444", "99999999"}
            File.WriteAllText(Path.Combine(carpeta, dni & ".pdf"), "%PDF-1.4 certificado " & dni & " " & curso)
        Next
        Dim f As New SubirArchivos With {._auth_id = s._auth_id}
        f.Show()
        ' Sets the path before Button2 opens the folder dialog, then uploads with Button1; the
        ' only text expected is the dialog's own title.
        Dim subir = Sub(elegida As String)
                        f.FolderBrowserDialog1.SelectedPath = elegida
                        Using d As New Dialogos
                            f.Button2.PerformClick()
                            f.Button1.PerformClick()
                            Assert.Equal({"Browse For Folder"}, d.Textos)
                        End Using
                    End Sub
        subir(carpeta)
        ' Rows are sorted by DNI, so index 2 is the 99999999 file.
        Dim filas = f.DataGridView1.Rows.Cast(Of DataGridViewRow)().OrderBy(Function(r) CStr(r.Cells(0).Value)).ToList()
        ' The stored name is built from the DNI with its letter, the course initials, the folder
        ' date, that date one year later and the employee's name.
        Assert.Equal("33333333P_CP_12-03-2024_12-03-2025_Marta Formación Gil.pdf", filas(0).Cells(1).Value)
        Assert.Equal({"Nuevo curso añadido con documento", "Nuevo curso añadido con documento"}, filas.Take(2).Select(Function(r) CStr(r.Cells(2).Value)))
        Assert.NotEqual("Correcto", CStr(filas(2).Cells(2).Value))
        ' Each employee id is paired with the file for their DNI.
        For Each e In {New Object() {5647, "33333333"}, New Object() {5043, "44444444"}}
            ' id_empleado_creacion is the logged-in uploader.
            Dim id_upload = Consulta("SELECT id_upload FROM empleados_uploads_cursos WHERE id_empleado = @p0 AND id_curso = @p1 AND f_realizacion = '2024-03-12' AND id_empleado_creacion = 5647", e(0), curso)
            Assert.StartsWith(e(1).ToString().Substring(0, 8), CStr(Consulta("SELECT CONCAT(nombre_fichero, '.', extension) FROM uploads WHERE id_upload = @p0", id_upload)))
            ' The uploaded copy must match the local file's content.
            Assert.Equal(File.ReadAllText(Path.Combine(carpeta, e(1) & ".pdf")), File.ReadAllText("/var/www/html/portalSolvirel/uploads/cursos/" & id_upload & ".pdf"))
            ' Stored at the time of the upload, on the 24-hour clock.
            Assert.InRange(CDate(Consulta("SELECT fh_upload FROM uploads WHERE id_upload = @p0", id_upload)), Date.Now.AddMinutes(-5), Date.Now)
        Next
        ' A second course's folder in the same dialog.
        Dim curso2 As Integer = Consulta("INSERT INTO cursos (curso, id_tipo_curso, siglas, id_periodo_validez) VALUES (@p0, 1, 'CP', 1); SELECT LAST_INSERT_ID()", "Curso prueba 2 " & Date.Now.Ticks)
        Dim otra = Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(carpeta), "Curso [" & curso2 & "] (12-03-2024)")).FullName
        File.WriteAllText(Path.Combine(otra, "33333333.pdf"), "%PDF-1.4 otro certificado " & curso2)
        subir(otra)
        ' A second folder uploaded in the same open window adds exactly one record.
        Assert.Equal(1L, Consulta("SELECT COUNT(*) FROM empleados_uploads_cursos WHERE id_empleado = 5647 AND id_curso = @p0", curso2))
        ' A course of type 11 keeps its record without document, which gets the file and the folder's date.
        Dim tercera = Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(carpeta), "Curso [" & curso3 & "] (12-03-2024)")).FullName
        File.WriteAllText(Path.Combine(tercera, "33333333.pdf"), "%PDF-1.4 curso " & curso3)
        subir(tercera)
        ' CONCAT_WS turns the IS NOT NULL test into 1, so the existing record must now have the
        ' folder's date and an upload.
        Assert.Equal("2024-03-12 1", Consulta("SELECT CONCAT_WS(' ', f_realizacion, id_upload IS NOT NULL) FROM empleados_uploads_cursos WHERE id_curso_empleado = @p0", registro))
    End Sub
End Class
