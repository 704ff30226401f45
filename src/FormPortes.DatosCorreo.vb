' Loads a shipment's data from MySQL into the form's email DataTables and provides a separate
' helper that downloads the text at a URL. tabla_email empties every email table, opens the shared
' connection if needed, then runs seven parameterized queries in turn, each filling one table. All
' queries are keyed on the shipment id typed in TextBox45, and the general-data query also uses
' the revision in TextBox46. ReadURLFile is shared, touches no form state and performs a blocking
' HTTP GET.
Imports MySqlConnector
Imports Renci.SshNet
Imports System.Drawing.Printing
Imports System.ComponentModel.Design
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports System.DirectoryServices
Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form

    Private Sub tabla_email()
        ' Clearing first matters because DataAdapter.Fill adds rows to a table's existing rows, so
        ' without it a second call would mix rows from the previous shipment with the new ones.
        Me.tablaemail.Clear()
        Me.tablaemaildestino.Clear()
        Me.tablaemailorigen.Clear()
        Me.tablaemail.Clear()
        Me.tablaemailestados.Clear()
        Me.tablaemailgenerales.Clear()

        Me.tablaemailcontorigen.Clear()
        Me.tablaemailcontdestino.Clear()

        ' The connection is opened only when closed and is not closed here, so it stays open for
        ' later use.
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        ' Aggregates with no GROUP BY collapse all of the shipment's packages into one row, e.g.
        ' packages of 10, 20 and 5 kg give Peso(Kg) 35 and the highest orden_bulto.
        Dim orden_bulto As String = "SELECT 
max(bl.orden_bulto) AS orden_bulto,
sum(bl.peso) AS 'Peso(Kg)',
bl.largo AS 'Largo(mm)',
bl.alto AS 'Alto(mm)',
bl.ancho AS 'Ancho(mm)',
bl.tipo_bulto,
bl.apilable,
bl.fragil,
bl.documentacion,
bl.paletizado,
bl.clasificacion,
bl.PersonaDestino
FROM prts_bultos as bl
WHERE bl.id_porte_cabecera = @id"

        Dim data_adapter1 As New MySqlConnector.MySqlDataAdapter(orden_bulto, cnx.conexion)
        data_adapter1.SelectCommand.Parameters.AddWithValue("@id", TextBox45.Text)
        data_adapter1.Fill(Me.tablaemail)


        ' Grouping by shipment id returns one row per shipment even when several packages share
        ' the origin and route.
        Dim origenes As String = "SELECT 
r.Fecha_salida AS 'Fecha de Recogida',
de_o.nombre_direccion,
bl.medios_carga,
bl.medios_descarga,
r.camion,
r.observaciones,
de_o.calle AS Direccion_de_Recogida,
de_o.numero,
de_o.escalera,
de_o.puerta,
de_o.cod_postal,
de_o.localidad,
de_o.provincia,
de_o.pais
FROM prts_bultos as bl
LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl.Origen
LEFT JOIN prts_ruta AS r ON r.id_ruta=bl.id_ruta
WHERE bl.id_porte_cabecera = @id GROUP BY bl.id_porte_cabecera"

        Dim data_adapter2 As New MySqlConnector.MySqlDataAdapter(origenes, cnx.conexion)
        data_adapter2.SelectCommand.Parameters.AddWithValue("@id", TextBox45.Text)
        data_adapter2.Fill(Me.tablaemailorigen)


        ' The delivery date is formatted as day/month/year followed by the destination route
        ' element's schedule; MySQL's CONCAT yields NULL if either part is NULL.
        Dim destinos As String = "SELECT 
CONCAT(DATE_FORMAT(r.Fecha_entrada,'%d/%m/%Y'), ' ', e.Horario) AS 'Fecha de Entrega',
de_o.nombre_direccion,
de_o.calle AS Direccion_de_Entrega,
de_o.numero,
de_o.escalera,
de_o.puerta,
de_o.cod_postal,
de_o.localidad,
de_o.provincia,
de_o.pais
FROM prts_bultos as bl
LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl.Destino
LEFT JOIN prts_ruta AS r ON r.id_ruta=bl.id_ruta
LEFT JOIN prts_elementos_ruta AS e ON e.id_ruta=bl.id_ruta AND e.odp='Destino'
LEFT JOIN prts_datos_porte AS dp ON dp.id_ruta=r.id_ruta
WHERE bl.id_porte_cabecera = @id GROUP BY bl.id_porte_cabecera"

        Dim data_adapter3 As New MySqlConnector.MySqlDataAdapter(destinos, cnx.conexion)
        data_adapter3.SelectCommand.Parameters.AddWithValue("@id", TextBox45.Text)
        data_adapter3.Fill(Me.tablaemaildestino)


        ' With no grouping, this query returns one row per recorded state of the shipment, with
        ' its type, start time and employee.
        Dim estados As String = "SELECT 
te.tipo_estado,
ep.fecha_inicio,
e.nombre_completo
FROM prts_estados_porte as ep
LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado=ep.id_tipo_estado
LEFT JOIN empleados AS e ON e.cod_empleado=ep.cod_empleado
WHERE ep.id_propio = @id"

        Dim data_adapter6 As New MySqlConnector.MySqlDataAdapter(estados, cnx.conexion)
        data_adapter6.SelectCommand.Parameters.AddWithValue("@id", TextBox45.Text)
        data_adapter6.Fill(Me.tablaemailestados)


        ' This query is the only one restricted by revision as well as id; the join to prts_bultos
        ' makes COUNT the number of packages for that shipment.
        Dim generales As String = "SELECT 
