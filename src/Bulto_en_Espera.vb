' A form that takes a shipment's header id, revision, route, origin, destination and date, and
' lists the waiting parcels for that origin and destination pair in a checkbox grid. A second grid
' shows every waiting parcel. Load turns the origin and destination names into ids before it
' queries the pending rows. Button1 stamps each checked row with the shipment ids and the picker
' date, records the checked ids on the shipment, emails the checked contacts and hands the
' shipment fields on to Bultos. The caller must set the public fields before showing the form,
' because Load reads them.
Imports System.Net.Mail
Imports System.Text
Imports MySqlConnector
Imports System.DirectoryServices
Public Class Bulto_en_Espera
    Public idportebl_es As Integer
    Public revisionbl_es As Integer
    Public rutabl_es As Integer
    Public origenbl_es As String
    Public destinobl_es As String
    Public fechabl_es As Date
    Public totalbl_es As Integer
    Public _auth_id As String
    ''' <summary>
    ''' One connection is shared by Load and Button1; each handler opens it if it is closed and
    ''' closes it when done.
    ''' </summary>
    Dim cnx As New Conexion
    Dim lect As MySqlDataReader
    Private Sub Bulto_en_Espera_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox4.Text = IIf(IsDBNull(idportebl_es), "", idportebl_es)
        TextBox7.Text = IIf(IsDBNull(revisionbl_es), "", revisionbl_es)
        TextBox3.Text = IIf(IsDBNull(rutabl_es), "", rutabl_es)
        TextBox5.Text = IIf(IsDBNull(totalbl_es), "", totalbl_es)
        TextBox1.Text = IIf(IsDBNull(origenbl_es), "", origenbl_es)
        TextBox2.Text = IIf(IsDBNull(destinobl_es), "", destinobl_es)
        DateTimePicker4.Value = IIf(IsDBNull(fechabl_es), DateTime.Now.ToString("yyyy/MM/dd"), fechabl_es)

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim origen As Integer
        Dim destino As Integer
        ' The loop keeps the last matching row, so a name with no match leaves origen at 0.
        Dim sql As String = "SELECT id_direccionDelegacion FROM prts_direcciones_envio WHERE nombre_direccion= '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
        lect = cnx.consulta(sql)
        While lect.Read
            origen = lect("id_direccionDelegacion")
        End While
        lect.Close()
        Dim sql2 As String = "SELECT id_direccionDelegacion FROM prts_direcciones_envio WHERE nombre_direccion= '" & MySqlHelper.EscapeString(TextBox2.Text) & "'"
        lect = cnx.consulta(sql2)
        While lect.Read
            destino = lect("id_direccionDelegacion")
        End While
        lect.Close()

        ' Only rows with a null fecha_envio are listed, so parcels already assigned to a shipment
        ' drop out.
        Dim sql3 As String = "SELECT 
    bl_es.persona_contacto_origen,
    bl_es.fecha_entrega,
    bl_es.id_bulto_espera,
    em.nombre_completo,
    ez.email AS emailPorigen
    FROM prts_bulto_espera As bl_es
    LEFT JOIN empleados AS em ON em.cod_empleado = bl_es.persona_contacto_origen
    LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email
    WHERE origen = '" & origen & "' AND destino = '" & destino & "' AND fecha_envio IS NULL"
        lect = cnx.consulta(sql3)
        While lect.Read
            Dim bultoespera_Column4 As String = IIf(IsDBNull(lect("nombre_completo")), "", lect("nombre_completo"))
            Dim bultoespera_Column3 As Date = lect("fecha_entrega")
            Dim BultosEsperaIdunico As Integer = lect("id_bulto_espera")
            Dim bultoespera_Column5 As String = IIf(IsDBNull(lect("emailPorigen")), "", lect("emailPorigen"))
            ' Column 0 is the checkbox, which starts unchecked. Column 3 holds the parcel id and
            ' column 4 the contact's email; Button1 reads both by position.
            DataGridView2.Rows.Add(0, bultoespera_Column4, bultoespera_Column3, BultosEsperaIdunico, bultoespera_Column5)
            ' The grid is sorted again on every add, so the rows end up ordered by delivery date,
            ' oldest first.
            DataGridView2.Sort(DataGridView2.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
        End While
        lect.Close()
        ' One is subtracted for the blank new-row line the grid keeps at its end when users may
        ' add rows.
        TextBox5.Text = DataGridView2.Rows.Count - 1
        ' This query has no filter, so the second grid lists every waiting parcel, sent or not.
        Dim dtRes As String = "SELECT 
    bl_es.*,
    a.asunto AS asunto_,
    de_o.nombre_direccion AS origen_,
    de_d.nombre_direccion AS destino_
    FROM prts_bulto_espera As bl_es
    LEFT JOIN asuntos AS a ON a.id_asunto=bl_es.asunto
    LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl_es.origen
    LEFT JOIN prts_direcciones_envio AS de_d ON de_d.id_direccionDelegacion=bl_es.destino"

        lect = cnx.consulta(dtRes)
        While lect.Read
            ' A null delivery date stays Nothing, which leaves the cell blank.
            Dim fechaenvio As Object = IIf(IsDBNull(lect("fecha_entrega")), Nothing, lect("fecha_entrega"))
            Dim fechaEnv As String = IIf(IsDBNull(lect("fecha_envio")), "", lect("fecha_envio"))
            Dim fila_espera As Integer = DataGridView1.Rows.Add(lect("id_bulto_espera"), lect("asunto_"), lect("origen_"), lect("destino_"), fechaenvio, lect("bulto_independiente"), lect("id_porte_propio"), lect("revision"), lect("id_ruta"), lect("id_bulto"), fechaEnv, lect("clasificacion"))
            ' Mono compares a cell as a date only when the cell's own ValueType says so.
            DataGridView1.Rows(fila_espera).Cells(4).ValueType = GetType(Date)
            ' Sorting descending on column 4 puts the newest delivery dates first.
            DataGridView1.Sort(DataGridView1.Columns(4), System.ComponentModel.ListSortDirection.Descending)
        End While
        lect.Close()
        cnx.cerrarConexion()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim table As New ArrayList
            Dim table2 As New ArrayList
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If


            For Each row As Object In DataGridView2.Rows
                ' A cell that was never checked holds 0 or Nothing, and neither compares equal to
                ' True.
                If row.Cells(0).Value = True Then

                    table.Add(row.cells(4).value)
                    table2.Add(row.cells(3).value)
                    Dim FechaSalidaModf As Date = DateTimePicker4.Value
                    ' The date is written as day/month/year with the invariant culture, so it
                    ' matches the format string whatever the culture of the machine.
                    Dim sql As String = "UPDATE prts_bulto_espera SET id_porte_propio= " & idportebl_es & ", revision= " & revisionbl_es & ", id_ruta= " & rutabl_es & ", fecha_envio= STR_TO_DATE('" + FechaSalidaModf.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "', '%d/%m/%Y') WHERE id_bulto_espera = " & CInt(row.Cells(3).Value)
                    ' Each checked parcel is updated by its own statement, so rows updated before
                    ' an error stay updated.
                    cnx.manipuladorDatos(sql)
                End If
            Next

            ' The checked ids are stored on the shipment row; for example, ids 12 and 15 give "12;
            ' 15". With nothing checked, an empty string is written.
            Dim list As String = String.Join("; ", table2.ToArray)
            Dim sql2 As String = "UPDATE prts_datos_porte SET incluye_BEE= '" & MySqlHelper.EscapeString(list) & "' WHERE id_porte_cabecera= " & idportebl_es & " AND id_ruta= " & rutabl_es & " AND revision_porte= " & revisionbl_es
            cnx.manipuladorDatos(sql2)

            Dim Subject_bultos_en_espera As String = "Bulto en espera"
            Dim cp_email_bultos_en_espera As String = "Su bulto en espera ha sido incluido en el porte numero " & idportebl_es

            Dim cuerpo_Correo_bultos_en_espera As String = Nothing
            ' The joined addresses are passed as the first argument, which the mail method splits
            ' into recipients. The fixed sentence is passed as cp and becomes the HTML body.
            cuerpo_Correo_bultos_en_espera = String.Join("; ", table.ToArray)
            'EJECUTA EL ENVIO DEL EMAIL BULTOS EN ESPERA
            EnvioMail_bultos_en_espera(cuerpo_Correo_bultos_en_espera, Subject_bultos_en_espera, cp_email_bultos_en_espera)

            table.Clear()
            table2.Clear()
            ' The form closes first; Bultos then receives the shipment's id, revision, route and
            ' auth id before it is shown.
            Me.Close()
            Bultos.idportebl = idportebl_es
            Bultos.revisionbl = revisionbl_es
            Bultos.rutabl = rutabl_es
            Bultos._auth_id = _auth_id
            Bultos.Show()
            cnx.cerrarConexion()
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' The first argument is a ';'-separated recipient list, not body text, and cp is the HTML
    ''' body. Send failures are shown here and not thrown back to the caller.
    ''' </summary>
    Public Function EnvioMail_bultos_en_espera(CuerpoEnv5 As String, AsuntoEnv5 As String, cp As String)

        Dim email As String = Panelinicio.usuario
        ' A user name without '@' has the company mail domain appended, so the sender and login
        ' are always a full address.
        If email.Contains("@") Then
            email = Panelinicio.usuario
        Else
            email = Panelinicio.usuario & "@empresa.example"
        End If

        Dim correo As String = Panelinicio.usuario
        Dim contraseña As String = Panelinicio.contraseña
        Dim cp_av5 As AlternateView
        cp_av5 = AlternateView.CreateAlternateViewFromString(cp, Nothing, "text/html")

        Dim mail As New MailMessage
        Dim smtp As New SmtpClient
        mail.From = New MailAddress(email, correo, Encoding.UTF8)
        Dim variable As String = "contacto@empresa.example"
        ' Blank pieces are skipped. If no piece is left, Send throws for lack of recipients and
        ' the catch shows the error.
        Dim words() As String = CuerpoEnv5.Split(";")
        For Each word In words
            If word.Trim() <> "" Then
                mail.To.Add(word)
            End If
        Next
        mail.SubjectEncoding = Encoding.UTF8
        mail.Subject = AsuntoEnv5
        mail.AlternateViews.Add(cp_av5)
        mail.BodyEncoding = Encoding.UTF8
        mail.IsBodyHtml = True
        mail.Priority = MailPriority.Normal
        ' Logs in with the same full address and the password held by Panelinicio, using port 587
        ' with SSL enabled.
        smtp.Credentials = New System.Net.NetworkCredential(email, contraseña)
        smtp.Port = 587
        smtp.Host = "mail.empresa.example"
        smtp.EnableSsl = True
        Try

            smtp.Send(mail)
            mail.Attachments.Dispose()
            mail.Dispose()
            smtp.Dispose()
            ' The objects are set to Nothing after a successful send, so the Finally block does
            ' not dispose them a second time.
            mail = Nothing
            smtp = Nothing
            cp_av5 = Nothing
            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, "Error al enviar correo", MessageBoxButtons.OK)
        Finally
            If mail IsNot Nothing Then mail.Dispose()
            If smtp IsNot Nothing Then smtp.Dispose()
        End Try

    End Function

    Private Sub DataGridView2_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView2.CurrentCellDirtyStateChanged

        If DataGridView2.IsCurrentCellDirty Then
            ' Committing at once makes a checkbox click raise CellValueChanged right away, instead
            ' of only when the cell loses focus.
            DataGridView2.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub DataGridView2_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellValueChanged
        Dim countCheck As Integer = 0
        ' Recounts every row on each change, so TextBox6 always shows how many parcels are
        ' checked.
        For Each row As Object In DataGridView2.Rows

            If row.cells(0).value = True Then
                countCheck = countCheck + 1

            End If

        Next

        TextBox6.Text = countCheck

    End Sub

End Class
