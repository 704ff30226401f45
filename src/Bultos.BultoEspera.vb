' Adds a package to a waiting list and shows a fixed Saturday cost on the form. The Button16
' handler reads origin, destination, dimensions, weight, cost and the checked radio options, and
' stops if a required field is empty. It then asks whether the package goes inside another one and
' writes one row to prts_bulto_espera through the shared cnx connection. Each text value passes
' through EscaparTexto before it is pasted into the SQL string. The date picker handler fills four
' boxes with the Saturday cost whenever a Saturday is picked.
Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles backslashes and then single quotes so the value stays inside its quoted SQL literal.
    ''' For example, O'Brien becomes O''Brien and a\b becomes a\\b.
    ''' </summary>
    Private Shared Function EscaparTexto(valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim origen As Integer = ComboBox1.SelectedValue
        Dim destino As Integer = ComboBox2.SelectedValue
        ' Val returns a Double, which is rounded when it is stored in an Integer. So "12.4" gives
        ' 12 and non-numeric text gives 0.
        Dim dimension1 As Integer = Val(TextBox4.Text)
        Dim dimension2 As Integer = Val(TextBox5.Text)
        Dim dimension3 As Integer = Val(TextBox6.Text)
        Dim peso_bulto As Integer = Val(TextBox8.Text)
        Dim coste_estimado As Integer = Val(TextBox1.Text)
        Dim volumen As Integer = Val(TextBox10.Text)
        Dim persona_contacto_origen = TextBox9.Text
        Dim persona_contacto_destino = TextBox25.Text

        ' Each group yields the text of its checked RadioButton, or Nothing when none is checked.
        Dim selecciontipobulto = GroupBoxBultosDatosRecogida.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)?.Text
        Dim selecciontipoapilable = GroupBox4.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)?.Text
        Dim selecciontipofragilidad = GroupBox5.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)?.Text
        Dim selecciontipopaletizado As String
        Dim medios_descarga = GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)?.Text

        Dim fechaentrega As Date = DateTimePicker1.Value
        Dim clasificacion As String = ComboBox3.SelectedValue
        Dim medios_carga As String = ComboBoxAsuntoDatosGenerales.SelectedValue

        ' The ElseIf chain takes only the first of the four boxes whose two-decimal value is under
        ' 100000, and skips the rest. If TextBox37 holds "250", the result is 250. If TextBox37 is
        ' empty, Val gives 0, which is under 100000, so the result is 0.
        Dim peso_estimado As Double = 100000

        If CDbl(FormatNumber(Val(TextBox37.Text), 2)) < peso_estimado Then
            peso_estimado = CDbl(FormatNumber(Val(TextBox37.Text), 2))
        ElseIf CDbl(FormatNumber(Val(TextBox42.Text), 2)) < peso_estimado Then
            peso_estimado = CDbl(FormatNumber(Val(TextBox42.Text), 2))
        ElseIf CDbl(FormatNumber(Val(TextBox107.Text), 2)) < peso_estimado Then
            peso_estimado = CDbl(FormatNumber(Val(TextBox107.Text), 2))
        ElseIf CDbl(FormatNumber(Val(TextBox111.Text), 2)) < peso_estimado Then
            peso_estimado = CDbl(FormatNumber(Val(TextBox111.Text), 2))
        End If

        ' An unchecked radio group gives Nothing, and in VB Nothing = "" is True, so a missing
        ' choice is also caught here.
        If ComboBox1.Text = "" Or ComboBox2.Text = "" Or ComboBox3.Text = "" Or ComboBoxAsuntoDatosGenerales.Text = "" Or TextBox10.Text = "" Or TextBox1.Text = "" Or TextBox8.Text = "" Or TextBox6.Text = "" Or TextBox5.Text = "" Or TextBox4.Text = "" Or selecciontipobulto = "" Or selecciontipoapilable = "" Or selecciontipofragilidad = "" Then
            MsgBox("Revise los datos, hay datos necesarios sin rellenar")
            Exit Sub
        End If

        ' The connection is opened before the prompt, and it is closed at the end whichever button
        ' is chosen, Cancel included.
        If cnx.isOpen = False Then cnx.abrirConexion()
        Dim mensaje = MsgBox("Va a añadir un bulto a la lista de espera, ¿Desea que este paquete se incluya dentro de otro paquete del porte de referencia?" + vbCr + vbCr + "Sí.- para incluirlo dentro de otro paquete" + vbCr + "No.- para generarlo como bulto independiente" + vbCr + "Cancelar.- para no generar ningún paquete", vbYesNoCancel + vbCritical + vbQuestion, "Bulto en Espera")
        ' Yes stores bulto_independiente as 'NO' (packed inside another package). No stores 'SI'.
        ' Apart from that flag, the two INSERT strings are the same.
        If mensaje = vbYes Then
            MessageBox.Show("Este paquete sera incluido dentro de otro bulto", "Bulto en Espera")
            ' The date goes through STR_TO_DATE with '%d/%m/%Y', so it is written as day/month/year
            ' with the invariant culture, whatever the culture of the machine.
            Dim consultainserta = "INSERT INTO prts_bulto_espera (origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, paletizado, persona_contacto_origen, persona_contacto_destino, asunto, fecha_entrega, coste_estimado, bulto_independiente, clasificacion, medios_carga, medios_descarga) VALUES ('" & origen & "', '" & destino & "', '" & dimension1 & "', '" & dimension2 & "', '" & dimension3 & "', '" & peso_bulto & "', '" & coste_estimado & "', '" & volumen & "', '" & EscaparTexto(selecciontipobulto) & "', '" & EscaparTexto(selecciontipoapilable) & "', '" & EscaparTexto(selecciontipofragilidad) & "', '" & EscaparTexto(selecciontipopaletizado) & "', '" & EscaparTexto(_auth_id) & "', '" & EscaparTexto(clasificacion) & "', '" & EscaparTexto(medios_carga) & "', STR_TO_DATE('" & EscaparTexto(fechaentrega.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)) & "', '%d/%m/%Y'), '" & peso_estimado & "', 'NO', '" & EscaparTexto(medios_descarga) & "', '" & EscaparTexto(persona_contacto_origen) & "', '" & EscaparTexto(persona_contacto_destino) & "')"
            cnx.manipuladorDatos(consultainserta)
        ElseIf mensaje = vbNo Then
            MessageBox.Show("Este paquete será enviado como un bulto independiente", "Bulto en Espera")
            Dim consultainserta = "INSERT INTO prts_bulto_espera (origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, paletizado, persona_contacto_origen, persona_contacto_destino, asunto, fecha_entrega, coste_estimado, bulto_independiente, clasificacion, medios_carga, medios_descarga) VALUES ('" & origen & "', '" & destino & "', '" & dimension1 & "', '" & dimension2 & "', '" & dimension3 & "', '" & peso_bulto & "', '" & coste_estimado & "', '" & volumen & "', '" & EscaparTexto(selecciontipobulto) & "', '" & EscaparTexto(selecciontipoapilable) & "', '" & EscaparTexto(selecciontipofragilidad) & "', '" & EscaparTexto(selecciontipopaletizado) & "', '" & EscaparTexto(_auth_id) & "', '" & EscaparTexto(clasificacion) & "', '" & EscaparTexto(medios_carga) & "', STR_TO_DATE('" & EscaparTexto(fechaentrega.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)) & "', '%d/%m/%Y'), '" & peso_estimado & "', 'SI', '" & EscaparTexto(medios_descarga) & "', '" & EscaparTexto(persona_contacto_origen) & "', '" & EscaparTexto(persona_contacto_destino) & "')"
            cnx.manipuladorDatos(consultainserta)
        Else
            MessageBox.Show("El bulto no se ha generado", "Bulto en Espera")
        End If


        cnx.cerrarConexion()

    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        ' On a Saturday, the four cost boxes get 7.16 formatted with two decimals using the
        ' current culture's separator. On any other day, they get "0" and the day label is
        ' cleared.
        Dim diaseleccionado = DateTimePicker1.Value.DayOfWeek
        Dim costesabado = 7.16
        If diaseleccionado = DayOfWeek.Saturday Then
            TextBox81.Text = "Sábado"
            TextBox63.Text = FormatNumber(costesabado, 2)
            TextBox62.Text = FormatNumber(costesabado, 2)
            TextBox61.Text = FormatNumber(costesabado, 2)
            TextBox59.Text = FormatNumber(costesabado, 2)
        Else
            TextBox81.Text = ""
            TextBox63.Text = 0
            TextBox62.Text = 0
            TextBox61.Text = 0
            TextBox59.Text = 0
        End If


    End Sub
End Class