ast.asunto AS Asunto,
cp.clasificacion_envio,
cp.palabra_clave,
dp.entrega_agencia AS Agencia,
dp.entrega_servicio AS Servicio,
COUNT(b.orden_bulto) AS Total_Bultos
FROM prts_datos_porte as dp
LEFT JOIN prts_cabecera_portes AS cp ON cp.id_propio=dp.id_porte_cabecera AND cp.revision_porte=dp.revision_porte
LEFT JOIN asuntos AS ast ON ast.id_asunto=cp.id_asunto
LEFT JOIN prts_bultos AS b ON b.id_porte_cabecera=dp.id_porte_cabecera
WHERE dp.id_porte_cabecera = @id AND dp.revision_porte = @revision"

        Dim data_adapter7 As New MySqlConnector.MySqlDataAdapter(generales, cnx.conexion)
        data_adapter7.SelectCommand.Parameters.AddWithValue("@id", TextBox45.Text)
        data_adapter7.SelectCommand.Parameters.AddWithValue("@revision", TextBox46.Text)
        data_adapter7.Fill(Me.tablaemailgenerales)

        'LLenar tablaemailcontorigen
        Dim persona_contacto_origen As String = "SELECT
	IF(er.Persona_contacto>1000000, ce.nombre_completo, e.nombre_completo) AS Contacto,
	IF(er.Persona_contacto>1000000, ce.telefono, lt.num_largo) AS Telefono,
	IF(er.Persona_contacto>1000000, ce.email, ez.email) AS email,
    er.horario AS 'Horario de Recogida'
FROM
	prts_elementos_ruta AS er
	LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	LEFT JOIN empleados AS e ON e.cod_empleado = er.Persona_contacto
    LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto
	LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado AND hle.f_inicio = (SELECT MAX(f.f_inicio) FROM historico_lineas_empleados AS f WHERE f.id_empleado=e.cod_empleado)
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
WHERE
	r.id_porte_cabecera = @id AND er.odp = 'Origen'"
        ' Persona_contacto above 1000000 is read as an external contact, and anything else as an
        ' employee. For example, 1000005 takes name, phone and email from prts_contactos_externos,
        ' while 42 takes them from empleados. In that case the phone comes from the line history
        ' entry with the latest f_inicio.
        Dim data_origen As New MySqlConnector.MySqlDataAdapter(persona_contacto_origen, cnx.conexion)
        data_origen.SelectCommand.Parameters.AddWithValue("@id", TextBox45.Text)
        data_origen.Fill(Me.tablaemailcontorigen)

        'LLenar tablaemailcontdestino
        Dim persona_contacto_destino As String = "SELECT
	IF(er.Persona_contacto>1000000, ce.nombre_completo, e.nombre_completo) AS Contacto,
	IF(er.Persona_contacto>1000000, ce.telefono, lt.num_largo) AS Telefono,
	IF(er.Persona_contacto>1000000, ce.email, ez.email) AS email,
    er.horario AS 'Horario de Entrega'
FROM
	prts_elementos_ruta AS er
	LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	LEFT JOIN empleados AS e ON e.cod_empleado = er.Persona_contacto
	LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto
	LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado AND hle.f_inicio = (SELECT MAX(f.f_inicio) FROM historico_lineas_empleados AS f WHERE f.id_empleado=e.cod_empleado)
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
WHERE
	r.id_porte_cabecera = @id AND er.odp = 'Destino'"
        ' This query mirrors the origin contact query and differs only in the 'Destino' filter and
        ' the schedule column label.
        Dim data_destino As New MySqlConnector.MySqlDataAdapter(persona_contacto_destino, cnx.conexion)
        data_destino.SelectCommand.Parameters.AddWithValue("@id", TextBox45.Text)
        data_destino.Fill(Me.tablaemailcontdestino)

    End Sub
    ''' <summary>
    ''' Opening with False as the third argument makes the GET synchronous, so Send blocks until the
    ''' response arrives. Statuses 400 to 599 return an empty string, and other statuses return the
    ''' response body. Any runtime error jumps to L2, which resumes at L0 for cleanup, leaving the
    ''' function with whatever value was assigned by then.
    ''' </summary>
    Public Shared Function ReadURLFile(ByVal sFullURLWFile As String) As String
        On Error GoTo L2
        Dim oHTTPRequest : oHTTPRequest = CreateObject("MSXML2.ServerXMLHTTP")
        With oHTTPRequest
            .Open("GET", sFullURLWFile, False)
            .Send()
            If .Status >= 400 And .Status <= 599 Then
                ReadURLFile = ""
            Else
                ReadURLFile = .ResponseText
            End If
        End With
L0:
        ' Resume Next here stops an error during cleanup from jumping back to L2 and looping.
        On Error Resume Next : oHTTPRequest.Close() : oHTTPRequest = Nothing
        Exit Function
' Resume clears the pending error and continues at the cleanup label.
L2:
        Resume L0
    End Function

End Class
