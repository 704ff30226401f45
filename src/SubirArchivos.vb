' Lets the user pick a folder of PDF certificates for one course, match each file to an employee,
' upload the matched files by SFTP and record them in the course history tables. Button2_Click
' reads the course id and completion date from the folder name and fills one grid row per PDF with
' course data. consulta_datos_subir then adds employee data, the name each file will get and a
' Correcto or Error status. Button1_Click walks the grid inside one transaction on cnx, uploading
' and recording only Correcto rows. All three address grid columns by index, so the column order
' set in the Load handler is shared state.
Imports System.IO
Imports Renci.SshNet

Public Class SubirArchivos

    ''' <summary>
    ''' Shared connection used by every handler; each opens it when closed and most close it at the
    ''' end, so no method relies on it staying open between events.
    ''' </summary>
    Dim cnx As New Conexion
    Dim cnx2 As New Conexion
    ''' <summary>
    ''' Reader shared by the course lookups; each use is closed before the next query runs on cnx.
    ''' </summary>
    Dim lect As MySqlConnector.MySqlDataReader
    ''' <summary>
    ''' Id of the current user, written as uploader, modifier and creator in the rows Button1_Click
    ''' inserts; it is concatenated into the SQL text, so it must hold a numeric id before
    ''' uploading.
    ''' </summary>
    Public _auth_id As String
    ''' <summary>
    ''' Full course list loaded by cargarcursos; the Ctrl+B filter always copies from this table, so
    ''' the complete list survives successive filters.
    ''' </summary>
    Dim tabla_01 As New DataTable


    Private Sub SubirArchivos_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Binding the DataSource raises SelectedIndexChanged before ValueMember is set, while
        ' SelectedValue is not yet a course id; detaching the handler keeps its Integer conversion
        ' and course query from running during the load.
        RemoveHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        cargarcursos(ComboBox1, tabla_01)
        LimpiarFormulario.VaciarCombo(ComboBox1)
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        DataGridView1.Visible = True

        '--- Columna archivo original

        Dim ar_01_col As New DataGridViewTextBoxColumn
        ' Columns are added in a fixed order and read by index elsewhere: 0 file base name, 1
        ' assigned name, 2 status, 3 dni_sf, 4 expiry, 5 course initials, 6 validity days, 7
        ' delegation, 8 client initials, 9 full name, 10 employee code, 11 course id, 12
        ' completion date. Inserting or moving a column shifts every index.
        DataGridView1.Columns.Add(ar_01_col)
        ar_01_col.Name = "Archivo_a_subir"
        ar_01_col.Width = 100
        ar_01_col.Visible = True

        Dim ar_02_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_02_col)
        ar_02_col.Name = "Nombre_asignado"
        ar_02_col.Width = 375
        ar_02_col.Visible = True

        Dim ar_03_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_03_col)
        ar_03_col.Name = "Correcto"
        ar_03_col.Width = 300
        ar_03_col.Visible = True

        Dim ar_04_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_04_col)
        ' From here on the columns are hidden and only carry data between Button2_Click,
        ' consulta_datos_subir and Button1_Click.
        ar_04_col.Name = "dni_sf"
        ar_04_col.Width = 45
        ar_04_col.Visible = False

        Dim ar_05_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_05_col)
        ar_05_col.Name = "Caducidad"
        ar_05_col.Width = 100
        ar_05_col.Visible = False

        Dim ar_06_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_06_col)
        ar_06_col.Name = "Siglas_curso"
        ar_06_col.Width = 100
        ar_06_col.Visible = False

        Dim ar_07_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_07_col)
        ar_07_col.Name = "Vigencia"
        ar_07_col.Width = 100
        ar_07_col.Visible = False

        Dim ar_08_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_08_col)
        ar_08_col.Name = "Delegacion"
        ar_08_col.Width = 100
        ar_08_col.Visible = False

        Dim ar_09_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_09_col)
        ar_09_col.Name = "Siglas_cliente"
        ar_09_col.Width = 100
        ar_09_col.Visible = False

        Dim ar_10_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_10_col)
        ar_10_col.Name = "Nombre_completo"
        ar_10_col.Width = 100
        ar_10_col.Visible = False

        Dim ar_11_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_11_col)
        ar_11_col.Name = "Cod_empleado"
        ar_11_col.Width = 100
        ar_11_col.Visible = False

        Dim ar_12_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_12_col)
        ar_12_col.Name = "Cod_curso"
        ar_12_col.Width = 100
        ar_12_col.Visible = False

        Dim ar_13_col As New DataGridViewTextBoxColumn
        DataGridView1.Columns.Add(ar_13_col)
        ar_13_col.Name = "fecha_realizac"
        ar_13_col.Width = 100
        ar_13_col.Visible = False

    End Sub

    ''' <summary>
    ''' Uploads each Correcto row and records it against the employee's latest record for the
    ''' course, choosing a path by whether that record exists, the course type and its stored date;
    ''' each row's status cell is overwritten with the outcome.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim nombrefichero As String
        Dim cod_empleado As Integer
        Dim fecha_inicio As Date
        Dim fecha_inicio_bis As String

        Dim path_file As String
        ' Folder chosen in Button2_Click; the local file is found by appending column 0 plus .pdf,
        ' so the folder must not change between listing and uploading.
        path_file = TextBox1.Text & Path.DirectorySeparatorChar

        fecha_inicio = DateTimePicker1.Value
        ' The date is written as day/month/year with the invariant culture, as the server parses
        ' it. New course records get this picker date, not column 12.
        fecha_inicio_bis = " STR_TO_DATE('" & fecha_inicio.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y') "

        ' Only the combo text is checked here; the course id actually used for each row comes from
        ' column 11.
        If ComboBox1.Text = "" Then
            MsgBox("Indica un curso para asignar el pdf")
        Else

            Dim nombre_archivo As String
            Dim nombre_upload_bd As String
            Dim extension_archivo As String
            Dim cod_curso As Integer
            Dim fecha_realizacion As String
            Dim dni_sf As String

            Dim estado_bd As Integer
            Dim f_upload As String
            Dim id_curso_empleado As Integer
            Dim id_empleado_tabla_cursos As Integer
            Dim id_curso_tabla_cursos As Integer
            Dim f_realizacion_curso As String
            Dim id_upload As Integer
            Dim id_tipo_curso As Integer
            Dim id_upload_nuevo As Long
            Dim consulta As String

            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            ' One transaction covers all rows, so a failure on any row also rolls back the
            ' database writes of earlier rows.
            cnx.mytrans = cnx.conexion.BeginTransaction
            Try
                'Recorremos los registros que hay en el grid

                For Each var_row As DataGridViewRow In DataGridView1.Rows
                    ' A row that is not "Correcto" is skipped before anything is read from it.
                    If DataGridView1.Item(2, var_row.Index).Value <> "Correcto" Then Continue For
                    nombrefichero = DataGridView1.Item(1, var_row.Index).Value.ToString
                    cod_empleado = DataGridView1.Item(10, var_row.Index).Value
                    dni_sf = DataGridView1.Item(3, var_row.Index).Value.ToString
                    cod_curso = DataGridView1.Item(11, var_row.Index).Value
                    fecha_realizacion = DataGridView1.Item(12, var_row.Index).Value
                    ' The local file is column 0 plus .pdf, for example 12345678.pdf, while the
                    ' remote and database names come from the assigned name in column 1.
                    nombre_archivo = DataGridView1.Item(0, var_row.Index).Value.ToString & ".pdf"
                    ' Split on dots: for X1_PRL_15-03-2024_Sin Caducidad_NOMBRE.pdf the text
                    ' before the first dot becomes nombre_fichero and the text after it, pdf, the
                    ' extension, so the assigned name must have no other dot before its extension.
                    nombre_upload_bd = MySqlConnector.MySqlHelper.EscapeString(nombrefichero.Split(".")(0))
                    extension_archivo = nombrefichero.Split(".")(1)
                    estado_bd = 3
                    f_upload = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                    ' -1 means not found; these values survive only when the lookup below returns
                    ' no row, which sends the row down the new-record path.
                    id_curso_empleado = -1
                    id_empleado_tabla_cursos = -1
                    id_curso_tabla_cursos = -1
                    id_upload = -1
                    id_tipo_curso = -1

                    If DataGridView1.Item(2, var_row.Index).Value = "Correcto" Then
                        ' Reads the employee's record for this course with the latest
                        ' f_realizacion plus the course type; if several records share that latest
                        ' date, the loop keeps the last one read.
                        consulta = "SELECT e.id_curso_empleado, e.id_empleado, e.id_curso, e.f_realizacion, e.id_upload, c.id_tipo_curso FROM empleados_uploads_cursos AS e 
                                    LEFT JOIN cursos AS c ON c.id_curso=e.id_curso WHERE e.id_empleado = " & cod_empleado & " AND e.id_curso = " & cod_curso & " AND e.f_realizacion = (select max(eu.f_realizacion) from 
                                    empleados_uploads_cursos as eu WHERE eu.id_empleado = " & cod_empleado & " AND eu.id_curso = " & cod_curso & ")"

                        lect = cnx.consulta(consulta)

                        While (lect.Read)
                            id_curso_empleado = lect("id_curso_empleado")
                            id_empleado_tabla_cursos = lect("id_empleado")
                            id_curso_tabla_cursos = lect("id_curso")
                            f_realizacion_curso = lect("f_realizacion")
                            ' A record without a document has a null id_upload, mapped to -1 so it
                            ' takes the add-document branches below.
                            id_upload = IIf(IsDBNull(lect("id_upload")), -1, lect("id_upload"))
                            id_tipo_curso = lect("id_tipo_curso")
                        End While

                        lect.Close()

                        ' No earlier record: a new upload row, remote file and dated course record
                        ' are all created.
                        If id_curso_empleado = -1 Then
                            ' Every branch that adds a document keeps this order: insert the
                            ' uploads row, take its new id, upload the file under that id, then
                            ' link the id to the course record; the id must exist first because it
                            ' is the remote file name.
                            consulta = "INSERT INTO uploads (nombre_fichero, extension, id_estado, id_empleado_upload, id_tipo_fichero, fh_upload) VALUES ('" & nombre_upload_bd & "', '" & extension_archivo & "', " & estado_bd & ", " & _auth_id & ", 1 , '" & f_upload & "')"
                            cnx.manipuladorDatos(consulta)
                            id_upload_nuevo = cnx.ultimo_id("uploads")

                            ' Port 222 and a fixed remote folder are used for every upload, with a
                            ' new connection per row.
                            Dim sftp As New SftpClient(My.Settings.Servidor, 222, "usuario_sftp", "<SFTP_PASSWORD>")
                            sftp.Connect()
                            sftp.ChangeDirectory("/var/www/html/portalSolvirel/uploads/cursos/")
                            Dim pdf As New FileStream(path_file & nombre_archivo, FileMode.Open)
                            sftp.BufferSize = 4 * 1024
                            ' The remote name is the upload id plus the extension, for example id
                            ' 812 and extension pdf give 812.pdf, so the readable name is kept
                            ' only in the uploads table.
                            sftp.UploadFile(pdf, id_upload_nuevo & "." & extension_archivo)
                            pdf.Close()

                            ' Creation and modification user are both _auth_id and both times come
                            ' from the server's Now(), while the uploads row took the client's
                            ' local time.
                            consulta = "INSERT INTO empleados_uploads_cursos (id_empleado, id_curso,f_realizacion, id_upload, id_empleado_mod, fh_ult_mod, id_empleado_creacion, fh_creacion)
                                        VALUES (" & cod_empleado & ", " & cod_curso & ", " & fecha_inicio_bis & ", " & id_upload_nuevo & ", " & _auth_id & ", Now(), " & _auth_id & ", Now())"
                            cnx.manipuladorDatos(consulta)

                            DataGridView1.Item(2, var_row.Index).Value = "Nuevo curso añadido con documento"

                        Else

                            ' Courses of type 11 never get a second dated record here: the latest
                            ' record is completed in place, or left as it is if it already has a
                            ' document.
                            If id_tipo_curso = 11 Then
                                If id_upload = -1 Then
                                    consulta = "INSERT INTO uploads (nombre_fichero, extension, id_estado, id_empleado_upload, id_tipo_fichero, fh_upload) VALUES ('" & nombre_upload_bd & "', '" & extension_archivo & "', " & estado_bd & ", " & _auth_id & ", 1 , '" & f_upload & "')"
                                    cnx.manipuladorDatos(consulta)
                                    id_upload_nuevo = cnx.ultimo_id("uploads")

                                    Dim sftp As New SftpClient(My.Settings.Servidor, 222, "usuario_sftp", "<SFTP_PASSWORD>")
                                    sftp.Connect()
                                    sftp.ChangeDirectory("/var/www/html/portalSolvirel/uploads/cursos/")
                                    Dim pdf As New FileStream(path_file & nombre_archivo, FileMode.Open)
                                    sftp.BufferSize = 4 * 1024
                                    sftp.UploadFile(pdf, id_upload_nuevo & "." & extension_archivo)
                                    pdf.Close()


                                    ' INSERT ... SELECT reuses the id_curso_empleado of the latest
                                    ' record, and the ON DUPLICATE KEY UPDATE clause sets that
                                    ' record's date from column 12, its id_upload and its
                                    ' modification fields. Column 12 text such as 15/03/2024 is
                                    ' parsed by DateValue with the current culture and written as
                                    ' 2024-03-15.
                                    consulta = "INSERT INTO empleados_uploads_cursos (id_curso_empleado, f_realizacion, id_upload, id_empleado_mod, fh_ult_mod) SELECT e.id_curso_empleado, '" & DateValue(fecha_realizacion).ToString("yyyy-MM-dd") & "' AS f_realizacion, " & id_upload_nuevo & " 
                                    AS id_upload, " & _auth_id & " AS id_empleado_mod, '" & f_upload & "' AS fh_ult_mod FROM empleados_uploads_cursos AS e 
                                    LEFT JOIN cursos AS c ON c.id_curso=e.id_curso WHERE e.id_empleado = " & cod_empleado & " AND e.id_curso = " & cod_curso & " AND e.f_realizacion = (select max(eu.f_realizacion) from 
                                    empleados_uploads_cursos as eu WHERE eu.id_empleado = " & cod_empleado & " AND eu.id_curso = " & cod_curso & ") ON DUPLICATE KEY UPDATE f_realizacion = VALUES (f_realizacion), id_upload = VALUES (id_upload), id_empleado_mod = VALUES (id_empleado_mod), fh_ult_mod = VALUES (fh_ult_mod)"
                                    cnx.manipuladorDatos(consulta)

                                    DataGridView1.Item(2, var_row.Index).Value = "Añadido documento a curso existente"
                                Else
                                    ' The latest record already has a document, so nothing is
                                    ' uploaded or written for this row.
                                    DataGridView1.Item(2, var_row.Index).Value = "El curso y el documento ya existen"
                                End If 'ID_UPLOAD = -1
                            Else
                                ' Both sides become text with the current culture, so they match
                                ' only when date and time of day agree; a picker value set by
                                ' Button2_Click through DateValue has midnight time.
                                If f_realizacion_curso.ToString = fecha_inicio.ToString Then
                                    If id_upload = -1 Then
                                        consulta = "INSERT INTO uploads (nombre_fichero, extension, id_estado, id_empleado_upload, id_tipo_fichero, fh_upload) VALUES ('" & nombre_upload_bd & "', '" & extension_archivo & "', " & estado_bd & ", " & _auth_id & ", 1 , '" & f_upload & "')"
                                        cnx.manipuladorDatos(consulta)
                                        id_upload_nuevo = cnx.ultimo_id("uploads")

                                        Dim sftp As New SftpClient(My.Settings.Servidor, 222, "usuario_sftp", "<SFTP_PASSWORD>")
                                        sftp.Connect()
                                        sftp.ChangeDirectory("/var/www/html/portalSolvirel/uploads/cursos/")
                                        Dim pdf As New FileStream(path_file & nombre_archivo, FileMode.Open)
                                        sftp.BufferSize = 4 * 1024
                                        sftp.UploadFile(pdf, id_upload_nuevo & "." & extension_archivo)
                                        pdf.Close()

                                        ' Same date: the latest record keeps its f_realizacion and
                                        ' only gains the new id_upload and modification fields
                                        ' through the duplicate-key update.
                                        consulta = "INSERT INTO empleados_uploads_cursos (id_curso_empleado, id_upload, id_empleado_mod, fh_ult_mod) SELECT e.id_curso_empleado, " & id_upload_nuevo & " AS id_upload, " & _auth_id & " AS id_empleado_mod, '" & f_upload & "' AS fh_ult_mod  FROM empleados_uploads_cursos AS e 
                                    LEFT JOIN cursos AS c ON c.id_curso=e.id_curso WHERE e.id_empleado = " & cod_empleado & " AND e.id_curso = " & cod_curso & " AND e.f_realizacion = (select max(eu.f_realizacion) from 
                                    empleados_uploads_cursos as eu WHERE eu.id_empleado = " & cod_empleado & " AND eu.id_curso = " & cod_curso & ") ON DUPLICATE KEY UPDATE id_upload = VALUES (id_upload), id_empleado_mod = VALUES (id_empleado_mod), fh_ult_mod = VALUES (fh_ult_mod)"
                                        cnx.manipuladorDatos(consulta)

                                        DataGridView1.Item(2, var_row.Index).Value = "Nuevo curso añadido con documento"

                                    Else
                                        DataGridView1.Item(2, var_row.Index).Value = "El curso y el documento ya existen"

                                    End If 'ID_UPLOAD = -1
                                Else
                                    ' Different date and no document on the latest record: a new
                                    ' record with the picker date is added, as in the no-record
                                    ' branch.
                                    If id_upload = -1 Then
                                        consulta = "INSERT INTO uploads (nombre_fichero, extension, id_estado, id_empleado_upload, id_tipo_fichero, fh_upload) VALUES ('" & nombre_upload_bd & "', '" & extension_archivo & "', " & estado_bd & ", " & _auth_id & ", 1 , '" & f_upload & "')"
                                        cnx.manipuladorDatos(consulta)
                                        id_upload_nuevo = cnx.ultimo_id("uploads")

                                        Dim sftp As New SftpClient(My.Settings.Servidor, 222, "usuario_sftp", "<SFTP_PASSWORD>")
                                        sftp.Connect()
                                        sftp.ChangeDirectory("/var/www/html/portalSolvirel/uploads/cursos/")
                                        Dim pdf As New FileStream(path_file & nombre_archivo, FileMode.Open)
                                        sftp.BufferSize = 4 * 1024
                                        sftp.UploadFile(pdf, id_upload_nuevo & "." & extension_archivo)
                                        pdf.Close()

                                        consulta = "INSERT INTO empleados_uploads_cursos (id_empleado, id_curso,f_realizacion, id_upload, id_empleado_mod, fh_ult_mod, id_empleado_creacion, fh_creacion)
                                        VALUES (" & cod_empleado & ", " & cod_curso & ", " & fecha_inicio_bis & ", " & id_upload_nuevo & ", " & _auth_id & ", Now(), " & _auth_id & ", Now())"
                                        cnx.manipuladorDatos(consulta)

                                        DataGridView1.Item(2, var_row.Index).Value = "Nuevo curso añadido con documento"

                                    Else
                                        ' When the latest record has a different date but already
                                        ' a document, the row is reported as existing and no new
                                        ' dated record is created.
                                        DataGridView1.Item(2, var_row.Index).Value = "El curso y el documento ya existen"

                                    End If 'ID_UPLOAD = -1
                                End If 'FECHA_REALIZACION
                            End If 'ID_TIPO_CURSO
                        End If 'ID_CURSO_EMPLEADO
                    End If 'DNI_SF
                Next 'GRID_ROW
                ' Committed only after every row is handled; status texts already written to the
                ' grid stay as shown either way.
                cnx.mytrans.Commit()
                cnx.mytrans = Nothing
                cnx.cerrarConexion()
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation, Text)
                ' Rollback undoes the database inserts, while files already sent by SFTP for
                ' earlier rows remain in the remote folder and their status cells keep the success
                ' text.
                cnx.mytrans.Rollback()
                cnx.mytrans = Nothing
                cnx.cerrarConexion()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Fills tbl with every course and binds it to the combo, showing delegation-client-course with
    ''' Común for a missing delegation or client and using id_curso as the value; clearing tbl first
    ''' keeps repeated loads from doubling the list.
    ''' </summary>
    Private Sub cargarcursos(sender As ComboBox, tbl As DataTable)
        Dim sql As String
        Dim adaptador As MySqlConnector.MySqlDataAdapter

        If Not cnx.isOpen Then cnx.abrirConexion()

        sql = "SELECT
c.id_curso,
CONCAT(IF(ISNULL(c.id_delegacion),'Común',d.delegacion), '-',IF(ISNULL(cl.cliente),'Común',cl.cliente), '-', c.curso) as curso
FROM
cursos AS c
LEFT JOIN delegaciones as d ON d.id_delegacion=c.id_delegacion AND d.id_empresa=1
LEFT JOIN clientes as cl ON cl.id_cliente=c.id_cliente
ORDER BY id_tipo_curso DESC"

        adaptador = New MySqlConnector.MySqlDataAdapter(sql, cnx.conexion)
        tbl.Clear()
        adaptador.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = "curso"
        sender.ValueMember = "id_curso"

        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Ctrl+B narrows the combo to courses whose label contains every space-separated word of the
    ''' typed text, in any order.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox1.KeyDown
        Dim long_words As Integer
        Dim filtro_curso As String

        If e.KeyData = Keys.Control + Keys.B Then
            long_words = sender.Text.ToString().Split(" ").Count()

            For i As Integer = 0 To long_words - 1
                Dim words As String
                ' Quotes are doubled so a word can sit inside the quoted LIKE literal of the
                ' DataTable filter. For riesgo altura the filter becomes curso like '%riesgo%' and
                ' curso like '%altura%'; an empty text gives one empty word and '%%', which keeps
                ' every course.
                words = sender.Text.ToString().Split(" ")(i).Replace("'", "''")

                If i = 0 Then
                    filtro_curso = "curso like '%" & words & "%'"
                Else
                    filtro_curso = filtro_curso & " and curso like '%" & words & "%'"
                End If
            Next
            ' The combo is rebound to a filtered copy, leaving tabla_01 whole, so Ctrl+B on an
            ' empty box restores the full list.
            sender.DataSource = seleccionarDentroTabla(filtro_curso, tabla_01)
            sender.DisplayMember = "curso"
            sender.ValueMember = "id_curso"
        End If

    End Sub

    ''' <summary>
    ''' Returns a new table with the source's columns and copies of the rows matching selectFilter,
    ''' leaving the source table unchanged.
    ''' </summary>
    Private Function seleccionarDentroTabla(ByVal selectFilter As String, ByVal sourceDataTable As DataTable) As DataTable
        ' obtenemos una copia de la estructura del datatable interno mediante el objeto CLONE
        Dim selectedTable As DataTable = sourceDataTable.Clone

        ' aqui sacamos las filas que queremos copiar 
        Dim selectedRows() As DataRow = sourceDataTable.Select(selectFilter)

        ' copiamos dichas filas dentro del nuevo datatable
        Dim row As DataRow

        For Each row In selectedRows
            selectedTable.ImportRow(row)
        Next

        ' retornamos la nueva tabla con sus registros
        Return selectedTable
    End Function

    ''' <summary>
    ''' Picks the folder for one course, lists a grid row per PDF in it and then looks up the
    ''' employees; the folder name must carry the course id in square brackets and the completion
    ''' date in parentheses.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim listado As New ArrayList
        Dim data_empleado As New DataTable

        ' Rows are cleared first so a new folder never mixes with the previous listing.
        DataGridView1.Rows.Clear()
        Dim carpeta_archivos As String
        Dim ruta_inicial As String
        Dim archivo_a_subir As String
        Dim cod_curso As Integer
        Dim siglas_curso As String

        Dim fecha_realizac As String
        Dim siglas_cliente As String
        Dim vigencia As String
        Dim cod_delegacion As String
        Dim caducidad As String


        Dim fecha_txt As Date
        Dim id As String
        Dim consulta As String

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        Try
            With Me.FolderBrowserDialog1
                .RootFolder = Environment.SpecialFolder.MyComputer
                .Description = "Seleccionar carpeta con archivos pdf para subir el curso seleccionado"
                .ShowNewFolderButton = True
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    TextBox1.Text = .SelectedPath
                    carpeta_archivos = TextBox1.Text

                    ' For a folder such as ...\Prevención [42] (15/03/2024) this gives course id
                    ' 42 and date text 15/03/2024. Only the first [ and ( in the whole path count,
                    ' and a path without them makes Split(...)(1) throw, which the Catch reports.
                    cod_curso = .SelectedPath.Split("[")(1).Split("]")(0)
                    fecha_realizac = .SelectedPath.Split("(")(1).Split(")")(0)

                    'Modificamos el combo curso y la fecha de realizacion del curso
                    ComboBox1.SelectedValue = cod_curso
                    ' DateValue reads the text with the current culture, so the date in the folder
                    ' name must follow that culture's order.
                    DateTimePicker1.Value = DateValue(fecha_realizac)

                    ' Setting ComboBox1.SelectedValue above runs ComboBox1_SelectedIndexChanged
                    ' when the course changes, and that handler closes cnx, so the connection is
                    ' reopened before the course query.
                    If Not cnx.isOpen Then
                        cnx.abrirConexion()
                    End If

                    consulta = "SELECT
        c.siglas,
        IF(ISNULL(v.int_dias),'Sin Caducidad', v.int_dias) as Vigencia,
        IF(ISNULL(d.cod_delegacion), 'Comun', d.cod_delegacion) as Delegacion,
        IF(ISNULL(cl.siglas),'Comun',cl.siglas)	as Cliente
        FROM
        	cursos as c
        LEFT JOIN delegaciones as d ON d.id_delegacion=c.id_delegacion
        LEFT JOIN clientes as cl ON cl.id_cliente=c.id_cliente
        LEFT JOIN periodos_validez as v ON v.id_periodo_validez=c.id_periodo_validez
        	WHERE c.id_curso = " & cod_curso

                    lect = cnx.consulta(consulta)
                    While (lect.Read)
                        siglas_curso = IIf(IsDBNull(lect("siglas")), "", lect("siglas"))
                        vigencia = IIf(IsDBNull(lect("Vigencia")), "Sin Caducidad", lect("Vigencia"))
                        ' Unlike the change handler, a missing or common delegation or client
                        ' becomes an empty string here, which consulta_datos_subir uses to leave
                        ' that part out of the assigned name.
                        cod_delegacion = IIf(IsDBNull(lect("Delegacion")), "", IIf(lect("Delegacion") = "Comun", "", lect("Delegacion")))
                        siglas_cliente = IIf(IsDBNull(lect("Cliente")), "", IIf(lect("Cliente") = "Comun", "", lect("Cliente")))


                        Dim indefinido As Boolean = (vigencia = "Sin Caducidad")
                        Dim caducidad_default As String = "0000-00-00"
                        fecha_txt = Me.DateTimePicker1.Value
                        ' Val of Sin Caducidad is 0, so courses without expiry keep the picker
                        ' date; with 365 validity days and a picker date of 15/03/2024 the expiry
                        ' becomes 15/03/2025.
                        fecha_txt = fecha_txt.AddDays(Val(vigencia))

                        ' A dated expiry is stored as the culture's full date-time text, and
                        ' 0000-00-00 marks no expiry; consulta_datos_subir tests for exactly this
                        ' marker.
                        caducidad = IIf(indefinido, caducidad_default, fecha_txt.ToString)

                    End While

                    lect.Close()

                    id = 0

                    ' Only .pdf files directly in the folder are listed; subfolders are ignored.
                    For Each File As String In My.Computer.FileSystem.GetFiles(TextBox1.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.pdf")
                        ruta_inicial = File.Replace(carpeta_archivos & Path.DirectorySeparatorChar, "")
                        ' The text before the first dot is the base name matched against
                        ' employees' dni_num, so 12345678.pdf gives 12345678.
                        archivo_a_subir = ruta_inicial.Split(".")(0)


                        ' listado keeps each base name once, so the employee query gets one
                        ' parameter per distinct name while the grid still gets one row per file.
                        If listado.Contains(archivo_a_subir) = False Then
                            listado.Add(archivo_a_subir)
                        End If

                        ' Values follow the column order of the Load handler; columns 1, 2, 3, 9
                        ' and 10 start empty and are filled by consulta_datos_subir.
                        DataGridView1.Rows.Add(New Object() {archivo_a_subir, "", "", "", caducidad, siglas_curso, vigencia, cod_delegacion, siglas_cliente, "", "", cod_curso, fecha_realizac})
                        ' Without the trailing new-row placeholder, Button1_Click's loop visits
                        ' only real file rows.
                        DataGridView1.AllowUserToAddRows = False

                    Next
                    ' The employee lookup runs once, after every file row exists, because it fills
                    ' rows by matching column 0.
                    consulta_datos_subir(listado, data_empleado)
                End If
            End With

            cnx.cerrarConexion()

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, Text)
        End Try

    End Sub

    ''' <summary>
    ''' The Load handler adds its columns each time it runs, so removing them here keeps a later
    ''' load of the same grid from adding a second set.
    ''' </summary>
    Private Sub SubirArchivos_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Finds employees whose dni_num equals a listed base name, writes their data into every grid
    ''' row with that name, builds the assigned file name and sets the status; rows with no matching
    ''' employee keep an empty status and Button1_Click skips them.
    ''' </summary>
    Private Sub consulta_datos_subir(listado As ArrayList, tbl As DataTable)
        Dim id_dni As String = Nothing
        Dim sql As String
        Dim adaptador As MySqlConnector.MySqlDataAdapter
        Dim parametros As New List(Of String)
        ' One named parameter per name gives an IN list such as @dni0, @dni1 whose values are
        ' bound below in the same order.
        For i As Integer = 0 To listado.Count - 1
            parametros.Add("@dni" & i)
        Next
        id_dni = String.Join(", ", parametros)

        'COMPROBAMOS QUE SE HAN CARGADO DATOS DESDE LA BD
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        sql = "SELECT dni_num, dni_sf, nombre_completo, cod_empleado FROM empleados WHERE dni_num IN (" & id_dni & ")"

        adaptador = New MySqlConnector.MySqlDataAdapter(sql, cnx.conexion)
        For i As Integer = 0 To listado.Count - 1
            adaptador.SelectCommand.Parameters.AddWithValue("@dni" & i, listado(i))
        Next
        tbl.Clear()
        adaptador.Fill(tbl)

        ' Every employee row is compared with every grid row, so two files with the same base name
        ' both receive that employee's data.
        For index As Integer = 0 To tbl.Rows.Count - 1
            Dim Substring As String = tbl.Rows(index)(0)
            For Each r As DataGridViewRow In DataGridView1.Rows
                If r.Cells(0).Value = Substring Then
                    DataGridView1.Item(3, r.Index).Value = tbl.Rows(index)(1)  'dni_sf
                    DataGridView1.Item(9, r.Index).Value = tbl.Rows(index)(2)   'nombre_completo
                    DataGridView1.Item(10, r.Index).Value = tbl.Rows(index)(3)   'cod_empleado

                    ' Assigned name: dni_sf, _delegation and _client when not empty, _course
                    ' initials, _picker date as dd-MM-yyyy, _expiry, _full name, .pdf. The expiry
                    ' reads Sin Caducidad for the 0000-00-00 marker, else the text before its
                    ' first space with slashes turned into dashes. With dni_sf X1, delegation MAD,
                    ' no client, initials PRL, picker 15/03/2024 and expiry 15/03/2025 0:00:00
                    ' this yields X1_MAD_PRL_15-03-2024_15-03-2025_NOMBRE.pdf.
                    DataGridView1.Item(1, r.Index).Value = DataGridView1.Item(3, r.Index).Value & IIf(DataGridView1.Item(7, r.Index).Value = "", "", "_" & DataGridView1.Item(7, r.Index).Value) & IIf(DataGridView1.Item(8, r.Index).Value = "", "", "_" & DataGridView1.Item(8, r.Index).Value) & "_" & DataGridView1.Item(5, r.Index).Value & "_" & Format(DateTimePicker1.Value, "dd-MM-yyyy") & "_" & IIf(DataGridView1.Item(4, r.Index).Value = "0000-00-00", "Sin Caducidad", Replace(Split(DataGridView1.Item(4, r.Index).Value, " ")(0), "/", "-")) & "_" & DataGridView1.Item(9, r.Index).Value & ".pdf"

                    ' OrElse stops at DBNull before the string comparison; a missing dni_sf marks
                    ' the row as Error, so Button1_Click leaves it out.
                    If IsDBNull(tbl.Rows(index)(1)) OrElse tbl.Rows(index)(1) = "" Then
                        DataGridView1.Item(2, r.Index).Value = "Error"
                    Else
                        DataGridView1.Item(2, r.Index).Value = "Correcto"
                    End If
                End If
            Next
        Next
        cnx.cerrarConexion()
    End Sub
    ''' <summary>
    ''' Runs whenever the selected course changes, including when Button2_Click sets it from the
    ''' folder name; it empties the grid and shows the course id, initials, delegation and client in
    ''' the text boxes.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim combo_1 As Integer
        Dim dia_default As String
        Dim siglas_curso As String
        Dim fecha_txt_1 As Date
        Dim caducidad_1 As String
        Dim cod_delegacion As String
        Dim siglas_cliente As String
        Dim vigencia As String
        Dim consulta As String

        ' SelectedValue must hold a course id here, which is why the Load handler detaches this
        ' handler while binding.
        combo_1 = ComboBox1.SelectedValue
        ' Choosing another course discards the current file listing, so the folder has to be
        ' listed again after the change.
        DataGridView1.Rows.Clear()
        If Not cnx.isOpen Then
            cnx.abrirConexion() 'abre conexion
        End If

        'Calculo del campo caducidad en la tabla de cursos
        consulta = "SELECT
        c.siglas,
        IF(ISNULL(v.int_dias),'Sin Caducidad', v.int_dias) as Vigencia,
        IF(ISNULL(d.cod_delegacion), 'Comun', d.cod_delegacion) as Delegacion,
        IF(ISNULL(cl.siglas),'Comun',cl.siglas)	as Cliente
        FROM
        	cursos as c
        LEFT JOIN delegaciones as d ON d.id_delegacion=c.id_delegacion
        LEFT JOIN clientes as cl ON cl.id_cliente=c.id_cliente
        LEFT JOIN periodos_validez as v ON v.id_periodo_validez=c.id_periodo_validez
        	WHERE c.id_curso = " & combo_1

        lect = cnx.consulta(consulta)
        While (lect.Read)

            siglas_curso = IIf(IsDBNull(lect("siglas")), "", lect("siglas"))
            vigencia = IIf(IsDBNull(lect("Vigencia")), "Sin Caducidad", lect("Vigencia"))
            ' For display, a missing or common delegation or client shows as Común, unlike the
            ' empty strings Button2_Click keeps.
            cod_delegacion = IIf(IsDBNull(lect("Delegacion")), "Común", IIf(lect("Delegacion") = "Comun", "Común", lect("Delegacion")))
            siglas_cliente = IIf(IsDBNull(lect("Cliente")), "Común", IIf(lect("Cliente") = "Comun", "Común", lect("Cliente")))

            Dim indefinido_1 As Boolean = (vigencia = "Sin Caducidad")
            dia_default = "0000-00-00"
            fecha_txt_1 = Me.DateTimePicker1.Value
            fecha_txt_1 = fecha_txt_1.AddDays(Val(vigencia))
            caducidad_1 = IIf(indefinido_1, dia_default, fecha_txt_1.ToString)
        End While

        lect.Close()
        cnx.cerrarConexion()

        ' If the query returns no row, the initials, delegation and client stay unassigned and
        ' those text boxes show empty text.
        TextBox2.Text = combo_1
        TextBox3.Text = siglas_curso
        TextBox4.Text = cod_delegacion
        TextBox5.Text = siglas_cliente

    End Sub
End Class
