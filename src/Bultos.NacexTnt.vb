' Prices packages on the Bultos form for two carriers from the prts_preciario table, and manages
' the form's quantity boxes and percentage-filter rows. fijoNacex reads the surcharges for the
' NACEX zone. PrecioBaseTNT rounds the TNT weight to a tariff step and adds per-step extras.
' fijoTNT fills fixed amounts chosen from the province codes of the two selected addresses.
' Queries share the cnx connection and the reader field lect, through consultaParametrosNombrados.
' Each routine opens cnx when it is closed, and each reader is closed before the next query
' starts. Filter rows are built in crearGroupBox and removed in EliminarFiltro, which recomputes
' the remaining percentage in TextBox2.
Imports MySqlConnector
Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    ''------------- NACEX
    Private Sub fijoNacex()
        Dim agencia As String
        Dim tarifa As String
        Dim n1, n2, n3 As Double
        Try
            ' The fields are zeroed first, so a size at or below 1000, or a zone without EXCESO
            ' rows, shows 0.00 and not the previous package's values.
            TextBox125.Text = FormatNumber(0, 2)
            TextBox126.Text = FormatNumber(0, 2)
            TextBox127.Text = FormatNumber(0, 2)
            ' Double.Parse throws on empty or non-numeric text. The general Catch below then shows
            ' the message, and the three boxes keep the 0.00 just written.
            If Double.Parse(TextBox1.Text) > 1000 Then
                agencia = "NACEX"
                tarifa = "SOLVIREL"
                If Not cnx.isOpen Then cnx.abrirConexion()
                Dim sql As String
                sql = "SELECT servicio, precio FROM prts_preciario WHERE agencia='NACEX' and tarifa=@tarifa and adicional='EXCESO' and zona=@zona"
                Dim da = New MySqlDataAdapter(sql, cnx.conexion)
                da.SelectCommand.Parameters.AddWithValue("@tarifa", tarifa)
                da.SelectCommand.Parameters.AddWithValue("@zona", zona_envio_nacex)
                ' tabla9 is a shared table and Fill appends to it. It is cleared after reading so
                ' that the next call starts without this zone's rows.
                da.Fill(tabla9)
                ' Each delivery time has its own variable. When a time has no row, its variable
                ' keeps the Double default of 0. When a time has several rows, the last one read
                ' wins.
                For Each fila In tabla9.Rows
                    If fila("servicio") = "10:00" Then
                        n1 = fila("precio")
                    ElseIf fila("servicio") = "12:00" Then
                        n2 = fila("precio")
                    ElseIf fila("servicio") = "19:00" Then
                        n3 = fila("precio")
                    End If
                Next
                tabla9.Clear()
                ' The order is reversed on screen: TextBox125 shows the 19:00 price, TextBox126
                ' the 12:00 price and TextBox127 the 10:00 price.
                TextBox125.Text = FormatNumber(n3, 2)
                TextBox126.Text = FormatNumber(n2, 2)
                TextBox127.Text = FormatNumber(n1, 2)
            End If

        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the TNT price for the service named in the label's text into the sender box. The
    ''' function has no Return, so callers read the result from that box and not from the return
    ''' value.
    ''' </summary>
    Private Function PrecioBaseTNT(sender As TextBox, l As Label)
        Try
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim servi As String
            Dim agen As String
            Dim tari As String
            servi = l.Text
            agen = "TNT"
            tari = "SOLVIREL"
            Dim pesotnt As Integer
            Dim precio_base As Decimal = 0
            Dim precio_adicional As Decimal = 0
            ' Integer.Parse rejects decimal or empty weights. The general Catch reports this, and
            ' the sender box is left as it was.
            pesotnt = Integer.Parse(TextBox8.Text)
            Dim pesobase As Integer = 0
            Dim pesobase2 As Integer = 0
            Dim nadicional As Integer = 0
            Dim nadicional2 As Integer = 0
            ' For example, 300 gives a base step of 50 with 25 extra tens, and a second base of
            ' 200 with 2 extra fifties. For 120 the second base is 120, nadicional is 7 and
            ' nadicional2 stays 0. For 30 both bases are 30 and no extras are counted.
            If pesotnt > 200 Then
                pesobase = 50
                nadicional = funciones.Redondeo((pesotnt - 50) / 10, 0)
                pesobase2 = 200
                nadicional2 = funciones.Redondeo((pesotnt - 200) / 50, 0)
            ElseIf pesotnt > 50 Then
                pesobase = 50
                nadicional = funciones.Redondeo((pesotnt - 50) / 10, 0)
                pesobase2 = funciones.Redondeo(pesotnt / 10, 0) * 10
            ElseIf pesotnt > 10 Then
                pesobase = funciones.Redondeo(pesotnt / 5, 0) * 5
                pesobase2 = funciones.Redondeo(pesotnt / 5, 0) * 5
            Else
                pesobase = pesotnt
                pesobase2 = funciones.Redondeo(pesotnt / 5, 0) * 5
            End If

            ' The "19:00 E_Concert" label selects the DOMESTIC EXPRESS rows, which use pesobase2
            ' and the 50-step additional row. Every other label uses pesobase, nadicional and the
            ' 10-step row, with the label text as the service.
            If l.Text = "19:00 E_Concert" Then
                Dim sql As String
                sql = "SELECT precio FROM prts_preciario WHERE agencia= @agencia and tarifa= @tarifa and denominacion= 'DOMESTIC EXPRESS' and servicio='19:00' and adicional IS NULL and  peso=@peso and zona=@zona"
                lect = consultaParametrosNombrados(sql, "@agencia", agen, "@tarifa", tari, "@peso", pesobase2.ToString(), "@zona", zona_envio_tnt)
                ' When no row matches the weight and zone, precio_base stays 0. When several rows
                ' match, the last one read is kept.
                While lect.Read
                    precio_base = lect("precio")
                End While
                ' The reader must be closed before the next consultaParametrosNombrados call. The
                ' connection serves one open reader at a time.
                lect.Close()
                Dim sql2 As String
                sql2 = "SELECT precio FROM prts_preciario WHERE agencia= @agencia and tarifa= @tarifa and denominacion= 'DOMESTIC EXPRESS' and servicio='19:00' and adicional= 'ADICIONAL' and  peso=" & 50 & " and zona=@zona"
                lect = consultaParametrosNombrados(sql2, "@agencia", agen, "@tarifa", tari, "@zona", zona_envio_tnt)
                While lect.Read
                    ' For weights of 200 or less, nadicional2 is 0, so this adds nothing and only
                    ' the base row counts.
                    precio_adicional = lect("precio") * nadicional2
                End While
                lect.Close()

            Else
                Dim sql As String
                sql = "SELECT precio FROM prts_preciario WHERE agencia= @agencia and tarifa= @tarifa and denominacion<> 'DOMESTIC EXPRESS' and servicio=@servicio  and adicional IS NULL and  peso=@peso and zona=@zona"
                lect = consultaParametrosNombrados(sql, "@agencia", agen, "@tarifa", tari, "@servicio", servi, "@peso", pesobase.ToString(), "@zona", zona_envio_tnt)
                While lect.Read
                    precio_base = lect("precio")
                End While
                lect.Close()
                Dim sql2 As String
                sql2 = "SELECT precio FROM prts_preciario WHERE  agencia= @agencia and tarifa= @tarifa and denominacion<> 'DOMESTIC EXPRESS' and servicio=@servicio and adicional= 'ADICIONAL' and  peso=" & 10 & " and zona=@zona"
                lect = consultaParametrosNombrados(sql2, "@agencia", agen, "@tarifa", tari, "@servicio", servi, "@zona", zona_envio_tnt)
                While lect.Read
                    ' For weights of 50 or less, nadicional is 0, so the price is just the base
                    ' row at the rounded weight.
                    precio_adicional = lect("precio") * nadicional
                End While
                lect.Close()
            End If
            sender.Text = Val(precio_base + precio_adicional)
            cnx.cerrarConexion()

        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Function
    ''' <summary>
    ''' Runs a query whose parameters arrive as alternating name and value arguments. For example,
    ''' eight values become four parameters (i = 0, 2, 4, 6). A trailing unpaired value is skipped
    ''' because the loop stops at Length - 2. The returned reader stays open on cnx.conexion, and
    ''' the caller must close it.
    ''' </summary>
    Private Function consultaParametrosNombrados(sql As String, ParamArray valores() As Object) As MySqlDataReader
        Dim cmd As New MySqlCommand(sql, cnx.conexion)
        For i As Integer = 0 To valores.Length - 2 Step 2
            cmd.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
        Next
        Return cmd.ExecuteReader()
    End Function
    ''' <summary>
    ''' Fills fixed charges from the weight in TextBox8. For 30 the flat amounts are 30 and the
    ''' doubled amounts 60. For 80 the flat amounts are capped at 50, while the doubled amounts are
    ''' not capped and give 160.
    ''' </summary>
    Private Sub fijoTNT()
        Dim pesobasetnt As Integer
        Dim comisionprecio As Double
        Dim comisionporcent As Double
        Dim costeporcent As Double
        Dim costeprecio As Double
        Dim pvporcent As Double
        Dim pvprecio As Double
        Dim auxpais1 As Integer
        Dim auxpais2 As Integer
        Try
            pesobasetnt = Integer.Parse(TextBox8.Text)
            If pesobasetnt > 50 Then
                comisionprecio = 50
                costeprecio = 50
                pvprecio = 50
            Else
                comisionprecio = (1 * pesobasetnt)
                costeprecio = (1 * pesobasetnt)
                pvprecio = (1 * pesobasetnt)
            End If
            comisionporcent = (2 * pesobasetnt)
            costeporcent = (2 * pesobasetnt)
            pvporcent = (2 * pesobasetnt)
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim sql As String
            sql = "SELECT p.cod_prov FROM provincias AS p
