' Manages the offers (presupuestos) for the selected transport request, with a helper that
' downloads text over HTTP and one that turns column numbers into letters. Each offer is a row
' panel built at run time inside Panel2, holding an agency checkbox, amount, delivery days, date,
' a decline checkbox, notes, and save and delete buttons. Button21 shows Panel2 and calls
' consulta_presupuestos, which reads the live rows of prts_presupuesto and calls crearPanel once
' per row; Button27 adds a blank row. guardar_oferta inserts or updates every ticked row and then
' reloads, and EliminarFiltro soft-deletes a row and restacks the rest through ReordenarFiltros.
' The rows share the posicion field as the next free Y and carry their database ids inside control
' names, read back by underscore position. Two handlers keep each row's days box and date picker
' in step.
Imports System.IO
Imports MySqlConnector
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fetches a URL with a synchronous GET and returns the body text, or an empty string when the
    ''' server answers with a 4xx or 5xx status.
    ''' </summary>
    Public Shared Function ReadURLFile(ByVal sFullURLWFile As String) As String
        On Error GoTo ErrorHandler

        Dim iStatus As Integer
        'Download the file/page text
        Dim xmlHTTP As Object

        ' The COM object is late bound, so a missing component only fails here at run time and
        ' goes to ErrorHandler.
        xmlHTTP = CreateObject("MSXML2.ServerXMLHTTP")
        ' Open's third argument False makes Send block until the reply arrives, so Status and
        ' ResponseText are final when read.
        With xmlHTTP
            '- Just use Open/Send methods with XMLHTTP
            .Open("GET", sFullURLWFile, False)
            .Send()

            '- Just leave if error, instead of getting real fancy with error handler stuff
            iStatus = .Status
            ' Statuses below 400, redirects included, fall through and return whatever body came
            ' back.
            If (iStatus >= 400) And (iStatus <= 599) Then
                ReadURLFile = ""
                Exit Function
            End If

            '- Download the file/page text
            ReadURLFile = .ResponseText
        End With

' Reached after a successful read and after any error; Resume Next keeps a failing Close from
' raising again.
ExitHere:
        On Error Resume Next
        xmlHTTP.Close()
        xmlHTTP = Nothing

        Exit Function

