Imports MySqlConnector

''' <summary>
''' Búsqueda de portes, opened by FormPortes.Button3. Unlike the board of FormPortes it lists every
''' shipment, also the closed and returned ones (states 1, 12 and 13). A double-click loads the
''' chosen shipment into the manager by setting FormPortes.TextBox45.
''' </summary>
Public Class FormBuscar

    Dim cnx As New Conexion

    ''' <summary>
    ''' Every space-separated word must match the shipment number or appear in the subject, key
    ''' word, observations or requester's name. Empty text lists every shipment. Only the latest
    ''' revision of each shipment is shown, with its open state.
    ''' </summary>
    Private Sub buscar_portes()
        Dim palabras() As String = TextBox1.Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim patron As String = ""
        For index = 0 To palabras.Length - 1
            patron = patron & " AND (CAST(cp.id_propio AS CHAR) = @p" & index & " OR CONCAT_WS(' ', ast.asunto, cp.palabra_clave, cp.observaciones, em.nombre_completo) LIKE CONCAT('%', @p" & index & ", '%'))"
        Next index

        Dim consulta As String = "SELECT
	cp.id_propio AS Porte,
	cp.revision_porte AS Revision,
	ast.asunto AS Asunto,
	cp.palabra_clave AS 'Palabra clave',
	te.tipo_estado AS Estado,
	em.nombre_completo AS Solicitante,
	cp.fecha AS Fecha
FROM
	prts_cabecera_portes AS cp
	LEFT JOIN asuntos AS ast ON ast.id_asunto = cp.id_asunto
	LEFT JOIN empleados AS em ON em.cod_empleado = cp.solicitante
	LEFT JOIN prts_estados_porte AS ep ON ep.id_propio = cp.id_propio AND ep.fecha_fin IS NULL
	LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado = ep.id_tipo_estado
WHERE
	cp.revision_porte = (SELECT MAX(c2.revision_porte) FROM prts_cabecera_portes AS c2 WHERE c2.id_propio = cp.id_propio)" & patron & "
GROUP BY cp.id_propio
ORDER BY cp.id_propio DESC"

        Try
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim adaptador As New MySqlDataAdapter(consulta, cnx.conexion)
            For index = 0 To palabras.Length - 1
                adaptador.SelectCommand.Parameters.AddWithValue("@p" & index, palabras(index))
            Next index
            Dim tabla As New DataTable
            adaptador.Fill(tabla)
            DataGridView1.DataSource = tabla
            Label2.Text = tabla.Rows.Count & " portes encontrados. Doble clic en un porte para abrirlo en el gestor"
        Catch ex As MySqlException
            MessageBox.Show("Error de Conexión a la Base de Datos: " + ex.Message)
        End Try
        cnx.cerrarConexion()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        buscar_portes()
    End Sub

    ''' <summary>
    ''' Column 0 holds id_propio. Setting TextBox45 of the manager runs its TextBox45_TextChanged,
    ''' which loads header, route, state and histories of that shipment.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        FormPortes.TextBox45.Text = CStr(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
        FormPortes.Activate()
    End Sub
End Class
