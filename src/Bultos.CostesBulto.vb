' Stores, reloads and totals per-agency package costs for the Bultos form in MySQL, lists the
' packages of the current header in DataGridView1, and deletes checked packages. Each cost TextBox
' inside an agency GroupBox is identified by position: its X coordinate picks a service label in
' GroupBox2 and its Y coordinate picks a concept label in the same group box. TextBox45 (header
' id) and TextBox46 (revision) key every cost query, and the group box caption is the agency name,
' resolved to id_agencia first. coste_bultos writes cost rows, recuperar_coste_bulto reads them
' back for one package when a grid row is clicked, and recuperar_coste_porte sums them over all
' packages when the grid loses focus. All queries share the cnx connection and the lect reader
' field, so each reader is closed before the next command runs.
Imports Renci.SshNet
Imports WindowsApp3.Logros

Imports itextsharp
Imports itextsharp.text
Imports itextsharp.text.pdf


Imports MySqlConnector

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    Private Function comando(sql As String, ParamArray valores() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, cnx.conexion)
        For i As Integer = 0 To valores.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return cmd
    End Function
#Region "coste_bultos"
    ''' <summary>
    ''' Inserts one prts_coste_bulto_ag row for every TextBox in the agency group box, including
    ''' empty ones, which are stored as 0. The connection is opened on demand inside the loop and
    ''' closed once after the last box.
    ''' </summary>
    Function coste_bultos(sender As GroupBox)
        For Each tcoste As Control In sender.Controls
            Dim servicio As String = ""
            Dim acoste As String = ""
            Dim total_servicio As Integer = 0
            Dim total_coste As Integer = 0
            If TypeOf tcoste Is TextBox Then
                ' X selects the service column and Y selects the concept row for this box.
                total_servicio = tcoste.Location.X
                total_coste = tcoste.Location.Y
                For Each ls As Control In GroupBox2.Controls
                    If TypeOf ls Is Label Then
                        ' The service label must share the box's exact X; if several labels match,
                        ' the last one wins, and if none does the service stays empty, because
                        ' these locals are re-declared for each control.
                        If ls.Location.X = total_servicio Then
                            servicio = ls.Text
                        End If
                    End If
                Next
                For Each acost As Control In sender.Controls
                    If TypeOf acost Is Label Then
                        ' The concept label sits 3 pixels lower than its box, so a box at Y=12
                        ' pairs with a label at Y=15.
                        If acost.Location.Y - 3 = total_coste Then
                            acoste = acost.Text
                        End If
                    End If
                Next

                If cnx.isOpen = False Then : cnx.abrirConexion() : End If

                Dim text_sender As String = sender.Text
                Dim query_agencia As String
                query_agencia = "SELECT id_agencia FROM agencias_de_transporte WHERE agencia= @p0"
                ' If no agency row matches, text_sender keeps the caption text and that name is
                ' what gets stored as id_agencia; with several rows, the last one wins.
                lect = comando(query_agencia, text_sender).ExecuteReader()
                While lect.Read
                    text_sender = lect("id_agencia")
                End While
                lect.Close()

                ' Both text boxes are converted implicitly, so non-numeric text throws here. By
                ' the parameter order below, TextBox45's value is stored as id_propio and
                ' TextBox46's as revision.
                Dim revision As Long = TextBox45.Text
                Dim idrevisionoferta As Integer = TextBox46.Text
                ' An empty box is stored as 0, and a comma becomes a dot, so "12,50" is written as
                ' "12.50".
                Dim importe As String = IIf(tcoste.Text = "", 0, tcoste.Text.Replace(",", "."))
                Dim id_bulto As String = 0
                ' Costs attach to the highest id_bulto of the current header, i.e. the most
                ' recently inserted package, so the package row must already exist when this runs.
                Dim obtenerbulto As String = ("SELECT MAX(id_bulto) FROM prts_bultos WHERE id_porte_cabecera=@p0")
                lect = comando(obtenerbulto, TextBox45.Text).ExecuteReader()
                While lect.Read : id_bulto = lect("MAX(id_bulto)") : End While : lect.Close()

                If cnx.isOpen = False Then : cnx.abrirConexion() : End If


                Dim añadir_coste As String = "INSERT INTO prts_coste_bulto_ag (id_propio, revision, id_bulto, id_agencia, servicio, concepto, importe) " &
                "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)"
                comando(añadir_coste, revision, idrevisionoferta, id_bulto, text_sender, servicio, acoste, importe).ExecuteNonQuery()

            End If
        Next
        cnx.cerrarConexion()
    End Function
#End Region
#Region "recuperar_coste_bulto"
    ''' <summary>
    ''' Fills each cost box of the group box with the amount saved for one package, matching header,
    ''' revision, agency, service, concept and idbulto. The agency lookup runs once before the loop.
    ''' </summary>
    Function recuperar_coste_bulto(sender As GroupBox, idbulto As Long)

        Dim servicio As String = ""
        Dim acoste As String = ""
        Dim total_servicio As Integer = 0
        Dim total_coste As Integer = 0

        'obtenemos nombre de agencia
        If cnx.isOpen = False Then : cnx.abrirConexion() : End If
        Dim text_sender As String = sender.Text
        Dim query_agencia As String
        query_agencia = "SELECT id_agencia FROM agencias_de_transporte WHERE agencia= @p0"
        lect = comando(query_agencia, text_sender).ExecuteReader()
        While lect.Read
            text_sender = lect("id_agencia")
        End While
        lect.Close()

        ' Unlike coste_bultos, servicio and acoste are declared outside the loop, so a box with no
        ' matching label reuses the previous box's service or concept.
        For Each tcoste As Control In sender.Controls
            total_servicio = tcoste.Location.X
            total_coste = tcoste.Location.Y
            If TypeOf tcoste Is TextBox Then
                For Each ls As Control In GroupBox2.Controls
                    If TypeOf ls Is Label Then
                        If ls.Location.X = total_servicio Then
                            servicio = ls.Text
                        End If
                    End If
                Next
                For Each acost As Control In sender.Controls
                    If TypeOf acost Is Label Then
                        If acost.Location.Y - 3 = total_coste Then
                            acoste = acost.Text
                        End If
                    End If
                Next

                If cnx.isOpen = False Then : cnx.abrirConexion() : End If

                Dim query_importe As String
                query_importe = "SELECT importe FROM prts_coste_bulto_ag WHERE id_propio= @p0 AND revision= @p1 AND id_agencia= @p2 AND servicio= @p3 AND concepto= @p4 AND id_bulto= @p5"
                tcoste.Text = "0.00"
                lect = comando(query_importe, TextBox45.Text, TextBox46.Text, text_sender, servicio, acoste, idbulto).ExecuteReader()
                While lect.Read
                    ' If no row matches, the box shows 0.00. With several
                    ' rows, the last one wins.
                    tcoste.Text = lect("importe")
                End While
                lect.Close()
            End If
        Next
        cnx.cerrarConexion()
    End Function
#End Region
#Region "recuperar_coste_porte"
    ''' <summary>
    ''' Shows, in each cost box, the sum of the amounts saved for that agency, service and concept
    ''' across all packages of the header, since the query has no id_bulto filter. Rows are read
    ''' through the form's tabla10 table.
    ''' </summary>
    Function recuperar_coste_porte(sender As GroupBox)
        Dim servicio As String = ""
        Dim acoste As String = ""
        Dim total_servicio As Integer = 0
        Dim total_coste As Integer = 0

        'obtenemos nombre de agencia
        If cnx.isOpen = False Then : cnx.abrirConexion() : End If
        Dim text_sender As String = sender.Text
        Dim query_agencia As String
        query_agencia = "SELECT id_agencia FROM agencias_de_transporte WHERE agencia= @p0"
        lect = comando(query_agencia, text_sender).ExecuteReader()
        While lect.Read
            text_sender = lect("id_agencia")
        End While
        lect.Close()

        For Each tcoste As Control In sender.Controls
            total_servicio = tcoste.Location.X
            total_coste = tcoste.Location.Y
            If TypeOf tcoste Is TextBox Then
                ' Boxes with no saved rows keep this 0.00.
                tcoste.Text = "0.00"
                For Each ls As Control In GroupBox2.Controls
                    If TypeOf ls Is Label Then
                        If ls.Location.X = total_servicio Then
                            servicio = ls.Text
                        End If
                    End If
                Next
                For Each acost As Control In sender.Controls
                    If TypeOf acost Is Label Then
                        If acost.Location.Y - 3 = total_coste Then
                            acoste = acost.Text
                        End If
                    End If
                Next
                If cnx.isOpen = False Then : cnx.abrirConexion() : End If
                Dim query_importe As String
                query_importe = "SELECT importe FROM prts_coste_bulto_ag WHERE id_propio= @p0 AND revision= @p1 AND id_agencia= @p2 AND servicio= @p3 AND concepto= @p4"

                Dim da As New MySqlDataAdapter(comando(query_importe, TextBox45.Text, TextBox46.Text, text_sender, servicio, acoste))
                da.Fill(tabla10)
                Dim dato As Decimal
                Dim suma As Decimal
                For Each fila In tabla10.Rows
                    ' Commas are dropped and the dot becomes a comma before the implicit
                    ' conversion to Decimal, which follows the current culture; "1,234.50" becomes
                    ' "1234,50", read as 1234.50 where the comma is the decimal separator.
                    dato = fila("importe").replace(",", "").replace(".", ",")
                    suma = suma + dato
                    ' The text is rewritten after each row, so it ends holding the full sum; rows
                    ' 10.00 and 5.50 leave 15.50 with two decimals.
                    tcoste.Text = FormatNumber(suma, 2) ' 2 deccimales
                Next
                ' Locals declared inside a loop body keep their value across iterations in VB, so
                ' resetting suma here stops one box's total from carrying into the next.
                dato = Nothing
                suma = Nothing
                ' Fill appends to the existing rows, so the table is cleared to keep one box's
                ' rows out of the next box's total.
                tabla10.Clear()
            End If
        Next
    End Function