LEFT JOIN prts_direcciones_envio AS de ON de.provincia=p.provincia
WHERE de.id_direccionDelegacion= @id"
            ' ComboBox1 supplies the id for the first address and ComboBox2 the id for the second.
            ' The province code of each is read into an Integer. When no row matches, the code
            ' stays 0 and matches none of the codes tested below.
            lect = consultaParametrosNombrados(sql, "@id", ComboBox1.SelectedValue)
            While lect.Read
                auxpais1 = lect("cod_prov")
            End While
            lect.Close()
            Dim sql2 As String
            sql2 = "SELECT p.cod_prov FROM provincias AS p
LEFT JOIN prts_direcciones_envio AS de ON de.provincia=p.provincia
WHERE de.id_direccionDelegacion= @id"
            lect = consultaParametrosNombrados(sql2, "@id", ComboBox2.SelectedValue)
            While lect.Read
                auxpais2 = lect("cod_prov")
            End While
            lect.Close()

            ' The Integer is compared with strings, so VB converts "07" to the number 7 here. A
            ' code read as 7 therefore matches.
            If auxpais2 = "07" Or auxpais2 = "35" Or auxpais2 = "38" Then


                ' The second address's code fills TextBox119 to 121 and TextBox129 with the flat
                ' amounts. The first address's code fills TextBox122 to 124 and TextBox128 with
                ' the doubled amounts. Each group is zeroed when its code does not match.
                TextBox119.Text = FormatNumber(pvprecio, 2)
                TextBox120.Text = FormatNumber(costeprecio, 2)
                TextBox121.Text = FormatNumber(comisionprecio, 2)
                TextBox129.Text = FormatNumber(pvprecio, 2)
            Else
                TextBox119.Text = FormatNumber(0.0, 2)
                TextBox120.Text = FormatNumber(0.0, 2)
                TextBox121.Text = FormatNumber(0.0, 2)
                TextBox129.Text = FormatNumber(0.0, 2)
            End If
            If (auxpais1 = "35") Or (auxpais1 = "38") Then

                TextBox122.Text = FormatNumber(pvporcent, 2)
                TextBox123.Text = FormatNumber(costeporcent, 2)
                TextBox124.Text = FormatNumber(comisionporcent, 2)
                TextBox128.Text = FormatNumber(pvporcent, 2)
            Else
                TextBox122.Text = FormatNumber(0.0, 2)
                TextBox123.Text = FormatNumber(0.0, 2)
                TextBox124.Text = FormatNumber(0.0, 2)
                TextBox128.Text = FormatNumber(0.0, 2)
            End If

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
    ''' Enables the thirteen quantity boxes, hooks each one's TextChanged to ejecutar_sumas, and
    ''' enables Button2. Unchecking does nothing here; RadioButton14 below does the same.
    ''' </summary>
    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        If RadioButton15.Checked = True Then
            TextBox31.Enabled = True
            TextBox30.Enabled = True
            TextBox29.Enabled = True
            TextBox28.Enabled = True
            TextBox27.Enabled = True
            TextBox60.Enabled = True
            TextBox55.Enabled = True
            TextBox50.Enabled = True
            TextBox43.Enabled = True
            TextBox76.Enabled = True
            TextBox90.Enabled = True
            TextBox95.Enabled = True
            TextBox100.Enabled = True
            AddHandler TextBox31.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox30.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox29.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox28.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox27.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox60.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox55.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox50.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox43.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox76.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox90.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox95.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox100.TextChanged, AddressOf ejecutar_sumas
            Button2.Enabled = True
        End If
    End Sub
    Private Sub RadioButton14_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton14.CheckedChanged
        If RadioButton14.Checked = True Then
            TextBox31.Enabled = True
            TextBox30.Enabled = True
            TextBox29.Enabled = True
            TextBox28.Enabled = True
            TextBox27.Enabled = True
            TextBox60.Enabled = True
            TextBox55.Enabled = True
            TextBox50.Enabled = True
            TextBox43.Enabled = True
            TextBox76.Enabled = True
            TextBox90.Enabled = True
            TextBox95.Enabled = True
            TextBox100.Enabled = True
            AddHandler TextBox31.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox30.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox29.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox28.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox27.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox60.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox55.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox50.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox43.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox76.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox90.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox95.TextChanged, AddressOf ejecutar_sumas
            AddHandler TextBox100.TextChanged, AddressOf ejecutar_sumas
            Button2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the radio buttons here does not re-enable anything, because their handlers act
    ''' only when Checked becomes True.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RadioButton14.Checked = False
        RadioButton15.Checked = False
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        RadioButton7.Checked = False
        RadioButton8.Checked = False
        TextBox31.Enabled = False
        TextBox30.Enabled = False
        TextBox29.Enabled = False
        TextBox28.Enabled = False
        TextBox27.Enabled = False
        TextBox60.Enabled = False
        TextBox55.Enabled = False
        TextBox50.Enabled = False
        TextBox43.Enabled = False
        TextBox76.Enabled = False
        TextBox90.Enabled = False
        TextBox95.Enabled = False
        TextBox100.Enabled = False
        Button2.Enabled = False
        ' The integer 0 becomes the text "0". Handlers attached earlier still run ejecutar_sumas
        ' on each change, even though the boxes are now disabled.
        TextBox31.Text = 0
        TextBox30.Text = 0
        TextBox29.Text = 0
        TextBox28.Text = 0
        TextBox27.Text = 0
        TextBox60.Text = 0
        TextBox55.Text = 0
        TextBox50.Text = 0
        TextBox43.Text = 0
        TextBox76.Text = 0
        TextBox90.Text = 0
        TextBox95.Text = 0
        TextBox100.Text = 0
    End Sub
    Private Sub TextBox8_LostFocus(sender As Object, e As EventArgs) Handles TextBox8.LostFocus
        ' Runs only when TextBox4, 5, 6 and 8 all hold text. Otherwise leaving TextBox8 changes
        ' nothing.
        If TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox6.Text <> "" And TextBox8.Text <> "" Then
            MRW_SEUR()
            ' Val reads the leading number, so "45" enables the two check boxes and "40" disables
            ' them. Val stops at a comma, so "41,5" counts as 41.
            If Val(TextBox8.Text) > 40 Then
                CheckBox3.Enabled = True
                CheckBox4.Enabled = True
            Else
                CheckBox3.Enabled = False
                CheckBox4.Enabled = False
            End If
            ejecutar_sumas(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' CheckBox3 and CheckBox4 exclude each other. Checking one sets tiponopaletizado and unchecks
    ''' the other if it was checked. That unchecking fires the other handler, which calls
    ''' NopaletizadoSEUR with the new letter already set before this handler calls it again.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            tiponopaletizado = "A"
            CheckBox4.Checked = False
        End If
        NopaletizadoSEUR()
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            tiponopaletizado = "B"
            CheckBox3.Checked = False
        End If
        NopaletizadoSEUR()
    End Sub
    ''' <summary>
    ''' Adds one filter row at vertical offset posicion inside GroupBox1, then moves posicion down
    ''' by incr_posicion for the next row. Child names use the count of controls already added:
    ''' ButtonFiltro0, ControlboxFiltro1, labelFiltro2, labelFiltro3 and TextboxFiltro4.
    ''' </summary>
    Public Sub crearGroupBox()
        Try
            Dim NuevoGroupbox As New GroupBox()
            NuevoGroupbox.Name = "GroupboxFiltro" & GroupBox1.Controls.Count
            NuevoGroupbox.Height = 40
            NuevoGroupbox.Width = 333
            NuevoGroupbox.Location = New Point(6, posicion)
            NuevoGroupbox.Text = ""
            NuevoGroupbox.Visible = True
            GroupBox1.Controls.Add(NuevoGroupbox)

            Dim NuevoButton As New Button()
            NuevoButton.Name = "ButtonFiltro" & NuevoGroupbox.Controls.Count
            NuevoButton.Height = 22
            NuevoButton.Width = 28
            NuevoButton.Location = New Point(272, 13)
            NuevoButton.Visible = True
            NuevoButton.Text = "-"
            AddHandler NuevoButton.Click, AddressOf Me.EliminarFiltro
            NuevoGroupbox.Controls.Add(NuevoButton)

            Dim NuevoComboBox As New ComboBox()
            NuevoComboBox.Name = "ControlboxFiltro" & NuevoGroupbox.Controls.Count
            NuevoComboBox.Location = New Point(49, 13)
            NuevoComboBox.Visible = True
            NuevoComboBox.Height = 21
            NuevoComboBox.Width = 100
            NuevoComboBox.DropDownWidth = 100
            ' Each combo gets its own BindingSource over tabla. Rows therefore select subjects
            ' independently, showing asunto and keeping id_asunto as the value.
            CType(NuevoComboBox, System.Windows.Forms.ListControl).DataSource = New BindingSource With {.DataSource = tabla}

            CType(NuevoComboBox, System.Windows.Forms.ListControl).DisplayMember = "asunto"
            CType(NuevoComboBox, System.Windows.Forms.ListControl).ValueMember = "id_asunto"
            NuevoGroupbox.Controls.Add(NuevoComboBox)
            LimpiarFormulario.VaciarCombo(NuevoComboBox)

            Dim nuevolabel As New Label()
            nuevolabel.Name = "labelFiltro" & NuevoGroupbox.Controls.Count
            nuevolabel.AutoSize = True
            nuevolabel.Location = New Point(5, 18)
            nuevolabel.Visible = True
            nuevolabel.Text = "Asunto"
            NuevoGroupbox.Controls.Add(nuevolabel)

            Dim nuevolabel2 As New Label()
            nuevolabel2.Name = "labelFiltro" & NuevoGroupbox.Controls.Count
            nuevolabel2.AutoSize = True
            nuevolabel2.Location = New Point(158, 18)
            nuevolabel2.Visible = True
            nuevolabel2.Text = "Porcentaje"
            NuevoGroupbox.Controls.Add(nuevolabel2)


            Dim nuevotextbox As New TextBox()
            nuevotextbox.Name = "TextboxFiltro" & NuevoGroupbox.Controls.Count
            nuevotextbox.Height = 20
            nuevotextbox.Width = 47
            nuevotextbox.Location = New Point(219, 13)
            nuevotextbox.Visible = True
            ' Typing a percentage in the row runs sumarporcent. The "-" button removes the row
            ' through EliminarFiltro.
            AddHandler nuevotextbox.TextChanged, AddressOf Me.sumarporcent
            NuevoGroupbox.Controls.Add(nuevotextbox)
            contarasunt()
            posicion = posicion + incr_posicion
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        crearGroupBox()
    End Sub
    ''' <summary>
    ''' The sender is the row's "-" button, and its parent is the row's GroupBox, which is removed
    ''' before the rows are reordered.
    ''' </summary>
    Private Sub EliminarFiltro(sender As Object, e As EventArgs)
        Dim sumas As Integer
        Dim nytb As Integer
        Try
            GroupBox1.Controls.Remove(sender.parent)
            ReordenarFiltros()
            sumas = 0
            ' Only GroupBox children of GroupBox1 are summed, using the TextBox inside each row.
            ' For example, remaining rows of 30 and 25 leave TextBox2 at 45.
            For Each ctrl As Control In GroupBox1.Controls
                nytb = 0
                If TypeOf (ctrl) Is GroupBox Then
                    For Each nuevoct As Control In ctrl.Controls
                        If TypeOf (nuevoct) Is TextBox Then
                            If nuevoct.Name <> "TextBox2" Then
                                ' Val's Double is stored in an Integer. VB rounds here, so "12.6"
                                ' counts as 13, and empty text counts as 0.
                                nytb = Val(nuevoct.Text)
                            End If
                        End If
                    Next
                    sumas = sumas + nytb
                End If
            Next
            TextBox2.Text = 100 - sumas
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

End Class