' If the error comes before the result is assigned, the caller gets Nothing rather than an empty
' string.
ErrorHandler:
        Resume ExitHere
    End Function
    ''' <summary>
    ''' TextChanged handler for a row's days box: moves the date picker of the same row panel to
    ''' today plus the typed number of days, or to today when the box is empty.
    ''' </summary>
    Private Sub modificar_plazo_presupuesto_textbox(sender As TextBox, e As EventArgs)
        For Each C1 As Control In sender.Parent.Controls
            If sender.Parent.Name.Contains("panel_") Then
                If TypeOf (C1) Is DateTimePicker Then
                    Dim DTP As DateTimePicker = C1

                    ' Unhooked while the date is written so the picker handler cannot run in the
                    ' middle and write the days box back.
                    RemoveHandler DTP.CloseUp, AddressOf modificar_plazo_presupuesto_timepicker

                    If sender.Text = "" Then
                        DTP.Value = Now()
                    Else
                        ' The number of days is read from the start of the text, so a lone "-",
                        ' as typed before a number, counts as 0.
                        DTP.Value = Now.AddDays(Val(sender.Text))
                    End If

                    AddHandler DTP.CloseUp, AddressOf modificar_plazo_presupuesto_timepicker
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' CloseUp handler for a row's date picker: writes the days from now to the picked date into
    ''' the row's days box.
    ''' </summary>
    Private Sub modificar_plazo_presupuesto_timepicker(sender As DateTimePicker, e As EventArgs)
        For Each C1 As Control In sender.Parent.Controls
            If sender.Parent.Name.Contains("panel") Then
                If TypeOf (C1) Is TextBox Then
                    Dim TB As TextBox = C1

                    RemoveHandler TB.TextChanged, AddressOf modificar_plazo_presupuesto_textbox

                    If TB.Name.Contains("plazo") Then
                        ' The picked value keeps a time of day, so the span usually has a
                        ' fraction: a date set to three days ahead a few seconds ago gives 2 days
                        ' 23:59:5x, Days truncates that to 2, and the +1 shows 3.
                        Dim res = sender.Value.Subtract(Now)
                        TB.Text = (res.Days + 1).ToString
                    End If

                    AddHandler TB.TextChanged, AddressOf modificar_plazo_presupuesto_textbox
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Click handler of a row's "-" button: removes that row panel from Panel2 and, if the row was
    ''' already saved, marks its database record as deleted.
    ''' </summary>
    Private Sub EliminarFiltro(sender As Object, ByVal e As EventArgs)
        Dim Fila_eliminar As String
        For Each C1 As Control In Panel2.Controls

            If C1 Is sender.Parent Then
                ' Row panels are named panel_{n}_{id_presupuesto}_{id_agencia}, so part 2 is the
                ' record id; a row not yet saved has an empty part here.
                Fila_eliminar = C1.Name.Split("_")(2)
            End If
        Next

        Panel2.Controls.Remove(sender.Parent)


        'actualizo el combo pais_provincia_procede
        If cnx.isOpen() = False Then
            cnx.abrirConexion()
        End If

        Dim agencia = ComboBox15.Text
        Dim valor As Integer = IIf(IsNothing(ComboBox15.SelectedValue), -1, ComboBox15.SelectedValue)

        Dim moneda = TextBox37.Text
        Dim valor2 = TextBox36.Text

        Dim instruccion As String
        ' An unsaved row only disappears from the screen; no record is touched.
        If Fila_eliminar <> "" Then
            instruccion = "UPDATE prts_presupuesto SET fecha_elimina = Now(), id_empleado_elimina= @id_empleado WHERE id_presupuesto= @id_presupuesto"
            Dim comando As New MySqlCommand(instruccion, cnx.conexion)
            comando.Parameters.AddWithValue("@id_empleado", _auth_id)
            comando.Parameters.AddWithValue("@id_presupuesto", Fila_eliminar)
            comando.ExecuteNonQuery()

            cnx.cerrarConexion()
        End If

        ' Closes the gap left by the removed panel.
        ReordenarFiltros()
    End Sub
    ''' <summary>
    ''' Click handler of every row's Guardar button, but it saves all rows whose agency checkbox is
    ''' ticked, not only the clicked one, then reloads the list.
    ''' </summary>
    Private Sub guardar_oferta()
        'recorrer todos los paneles
        Dim id_presupuesto As Object

        Dim internet As String
        Dim id_agencia As Integer
        Dim importe As Decimal = 0
        Dim plazo As Decimal = 0
        Dim observaciones As String = ""
        Dim fecha As DateTime = Now()
        Dim declina As Integer

        For Each C1 As Control In Panel2.Controls
            If TypeOf (C1) Is Panel Then
                Dim Panel As Panel = C1
                internet = Panel.Name
                For Each C2 As Control In Panel.Controls
                    If TypeOf (C2) Is CheckBox Then
                        Dim CB As CheckBox = C2

                        If CB.Name.Contains("agencia") Then
                            ' Agency checkboxes are named checkbox_agencia_{n}_{id_agencia}, e.g.
                            ' checkbox_agencia_2_7 gives 7.
                            id_agencia = CB.Name.Split("_")(3)

                            ' A row whose agency checkbox is cleared is skipped and neither
                            ' inserted nor updated.
                            If CB.Checked = True Then
                                For Each C3 As Control In Panel.Controls
                                    If TypeOf (C3) Is TextBox Then
                                        Dim TB As TextBox = C3
                                        If TB.Name.Contains("importe") Then
                                            ' Decimal.Parse uses the current culture and throws on
                                            ' an empty or non-numeric box, which stops the whole
                                            ' save.
                                            importe = Decimal.Parse(TB.Text)
                                        End If
                                    End If
                                Next
                                For Each C3 As Control In Panel.Controls
                                    If TypeOf (C3) Is TextBox Then
                                        Dim TB As TextBox = C3
                                        If TB.Name.Contains("plazo") Then
                                            plazo = Decimal.Parse(TB.Text)
                                        End If
                                    End If
                                Next
                                For Each C3 As Control In Panel.Controls
                                    If TypeOf (C3) Is TextBox Then
                                        Dim TB As TextBox = C3
                                        If TB.Name.Contains("observac") Then
                                            observaciones = TB.Text
                                        End If
                                    End If
                                Next
                                For Each C3 As Control In Panel.Controls
                                    If TypeOf (C3) Is DateTimePicker Then
                                        Dim DTP As DateTimePicker = C3
                                        If DTP.Name.Contains("fecha") Then
                                            fecha = DTP.Value
                                        End If
                                    End If
                                Next
                                ' Every checkbox in the row is visited, the agency one included;
                                ' crearPanel adds the decline checkbox after the agency checkbox,
                                ' so its state is the one left in declina.
                                For Each C3 As Control In Panel.Controls
                                    If TypeOf (C3) Is CheckBox Then
                                        Dim CH As CheckBox = C3
                                        If CH.Checked = True Then
                                            declina = 1
                                        Else
                                            declina = 0
                                        End If
                                    End If
                                Next

                            'inserto en la base de datos
                            'si id_presupuesto=""
                            If cnx.isOpen() = False Then
                                cnx.abrirConexion()
                            End If
                            Dim instruccion As String

                            ' An empty id part in the panel name means the offer is new and is
                            ' inserted; otherwise the record with that id is updated.
                            If internet.Split("_")(2) = "" Then
                                'insert

                                instruccion = "INSERT INTO prts_presupuesto (id_porte_cabecera, revision_porte, id_ruta, id_agencia, importe, plazo_entrega, fecha_entrega, declina, observaciones, 
                                        id_empleado_crear, fecha_crear) VALUES( @id_porte_cabecera, @revision_porte, @id_ruta, @id_agencia, @importe, @plazo, STR_TO_DATE(@fecha, '%d/%m/%Y'), @declina, @observaciones, @id_empleado, Now())"

                                Dim comando As New MySqlCommand(instruccion, cnx.conexion)
                                comando.Parameters.AddWithValue("@id_porte_cabecera", TextBox45.Text)
                                comando.Parameters.AddWithValue("@revision_porte", TextBox46.Text)
                                comando.Parameters.AddWithValue("@id_ruta", TextBox28.Text)
                                comando.Parameters.AddWithValue("@id_agencia", id_agencia)
                                comando.Parameters.AddWithValue("@importe", importe)
                                comando.Parameters.AddWithValue("@plazo", plazo)
                                ' The date goes over as day/month/year with the invariant culture
                                ' and is read back with '%d/%m/%Y'.
                                comando.Parameters.AddWithValue("@fecha", fecha.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                                comando.Parameters.AddWithValue("@declina", declina.ToString)
                                comando.Parameters.AddWithValue("@observaciones", observaciones)
                                comando.Parameters.AddWithValue("@id_empleado", _auth_id)
                                comando.ExecuteNonQuery()

                                cnx.cerrarConexion()
                            Else
                                'update
                                id_presupuesto = internet.Split("_")(2)
                                instruccion = "UPDATE prts_presupuesto SET importe= @importe, plazo_entrega= @plazo, fecha_entrega= STR_TO_DATE(@fecha, '%d/%m/%Y'), declina= @declina, observaciones= @observaciones, fecha_modifica = Now(), id_empleado_modifica= @id_empleado WHERE id_presupuesto= @id_presupuesto"

                                Dim comando As New MySqlCommand(instruccion, cnx.conexion)
                                comando.Parameters.AddWithValue("@importe", importe)
                                comando.Parameters.AddWithValue("@plazo", plazo)
                                comando.Parameters.AddWithValue("@fecha", fecha.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                                comando.Parameters.AddWithValue("@declina", declina)
                                comando.Parameters.AddWithValue("@observaciones", observaciones)
                                comando.Parameters.AddWithValue("@id_empleado", _auth_id)
                                comando.Parameters.AddWithValue("@id_presupuesto", id_presupuesto)
                                comando.ExecuteNonQuery()

                                cnx.cerrarConexion()
                            End If
                            End If
                        End If

                    End If
                Next
            End If
        Next
        ' Reloads the offers from the database once every ticked row is saved.
        consulta_presupuestos()
    End Sub
    ''' <summary>
    ''' Stacks Panel2's row panels from y=75 down in collection order, one incr_posicion apart,
    ''' keeping each X.
    ''' </summary>
    Private Sub ReordenarFiltros()
        Dim posicion = 75

        For Each ctrl As Control In Panel2.Controls
            Dim x As Integer = ctrl.Location.X
            If TypeOf (ctrl) Is Panel Then
                ctrl.Location = New System.Drawing.Point(x, posicion)
                posicion = posicion + incr_posicion
                ' The local posicion shadows the field, so the field is set explicitly and ends as
                ' the Y where crearPanel puts the next row.
                Me.posicion = posicion
            End If
        Next
    End Sub
    ''' <summary>
    ''' Opens the offers area: resets the stacking start, sizes and shows Panel2, fills ComboBox20
    ''' and loads the request's offers.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        posicion = 75

        Panel2.Height = 400
        Panel2.Width = 980

        Panel2.Location = New System.Drawing.Point(375, 465)
        Panel2.Visible = True
        Panel2.BringToFront()
        cargaAgenciastr(ComboBox20, tabla_20)

        consulta_presupuestos()
    End Sub

    ''' <summary>
    ''' Closes the offers area by removing every row panel and hiding Panel2.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        Dim lista_paneles As New ArrayList
        For Each Ctrl As Control In Panel2.Controls
            If TypeOf (Ctrl) Is Panel Then
                lista_paneles.Add(Ctrl.Name)
            End If
        Next
        ' Names are gathered first so the removals do not run inside the enumeration that finds
        ' the panels.
        For Each panel_eliminar In lista_paneles
            For Each Ctrl As Control In Panel2.Controls
                If (Ctrl.Name = panel_eliminar) Then
                    Panel2.Controls.Remove(Ctrl)
                End If
            Next
        Next
        Panel2.Visible = False

    End Sub
    ''' <summary>
    ''' Rebuilds the row panels from the database for the request whose id is in TextBox45.
    ''' </summary>
    Private Sub consulta_presupuestos()
        'en esta funcion se consulta si hay ofertas en el presupuesto para la solicitud del porte (id_porte_cabecera)
        'los datos se vuelcan en un panel por cada oferta recibida

        If TextBox45.Text = "" Then
            MsgBox("no hay porte seleccionado")
            Panel2.Visible = False
        Else

            ' Implicit conversion; a non-numeric id throws here.
            Dim id_porte_cabecera As Integer = TextBox45.Text
            ' The panels shown before are replaced by the ones read now.
            For Each C1 As Control In Panel2.Controls.OfType(Of Panel)().ToList()
                Panel2.Controls.Remove(C1)
            Next
            ' Restarts stacking so the first reloaded row lands at y=75.
            posicion = 75

            If cnx.isOpen() = False Then
                cnx.abrirConexion()
            End If

            Dim instruccion As String

            Dim plazo As Integer
            Dim importe As Decimal
            Dim observaciones As String
            Dim declina As Integer
            Dim fecha_entrega As DateTime
            Dim agencia As String
            Dim id_agencia As Integer
            Dim id_presupuesto As Integer

            ' Soft-deleted offers (fecha_elimina set) are left out; with the LEFT JOIN a missing
            ' agency gives DBNull, which ToString turns into "", so crearPanel falls back to
            ' ComboBox20 for that row's checkbox.
            instruccion = "SELECT p.*, a.agencia FROM prts_presupuesto AS p LEFT JOIN agencias_de_transporte as a on a.id_agencia=p.id_agencia WHERE p.id_porte_cabecera = @id_porte_cabecera AND p.fecha_elimina IS NULL"

            Dim tabla_personal As New DataTable
            Dim adaptador_personal As New MySqlDataAdapter(instruccion, cnx.conexion)
            adaptador_personal.SelectCommand.Parameters.AddWithValue("@id_porte_cabecera", id_porte_cabecera)

            tabla_personal.Clear()

            Dim numero_filas As Integer

            adaptador_personal.Fill(tabla_personal)

            numero_filas = tabla_personal.Rows.Count
            If numero_filas <> 0 Then
                'hay ofertas
                'cada oferta se mostrará en un panel seguido
                For Each F1 As DataRow In tabla_personal.Rows
                    ' Values pass through their string form, so importe is parsed in the current
                    ' culture.
                    importe = Decimal.Parse(F1.Item("importe"))
                    plazo = Integer.Parse(F1.Item("plazo_entrega"))
                    observaciones = F1.Item("observaciones").ToString
                    agencia = F1.Item("agencia").ToString
                    declina = Integer.Parse(F1.Item("declina"))
                    fecha_entrega = F1.Item("fecha_entrega")
                    id_agencia = Integer.Parse(F1.Item("id_agencia"))
                    id_presupuesto = Integer.Parse(F1.Item("id_presupuesto"))
                    crearPanel(importe, plazo, observaciones, agencia, declina, fecha_entrega, id_agencia, id_presupuesto)
                Next
            End If

            LimpiarFormulario.VaciarCombo(ComboBox20)
        End If
    End Sub
    ''' <summary>
    ''' Builds one offer row inside Panel2 at Y=posicion and advances posicion; fecha is a string,
    ''' so a DateTime argument is converted to text and back into the picker.
    ''' </summary>
    Private Sub crearPanel(valor As Decimal, plazo As Integer, observ As String, nombre As String, declina As Integer, fecha As String, id_agencia As Integer, id_presuesto As String)

        'crear un panel nuevo con los datos de una oferta
        Dim id As Integer = 0


        ' n is the number of row panels already present, so the first row gets 0 and the third
        ' gets 2.
        For Each C1 As Control In Panel2.Controls
            If TypeOf (C1) Is Panel Then
                id = id + 1
            End If
        Next

        Dim Panel As New Panel
        With Panel
            ' E.g. third row, new offer for agency 12: "panel_2__12"; the empty part marks it as
            ' unsaved for guardar_oferta and EliminarFiltro.
            .Name = "panel_" + id.ToString + "_" + id_presuesto + "_" + id_agencia.ToString
            .BackColor = Color.Red
            .Height = 35
            .Width = 950
            .Location = New System.Drawing.Point(15, posicion)
            .Text = ""
            .Visible = True
        End With
        Panel2.Controls.Add(Panel)


        Dim Button As New Button
        With Button
            .Name = "Button_Guardar_" + id.ToString
            .Height = 22
            .Width = 62
            .Location = New System.Drawing.Point(830, 6)
            .Visible = True
            .Text = "Guardar"
        End With
        Panel.Controls.Add(Button)
        AddHandler Button.Click, AddressOf guardar_oferta

        Dim Button2 As New Button
        With Button2
            .Name = "Button_Eliminar_" + id.ToString
            .Height = 22
            .Width = 28
            .Location = New System.Drawing.Point(910, 6)
            .Visible = True
            .Text = "-"
        End With
        Panel.Controls.Add(Button2)
        AddHandler Button2.Click, AddressOf EliminarFiltro

        Dim TexbBox_importe As New TextBox
        With TexbBox_importe
            .Name = "Textbox_importe_" + id.ToString
            .Height = 20
            .Width = 147
            .Location = New System.Drawing.Point(175, 6)
            .Visible = True
            ' -1 shows an empty box; Button27 passes 0, so a new row shows "0".
            If valor = -1 Then
                .Text = ""
            Else
                .Text = valor.ToString
            End If
        End With
        Panel.Controls.Add(TexbBox_importe)

        Dim TexbBox_plazo As New TextBox
        With TexbBox_plazo
            .Name = "Textbox_plazo_" + id.ToString
            .Height = 20
            .Width = 47
            .Location = New System.Drawing.Point(345, 6)
            .Visible = True
            If plazo = -1 Then
                .Text = ""
            Else
                .Text = plazo.ToString
            End If
        End With
        Panel.Controls.Add(TexbBox_plazo)
        ' Hooked after Text is set, so filling the box does not overwrite the picker date.
        AddHandler TexbBox_plazo.TextChanged, AddressOf modificar_plazo_presupuesto_textbox

        Dim TexbBox_observaciones As New TextBox
        With TexbBox_observaciones
            .Name = "Textbox_observaciones_" + id.ToString
            .Height = 20
            .Width = 250
            .Location = New System.Drawing.Point(575, 6)
            .Visible = True
            If observ = "" Then
                .Text = ""
            Else
                .Text = observ.ToString
            End If
        End With
        Panel.Controls.Add(TexbBox_observaciones)

        Dim CHBX_agencia As New CheckBox
        With CHBX_agencia
            .Height = 17
            .Width = 175
            .Location = New System.Drawing.Point(8, 6)
            .Visible = True
            .Checked = True
            ' An empty agency name takes both the id and the text from ComboBox20's current
            ' selection.
            If nombre = "" Then
                .Name = "checkbox_agencia_" + id.ToString + "_" & ComboBox20.SelectedValue
                .Text = ComboBox20.Text
            Else
                .Name = "checkbox_agencia_" + id.ToString + "_" + id_agencia.ToString
                .Text = nombre
            End If
        End With
        Panel.Controls.Add(CHBX_agencia)

        Dim CHBX_declina As New CheckBox
        CHBX_declina.Name = "checkbox_declina_" + id.ToString
        CHBX_declina.Height = 17
        CHBX_declina.Location = New System.Drawing.Point(510, 6)
        CHBX_declina.Visible = True
        CHBX_declina.Text = "Declina"
        ' Values other than 0 and 1 leave the box unchecked.
        If declina = 0 Then
            CHBX_declina.Checked = False
        ElseIf declina = 1 Then
            CHBX_declina.Checked = True
        End If
        Panel.Controls.Add(CHBX_declina)

        Dim DateTimePicker As New DateTimePicker
        With DateTimePicker
            .Name = "DateTimePicker_fecha_" + id.ToString
            .Height = 20
            .Width = 95
            .Location = New System.Drawing.Point(405, 6)
            .Visible = True
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "dd/MM/yyyy"
            ' An empty string means today; any other string must convert to a date or the
            ' assignment throws.
            If fecha = "" Then
                .Value = Now()
            Else
                .Value = fecha
            End If
        End With
        Panel.Controls.Add(DateTimePicker)
        AddHandler DateTimePicker.CloseUp, AddressOf modificar_plazo_presupuesto_timepicker

        ' Leaves posicion at the Y for the next row.
        posicion = posicion + incr_posicion
    End Sub

    ''' <summary>
    ''' Adds a blank, unsaved row for the agency chosen in ComboBox20; it reaches the database only
    ''' when Guardar is pressed with its checkbox ticked.
    ''' </summary>
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        If ComboBox20.Text = "" Then
            MsgBox("No ha seleccionado agencia")
        Else
            ' The empty id_presupuesto makes the row an insert when saved.
            crearPanel(0, 0, "", ComboBox20.Text, 0, Now(), ComboBox20.SelectedValue, "")
        End If
    End Sub

    ''' <summary>
    ''' Hands the signed-in employee id to the SubirArchivos form before showing it modally.
    ''' </summary>
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        'llamada a la ventana subir_archivos_presupuesto
        SubirArchivos._auth_id = _auth_id
        SubirArchivos.ShowDialog()
    End Sub
    ''' <summary>
    ''' Turns a 1-based column number into one or two letters, so "ZZ" (702) is the highest it can
    ''' express.
    ''' </summary>
    Function ExcelColName(Col As Integer) As String

        If Col < 0 And Col > 256 Then
            MsgBox("Invalid Argument", vbCritical)
            Exit Function
        End If
        ' 1 gives Chr(65) "A" and 26 gives "Z".
        If Col <= 26 Then
            ExcelColName = Chr(Col + 64)
        Else
            ' 28 gives remainder 2 and quotient 1, so "AB"; 52 gives remainder 0, which becomes 26
            ' with the quotient lowered from 2 to 1, so "AZ".
            Dim sChar1 As Short = Col Mod 26
            Dim sChar2 As Short = Int(Col / 26)
            If sChar1 = 0 Then
                sChar1 = 26
                sChar2 -= 1
            End If
            ExcelColName = Chr(sChar2 + 64) & Chr(sChar1 + 64)

        End If
    End Function


End Class
