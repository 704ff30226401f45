' Edits the list of extra recipients for one porte and revision. Each row added with Button3 holds
' an employee combo, a read-only email box and a remove button. Load fills the shared DataTable
' from empleados, and each combo gets its own BindingSource over it. Choosing a name runs
' consultaEmail, which writes that employee's email into the TextBoxes beside the combo. Button1
' gathers those emails, joins them with semicolons and saves them in prts_datos_porte under
' id_propio_ and revision_, so callers must set both fields first. The connection is opened if
' closed before each query and closed after it.
Imports System.Net.Mail
Imports MySqlConnector
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data

Public Class DestinatariosAdicionales

    ''' <summary>
    ''' Conexion opens this connection when the form is created.
    ''' </summary>
    Dim cnx As New Conexion

    Dim lect As MySqlDataReader

    ''' <summary>
    ''' Refilled by Button1 with one entry per row; odest holds the same entries joined by
    ''' semicolons.
    ''' </summary>
    Public Odestinatarios As New ArrayList
    Public odest As String
    Public texto As String
    Public id_propio_ As String
    Public revision_ As String
    Private indice_control As Integer = 100
    ''' <summary>
    ''' Y coordinate for the next new row inside GroupBox1; each added row moves it on by
    ''' incr_posicion, so rows land at 77, 117, 157 and so on.
    ''' </summary>
    Private posicion As Integer = 77
    Private incr_posicion As Integer = 40

    ''' <summary>
    ''' Shared by the combos of every row added since the last load, so refilling it changes their
    ''' lists.
    ''' </summary>
    Dim tabla As New DataTable
    ''' <summary>
    ''' Last address found by consultaEmail; it is empty when the name has no match or the employee
    ''' has no email.
    ''' </summary>
    Dim email As String
    Private Sub DestinatariosAdicionales_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A second opening finds the handler of the first one still attached.
        RemoveHandler ComboBox1.TextChanged, AddressOf consultaEmail

        Try
            cargar_empleados2()

            ' Replaces the direct binding set in cargar_empleados2 with a BindingSource, so
            ' ComboBox1 keeps its own current position instead of sharing one with other controls
            ' bound to tabla.
            ComboBox1.DataSource = New BindingSource With {.DataSource = tabla}

            ComboBox1.DisplayMember = "nombre_completo"

        Catch ex As MySqlException
            MessageBox.Show("Error de Conexión a la Base de Datos: " + ex.Message)
        End Try

        ' Runs while consultaEmail is detached, so text changes made here fire no email lookup.
        LimpiarFormulario.VaciarCombo(ComboBox1)

        ' From here on every text change runs a lookup, and text that is not an exact full name
        ' clears the email box.
        AddHandler ComboBox1.TextChanged, AddressOf consultaEmail
    End Sub

    ''' <summary>
    ''' Loads every employee into a new tabla and always rebinds ComboBox1 to it, whichever combo
    ''' triggered the reload; buscar_empleado calls it to restore the full list when the search text
    ''' is empty.
    ''' </summary>
    Private Sub cargar_empleados2()

        If cnx.isOpen = False Then cnx.abrirConexion()

        Dim sentencia As String = "SELECT cod_empleado, nombre_completo FROM empleados"
        Dim doda As New MySqlDataAdapter(sentencia, cnx.conexion)

        ' A new table for each load, so rows kept from an earlier opening keep their list and choice.
        tabla = New DataTable
        doda.Fill(tabla)


        ComboBox1.DataSource = tabla
        ComboBox1.DisplayMember = "nombre_completo"
        ComboBox1.ValueMember = "cod_empleado"

        cnx.cerrarConexion()
    End Sub

    Private Sub buscar_empleado(sender As ComboBox, e As EventArgs)


        ' Detached while the table is refilled so the changing selection fires no queries; it is
        ' reattached at the end.
        RemoveHandler sender.SelectedIndexChanged, AddressOf consultaEmail

        Dim control As Integer = 0

        If sender.Text = "" Then

            control = 1
        Else
            control = 0

        End If

        Dim miTexto As String = sender.Text
        Dim palabras = miTexto.Split(" "c)
        Dim numeroPalabras As Integer = miTexto.Split.Count()
        Dim patron As String = Nothing
        Dim palabra_empleado As String

        For index = 0 To numeroPalabras - 1

            If index = 0 Then

                palabra_empleado = miTexto.Split(" "c)(index)
                patron = patron + " nombre_completo LIKE CONCAT('%', @p" & index & ", '%')"


            Else

                palabra_empleado = miTexto.Split(" "c)(index)
                patron = patron + " AND nombre_completo LIKE CONCAT('%', @p" & index & ", '%')"

            End If

        Next index

        If cnx.isOpen = False Then cnx.abrirConexion()

        If control = 0 Then

            If cnx.isOpen = False Then cnx.abrirConexion()

            ' patron ends in a closing parenthesis, which separates it from ORDER BY even without
            ' a space.
            Dim sentencia2 As String = "SELECT cod_empleado, nombre_completo from empleados WHERE" + patron + "ORDER BY nombre_completo"

            Dim doda2 As New MySqlDataAdapter(sentencia2, cnx.conexion)
            For index = 0 To numeroPalabras - 1
                doda2.SelectCommand.Parameters.AddWithValue("@p" & index, miTexto.Split(" "c)(index))
            Next index

            tabla.Clear()


            doda2.Fill(tabla)

            sender.Datasource = tabla
            sender.DisplayMember = "nombre_completo"
            sender.Valuemember = "cod_empleado"

            cnx.cerrarConexion()

        ElseIf control = 1 Then

            cargar_empleados2()

        End If


        cnx.cerrarConexion()

        AddHandler sender.SelectedIndexChanged, AddressOf consultaEmail
    End Sub

    ''' <summary>
    ''' A LEFT JOIN gives a null email when the employee has no email row, and that null becomes an
    ''' empty string. If several employees share the name, the last row read wins. The result goes
    ''' into every TextBox that shares the sender's parent.
    ''' </summary>
    Private Sub consultaEmail(sender As Object, e As EventArgs) ' consulta el email del empleado en el campo desede

        ' Reset first, so a name with no match clears the box instead of keeping the previous
        ' address.
        email = ""

        If cnx.isOpen = False Then cnx.abrirConexion()

        Dim sentencia As String = "SELECT
		ez.email
	FROM
	empleados AS em
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email
WHERE
	em.nombre_completo = @nombre"
        Dim cmd As New MySqlCommand(sentencia, cnx.conexion)
        cmd.Transaction = cnx.mytrans
        cmd.Parameters.AddWithValue("@nombre", sender.text)
        lect = cmd.ExecuteReader()

        While lect.Read()
            email = IIf(IsDBNull(lect("email")) = True, "", lect("email"))
        End While
        lect.Close()

        For Each ctrl As Control In sender.Parent.Controls
            If (TypeOf ctrl Is TextBox) Then
                ctrl.Text = email
            End If
        Next

        cnx.cerrarConexion()

    End Sub

    ''' <summary>
    ''' Builds one row at y = posicion: the combo at x 6, the email box at x 249 and the remove
    ''' button at x 500. Each name uses the control count before that control is added, so the names
    ''' are Button0, Textbox1 and Combobox2.
    ''' </summary>
    Private Sub crearGroupBox()

        Dim grupo As New GroupBox
        grupo.Name = "GroupboxFiltro" & GroupBox1.Controls.Count
        grupo.Height = 39
        grupo.Width = 534
        grupo.Location = New Point(6, posicion)
        grupo.Text = ""

        grupo.Visible = True
        GroupBox1.Controls.Add(grupo)

        Dim boton As New Button
        boton.Name = "Button" & grupo.Controls.Count
        boton.Height = 22
        boton.Width = 28
        boton.Location = New Point(500, 12)
        boton.Visible = True
        boton.Text = "-"

        AddHandler boton.Click, AddressOf EliminarFiltro
        grupo.Controls.Add(boton)

        Dim TXTBox As New TextBox
        TXTBox.Name = "Textbox" & grupo.Controls.Count
        TXTBox.Height = 21
        TXTBox.Width = 245
        TXTBox.Location = New Point(249, 12)
        TXTBox.Visible = True
        TXTBox.ReadOnly = True
        grupo.Controls.Add(TXTBox)

        Dim combo As New ComboBox
        combo.Name = "Combobox" & grupo.Controls.Count
        combo.Height = 21
        combo.Width = 237
        combo.Location = New Point(6, 12)
        combo.Visible = True
        combo.DropDownWidth = 250
        ' Each row's own BindingSource over the shared tabla lets it keep a separate selection
        ' while showing the same list.
        combo.DataSource = New BindingSource With {.DataSource = tabla}
        combo.DisplayMember = "nombre_completo"
        combo.Focus()

        grupo.Controls.Add(combo)

        LimpiarFormulario.VaciarCombo(combo)

        ' Rows look up the email when the selection changes, whereas ComboBox1 does so when its
        ' text changes.
        AddHandler combo.SelectedIndexChanged, AddressOf consultaEmail
        posicion += incr_posicion

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        crearGroupBox()
    End Sub

    ''' <summary>
    ''' The button's parent is its row's group box, so the whole row is removed and the remaining
    ''' rows then move up to close the gap.
    ''' </summary>
    Private Sub EliminarFiltro(sender As Object, e As EventArgs)
        GroupBox1.Controls.Remove(sender.parent)
        ReordenarFiltros()
    End Sub

    ''' <summary>
    ''' Restacks the remaining row group boxes from y 37 in steps of incr_posicion and leaves
    ''' Me.posicion at the next free slot; for example, two rows end up at 37 and 77, and
    ''' Me.posicion becomes 117. If no row remains, Me.posicion keeps its old value.
    ''' </summary>
    Private Sub ReordenarFiltros()
        Dim posicion As Integer = 37

        For Each Ctrl As Control In GroupBox1.Controls

            Dim posX = Ctrl.Location.X
            If TypeOf Ctrl Is GroupBox Then

                Ctrl.Location = New Point(posX, posicion)
                posicion += incr_posicion
                Me.posicion = posicion
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes every TextBox inside each row group box, in control order and including empty ones;
    ''' emails e1 and e2 give 'e1;e2', and a row without an email adds an empty entry, as in
    ''' 'e1;;e2'.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim valor As String

        Odestinatarios.Clear()
        For Each ctrl As Control In GroupBox1.Controls

            If (TypeOf ctrl Is GroupBox) Then

                For Each x As Control In ctrl.Controls

                    If TypeOf x Is TextBox Then

                        Odestinatarios.Add(x.Text)

                    End If

                Next

            End If
        Next

        odest = String.Join(";", Odestinatarios.ToArray)

        If cnx.isOpen = False Then cnx.abrirConexion()

        valor = "UPDATE prts_datos_porte SET otros_destinatarios= @odest WHERE id_porte_cabecera= @id And revision_porte= @revision"

        Dim cmd As New MySqlCommand(valor, cnx.conexion)
        cmd.Transaction = cnx.mytrans
        cmd.Parameters.AddWithValue("@odest", odest)
        cmd.Parameters.AddWithValue("@id", id_propio_)
        cmd.Parameters.AddWithValue("@revision", Me.revision_)
        cmd.ExecuteNonQuery()
        cnx.cerrarConexion()
        ' Odestinatarios and odest remain public fields, so they still hold the saved list after
        ' the form closes.
        Me.Close()


    End Sub

    ''' <summary>
    ''' A double-click switches TextBox2 between read-only and editable.
    ''' </summary>
    Private Sub TextBox2_DoubleClick(sender As Object, e As EventArgs) Handles TextBox2.DoubleClick
        If TextBox2.ReadOnly = True Then
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub
End Class