#End Region
#Region "extraer_bultos"
    ''' <summary>
    ''' Reloads DataGridView1 with every package of header TextBox45, joining origin and destination
    ''' address names. Cell order is fixed: checkbox at 0, orden_bulto at 1, id_bulto at 18 and
    ''' PersonaDestino at 19, which Button5_Click and DataGridView1_Click read by index.
    ''' </summary>
    Private Sub extraer_bultos()
        Try
            If cnx.isOpen = False Then : cnx.abrirConexion() : End If
            Me.DataGridView1.Rows.Clear()
            Dim idpresupuesto As String = TextBox45.Text
            Dim revision As String = TextBox46.Text
            Dim query As String = "SELECT 
bl.id_bulto,
bl.clasificacion,
de_o.nombre_direccion AS origen,
de_d.nombre_direccion AS destino,
bl.peso,
bl.largo,
bl.alto,
bl.ancho,
bl.tipo_bulto,
bl.apilable,
bl.fragil,
bl.documentacion,
bl.medios_carga,
bl.medios_descarga,
bl.aereo_maritimo,
bl.paletizado,
bl.tipo_contenedor,
bl.orden_bulto,
bl.PersonaDestino
FROM prts_bultos as bl
LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl.Origen
LEFT JOIN prts_direcciones_envio AS de_d ON de_d.id_direccionDelegacion=bl.Destino
WHERE bl.id_porte_cabecera = @p0"



            lect = comando(query, idpresupuesto).ExecuteReader()
            Dim n As Integer
            While lect.Read

                ' orden_bulto fills column 1, the number shown for each package and checked with
                ' IsNumeric in DataGridView1_Click.
                n = lect("orden_bulto")
                Dim clasificacion As String = lect("clasificacion")
                Dim origen As String = lect("origen")
                Dim destino As String = lect("destino")
                Dim peso As Integer = lect("peso")
                Dim largo As Integer = lect("largo")
                Dim alto As String = lect("alto")
                Dim ancho As String = lect("ancho")
                Dim tipo As String = lect("tipo_bulto")
                Dim aereo_maritimo As String = lect("aereo_maritimo")
                Dim apilable As String = lect("apilable")
                Dim fragil As String = lect("fragil")
                Dim palet As String = lect("paletizado")
                Dim tipo_contenedor As String = lect("tipo_contenedor")
                Dim documentacion As String = lect("documentacion")
                Dim med_carga As String = lect("medios_carga")
                Dim med_descarga As String = lect("medios_descarga")
                Dim id_bulto As Integer = lect("id_bulto")
                Dim PersonaDestino As String = lect("PersonaDestino")

                ' largo, alto, ancho and peso land in columns 5 to 8 in that order, which the
                ' click handler reads back.
                Me.DataGridView1.Rows.Add(False, n, clasificacion, origen, destino, largo, alto, ancho, peso, tipo, aereo_maritimo, apilable, fragil, palet, tipo_contenedor, documentacion, med_carga, med_descarga, id_bulto, PersonaDestino)
                Me.DataGridView1.Visible = True

            End While

            lect.Close()
            cnx.cerrarConexion()

        Catch ex As MySqlException
            ' On any error the message is shown and the connection closed; rows added before the
            ' failure stay in the grid.
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub
#End Region
    Private Sub ComboBox2_Validated(sender As Object, e As EventArgs) Handles ComboBox2.Validated

    End Sub
#Region "BorrarBultoTODO"
    ''' <summary>
    ''' Deletes every checked package, first from prts_porcentajecostebulto and prts_coste_bulto_ag
    ''' and then from prts_bultos, then renumbers the remaining packages and refreshes the count in
    ''' TextBox3.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Try
            Dim idsABorrar As New ArrayList()

            ' Agregar ID de bultos seleccionados en el GridView
            For Each row In Me.DataGridView1.Rows
                ' Column 0 is the checkbox and column 18 the id_bulto loaded by extraer_bultos.
                If row.Cells(0).Value = True Then ' Verificar si el CheckBox está marcado
                    idsABorrar.Add(row.Cells(18).Value) ' Agregar ID al arreglo
                End If
            Next

            ' Si no hay IDs para borrar, agregar un valor para evitar errores
            If idsABorrar.Count = 0 Then
                idsABorrar.Add(-1) ' Agregar un valor que no existe en la base de datos
            End If

            If cnx.isOpen = False Then : cnx.abrirConexion() : End If
            ' One placeholder per id, named to match comando, so three ids give "IN
            ' (@p0,@p1,@p2)".
            Dim marcadores As New List(Of String)
            For i As Integer = 0 To idsABorrar.Count - 1
                marcadores.Add("@p" & i)
            Next
            Dim listaIds As String = String.Join(",", marcadores)

            ' Borrar de prts_porcentajecostebulto
            Dim Dpctbultos As String = "DELETE FROM prts_porcentajecostebulto WHERE id_bulto IN (" + listaIds + ")"
            ' ToArray hands the ids to the ParamArray, so each id binds to its own placeholder.
            comando(Dpctbultos, idsABorrar.ToArray()).ExecuteNonQuery()

            Dim Dcostes As String = "DELETE FROM prts_coste_bulto_ag WHERE id_bulto IN (" + listaIds + ")"
            comando(Dcostes, idsABorrar.ToArray()).ExecuteNonQuery()

            ' Borrar de prts_bultos
            Dim Dprts_bultos As String = "DELETE FROM prts_bultos WHERE id_bulto IN (" + listaIds + ")"
            comando(Dprts_bultos, idsABorrar.ToArray()).ExecuteNonQuery()

            ' The grid is reloaded so renumbering runs over surviving rows only; extraer_bultos
            ' closes the connection, hence the reopen below.
            extraer_bultos()

            If cnx.isOpen = False Then : cnx.abrirConexion() : End If

            Dim numfila As Integer = 0
            For Each fila In Me.DataGridView1.Rows
                ' The final grid row is left out of the renumbering.
                If numfila < Me.DataGridView1.Rows.Count - 1 Then
                    Dim actualilzarordenbulto As String = "UPDATE prts_bultos SET orden_bulto=@p0 WHERE id_bulto = @p1"
                    ' Order becomes the row index plus one, so after deleting the second of three
                    ' packages the remaining two become 1 and 2.
                    comando(actualilzarordenbulto, fila.index + 1, fila.Cells(18).Value).ExecuteNonQuery()
                End If
                numfila += 1
            Next

            Dim obtenerbulto As String = ("SELECT COUNT(orden_bulto) FROM prts_bultos WHERE id_porte_cabecera=@p0")
            lect = comando(obtenerbulto, TextBox45.Text).ExecuteReader()
            While lect.Read : TextBox3.Text = lect("COUNT(orden_bulto)") : End While : lect.Close()
            cnx.cerrarConexion()
            ' Reloads again so column 1 shows the new order.
            extraer_bultos()
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

#End Region
#Region "tabladebultosyporcentajes"
    ''' <summary>
    ''' GroupBox8 is enabled only while this radio button is checked.
    ''' </summary>
    Private Sub RadioButtonPaqueteBultos_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonPaqueteBultos.CheckedChanged
        If RadioButtonPaqueteBultos.Checked = True Then
            GroupBox8.Enabled = True
        Else
            GroupBox8.Enabled = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs only when Label46 reads "Agencia", and only for rows whose column 1 is numeric. It sets
    ''' the form's idbulto, reloads that package's costs into the four agency group boxes, copies
    ''' the row's fields into the edit controls, then calls recuperarporcentajes.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        If Me.Label46.Text = "Agencia" Then

            Dim puesto As Integer = DataGridView1.CurrentRow.Index
            If IsNumeric(Me.DataGridView1.Item(1, puesto).Value) Then

                idbulto = DataGridView1.Item(18, puesto).Value
                recuperar_coste_bulto(Me.GroupBox3, idbulto)
                recuperar_coste_bulto(Me.GroupBox14, idbulto)
                recuperar_coste_bulto(Me.GroupBox6, idbulto)
                recuperar_coste_bulto(Me.GroupBox15, idbulto)
                Dim numero As Integer = Me.DataGridView1.Item(1, puesto).Value
                Dim clasificacion As String = Me.DataGridView1.Item(2, puesto).Value
                Dim origen As String = Me.DataGridView1.Item(3, puesto).Value
                Dim destino As String = Me.DataGridView1.Item(4, puesto).Value
                Dim largo As Integer = Me.DataGridView1.Item(5, puesto).Value
                Dim alto As String = Me.DataGridView1.Item(6, puesto).Value
                Dim ancho As String = Me.DataGridView1.Item(7, puesto).Value
                Dim peso As Integer = Me.DataGridView1.Item(8, puesto).Value
                Dim tipo As String = Me.DataGridView1.Item(9, puesto).Value
                Dim aereo_maritimo As String = Me.DataGridView1.Item(10, puesto).Value
                Dim apilable As String = Me.DataGridView1.Item(11, puesto).Value
                Dim fragil As String = Me.DataGridView1.Item(12, puesto).Value
                Dim palet As String = Me.DataGridView1.Item(13, puesto).Value
                Dim tipo_contenedor As String = Me.DataGridView1.Item(14, puesto).Value
                Dim documentacion As String = Me.DataGridView1.Item(15, puesto).Value
                Dim carga As String = Me.DataGridView1.Item(16, puesto).Value
                Dim descarga As String = Me.DataGridView1.Item(17, puesto).Value
                Dim tipo_servicio As String = Me.DataGridView1.Item(19, puesto).Value

                ComboBox1.Text = origen
                ComboBox2.Text = destino
                ' Column 19 holds PersonaDestino from extraer_bultos.
                ComboBox3.Text = tipo_servicio
                TextBox4.Text = largo
                TextBox5.Text = alto
                TextBox6.Text = ancho
                TextBox8.Text = peso
                recuperarporcentajes()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Copies columns of the prts_bultos row for idbulto into text boxes laid out on a fixed grid:
    ''' 9 rows at Y 12, 38 ... 220 and 6 columns at X 113, 188 ... 488. Boxes are filled row by row
    ''' starting at column c, and a position without a box uses no column; with c=5, the box at
    ''' (113,12) gets column 5 and the one at (188,12) column 6.
    ''' </summary>
    Private Function recuperarcostes(sender As Object, c As Integer)
        Dim total_servicio As Integer = 0
        tabla3.Clear()
        If cnx.isOpen = False Then : cnx.abrirConexion() : End If

        Dim consultadatos As String = ("SELECT * FROM prts_bultos as bl WHERE bl.id_bulto=" & idbulto)
        Dim da As New MySqlDataAdapter(consultadatos, cnx.conexion)
        da.Fill(tabla3)
        For y As Integer = 12 To 220 Step 26
            For x As Integer = 113 To 488 Step 75
                For Each texbox As Control In sender.controls

                    If TypeOf texbox Is TextBox Then
                        If texbox.Location = New Point(x, y) Then
                            texbox.Text = tabla3.Rows(0)(c)
                            c += 1
                        End If
                    End If
                Next
            Next

        Next
        cnx.cerrarConexion()

    End Function
    ''' <summary>
    ''' Same position walk as recuperarcostes, but each box gets the sum of column c over every
    ''' prts_bultos row with the route id in TextBox86.
    ''' </summary>
    Private Function recuperarcostestotales(sender As Object, c As Integer)
        Dim total_servicio As Integer = 0
        tabla3.Clear()
        ' IsDBNull on the text of a TextBox is False, so the text is converted to Integer
        ' directly.
        Dim idruta As Integer = IIf(IsDBNull(Me.TextBox86.Text) = True, 0, Me.TextBox86.Text)
        If cnx.isOpen = False Then : cnx.abrirConexion() : End If
        Dim consultadatos As String = ("SELECT * FROM prts_bultos as bl WHERE bl.id_ruta=" & idruta)
        Dim da As New MySqlDataAdapter(consultadatos, cnx.conexion)
        da.Fill(tabla3)

        For y As Integer = 12 To 220 Step 26
            For x As Integer = 113 To 488 Step 75
                For Each texbox As Control In sender.controls
                    If TypeOf texbox Is TextBox Then
                        If texbox.Location = New Point(x, y) Then
                            Dim suma As Double = 0
                            For Each row In tabla3.Rows
                                Dim campo = tabla3.Columns(c).ColumnName
                                ' Each value is cleaned as in recuperar_coste_porte, rounded to
                                ' two decimals by FormatNumber and added to the running sum.
                                suma = FormatNumber((CDec(row(campo).Replace(",", "").Replace(".", ","))), 2) + suma
                            Next
                            texbox.Text = suma
                            c += 1
                        End If
                    End If

                Next
            Next

        Next
        cnx.cerrarConexion()

    End Function
    ''' <summary>
    ''' Clears text boxes and combo boxes and unchecks radio buttons and check boxes in the
    ''' container. When the container is GroupBox1, nested group boxes are removed except one named
    ''' exactly "groupbox9".
    ''' </summary>
    Private Function reiniciarbulto(sender)
        For Each reinicio As Control In sender.controls
            If TypeOf reinicio Is TextBox Then
                reinicio.Text = ""
            End If
            If TypeOf reinicio Is RadioButton Then
                Dim cb As RadioButton = CType(reinicio, RadioButton)
                cb.Checked = False
            End If
            If TypeOf reinicio Is CheckBox Then
                Dim cb As CheckBox = CType(reinicio, CheckBox)
                cb.Checked = False
            End If
            If TypeOf reinicio Is ComboBox Then
                reinicio.Text = ""
            End If
            If TypeOf reinicio Is GroupBox Then
                If sender.Name = "GroupBox1" Then
                    If reinicio.Name = "groupbox9" Then
                        'no lo borra
                    Else : Me.GroupBox1.Controls.Remove(reinicio)
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' When the grid loses focus, the four agency group boxes are refilled with totals over all
    ''' packages, then recuperarporcentajestotales and diferencia_opcion_elegida run in that order.
    ''' </summary>
    Private Sub DataGridView1_LostFocus(sender As Object, e As EventArgs) Handles DataGridView1.LostFocus
        recuperar_coste_porte(Me.GroupBox3)
        recuperar_coste_porte(Me.GroupBox14)
        recuperar_coste_porte(Me.GroupBox6)
        recuperar_coste_porte(Me.GroupBox15)
        recuperarporcentajestotales()
        diferencia_opcion_elegida()
    End Sub
End Class
