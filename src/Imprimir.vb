' Builds a form that lists the packages of one route, shows their origin and destination details,
' and writes a landscape PDF label for each checked package. When the form loads, the route code
' passed in by the caller drives one query, and each result row becomes a group box. Each group
' box holds a checkbox, read-only origin, destination, contact and package-id fields, and an
' editable notes box. Clicking a checkbox or hovering a group box stores that package's id in a
' shared field. The address queries then fill the side panels from it. The print button walks the
' group boxes, loads each checked package's id, number and notes into fields, and then runs the
' label routine, which reads those fields, so they must be set first.
Imports WindowsApp3.Conexion
Imports MySqlConnector
Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data
Public Class Imprimir
    Dim cnx As New Conexion
    ''' <summary>
    ''' Shared reader reused by the package query and the package-count query; each use closes it
    ''' before the next query runs.
    ''' </summary>
    Dim lect As MySqlDataReader
    ''' <summary>
    ''' Package id that every address and subject query filters on. The checkbox, hover and print
    ''' handlers set it, so the queries always use whichever package was selected last.
    ''' </summary>
    Dim id_bulto As Integer = 0
    ''' <summary>
    ''' Notes text of the group box being printed, copied from its notes box just before the label
    ''' is built and drawn on the PDF.
    ''' </summary>
    Dim textoobservaciones As String
    ''' <summary>
    ''' Vertical position of the next group box. It starts at 67 and grows by the step below, so the
    ''' rows land at 67, 112, 157 and so on.
    ''' </summary>
    Dim posicion As Integer = 67
    Dim incr_posicion As Integer = 45
    ''' <summary>
    ''' Values of the current query row, staged here so crearGroupBox can read them without
    ''' parameters. They are overwritten on each row.
    ''' </summary>
    Dim c_origen As String = Nothing
    Dim c_destino As String = Nothing
    Dim c_PcontactoDestino As String = Nothing
    Dim c_codBulto As String = Nothing
    Dim c_ordenBulto As String = Nothing
    ''' <summary>
    ''' Package number shown on the label, taken from the group box title ("Bulto 3" gives "3").
    ''' </summary>
    Dim numerobulto As String = Nothing
    ''' <summary>
    ''' Total package count of the shipment header, printed after the package number as "n/total".
    ''' </summary>
    Dim cuentabultos As String = Nothing
    ''' <summary>
    ''' These must be set by the caller before the form loads, because Load copies them into the
    ''' text boxes that the queries read.
    ''' </summary>
    Public codporteimpr As Integer
    Public revisionimpr As Integer
    Public rutaimpr As Integer

    ''' <summary>
    ''' Copies the caller's shipment, revision and route values into the text boxes. It then builds
    ''' the package rows, which requires TextBox1 to already hold the route.
    ''' </summary>
    Private Sub Imprimir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox45.Text = codporteimpr
        TextBox46.Text = revisionimpr
        TextBox1.Text = rutaimpr
        consultarbultos()
    End Sub

    ''' <summary>
    ''' Adds one group box for the package currently staged in the c_ fields and moves the vertical
    ''' position down for the next one. It must be called once per query row, after the fields are
    ''' filled.
    ''' </summary>
    Sub crearGroupBox()
        Dim control As Integer = 1

        'Creamos un GroupBox
        Dim groupBox As New GroupBox()
        groupBox.Name = "Bulto" & control
        groupBox.Height = 47
        groupBox.Width = 865
        ' The x position of 483 keeps the rows to the right of the address panels. The y position
        ' comes from the running field, so rows stack in query order.
        groupBox.Location = New Point(483, posicion)
        ' The title must stay "Bulto <order>". The print handler finds boxes by the word "Bulto"
        ' and splits on the space to take the package number.
        groupBox.Text = "Bulto " & c_ordenBulto
        groupBox.Visible = True
        ' Hovering the box reloads the address panels for this package through the same handler
        ' used for the form.
        AddHandler groupBox.MouseHover, AddressOf Imprimir_MouseHover
        Me.Controls.Add(groupBox)

        Dim checkbox As New CheckBox()
        checkbox.Name = "checkbox" & control
        checkbox.Height = 14
        checkbox.Width = 15
        checkbox.Location = New Point(6, 16)
        checkbox.Visible = True
        ' Loads this group's id_bulto before filling the address panels.
        AddHandler checkbox.Click, Sub()
                                       valor_idbulto(groupBox)
                                       extraerDireccionbulto() 'muestra datos en el formulario de las direcciones
                                   End Sub
        ' Unchecking a row clears the select-all checkbox without re-running its handler.
        AddHandler checkbox.Click, AddressOf CheckBoxtodos
        groupBox.Controls.Add(checkbox)

        Dim textboxorigen As New TextBox()
        textboxorigen.Name = "origen" & control
        textboxorigen.Height = 20
        textboxorigen.Width = 164
        ' The fields sit side by side at x = 53, 226, 399, 569 and 628 inside the box, all at y =
        ' 16.
        textboxorigen.Location = New Point(53, 16)
        textboxorigen.Visible = True
        textboxorigen.Text = c_origen
        textboxorigen.Enabled = False
        AddHandler textboxorigen.Click, Sub() extraerDireccionbulto() 'muestra datos en el formulario de las direcciones
        groupBox.Controls.Add(textboxorigen)

        Dim textboxdestino As New TextBox()
        textboxdestino.Name = "destino"
        textboxdestino.Height = 20
        textboxdestino.Width = 164
        textboxdestino.Location = New Point(226, 16)
        textboxdestino.Visible = True
        textboxdestino.Text = c_destino
        textboxdestino.Enabled = False
        AddHandler textboxdestino.Click, Sub() extraerDireccionbulto() 'muestra datos en el formulario de las direcciones
        groupBox.Controls.Add(textboxdestino)

        Dim textboxPcontacto As New TextBox()
        textboxPcontacto.Name = "pContacto"
        textboxPcontacto.Height = 20
        textboxPcontacto.Width = 164
        textboxPcontacto.Location = New Point(399, 16)
        textboxPcontacto.Visible = True
        textboxPcontacto.Text = c_PcontactoDestino
        textboxPcontacto.Enabled = False
        AddHandler textboxPcontacto.Click, Sub() extraerDireccionbulto() 'muestra datos en el formulario de las direcciones
        groupBox.Controls.Add(textboxPcontacto)

        Dim textboxIdBulto As New TextBox()
        textboxIdBulto.Name = "idBulto"
        textboxIdBulto.Height = 20
        textboxIdBulto.Width = 50
        ' valor_idbulto finds this field by its exact location (569, 16), not by its name, so
        ' moving it would stop the id from being read.
        textboxIdBulto.Location = New Point(569, 16)
        textboxIdBulto.Visible = True
        ' The package id shown here is what valor_idbulto parses into id_bulto.
        textboxIdBulto.Text = c_codBulto
        textboxIdBulto.Enabled = False
        AddHandler textboxIdBulto.Click, Sub() extraerDireccionbulto() 'muestra datos en el formulario de las direcciones
        groupBox.Controls.Add(textboxIdBulto)

        ' The only field left enabled and empty. The user types the notes that the print handler
        ' copies onto the label.
        Dim textboxobservaciones As New TextBox()
        textboxobservaciones.Name = "observaciones"
        textboxobservaciones.Height = 20
        textboxobservaciones.Width = 231
        textboxobservaciones.Location = New Point(628, 16)
        textboxobservaciones.Visible = True
        AddHandler textboxobservaciones.Click, Sub() extraerDireccionbulto() 'muestra datos en el formulario de las direcciones
        groupBox.Controls.Add(textboxobservaciones)

        ' Moves the next row down by the step, for example from 67 to 112.
        posicion = posicion + incr_posicion
        control = control + 1
    End Sub

    ''' <summary>
    ''' Loads every package of the route in TextBox1 and creates one group box per row. CInt raises
    ''' an error if the route text is not numeric.
    ''' </summary>
    Private Sub consultarbultos()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If
        ' Left joins keep packages whose origin or destination address has no match; those names
        ' come back as DBNull and are shown as empty text.
        Dim consultaFecha As String = "SELECT
	bl.id_bulto,
    de_o.nombre_direccion AS origen,
    de_d.nombre_direccion AS destino,
	bl.PersonaDestino,
	bl.orden_bulto
FROM
	prts_bultos AS bl 
    LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl.origen
    LEFT JOIN prts_direcciones_envio AS de_d ON de_d.id_direccionDelegacion=bl.destino
WHERE bl.id_ruta = " & CInt(TextBox1.Text)

        lect = cnx.consulta(consultaFecha)

        ' Each row fills the staging fields and then builds its box. A route with no packages
        ' creates no boxes.
        While lect.Read
            'Origenes
            c_origen = lect("origen").ToString()

            'Destinos
            c_destino = lect("destino").ToString()

            'PersonaContacto destinos
            c_PcontactoDestino = lect("PersonaDestino").ToString()

            'Cod Bulto
            c_codBulto = lect("id_bulto")

            'Orden Bulto
            c_ordenBulto = lect("orden_bulto")

            ' Must follow the field assignments above, because the box reads them directly.
            crearGroupBox()

        End While
        ' The reader is closed before the connection, so the shared reader can be reused later.
        lect.Close()
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' For each package group box, reads the notes and then prints a label for every checked
    ''' checkbox inside it. Each checked package opens its own save dialog and PDF.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim contents As String = Nothing

        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is GroupBox Then
                If ctl.Text.Contains("Bulto") Then

                    ' The notes are read in a first pass, so textoobservaciones already holds this
                    ' box's text when the label is drawn below.
                    For Each subCtl As Control In ctl.Controls
                        If TypeOf subCtl Is TextBox Then
                            Dim textBox As TextBox = DirectCast(subCtl, TextBox)
                            If textBox.Name = "observaciones" Then
                                textoobservaciones = textBox.Text
                            End If
                        End If
                    Next

                    For Each subCtl As Control In ctl.Controls
                        If TypeOf subCtl Is CheckBox Then
                            Dim checkBox As CheckBox = DirectCast(subCtl, CheckBox)
                            If checkBox.Checked = True Then
                                ' Takes the second word of the title, for example "Bulto 2" gives
                                ' "2", as the package number on the label.
                                numerobulto = Split(ctl.Text, " ")(1)
                                ' Sets id_bulto first, because imprimir_direccion's queries filter
                                ' on it.
                                valor_idbulto(ctl)
                                imprimir_direccion()
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Scans the box's children for the control at (569, 16), which is the package id field, and
    ''' parses its text into the shared id_bulto. Integer.Parse throws on empty or non-numeric text.
    ''' </summary>
    Private Function valor_idbulto(ByVal sender As GroupBox)
        For Each ctl As Control In sender.Controls
            If ctl.Location = New Point(569, 16) Then
                id_bulto = Integer.Parse(ctl.Text)
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills the origin and destination panels for the current id_bulto and route. It runs two
    ''' queries, one restricted to the route element marked 'Origen' and one to 'Destino'.
    ''' </summary>
    Private Sub extraerDireccionbulto()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim pais_origen As String = Nothing
        Dim direccioncompleta_origen As String = Nothing
        Dim localidad_origen As String = Nothing
        Dim cp_origen As String = Nothing
        Dim provincia_origen As String = Nothing
        Dim empre_delg_origen As String = Nothing
        Dim Persona_contacto_origen As String = Nothing
        Dim telef_contacto_origen As String = Nothing
        Dim mail_contacto_origen As String = Nothing
        Dim dt As New DataTable
        ' The origin address comes from the package's own origin. The contact is matched against
        ' both employees and external contacts by the route element's contact code.
        Dim consultaDE As String = "SELECT
	bl.origen,
	er.Persona_contacto,
	de.pais,
	de.calle,
	de.numero,
	de.escalera,
	de.puerta,
	de.localidad,
	de.cod_postal,
	de.provincia,
	de.nombre_direccion,
	d.delegacion,
	em.nombre_completo,
    lt.num_largo,
	em.email,
    ce.id_contacto_externo,
    ce.telefono,
    ce.email
