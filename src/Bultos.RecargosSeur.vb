' Computes the surcharge and base-price boxes of the package form from its own inputs and from
' MySQL lookups. fijopesoSEUR zeroes twenty surcharge boxes in five groups of four and fills the
' over-100 group by zone type. EntregaSabadoSEUR, Largo3000SEUR and NopaletizadoSEUR each
' overwrite one of those groups only when their condition holds, so an untouched group keeps its
' earlier value. obtener_zona turns origin and destination into four shared carrier zone fields,
' and PrecioBaseNacex reads one of them to price a service by weight. The querying methods share
' the form's cnx connection and lect reader, opening the connection if it is closed and closing it
' at the end or in their catch blocks.
Partial Public Class Bultos
    Inherits System.Windows.Forms.Form


    Private Sub EntregaSabadoSEUR()
        Try

            ' Left unassigned, a Date holds Date.MinValue, which the check below uses to detect
            ' that the route query returned no row.
            Dim fechaentrega As Date
            Dim dia_semana As DayOfWeek

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' With bulto_espera equal to 1 the date already in DateTimePicker1 is kept; otherwise
            ' it comes from the route element matching the route id in TextBox86 and the
            ' destination selected in ComboBox2.
            If bulto_espera = 1 Then
                fechaentrega = DateTimePicker1.Value
            Else
                Dim sqlstr As String
                sqlstr = "SELECT Fecha_llegada FROM prts_elementos_ruta WHERE prts_elementos_ruta.id_ruta= '" + MySqlConnector.MySqlHelper.EscapeString(TextBox86.Text) + "' AND prts_elementos_ruta.id_direccionDelegacion= " & ComboBox2.SelectedValue
                lect = cnx.consulta(sqlstr)
                ' If several rows match, the last one read wins. A NULL Fecha_llegada cannot be
                ' assigned to a Date and ends in the generic catch below.
                While (lect.Read())
                    fechaentrega = lect.Item("Fecha_llegada")
                End While
                lect.Close()
                ' With no matching row nothing changes, not even the date picker.
                If fechaentrega = Date.MinValue Then
                    cnx.cerrarConexion()
                    Exit Sub
                End If

            End If

            dia_semana = fechaentrega.DayOfWeek
            Dim precio_sabado As Double = 7.16

            DateTimePicker1.Value = fechaentrega

            ' Only a Saturday writes the flat 7.16 into the group; any other day leaves the boxes
            ' as they were, such as the 0.00 that fijopesoSEUR writes.
            If dia_semana = DayOfWeek.Saturday Then
                TextBox81.Text = "Sábado"
                TextBox63.Text = FormatNumber(precio_sabado, 2)
                TextBox62.Text = FormatNumber(precio_sabado, 2)
                TextBox61.Text = FormatNumber(precio_sabado, 2)
                TextBox59.Text = FormatNumber(precio_sabado, 2)
            End If

            cnx.cerrarConexion()

        Catch myerror As MySqlConnector.MySqlException
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch myerror As Exception
            MsgBox("Error: " & myerror.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Sub Largo3000SEUR()
        Try

            Dim largo_3000 As Double = 166.65

            ' Any dimension over 3000 writes the flat 166.65 into all four boxes. Val reads an
            ' empty or non-numeric TextBox4 as 0, but Double.Parse throws on such text in TextBox5
            ' or TextBox6, and because Or evaluates every operand, the error message appears even
            ' when TextBox4 alone exceeds 3000.
            If Val(TextBox4.Text) > 3000 Or Double.Parse(TextBox5.Text) > 3000 Or Double.Parse(TextBox6.Text) > 3000 Then
                TextBox58.Text = FormatNumber(largo_3000, 2)
                TextBox57.Text = FormatNumber(largo_3000, 2)
                TextBox56.Text = FormatNumber(largo_3000, 2)
                TextBox54.Text = FormatNumber(largo_3000, 2)
            Else
                ' Dimensions within the limit leave the group untouched.
                Exit Sub
            End If
        Catch myerror As MySqlConnector.MySqlException
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch myerror As Exception
            MsgBox("Error: " & myerror.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Sub NopaletizadoSEUR()
        Try

            Dim precio_nopaletizado As Double
            ' Any type other than "A" or "B" leaves the price at 0.
            If tiponopaletizado = "A" Then
                precio_nopaletizado = 49
            ElseIf tiponopaletizado = "B" Then
                precio_nopaletizado = 99
            End If
            ' The checkboxes can only be changed above 40 in TextBox8; disabling them does not
            ' uncheck them.
            If Val(TextBox8.Text) > 40 Then
                CheckBox3.Enabled = True
                CheckBox4.Enabled = True
            Else
                CheckBox3.Enabled = False
                CheckBox4.Enabled = False
            End If
            ' IIf turns an empty TextBox8 into 0, so empty input skips both branches. Example:
            ' weight 45, type "B" and CheckBox3 checked give 99.00 in all four boxes; 45 with
            ' neither box checked gives 0.00; 40 or less changes nothing.
            If (CheckBox3.Checked = True Or CheckBox4.Checked = True) And Double.Parse(IIf(TextBox8.Text = "", 0, TextBox8.Text)) > 40 Then
                TextBox53.Text = FormatNumber(precio_nopaletizado, 2)
                TextBox52.Text = FormatNumber(precio_nopaletizado, 2)
                TextBox51.Text = FormatNumber(precio_nopaletizado, 2)
                TextBox49.Text = FormatNumber(precio_nopaletizado, 2)
                Exit Sub
            ElseIf CheckBox3.Checked = False And CheckBox4.Checked = False And Double.Parse(IIf(TextBox8.Text = "", 0, TextBox8.Text)) > 40 Then
                TextBox53.Text = FormatNumber(0, 2)
                TextBox52.Text = FormatNumber(0, 2)
                TextBox51.Text = FormatNumber(0, 2)
                TextBox49.Text = FormatNumber(0, 2)

                Exit Sub
            End If
        Catch myerror As MySqlConnector.MySqlException
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch myerror As Exception
            MsgBox("Error: " & myerror.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Sub fijopesoSEUR()
        Try
            ' Every surcharge group is reset first, so values written earlier by the Saturday,
            ' length and non-palletized methods are cleared by this call.
            TextBox85.Text = FormatNumber(0, 2)
            TextBox84.Text = FormatNumber(0, 2)
            TextBox83.Text = FormatNumber(0, 2)
            TextBox82.Text = FormatNumber(0, 2)

            TextBox68.Text = FormatNumber(0, 2)
            TextBox67.Text = FormatNumber(0, 2)
            TextBox66.Text = FormatNumber(0, 2)
            TextBox64.Text = FormatNumber(0, 2)

            TextBox63.Text = FormatNumber(0, 2)
            TextBox62.Text = FormatNumber(0, 2)
            TextBox61.Text = FormatNumber(0, 2)
            TextBox59.Text = FormatNumber(0, 2)

            TextBox58.Text = FormatNumber(0, 2)
            TextBox57.Text = FormatNumber(0, 2)
            TextBox56.Text = FormatNumber(0, 2)
            TextBox54.Text = FormatNumber(0, 2)

            TextBox53.Text = FormatNumber(0, 2)
            TextBox52.Text = FormatNumber(0, 2)
            TextBox51.Text = FormatNumber(0, 2)
            TextBox49.Text = FormatNumber(0, 2)

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            Dim provincia_prt As String
            Dim sqlstr As String

            Dim tipo_seur As String

            ' The province is found by the displayed text of ComboBox2, not its selected value;
            ' with no match, an empty string is used in the zone query.
            sqlstr = "SELECT provincia FROM prts_direcciones_envio WHERE prts_direcciones_envio.nombre_direccion='" & MySqlConnector.MySqlHelper.EscapeString(ComboBox2.Text) & "'"
            lect = cnx.consulta(sqlstr)
            While (lect.Read())
                provincia_prt = lect.Item("provincia")
            End While
            lect.Close()

            'Zonaseur

            sqlstr = "SELECT tipo_seur FROM prts_zonas_envio WHERE prts_zonas_envio.provincia='" & MySqlConnector.MySqlHelper.EscapeString(If(provincia_prt, "")) & "'"
            ' The zone type is matched on the destination province alone; when several rows share
            ' that province, the last one read decides.
            lect = cnx.consulta(sqlstr)
            While (lect.Read())
                tipo_seur = lect.Item("tipo_seur")
            End While
            lect.Close()


            'Fin zonasseur

            'Primer check
            If Double.Parse(TextBox8.Text) > 100 And tipo_seur = "MODULO CORTO" Then

                ' Only weights over 100 in one of the three named zone types fill this group; e.g.
                ' 150 in "MODULO MEDIO" gives 28.52, 10.32, 7.69 and 0.00, while 100 or another
                ' zone type keeps the zeros above. A non-numeric TextBox8 makes Double.Parse throw
                ' into the error message.
                TextBox68.Text = FormatNumber(24.92, 2)
                TextBox67.Text = FormatNumber(8.66, 2)
                TextBox66.Text = FormatNumber(6, 2)
                TextBox64.Text = FormatNumber(0, 2)
            ElseIf Double.Parse(TextBox8.Text) > 100 And tipo_seur = "MODULO MEDIO" Then

                TextBox68.Text = FormatNumber(28.52, 2)
                TextBox67.Text = FormatNumber(10.32, 2)
                TextBox66.Text = FormatNumber(7.69, 2)
                TextBox64.Text = FormatNumber(0, 2)
            ElseIf Double.Parse(TextBox8.Text) > 100 And tipo_seur = "MODULO LARGO" Then
                TextBox68.Text = FormatNumber(29.58, 2)
                TextBox67.Text = FormatNumber(11.63, 2)
                TextBox66.Text = FormatNumber(8.82, 2)
                TextBox64.Text = FormatNumber(0, 2)
            End If

            cnx.cerrarConexion()



        Catch myerror As MySqlConnector.MySqlException
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch myerror As Exception
            MsgBox("Error: " & myerror.Message)
            cnx.cerrarConexion()
        End Try

    End Sub

    ''' <summary>
    ''' Resolves the ComboBox1 origin and ComboBox2 destination to province codes, then copies the
    ''' zone row for that pair into the four shared zone fields. It has no Try, so a query error
    ''' reaches the caller.
    ''' </summary>
    Private Sub obtener_zona()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim sqlstr As String
        ' A province code stays 0 when its address has no matching row.
        Dim provincia_origen As Integer
        Dim provincia_destino As Integer




        sqlstr = "SELECT p.cod_prov FROM provincias AS p
LEFT JOIN prts_direcciones_envio AS de ON de.provincia=p.provincia
WHERE de.id_direccionDelegacion= " & ComboBox1.SelectedValue
        lect = cnx.consulta(sqlstr)
        While (lect.Read())
            provincia_origen = lect.Item("cod_prov")
        End While
        lect.Close()


        sqlstr = "SELECT p.cod_prov FROM provincias AS p
LEFT JOIN prts_direcciones_envio AS de ON de.provincia=p.provincia
WHERE de.id_direccionDelegacion= " & ComboBox2.SelectedValue
        lect = cnx.consulta(sqlstr)
        While (lect.Read())
            provincia_destino = lect.Item("cod_prov")
        End While
        lect.Close()


        ' With no zone row for the pair, the four fields keep their previous values.
        sqlstr = "SELECT * FROM prts_zonas_envio WHERE origen= " & provincia_origen & " AND cod_provincia= " & provincia_destino
        lect = cnx.consulta(sqlstr)
        While (lect.Read())

            zona_envio_mrw = lect.Item("tipo_mrw")
            zona_envio_seur = lect.Item("tipo_seur")
            zona_envio_nacex = lect.Item("tipo_nacex")
            zona_envio_tnt = lect.Item("tipo_tnt")

        End While
        lect.Close()

        cnx.cerrarConexion()


    End Sub

    ''' <summary>
    ''' Writes the price into sender instead of returning it; the label text names the service, and
    ''' zona_envio_nacex must already hold the zone set by obtener_zona.
    ''' </summary>
    Private Function PrecioBaseNacex(sender As TextBox, l As Label)
        Try
            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            Dim servicio_carga As String = l.Text
            Dim nompreagencia_paqueteria_tarifa = "NACEX"
            Dim nompreagencia_paqueteria = "SOLVIREL"



            Dim multiplo5 As Integer

            Dim precio1 As Decimal = 0
            Dim precio2 As Decimal = 0

            ' Int32.Parse rejects an empty box or a weight with decimals, which ends in the
            ' generic error message; other weights are brought to a multiple of 5 through
            ' funciones.Redondeo.
            If Int32.Parse(TextBox8.Text) Mod 5 = 0 Then
                multiplo5 = Int32.Parse(TextBox8.Text)
            Else
                multiplo5 = funciones.Redondeo(Int32.Parse(TextBox8.Text) / 5, 0) * 5
            End If

            Dim rangoP1 As Integer = 0
            Dim rangoP2 As Integer = 0

            ' The first 40 form one price band and each further 5 adds one step. Example: 60 gives
            ' rangoP1 40 and rangoP2 4, so the price is the 40 row plus 4 times the additional
            ' row; 25 gives rangoP1 25, rangoP2 0 and only the base row.
            If multiplo5 > 40 Then
                rangoP1 = 40
                rangoP2 = (multiplo5 - 40) / 5
            Else
                rangoP1 = multiplo5

            End If

            Dim sqlstr As String




            ' Agency and tariff are fixed literals; a missing row leaves precio1 at 0.
            sqlstr = "SELECT precio FROM prts_preciario WHERE agencia= '" & nompreagencia_paqueteria_tarifa & "' and tarifa='" & nompreagencia_paqueteria & "' and servicio='" & MySqlConnector.MySqlHelper.EscapeString(If(servicio_carga, "")) & "' and  peso='" & rangoP1 & "' and zona='" & MySqlConnector.MySqlHelper.EscapeString(If(zona_envio_nacex, "")) & "'"
            lect = cnx.consulta(sqlstr)
            While (lect.Read())
                precio1 = lect.Item("precio")
            End While
            lect.Close()

            ' The per-step price is the row flagged adicional with peso 5, multiplied by rangoP2;
            ' a missing row leaves precio2 at 0.
            sqlstr = "SELECT precio FROM prts_preciario WHERE agencia= '" & nompreagencia_paqueteria_tarifa & "' and tarifa='" & nompreagencia_paqueteria & "' and servicio='" & MySqlConnector.MySqlHelper.EscapeString(If(servicio_carga, "")) & "' and adicional='adicional' and  peso=" & 5 & " and zona='" & MySqlConnector.MySqlHelper.EscapeString(If(zona_envio_nacex, "")) & "'"
            lect = cnx.consulta(sqlstr)
            While (lect.Read())
                precio2 = lect.Item("precio") * rangoP2
            End While
            lect.Close()

            ' The sum is written without FormatNumber, unlike the surcharge boxes.
            sender.Text = Val(precio1 + precio2)
            cnx.cerrarConexion()
        Catch myerror As MySqlConnector.MySqlException
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch myerror As Exception
            MsgBox("Error: " & myerror.Message)
            cnx.cerrarConexion()
        End Try
    End Function

End Class
