Imports MySqlConnector
Imports System.Net
Imports System.Net.Mail
Imports System.Text

''' <summary>
''' Solicitud de presupuesto, opened by FormPortes.Button13 through the default instance after it
''' sets the five public fields. Shows the shipment (subject, requester and the packages of that
''' revision) and mails the quotation request to each checked transport agency, one mail per
''' agency, with the shipment's uploaded files attached.
''' </summary>
Public Class Solicitud_Presupuesto

    ''' <summary>
    ''' Load and Button1_Click both use this connection. Each opens it only when isOpen is false and
    ''' closes it once its own queries are done.
    ''' </summary>
    Dim cnx As New Conexion

    ' asuntos.id_asunto (-1 when the manager has no subject) and cod_empleado of the requester.
    Public id_asunto_ As Integer
    Public Solicitante_ As Integer
    ''' <summary>
    ''' id_propio_ and revision_ together select the packages, but id_propio_ alone selects the
    ''' uploads. Every revision of a shipment therefore mails the same attachments.
    ''' </summary>
    Public id_propio_ As String
    Public revision_ As String
    Public _auth_id As String

    ''' <summary>
    ''' Filled once in Load and read again in Button1_Click. Its column names, the SQL aliases,
    ''' become both the grid headers and the mail table headers.
    ''' </summary>
    Dim tabla_bultos As New DataTable
    ''' <summary>
    ''' Rows stay in the order of the query, which is also the order of the CheckedListBox1 items.
    ''' </summary>
    Dim tabla_agencias As New DataTable

    Private Sub Solicitud_Presupuesto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = id_propio_ & " / " & revision_
        Try
            If Not cnx.isOpen Then cnx.abrirConexion()

            ' No row (as for -1) leaves the box empty.
            Dim cmd As New MySqlCommand("SELECT asunto FROM asuntos WHERE id_asunto = @id_asunto", cnx.conexion)
            cmd.Parameters.AddWithValue("@id_asunto", id_asunto_)
            TextBox3.Text = cmd.ExecuteScalar() & ""

            cmd = New MySqlCommand("SELECT nombre_completo FROM empleados WHERE cod_empleado = @cod_empleado", cnx.conexion)
            cmd.Parameters.AddWithValue("@cod_empleado", Solicitante_)
            ' An unknown cod_empleado also leaves its box empty, and that empty text goes into the
            ' mail as the requester.
            TextBox4.Text = cmd.ExecuteScalar() & ""

            ' The LEFT JOINs keep a package even when its origin, destination or route row is
            ' missing; those cells are then empty.
            Dim consulta As String = "SELECT
	bl.orden_bulto AS Bulto,
	bl.tipo_bulto AS Tipo,
	bl.largo AS 'Largo(mm)',
	bl.ancho AS 'Ancho(mm)',
	bl.alto AS 'Alto(mm)',
	bl.peso AS 'Peso(Kg)',
	de_o.nombre_direccion AS Origen,
	de_d.nombre_direccion AS Destino,
	r.Fecha_salida AS 'Fecha de Recogida'
FROM
	prts_bultos AS bl
	LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion = bl.Origen
	LEFT JOIN prts_direcciones_envio AS de_d ON de_d.id_direccionDelegacion = bl.Destino
	LEFT JOIN prts_ruta AS r ON r.id_ruta = bl.id_ruta
WHERE
	bl.id_porte_cabecera = @id_propio AND bl.revision_porte = @revision
ORDER BY bl.orden_bulto"
            Dim adaptador As New MySqlDataAdapter(consulta, cnx.conexion)
            adaptador.SelectCommand.Parameters.AddWithValue("@id_propio", id_propio_)
            adaptador.SelectCommand.Parameters.AddWithValue("@revision", revision_)
            adaptador.Fill(tabla_bultos)
            DataGridView1.DataSource = tabla_bultos

            ' Only agencies with an e-mail can be asked.
            adaptador = New MySqlDataAdapter("SELECT id_agencia, agencia, email_agencia FROM agencias_de_transporte WHERE email_agencia <> '' ORDER BY agencia", cnx.conexion)
            adaptador.Fill(tabla_agencias)
            ' Items are added in row order, so item i is row i of tabla_agencias. Button1_Click
            ' depends on this.
            For Each fila As DataRow In tabla_agencias.Rows
                CheckedListBox1.Items.Add(fila("agencia") & " <" & fila("email_agencia") & ">")
            Next
        Catch ex As MySqlException
            MessageBox.Show("Error de Conexión a la Base de Datos: " + ex.Message)
        End Try
        ' Runs after a caught database error too, so the connection is not left open by Load.
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Builds one HTML body with the shipment's packages and sends it to every checked agency.
    ''' EnvioMail shows its confirmation (or error) for each mail.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' adjuntos holds the server path of each file, and rel_nombres maps each id_upload, as
            ' text, to the name the file should carry. The two are handed to Funciones together.
            Dim adjuntos As New ArrayList
            Dim rel_nombres As New Hashtable
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim tabla_uploads As New DataTable
            Dim adaptador As New MySqlDataAdapter("SELECT up.id_upload, u.nombre_fichero, u.extension FROM prts_uploads_portes AS up
LEFT JOIN uploads AS u ON u.id_upload=up.id_upload
WHERE up.id_propio = @id_propio", cnx.conexion)
            adaptador.SelectCommand.Parameters.AddWithValue("@id_propio", id_propio_)
            adaptador.Fill(tabla_uploads)
            ' Closed before the mail loop, so the connection is not held open while the mails are
            ' sent.
            cnx.cerrarConexion()
            ' Same paths and names as the state mails of FormPortes.
            For Each w As DataRow In tabla_uploads.Rows
                ' For example, id_upload 42 with extension pdf gives …/uploads/portes/42.pdf,
                ' while rel_nombres maps "42" to nombre_fichero plus ".pdf".
                adjuntos.Add("/var/www/html/portalSolvirel/uploads/portes/" & w("id_upload") & "." & w("extension"))
                rel_nombres(w("id_upload").ToString) = w("nombre_fichero") & "." & w("extension")
            Next

            Dim html As New StringBuilder
            html.Append("<p>Buenos días:</p><p>Les solicitamos presupuesto para el siguiente porte.</p>")
            ' Encoded so that characters such as < or & in the subject or the employee name cannot
            ' break the markup.
            html.Append("<p>PORTE: " & WebUtility.HtmlEncode(id_propio_) & "<br/>Asunto: " & WebUtility.HtmlEncode(TextBox3.Text) &
                        "<br/>Solicitante: " & WebUtility.HtmlEncode(TextBox4.Text) & "</p>")
            html.Append("<table border='1' cellpadding='3' style='border-collapse:collapse'><tr>")
            For Each columna As DataColumn In tabla_bultos.Columns
                html.Append("<th>" & WebUtility.HtmlEncode(columna.ColumnName) & "</th>")
            Next
            html.Append("</tr>")
            For Each fila As DataRow In tabla_bultos.Rows
                html.Append("<tr>")
                For Each valor As Object In fila.ItemArray
                    ' Dates are printed as day/month/year with no time. Everything else is turned
                    ' into text by concatenating it with an empty string.
                    Dim texto As String = If(TypeOf valor Is Date, Format(valor, "dd/MM/yyyy"), valor & "")
                    html.Append("<td>" & WebUtility.HtmlEncode(texto) & "</td>")
                Next
                html.Append("</tr>")
            Next
            html.Append("</table><p>Un saludo.</p>")

            ' With revision "0" the subject starts with "PORTE: "; with revision "2" it starts
            ' with "Rev. 2. PORTE: ".
            Dim asunto As String = IIf(revision_ = "0", "", "Rev. " & revision_ & ". ") & "PORTE: " & id_propio_ & " " & TextBox3.Text & " (SOLICITUD DE PRESUPUESTO)"
            ' One Funciones per click, shared by all the agencies, so every mail carries the same
            ' attachments.
            Dim f As New Funciones(adjuntos, rel_nombres, 2)
            ' With nothing checked, the loop does not run, and no mail or message appears.
            For Each indice As Integer In CheckedListBox1.CheckedIndices
                ' A new view is built from the same HTML for each agency, so no view object is
                ' shared between mails.
                Dim vista As AlternateView = AlternateView.CreateAlternateViewFromString(html.ToString, Encoding.UTF8, "text/html")
                ' The checked item's index picks the agency row directly, following the order kept
                ' in Load.
                f.EnvioMail(tabla_agencias.Rows(indice)("email_agencia"), asunto, vista)
            Next
        Catch ex As Exception
            ' Err reflects the exception that was caught, so its number and description are shown
            ' as the title and the text.
            MsgBox("Error numero: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, Err.Description)
        End Try
    End Sub
End Class