FROM
	prts_elementos_ruta AS er
	LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	LEFT JOIN prts_bultos AS bl ON bl.id_ruta = er.id_ruta
	LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion = bl.origen
	LEFT JOIN delegaciones AS d ON d.id_delegacion = de.id_delegacion
	LEFT JOIN empleados AS em ON em.cod_empleado = er.Persona_contacto 
	LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto 
    LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado=em.cod_empleado
    LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
WHERE er.id_ruta = @id_ruta AND er.odp= 'Origen'AND bl.id_bulto= " & id_bulto
        Dim da = New MySqlDataAdapter(consultaDE, cnx.conexion)
        ' The route is bound as a parameter from the text box; the package id is already part of
        ' the SQL text.
        da.SelectCommand.Parameters.AddWithValue("@id_ruta", TextBox1.Text)
        da.Fill(dt)
        ' When several rows match, the loop leaves the last row's values. With no rows, the
        ' variables stay Nothing and the panels are cleared.
        For Each row As DataRow In dt.Rows
            pais_origen = row("pais").ToString()
            ' Joins the street parts, for example street "Mayor", number "5", stair "B", door "2"
            ' gives "Mayor, 5 B 2". Missing parts leave extra spaces.
            direccioncompleta_origen = row("calle").ToString() & ", " & row("numero").ToString() & " " & row("escalera").ToString() & " " & row("puerta").ToString()
            localidad_origen = row("localidad").ToString()
            cp_origen = row("cod_postal").ToString()
            provincia_origen = row("provincia").ToString()
            empre_delg_origen = row("nombre_direccion").ToString()
            ' If no employee matched, the external contact's id is shown instead of a name. IIf
            ' evaluates both branches before choosing.
            Persona_contacto_origen = IIf(IsDBNull(row("nombre_completo")), row("id_contacto_externo").ToString(), row("nombre_completo").ToString())
            telef_contacto_origen = row("num_largo").ToString()
            mail_contacto_origen = row("email").ToString()
        Next
        TextBox8.Text = pais_origen
        TextBox19.Text = direccioncompleta_origen
        TextBox18.Text = localidad_origen
        TextBox16.Text = cp_origen
        TextBox10.Text = provincia_origen
        TextBox21.Text = empre_delg_origen
        TextBox22.Text = Persona_contacto_origen
        TextBox9.Text = telef_contacto_origen
        TextBox7.Text = mail_contacto_origen

        Dim pais_destino As String = Nothing
        Dim direccioncompleta_destino As String = Nothing
        Dim localidad_destino As String = Nothing
        Dim cp_destino As String = Nothing
        Dim provincia_destino As String = Nothing
        Dim empre_delg_destino As String = Nothing
        Dim Persona_contacto_destino As String = Nothing
        Dim telef_contacto_destino As String = Nothing
        Dim mail_contacto_destino As String = Nothing
        Dim dt2 As New DataTable
        ' Unlike the origin query, the employee is joined by full name against the package's
        ' destination person, not by code.
        Dim consultaDS As String = "SELECT
	bl.destino,
    bl.PersonaDestino,
    de.pais,
    de.calle,
    de.numero,
    de.escalera,
    de.puerta,
    de.localidad,
    de.cod_postal,
    de.provincia,
    de.nombre_direccion,
    d.delegacion,
    em.nombre_completo,
    lt.num_largo,
    em.email,
    ce.id_contacto_externo,
    ce.telefono,
    ce.email
FROM
    prts_elementos_ruta As er
    Left Join prts_ruta AS r ON r.id_ruta = er.id_ruta
    Left Join prts_bultos AS bl ON bl.id_ruta = er.id_ruta
    Left Join prts_direcciones_envio AS de ON de.id_direccionDelegacion = bl.destino
    Left Join delegaciones AS d ON d.id_delegacion = de.id_delegacion
    Left Join empleados AS em ON em.nombre_completo = bl.PersonaDestino 
    LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto 
    LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado=em.cod_empleado
    LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
WHERE
    er.id_ruta = @id_ruta AND er.odp= 'Destino'AND bl.id_bulto= " & id_bulto
        Dim da1 = New MySqlDataAdapter(consultaDS, cnx.conexion)
        da1.SelectCommand.Parameters.AddWithValue("@id_ruta", TextBox1.Text)
        da1.Fill(dt2)
        ' Same last-row-wins rule as the origin loop; an empty result clears the destination
        ' panels.
        For Each row As DataRow In dt2.Rows
            pais_destino = row("pais").ToString()
            direccioncompleta_destino = row("calle").ToString() & ", " & row("numero").ToString() & " " & row("escalera").ToString() & " " & row("puerta").ToString()
            localidad_destino = row("localidad").ToString()
            cp_destino = row("cod_postal").ToString()
            provincia_destino = row("provincia").ToString()
            empre_delg_destino = row("nombre_direccion").ToString()
            Persona_contacto_destino = IIf(IsDBNull(row("nombre_completo")), row("id_contacto_externo").ToString(), row("nombre_completo").ToString())
            telef_contacto_destino = row("num_largo").ToString()
            mail_contacto_destino = row("email").ToString()
        Next

        TextBox11.Text = pais_destino
        TextBox12.Text = direccioncompleta_destino
        TextBox13.Text = localidad_destino
        TextBox14.Text = cp_destino
        TextBox15.Text = provincia_destino
        TextBox24.Text = empre_delg_destino
        TextBox23.Text = Persona_contacto_destino
        TextBox17.Text = telef_contacto_destino
        TextBox6.Text = mail_contacto_destino
    End Sub

    ''' <summary>
    ''' Builds one PDF label for the package in id_bulto, using numerobulto and textoobservaciones
    ''' set by the caller. It runs the origin, destination, subject and count queries, asks for a
    ''' file name, and draws the text at fixed coordinates.
    ''' </summary>
    Private Sub imprimir_direccion()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim pais_origen As String = Nothing
        Dim direccioncompleta_origen As String = Nothing
        Dim localidad_origen As String = Nothing
        Dim cp_origen As String = Nothing
        Dim provincia_origen As String = Nothing
        Dim empre_delg_origen As String = Nothing
        Dim Persona_contacto_origen As String = Nothing
        Dim telef_contacto_origen As String = Nothing
        Dim mail_contacto_origen As String = Nothing

        Dim dt As New DataTable
        ' Here the origin is the route's origin, not the package's. The IF picks the external
        ' contact's name, phone and email when the contact code is exactly 7 characters long, and
        ' the employee's otherwise; for example, a 7-character code reads ce.nombre_completo.
        Dim consultaDE As String = "SELECT
	bl.origen,
	er.Persona_contacto,
    de.nombre_direccion,
	de.pais,
	de.calle,
	de.numero,
	de.escalera,
	de.puerta,
	de.localidad,
	de.cod_postal,
	de.provincia,
	d.delegacion,
	IF(LENGTH(er.Persona_contacto)<>7, em.nombre_completo, ce.nombre_completo) AS nombre_completo,
	IF(LENGTH(er.Persona_contacto)<>7, lt.num_largo, ce.telefono) AS num_largo,
	IF(LENGTH(er.Persona_contacto)<>7, em.email, ce.email) AS email
FROM prts_elementos_ruta AS er
	LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion = r.origen
	LEFT JOIN delegaciones AS d ON d.id_delegacion = de.id_delegacion
	LEFT JOIN empleados AS em ON em.cod_empleado = er.Persona_contacto
    LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto
	LEFT JOIN prts_bultos AS bl ON bl.id_ruta = er.id_ruta
    LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado=em.cod_empleado
    LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
    WHERE er.id_ruta = @id_ruta AND er.odp= 'Origen'AND bl.id_bulto= " & id_bulto
        Dim dta = New MySqlDataAdapter(consultaDE, cnx.conexion)
        dta.SelectCommand.Parameters.AddWithValue("@id_ruta", TextBox1.Text)
        dta.Fill(dt)
        For Each row As DataRow In dt.Rows
            pais_origen = row("pais").ToString()
            direccioncompleta_origen = row("calle").ToString() & ", " & row("numero").ToString() & " " & row("escalera").ToString() & " " & row("puerta").ToString()
            localidad_origen = row("localidad").ToString()
            cp_origen = row("cod_postal").ToString()
            provincia_origen = row("provincia").ToString()
            empre_delg_origen = row("nombre_direccion").ToString()
            ' The name, phone and email were already chosen between employee and external contact
            ' by the IF in the query.
            Persona_contacto_origen = row("nombre_completo").ToString()
            telef_contacto_origen = row("num_largo").ToString()
            mail_contacto_origen = row("email").ToString()
        Next


        Dim nombre_direccion_destino As String = Nothing
        Dim pais_destino As String = Nothing
        Dim direccioncompleta_destino As String = Nothing
        Dim localidad_destino As String = Nothing
        Dim cp_destino As String = Nothing
        Dim provincia_destino As String = Nothing
        Dim empre_delg_destino As String = Nothing
        Dim Persona_contacto_destino As String = Nothing
        Dim telef_contacto_destino As String = Nothing
        Dim mail_contacto_destino As String = Nothing
        Dim dt2 As New DataTable
        ' The destination address comes from the route's destination. The IF chooses phone and
        ' email with the same 7-character rule on the route element's contact code.
        Dim consultaDS As String = "SELECT
	bl.destino,
	bl.PersonaDestino,
    de.nombre_direccion,
	de.pais,
	de.calle,
	de.numero,
	de.escalera,
	de.puerta,
	de.localidad,
	de.cod_postal,
	de.provincia,
	d.delegacion,
	IF(LENGTH(er.Persona_contacto)<>7, em.nombre_completo, ce.nombre_completo) AS nombre_completo,
	IF(LENGTH(er.Persona_contacto)<>7, lt.num_largo, ce.telefono) AS num_largo,
	IF(LENGTH(er.Persona_contacto)<>7, em.email, ce.email) AS email
FROM
prts_elementos_ruta AS er
	LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion = r.destino
	LEFT JOIN delegaciones AS d ON d.id_delegacion = de.id_delegacion
	LEFT JOIN prts_bultos AS bl ON bl.id_ruta = er.id_ruta
    LEFT JOIN empleados AS em ON em.nombre_completo = bl.PersonaDestino
    LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto
    LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado=em.cod_empleado
    LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
WHERE er.id_ruta = @id_ruta AND er.odp= 'Destino'AND bl.id_bulto= " & id_bulto
        Dim dta1 = New MySqlDataAdapter(consultaDS, cnx.conexion)
        dta1.SelectCommand.Parameters.AddWithValue("@id_ruta", TextBox1.Text)
        dta1.Fill(dt2)
        For Each row As DataRow In dt2.Rows
            nombre_direccion_destino = row("nombre_direccion").ToString()
            pais_destino = row("pais").ToString()
            direccioncompleta_destino = row("calle").ToString() & ", " & row("numero").ToString() & " " & row("escalera").ToString() & " " & row("puerta").ToString()
            localidad_destino = row("localidad").ToString()
            cp_destino = row("cod_postal").ToString()
            provincia_destino = row("provincia").ToString()
            ' This keeps the office name, but the label prints nombre_direccion_destino as the
            ' destination heading.
            empre_delg_destino = row("delegacion").ToString()
            ' The destination contact printed is the free-text person stored on the package.
            Persona_contacto_destino = row("PersonaDestino").ToString()
            telef_contacto_destino = row("num_largo").ToString()
            mail_contacto_destino = row("email").ToString()
        Next

        Dim dtsubasunto As New DataTable
        Dim asuntos As String = Nothing
        ' Collects the subject names linked to the package through its cost-percentage rows.
        Dim consultasubasunto As String = "SELECT
pcj.id_asunto,
pcj.porcentaje,
ast.asunto
FROM prts_porcentajecostebulto AS pcj
LEFT JOIN asuntos AS ast ON ast.id_asunto=pcj.id_asunto

WHERE pcj.id_bulto= " & id_bulto
        Dim dta3 = New MySqlDataAdapter(consultasubasunto, cnx.conexion)
        dta3.Fill(dtsubasunto)
        ' Each subject is prefixed with ", ", so the subjects "A" and "B" give ", A, B". With no
        ' rows, asuntos stays Nothing and the label shows only "Asunto: ".
        For i = 0 To dtsubasunto.Rows.Count - 1
            asuntos += ", " & dtsubasunto.Rows(i)("asunto").ToString
        Next i

        ' Counts the packages of the shipment header in TextBox45. The loop keeps the single count
        ' row.
        Dim consultaBULTO As String = "SELECT
	    COUNT(bl.orden_bulto) AS Totalbultos
FROM
	prts_bultos AS bl 
WHERE bl.id_porte_cabecera = " & CInt(TextBox45.Text)
        lect = cnx.consulta(consultaBULTO)
        While lect.Read
            cuentabultos = lect("Totalbultos")
        End While
        lect.Close()

        Save.Filter = "Archivos Adobe PDF (*.pdf)|*.pdf"
        Dim returnValue As Integer = Save.ShowDialog()
        ' A result of 2 is DialogResult.Cancel. Cancelling skips this label, but the print loop
        ' carries on with the next checked package.
        If returnValue = 2 Then
            Exit Sub
        End If

        Try
            ' Deletes any existing file at the chosen path; errors, such as the file not existing,
            ' are ignored.
            Kill(Save.FileName)
        Catch ex As Exception
        End Try

        Dim doc As Document
        Dim pdfwriter As PdfWriter
        Dim content As PdfContentByte
        Dim content2 As PdfContentByte
        Dim content3 As PdfContentByte
        Dim bfont As BaseFont
        Dim archivo As String
        ' Rotated A4 gives a landscape page about 842 by 595 points. The coordinates below use a
        ' bottom-left origin, with left text at x = 55, right-aligned text ending at x = 775 and
        ' centred text at x = 400.
        doc = New Document(PageSize.A4.Rotate)
        archivo = Save.FileName

        Try
            ' FileShare.None keeps the file locked while the PDF is written.
            pdfwriter = PdfWriter.GetInstance(doc, New FileStream(archivo, FileMode.Create, FileAccess.Write, FileShare.None))
            doc.Open()
            content = pdfwriter.DirectContent
            content2 = pdfwriter.DirectContent
            content3 = pdfwriter.DirectContent
            doc.NewPage()

            ' All text is drawn in one text block, switching fonts between sections. The Helvetica
            ' base font is fetched again before each size change.
            content.BeginText()
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.NORMAL).BaseFont
            content.SetFontAndSize(bfont, 8)

            'Origen
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.BOLD).BaseFont
            content.SetFontAndSize(bfont, 12)
            ' The origin block sits top-left, from y = 535 down in steps of 15.
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "ORIGEN", 55, 535, 0)
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.NORMAL).BaseFont
            content.SetFontAndSize(bfont, 8)
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "(SOLVIREL) " & empre_delg_origen, 55, 520, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, direccioncompleta_origen, 55, 505, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, cp_origen & " " & localidad_origen & " (" & provincia_origen & "). " & pais_origen, 55, 490, 0)

            'Cuenta bulto
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.BOLD).BaseFont
            content.SetFontAndSize(bfont, 12)
            content.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "CUENTA DE BULTOS", 775, 535, 0)
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.BOLD).BaseFont
            content.SetFontAndSize(bfont, 12)
            ' Prints the package number over the shipment total, for example "2/5".
            content.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, numerobulto & "/" & cuentabultos, 775, 520, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Asunto: " & asuntos, 775, 505, 0)

            'Destino
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.BOLD).BaseFont
            content.SetFontAndSize(bfont, 24)
            ' The destination is centred in larger type (24 for the heading, 18 for the lines)
            ' from y = 360 down.
            content.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "DESTINO", 400, 360, 0)
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.NORMAL).BaseFont
            content.SetFontAndSize(bfont, 18)
            content.ShowTextAligned(PdfContentByte.ALIGN_CENTER, nombre_direccion_destino, 400, 340, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_CENTER, direccioncompleta_destino, 400, 320, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_CENTER, cp_destino & " " & localidad_destino & " (" & provincia_destino & "). " & pais_destino, 400, 300, 0)

            'Observaciones
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.BOLD).BaseFont
            content.SetFontAndSize(bfont, 18)
            ' Prints the notes copied from the group box by the print handler.
            content.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "Observaciones: " & textoobservaciones, 400, 240, 0)

            'Requeridor Origen
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.BOLD).BaseFont
            content.SetFontAndSize(bfont, 12)
            ' The two contact blocks sit at the bottom, left for the origin and right-aligned for
            ' the destination, from y = 110 down.
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "PERSONA DE CONTACTO EN ORIGEN", 55, 110, 0)
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.NORMAL).BaseFont
            content.SetFontAndSize(bfont, 8)
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Persona_contacto_origen, 55, 95, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, telef_contacto_origen, 55, 80, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_LEFT, mail_contacto_origen, 55, 65, 0)

            'Requeridor Destino
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.BOLD).BaseFont
            content.SetFontAndSize(bfont, 12)
            content.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "PERSONA DE CONTACTO EN DESTINO", 775, 110, 0)
            bfont = FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.NORMAL).BaseFont
            content.SetFontAndSize(bfont, 8)
            content.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Persona_contacto_destino, 775, 95, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, telef_contacto_destino, 775, 80, 0)
            content.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, mail_contacto_destino, 775, 65, 0)

            content.EndText()
            ' Flushes the writer before closing, so the content is written to the file when the
            ' document closes.
            pdfwriter.Flush()
            doc.Close()
        Catch ex As Exception
            ' On any error, closes the document if it is still open and deletes the partial file.
            ' It then raises a new exception carrying the original message.
            If (File.Exists(archivo)) Then
                If (doc.IsOpen()) Then
                    doc.Close()
                End If
                File.Delete(archivo)
            End If
            Throw New Exception("Error al generar archivo PDF (" & ex.Message & ")")
        Finally
            ' Clears the local references whether or not writing succeeded.
            content = Nothing
            pdfwriter = Nothing
            doc = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Handles hover on the form and on each group box, but acts only when the sender is a group
    ''' box. It reads that box's package id field into id_bulto and refreshes the address panels.
    ''' </summary>
    Private Sub Imprimir_MouseHover(sender As Object, e As EventArgs) Handles MyBase.MouseHover
        If TypeOf (sender) Is GroupBox Then
            For Each ctr As Control In sender.controls
                If ctr.Name = "idBulto" Then
                    id_bulto = ctr.Text()
                    extraerDireccionbulto()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Select-all: sets every checkbox on the form and inside the group boxes to CheckBox2's state.
    ''' This includes CheckBox2 itself, which already holds that value.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            For Each ctl As Control In Me.Controls
                If TypeOf ctl Is CheckBox Then
                    Dim checkBox As CheckBox = DirectCast(ctl, CheckBox)
                    checkBox.Checked = True
                End If

                ' The package checkboxes live inside the group boxes, so they are reached only
                ' through this inner loop.
                If TypeOf ctl Is GroupBox Then
                    For Each subCtl As Control In ctl.Controls
                        If TypeOf subCtl Is CheckBox Then
                            Dim checkBox As CheckBox = DirectCast(subCtl, CheckBox)
                            checkBox.Checked = True
                        End If
                    Next subCtl
                End If
            Next
        ElseIf CheckBox2.Checked = False Then
            For Each ctl As Control In Me.Controls
                If TypeOf ctl Is CheckBox Then
                    Dim checkBox As CheckBox = DirectCast(ctl, CheckBox)
                    checkBox.Checked = False
                End If

                If TypeOf ctl Is GroupBox Then
                    For Each subCtl As Control In ctl.Controls
                        If TypeOf subCtl Is CheckBox Then
                            Dim checkBox As CheckBox = DirectCast(subCtl, CheckBox)
                            checkBox.Checked = False
                        End If
                    Next subCtl
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' When a package checkbox is unchecked, clears the select-all box. The handler is detached
    ''' first, so clearing it does not uncheck every other package, and reattached afterwards.
    ''' </summary>
    Private Sub CheckBoxtodos(sender As Object, e As EventArgs)
        If sender.Checked = False Then
            RemoveHandler CheckBox2.CheckedChanged, AddressOf CheckBox2_CheckedChanged
            CheckBox2.Checked = False
            AddHandler CheckBox2.CheckedChanged, AddressOf CheckBox2_CheckedChanged
        End If
    End Sub


End Class
