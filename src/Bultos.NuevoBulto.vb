Imports System.Runtime.InteropServices
Imports MySqlConnector
Imports WindowsApp3.Bultos

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the package typed on the form as a new prts_bultos row, then attaches the waiting
    ''' packages of the same porte and revision that have no package yet. The first step builds one
    ''' INSERT from the form controls and runs it. Next come the cost calls, a count of packages
    ''' that refreshes TextBox3, and a read of the highest id_bulto into nuevobulto. Waiting rows
    ''' marked "NO" are then pointed at that new package. Each row marked "SI" is loaded into the
    ''' form, inserted as a package of its own, and linked to it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Try

            ' The same open check comes before each database stage, so every stage starts on an
            ' open connection whatever the calls in between leave behind.
            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            Dim añadir_bulto As Integer = Val(TextBox3.Text) + 1

            ' The checked radio of GroupBox4 feeds the apilable column, or Nothing if none is
            ' checked. This one, rb2 and rb5 have no fallback, so reading their Text while
            ' building the INSERT throws when nothing is checked. The general Catch then reports
            ' it, and no row is written.
            Dim rb As RadioButton = GroupBox4.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)

            ' The checked radio of GroupBox5 gives the fragil column.
            Dim rb2 As RadioButton = GroupBox5.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)

            ' Optional choice for the aereo_maritimo column: with no radio checked the literal "No
            ' aplica" is stored instead.
            Dim rb3 As RadioButton = GroupBox10.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim resultado As String
            If rb3 Is Nothing Then
                resultado = "No aplica"
            Else
                resultado = rb3.Text
            End If

            ' Optional choice for the tipo_contenedor column, with the same "No aplica" fallback.
            Dim rb4 As RadioButton = GroupBox8.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim resultado_2 As String
            If rb4 Is Nothing Then
                resultado_2 = "No aplica"
            Else
                resultado_2 = rb4.Text
            End If

            ' The checked radio here gives the tipo_bulto column.
            Dim rb5 As RadioButton = GroupBoxBultosDatosRecogida.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)

            Dim clasi_datos_generales As String

            ' The documentacion column gets the checkbox caption when it is ticked and "No"
            ' otherwise.
            If CheckBox1.Checked = True Then

                clasi_datos_generales = CheckBox1.Text

            Else

                clasi_datos_generales = "No"

            End If

            ' revision_num feeds the paletizado column and is settled in two passes. With only
            ' CheckBox3 ticked, its caption is stored. When CheckBox4 is ticked, its caption wins
            ' whether or not CheckBox3 is. With neither ticked, "Correcto" is stored.
            Dim revision_num As String

            If CheckBox3.Checked = True Then

                revision_num = CheckBox3.Text

            Else

                revision_num = "Correcto"

            End If

            ' This second test makes CheckBox4 override the first pass. The ElseIf branch only
            ' repeats the "Correcto" default already set when neither box is ticked.
            If CheckBox4.Checked = True Then

                revision_num = CheckBox4.Text

            ElseIf CheckBox3.Checked = False Then

                revision_num = "Correcto"
            End If

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' The checked radio gives the clasificacion column, or "No aplica" when none is
            ' checked.
            Dim rb_clas_envio As RadioButton = GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim resultado_clas_envio As String
            If rb_clas_envio Is Nothing Then
                resultado_clas_envio = "No aplica"
            Else
                resultado_clas_envio = rb_clas_envio.Text
            End If

            Dim instruciones_bulto As String

            ' Each value is concatenated in the same position as its column in the list, so adding
            ' or moving a column means editing both lists in step. The ids and sizes go through
            ' Val, which reads a leading number and stops at the first character it can't use:
            ' "12,5" gives 12 and "" gives 0. The dimensiones value drops dots and then turns
            ' commas into dots, so "1.250,5" becomes 1250.5. Each cost box only swaps a comma for
            ' a dot ("3,75" becomes 3.75), and an empty box becomes 0. The orden_bulto value is
            ' TextBox3 plus one, so "2" gives 3 and "" gives 1.
            instruciones_bulto = "INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, documentacion, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, MRW_0830pb, MRW_1000pb, MRW_1200pb, MRW_1400pb, MRW_1900pb, MRW_0830s40_60, MRW_1000s40_60, MRW_1200s40_60, MRW_1400s40_60, MRW_1900s40_60, MRW_0830s60_80, MRW_1000s60_80, MRW_1200s60_80, MRW_1400s60_80, MRW_1900s60_80, MRW_0830sa_m, MRW_1000sa_m, MRW_1200sa_m, MRW_1400sa_m, MRW_1900sa_m, MRW_0830sotros, MRW_1000sotros, MRW_1200sotros, MRW_1400sotros, MRW_1900sotros, SEUR_0830pb, SEUR_1000pb, SEUR_1330pb, SEUR_1900pb, SEUR_0830sfijo, SEUR_1000sfijo, SEUR_1330sfijo, SEUR_1900sfijo, SEUR_0830scomb, SEUR_1000scomb, SEUR_1330scomb, SEUR_1900scomb, SEUR_0830sa_m, SEUR_1000sa_m, SEUR_1330sa_m, SEUR_1900sa_m, SEUR_0830sotros, SEUR_1000sotros, SEUR_1330sotros, SEUR_1900sotros, SEUR_0830ssabado, SEUR_1000ssabado, SEUR_1330ssabado, SEUR_1900ssabado, SEUR_0830s3000, SEUR_1000s3000, SEUR_1330s3000, SEUR_1900s3000, SEUR_0830snpal, SEUR_1000snpal, SEUR_1330snpal, SEUR_1900snpal, Camionpb, Camions1, Camions2, Camionsa_m, PersonaDestino)
        VALUES(" & Val(TextBox45.Text) & ", " & Val(TextBox46.Text) & ", " & Val(TextBox86.Text) & ", '" & ComboBox1.SelectedValue & "', '" & ComboBox2.SelectedValue & "', " & Val(TextBox4.Text) & ", " & Val(TextBox5.Text) & ", " & Val(TextBox6.Text) & ", " & Val(TextBox8.Text) & ", " & IIf(TextBox1.Text = "", 0, TextBox1.Text.Replace(".", "").Replace(",", ".")) & ", " _
                & IIf(TextBox10.Text = "", 0, TextBox10.Text.Replace(",", ".")) & ", '" & rb5.Text & "', '" & rb.Text & "', '" & rb2.Text & "', '" & clasi_datos_generales & "', @medios_carga, @medios_descarga, '" & resultado & "', '" & revision_num & "', '" & resultado_2 & "', " & Val(IIf(TextBox3.Text = "", 0, TextBox3.Text) + 1) & ", '" & resultado_clas_envio & "', " & IIf(TextBox11.Text = "", 0, TextBox11.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox12.Text = "", 0, TextBox12.Text.Replace(",", ".")) & ", " & IIf(TextBox13.Text = "", 0, TextBox13.Text.Replace(",", ".")) & ", " & IIf(TextBox14.Text = "", 0, TextBox14.Text.Replace(",", ".")) & ", " & IIf(TextBox15.Text = "", 0, TextBox15.Text.Replace(",", ".")) & ", " & IIf(TextBox20.Text = "", 0, TextBox20.Text.Replace(",", ".")) & ", " & IIf(TextBox19.Text = "", 0, TextBox19.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox18.Text = "", 0, TextBox18.Text.Replace(",", ".")) & ", " & IIf(TextBox17.Text = "", 0, TextBox17.Text.Replace(",", ".")) & ", " & IIf(TextBox16.Text = "", 0, TextBox16.Text.Replace(",", ".")) & ", " & IIf(TextBox26.Text = "", 0, TextBox26.Text.Replace(",", ".")) & ", " & IIf(TextBox24.Text = "", 0, TextBox24.Text.Replace(",", ".")) & ", " & IIf(TextBox23.Text = "", 0, TextBox23.Text.Replace(",", ".")) & ", " & IIf(TextBox22.Text = "", 0, TextBox22.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox21.Text = "", 0, TextBox21.Text.Replace(",", ".")) & ", " & IIf(TextBox31.Text = "", 0, TextBox31.Text.Replace(",", ".")) & ", " & IIf(TextBox30.Text = "", 0, TextBox30.Text.Replace(",", ".")) & ", " & IIf(TextBox29.Text = "", 0, TextBox29.Text.Replace(",", ".")) & ", " & IIf(TextBox28.Text = "", 0, TextBox28.Text.Replace(",", ".")) & ", " & IIf(TextBox27.Text = "", 0, TextBox27.Text.Replace(",", ".")) & ", " & IIf(TextBox36.Text = "", 0, TextBox36.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox35.Text = "", 0, TextBox35.Text.Replace(",", ".")) & ", " & IIf(TextBox34.Text = "", 0, TextBox34.Text.Replace(",", ".")) & ", " & IIf(TextBox33.Text = "", 0, TextBox33.Text.Replace(",", ".")) & ", " & IIf(TextBox32.Text = "", 0, TextBox32.Text.Replace(",", ".")) & ", " & IIf(TextBox73.Text = "", 0, TextBox73.Text.Replace(",", ".")) & ", " & IIf(TextBox72.Text = "", 0, TextBox72.Text.Replace(",", ".")) & ", " & IIf(TextBox71.Text = "", 0, TextBox71.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox69.Text = "", 0, TextBox69.Text.Replace(",", ".")) & ", " & IIf(TextBox68.Text = "", 0, TextBox68.Text.Replace(",", ".")) & ", " & IIf(TextBox67.Text = "", 0, TextBox67.Text.Replace(",", ".")) & ", " & IIf(TextBox66.Text = "", 0, TextBox66.Text.Replace(",", ".")) & ", " & IIf(TextBox64.Text = "", 0, TextBox64.Text.Replace(",", ".")) & ", " & IIf(TextBox85.Text = "", 0, TextBox85.Text.Replace(",", ".")) & ", " & IIf(TextBox84.Text = "", 0, TextBox84.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox83.Text = "", 0, TextBox83.Text.Replace(",", ".")) & ", " & IIf(TextBox82.Text = "", 0, TextBox82.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox60.Text = "", 0, TextBox60.Text.Replace(",", ".")) & ", " & IIf(TextBox55.Text = "", 0, TextBox55.Text.Replace(",", ".")) & ", " & IIf(TextBox50.Text = "", 0, TextBox50.Text.Replace(",", ".")) & ", " & IIf(TextBox43.Text = "", 0, TextBox43.Text.Replace(",", ".")) & ", " & IIf(TextBox75.Text = "", 0, TextBox75.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox74.Text = "", 0, TextBox74.Text.Replace(",", ".")) & ", " & IIf(TextBox70.Text = "", 0, TextBox70.Text.Replace(",", ".")) & ", " & IIf(TextBox65.Text = "", 0, TextBox65.Text.Replace(",", ".")) & ", " & IIf(TextBox63.Text = "", 0, TextBox63.Text.Replace(",", ".")) & ", " & IIf(TextBox62.Text = "", 0, TextBox62.Text.Replace(",", ".")) & ", " & IIf(TextBox61.Text = "", 0, TextBox61.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox59.Text = "", 0, TextBox59.Text.Replace(",", ".")) & ", " & IIf(TextBox58.Text = "", 0, TextBox58.Text.Replace(",", ".")) & ", " & IIf(TextBox57.Text = "", 0, TextBox57.Text.Replace(",", ".")) & ", " & IIf(TextBox56.Text = "", 0, TextBox56.Text.Replace(",", ".")) & ", " & IIf(TextBox54.Text = "", 0, TextBox54.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox53.Text = "", 0, TextBox53.Text.Replace(",", ".")) & ", " & IIf(TextBox52.Text = "", 0, TextBox52.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox51.Text = "", 0, TextBox51.Text.Replace(",", ".")) & ", " & IIf(TextBox49.Text = "", 0, TextBox49.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox79.Text = "", 0, TextBox79.Text.Replace(",", ".")) & ", " & IIf(TextBox78.Text = "", 0, TextBox78.Text.Replace(",", ".")) & ", " & IIf(TextBox77.Text = "", 0, TextBox77.Text.Replace(",", ".")) & ", " & IIf(TextBox76.Text = "", 0, TextBox76.Text.Replace(",", ".")) & ", @persona_destino)"

            ' Three values go in as real parameters instead: an empty loading or unloading box
            ' becomes "Sin especificar". The contact is taken from ComboBox3's displayed Text,
            ' while origen and destino above use SelectedValue.
            Dim comando_bulto As New MySqlCommand(instruciones_bulto, cnx.conexion)
            comando_bulto.Parameters.AddWithValue("@medios_carga", IIf(TextBox9.Text = "", "Sin especificar", TextBox9.Text))
            comando_bulto.Parameters.AddWithValue("@medios_descarga", IIf(TextBox25.Text = "", "Sin especificar", TextBox25.Text))
            comando_bulto.Parameters.AddWithValue("@persona_destino", ComboBox3.Text)
            comando_bulto.ExecuteNonQuery()

            ' The same four calls, in this order, run again after each independent package is
            ' inserted further down.
            coste_bultos(GroupBox3)
            coste_bultos(GroupBox14)
            coste_bultos(GroupBox6)
            coste_bultos(GroupBox15)

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' COUNT(orden_bulto) over every package of this porte is written into TextBox3, which
            ' the next INSERT turns into count plus one. After three packages, TextBox3 reads "3"
            ' and the next package gets orden_bulto 4. COUNT skips rows whose orden_bulto is NULL.
            ' The aggregate has no GROUP BY, so the loop sees a single row.
            Dim numero_bulto_consulta As String = "SELECT orden_bulto, COUNT(orden_bulto)
FROM prts_bultos WHERE id_porte_cabecera=@p0"
            lect = consultaParametros(numero_bulto_consulta, TextBox45.Text)

            While lect.Read()
                TextBox3.Text = CType(lect("COUNT(orden_bulto)"), String)
            End While
            ' The reader is closed before the next query, because the MySQL connection can serve
            ' only one open data reader at a time.
            lect.Close()

            ' The highest id_bulto of this porte is taken as the id of the row just inserted, and
            ' nuevobulto keeps it for the calls and links that follow.
            Dim n_bulto As String = "SELECT MAX(id_bulto)
FROM prts_bultos WHERE id_porte_cabecera=@p0"
            lect = consultaParametros(n_bulto, TextBox45.Text)

            While lect.Read()
                nuevobulto = lect("MAX(id_bulto)")
            End While
            lect.Close()
            ' The waiting packages that travel inside it ("NO") go with the package added here.
            Dim bulto_añadido As Integer = nuevobulto

            ' Both calls run after nuevobulto and TextBox3 have been refreshed, and they run again
            ' in the same order after each independent package.
            repartocostebulto()

            extraer_bultos()

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            ' Loads the waiting packages of this porte and revision that are not yet attached
            ' (id_bulto IS NULL). Once a row is linked in the loop below, a later click won't pick
            ' it up again.
            Dim table_prts_bulto_espera As New DataTable
            Dim instruciones_bultos_espera As String
            instruciones_bultos_espera = "SELECT bl_es.*
FROM prts_bulto_espera As bl_es
WHERE id_porte_propio = @id_porte_propio AND revision = @revision AND id_bulto IS NULL"
            Dim adaptador_bultos_espera As New MySqlDataAdapter(instruciones_bultos_espera, cnx.conexion)
            adaptador_bultos_espera.SelectCommand.Parameters.AddWithValue("@id_porte_propio", TextBox45.Text)
            adaptador_bultos_espera.SelectCommand.Parameters.AddWithValue("@revision", TextBox46.Text)
            ' Fill reads every row into the DataTable and finishes before the loop starts. The
            ' loop can therefore run its own commands and readers on the same connection without
            ' clashing with an open reader.
            adaptador_bultos_espera.Fill(table_prts_bulto_espera)

            ' Rows whose bulto_independiente is neither "NO" nor "SI" are left untouched and stay
            ' unattached.
            For Each row_bultos_espera In table_prts_bulto_espera.Rows

                If row_bultos_espera("bulto_independiente") = "NO" Then

                    Dim id_bulto_espera As Integer = CInt(row_bultos_espera("id_bulto_espera"))

                    Dim instruciones_bultos_espera_2 As String

                    ' Links this waiting row to the package added before the loop through
                    ' bulto_añadido, not nuevobulto. The "SI" branch overwrites nuevobulto with
                    ' each package it adds, so a "NO" row that comes after an "SI" row would
                    ' otherwise go to the wrong package. The date is written as dd/MM/yyyy with
                    ' the invariant culture and read back by STR_TO_DATE with the matching
                    ' '%d/%m/%Y', so day and month can't swap.
                    instruciones_bultos_espera_2 = "UPDATE prts_bulto_espera SET fecha_envio= STR_TO_DATE('" _
                        & DateTimePicker1.Value.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), " & _
                        "id_bulto= " & bulto_añadido & " WHERE id_bulto_espera = " & id_bulto_espera

                    cnx.manipuladorDatos(instruciones_bultos_espera_2)

                ElseIf row_bultos_espera("bulto_independiente") = "SI" Then

                    ' An independent waiting package becomes a package of its own by loading its
                    ' values into the form and inserting them with the same statement as above.
                    ' Only the fields set in this branch change. The documentacion,
                    ' aereo_maritimo, paletizado and tipo_contenedor values computed at the top
                    ' are not recomputed, so they repeat the first package's choices.
                    Dim id_bulto_espera As Integer = CInt(row_bultos_espera("id_bulto_espera"))

                    ' The combo boxes are set by SelectedValue from the waiting row. The INSERT
                    ' later reads origen and destino as SelectedValue, and the contact as the Text
                    ' of the item this selects.
                    ComboBox1.SelectedValue = row_bultos_espera("origen")

                    ComboBox2.SelectedValue = row_bultos_espera("destino")

                    ComboBox3.SelectedValue = row_bultos_espera("persona_contacto_destino")

                    ComboBoxAsuntoDatosGenerales.SelectedValue = row_bultos_espera("asunto")

                    ' Only its own subject line stays, with the whole cost.
                    For Each linea As GroupBox In GroupBox1.Controls.OfType(Of GroupBox)().Where(Function(g) g.Name <> "GroupBox9").ToList()
                        ' Each line's first Button is passed as sender to EliminarFiltro, as if it
                        ' had been clicked. ToList takes the list before the loop, so GroupBox1's
                        ' controls can change while the handler runs. A line with no Button makes
                        ' First throw.
                        EliminarFiltro(linea.Controls.OfType(Of Button)().First(), Nothing)
                    Next
                    TextBox2.Text = "100"

                    ' The sizes and weight from the waiting row replace what is on the form. They
                    ' still pass through Val in the INSERT, so they are read the same way as typed
                    ' values.
                    TextBox4.Text = row_bultos_espera("largo")

                    TextBox5.Text = row_bultos_espera("alto")

                    TextBox6.Text = row_bultos_espera("ancho")

                    TextBox8.Text = row_bultos_espera("peso")

                    TextBox9.Text = row_bultos_espera("medios_carga")

                    TextBox25.Text = row_bultos_espera("medios_descarga")

                    TextBox8.Text = row_bultos_espera("peso")

                    ' Checking a radio clears the others in the same group. The local variable is
                    ' reassigned because the INSERT reads rb.Text and not the group. If no caption
                    ' matches the stored value, rb keeps the earlier choice.
                    For Each c As Control In GroupBox4.Controls
                        If TypeOf c Is RadioButton Then
                            Dim rb_bulto As RadioButton = DirectCast(c, RadioButton)
                            If rb_bulto.Text = row_bultos_espera("apilable") Then
                                rb_bulto.Checked = True
                                rb = rb_bulto
                            End If
                        End If
                    Next

                    ' Same matching for the fragil group, updating rb2.
                    For Each c As Control In GroupBox5.Controls
                        If TypeOf c Is RadioButton Then
                            Dim rb_bulto As RadioButton = DirectCast(c, RadioButton)
                            If rb_bulto.Text = row_bultos_espera("fragil") Then
                                rb_bulto.Checked = True
                                rb2 = rb_bulto
                            End If
                        End If
                    Next

                    For Each c As Control In GroupBox4.Controls
                        If TypeOf c Is RadioButton Then
                            Dim rb_bulto As RadioButton = DirectCast(c, RadioButton)
                            If rb_bulto.Text = row_bultos_espera("apilable") Then
                                rb_bulto.Checked = True
                            End If
                        End If
                    Next

                    ' Same matching for the package type group, updating rb5 for the tipo_bulto
                    ' column.
                    For Each c As Control In GroupBoxBultosDatosRecogida.Controls
                        If TypeOf c Is RadioButton Then
                            Dim rb_bulto As RadioButton = DirectCast(c, RadioButton)
                            If rb_bulto.Text = row_bultos_espera("tipo_bulto") Then
                                rb_bulto.Checked = True
                                rb5 = rb_bulto
                            End If
                        End If
                    Next

                    ' The matching caption is copied straight into resultado_clas_envio, since the
                    ' INSERT uses that string and not the radio.
                    For Each c As Control In GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls
                        If TypeOf c Is RadioButton Then
                            Dim rb_bulto As RadioButton = DirectCast(c, RadioButton)
                            If rb_bulto.Text = row_bultos_espera("clasificacion") Then
                                rb_bulto.Checked = True
                                resultado_clas_envio = rb_bulto.Text
                            End If
                        End If
                    Next

                    ' Priced from its own sizes, as leaving the weight box does.
                    TextBox8_LostFocus(TextBox8, EventArgs.Empty)

                    ' Reopens the connection if needed before this package's INSERT.
                    If cnx.isOpen = False Then
                        cnx.abrirConexion()
                    End If

                    Dim instruciones_bulto_espera As String

                    ' Built exactly like the first INSERT, but from the form as it now stands.
                    ' orden_bulto uses the count refreshed after the previous insert, so with 3
                    ' packages saved, this one gets 4.
                    instruciones_bulto_espera = "INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, documentacion, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, MRW_0830pb, MRW_1000pb, MRW_1200pb, MRW_1400pb, MRW_1900pb, MRW_0830s40_60, MRW_1000s40_60, MRW_1200s40_60, MRW_1400s40_60, MRW_1900s40_60, MRW_0830s60_80, MRW_1000s60_80, MRW_1200s60_80, MRW_1400s60_80, MRW_1900s60_80, MRW_0830sa_m, MRW_1000sa_m, MRW_1200sa_m, MRW_1400sa_m, MRW_1900sa_m, MRW_0830sotros, MRW_1000sotros, MRW_1200sotros, MRW_1400sotros, MRW_1900sotros, SEUR_0830pb, SEUR_1000pb, SEUR_1330pb, SEUR_1900pb, SEUR_0830sfijo, SEUR_1000sfijo, SEUR_1330sfijo, SEUR_1900sfijo, SEUR_0830scomb, SEUR_1000scomb, SEUR_1330scomb, SEUR_1900scomb, SEUR_0830sa_m, SEUR_1000sa_m, SEUR_1330sa_m, SEUR_1900sa_m, SEUR_0830sotros, SEUR_1000sotros, SEUR_1330sotros, SEUR_1900sotros, SEUR_0830ssabado, SEUR_1000ssabado, SEUR_1330ssabado, SEUR_1900ssabado, SEUR_0830s3000, SEUR_1000s3000, SEUR_1330s3000, SEUR_1900s3000, SEUR_0830snpal, SEUR_1000snpal, SEUR_1330snpal, SEUR_1900snpal, Camionpb, Camions1, Camions2, Camionsa_m, PersonaDestino)
        VALUES(" & Val(TextBox45.Text) & ", " & Val(TextBox46.Text) & ", " & Val(TextBox86.Text) & ", '" & ComboBox1.SelectedValue & "', '" & ComboBox2.SelectedValue & "', " & Val(TextBox4.Text) & ", " & Val(TextBox5.Text) & ", " & Val(TextBox6.Text) & ", " & Val(TextBox8.Text) & ", " & IIf(TextBox1.Text = "", 0, TextBox1.Text.Replace(".", "").Replace(",", ".")) & ", " _
                & IIf(TextBox10.Text = "", 0, TextBox10.Text.Replace(",", ".")) & ", '" & rb5.Text & "', '" & rb.Text & "', '" & rb2.Text & "', '" & clasi_datos_generales & "', @medios_carga, @medios_descarga, '" & resultado & "', '" & revision_num & "', '" & resultado_2 & "', " & Val(IIf(TextBox3.Text = "", 0, TextBox3.Text) + 1) & ", '" & resultado_clas_envio & "', " & IIf(TextBox11.Text = "", 0, TextBox11.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox12.Text = "", 0, TextBox12.Text.Replace(",", ".")) & ", " & IIf(TextBox13.Text = "", 0, TextBox13.Text.Replace(",", ".")) & ", " & IIf(TextBox14.Text = "", 0, TextBox14.Text.Replace(",", ".")) & ", " & IIf(TextBox15.Text = "", 0, TextBox15.Text.Replace(",", ".")) & ", " & IIf(TextBox20.Text = "", 0, TextBox20.Text.Replace(",", ".")) & ", " & IIf(TextBox19.Text = "", 0, TextBox19.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox18.Text = "", 0, TextBox18.Text.Replace(",", ".")) & ", " & IIf(TextBox17.Text = "", 0, TextBox17.Text.Replace(",", ".")) & ", " & IIf(TextBox16.Text = "", 0, TextBox16.Text.Replace(",", ".")) & ", " & IIf(TextBox26.Text = "", 0, TextBox26.Text.Replace(",", ".")) & ", " & IIf(TextBox24.Text = "", 0, TextBox24.Text.Replace(",", ".")) & ", " & IIf(TextBox23.Text = "", 0, TextBox23.Text.Replace(",", ".")) & ", " & IIf(TextBox22.Text = "", 0, TextBox22.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox21.Text = "", 0, TextBox21.Text.Replace(",", ".")) & ", " & IIf(TextBox31.Text = "", 0, TextBox31.Text.Replace(",", ".")) & ", " & IIf(TextBox30.Text = "", 0, TextBox30.Text.Replace(",", ".")) & ", " & IIf(TextBox29.Text = "", 0, TextBox29.Text.Replace(",", ".")) & ", " & IIf(TextBox28.Text = "", 0, TextBox28.Text.Replace(",", ".")) & ", " & IIf(TextBox27.Text = "", 0, TextBox27.Text.Replace(",", ".")) & ", " & IIf(TextBox36.Text = "", 0, TextBox36.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox35.Text = "", 0, TextBox35.Text.Replace(",", ".")) & ", " & IIf(TextBox34.Text = "", 0, TextBox34.Text.Replace(",", ".")) & ", " & IIf(TextBox33.Text = "", 0, TextBox33.Text.Replace(",", ".")) & ", " & IIf(TextBox32.Text = "", 0, TextBox32.Text.Replace(",", ".")) & ", " & IIf(TextBox73.Text = "", 0, TextBox73.Text.Replace(",", ".")) & ", " & IIf(TextBox72.Text = "", 0, TextBox72.Text.Replace(",", ".")) & ", " & IIf(TextBox71.Text = "", 0, TextBox71.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox69.Text = "", 0, TextBox69.Text.Replace(",", ".")) & ", " & IIf(TextBox68.Text = "", 0, TextBox68.Text.Replace(",", ".")) & ", " & IIf(TextBox67.Text = "", 0, TextBox67.Text.Replace(",", ".")) & ", " & IIf(TextBox66.Text = "", 0, TextBox66.Text.Replace(",", ".")) & ", " & IIf(TextBox64.Text = "", 0, TextBox64.Text.Replace(",", ".")) & ", " & IIf(TextBox85.Text = "", 0, TextBox85.Text.Replace(",", ".")) & ", " & IIf(TextBox84.Text = "", 0, TextBox84.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox83.Text = "", 0, TextBox83.Text.Replace(",", ".")) & ", " & IIf(TextBox82.Text = "", 0, TextBox82.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox60.Text = "", 0, TextBox60.Text.Replace(",", ".")) & ", " & IIf(TextBox55.Text = "", 0, TextBox55.Text.Replace(",", ".")) & ", " & IIf(TextBox50.Text = "", 0, TextBox50.Text.Replace(",", ".")) & ", " & IIf(TextBox43.Text = "", 0, TextBox43.Text.Replace(",", ".")) & ", " & IIf(TextBox75.Text = "", 0, TextBox75.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox74.Text = "", 0, TextBox74.Text.Replace(",", ".")) & ", " & IIf(TextBox70.Text = "", 0, TextBox70.Text.Replace(",", ".")) & ", " & IIf(TextBox65.Text = "", 0, TextBox65.Text.Replace(",", ".")) & ", " & IIf(TextBox63.Text = "", 0, TextBox63.Text.Replace(",", ".")) & ", " & IIf(TextBox62.Text = "", 0, TextBox62.Text.Replace(",", ".")) & ", " & IIf(TextBox61.Text = "", 0, TextBox61.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox59.Text = "", 0, TextBox59.Text.Replace(",", ".")) & ", " & IIf(TextBox58.Text = "", 0, TextBox58.Text.Replace(",", ".")) & ", " & IIf(TextBox57.Text = "", 0, TextBox57.Text.Replace(",", ".")) & ", " & IIf(TextBox56.Text = "", 0, TextBox56.Text.Replace(",", ".")) & ", " & IIf(TextBox54.Text = "", 0, TextBox54.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox53.Text = "", 0, TextBox53.Text.Replace(",", ".")) & ", " & IIf(TextBox52.Text = "", 0, TextBox52.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox51.Text = "", 0, TextBox51.Text.Replace(",", ".")) & ", " & IIf(TextBox49.Text = "", 0, TextBox49.Text.Replace(",", ".")) & ", " _
                & IIf(TextBox79.Text = "", 0, TextBox79.Text.Replace(",", ".")) & ", " & IIf(TextBox78.Text = "", 0, TextBox78.Text.Replace(",", ".")) & ", " & IIf(TextBox77.Text = "", 0, TextBox77.Text.Replace(",", ".")) & ", " & IIf(TextBox76.Text = "", 0, TextBox76.Text.Replace(",", ".")) & ", @persona_destino)"

                    ' The loading and unloading boxes now hold the waiting row's values; an empty
                    ' one still becomes "Sin especificar".
                    Dim comando_bulto_espera As New MySqlCommand(instruciones_bulto_espera, cnx.conexion)
                    comando_bulto_espera.Parameters.AddWithValue("@medios_carga", IIf(TextBox9.Text = "", "Sin especificar", TextBox9.Text))
                    comando_bulto_espera.Parameters.AddWithValue("@medios_descarga", IIf(TextBox25.Text = "", "Sin especificar", TextBox25.Text))
                    comando_bulto_espera.Parameters.AddWithValue("@persona_destino", ComboBox3.Text)
                    comando_bulto_espera.ExecuteNonQuery()

                    ' The same four calls as after the first insert, in the same order.
                    coste_bultos(GroupBox3)
                    coste_bultos(GroupBox14)
                    coste_bultos(GroupBox6)
                    coste_bultos(GroupBox15)
                    If cnx.isOpen = False Then cnx.abrirConexion()

                    ' Recounting here keeps TextBox3 current, so a further "SI" row in this loop
                    ' gets the next orden_bulto.
                    Dim numero_bulto_consulta_2 As String = "SELECT orden_bulto, COUNT(orden_bulto)
FROM prts_bultos WHERE id_porte_cabecera=@p0"
                    lect = consultaParametros(numero_bulto_consulta_2, TextBox45.Text)

                    While lect.Read()
                        TextBox3.Text = CType(lect("COUNT(orden_bulto)"), String)
                    End While
                    lect.Close()

                    ' nuevobulto now holds this package's id, and the link below uses it.
                    Dim n_bulto_2 As String = "SELECT MAX(id_bulto)
FROM prts_bultos WHERE id_porte_cabecera=@p0"
                    lect = consultaParametros(n_bulto_2, TextBox45.Text)

                    While lect.Read()
                        nuevobulto = lect("MAX(id_bulto)")
                    End While
                    lect.Close()

                    ' Runs with nuevobulto pointing at the package just added for this waiting
                    ' row.
                    repartocostebulto()

                    extraer_bultos()

                    If cnx.isOpen = False Then
                        cnx.abrirConexion()
                    End If

                    Dim instruciones_bultos_espera_3 As String
                    Dim fecha_envio_espera_1 As Date
                    fecha_envio_espera_1 = DateTimePicker1.Value
                    ' Ties the waiting row to the package created for it, with the same date
                    ' handling as the "NO" branch.
                    instruciones_bultos_espera_3 = "UPDATE prts_bulto_espera SET id_bulto= " & nuevobulto & ", " & _
                        "fecha_envio= STR_TO_DATE('" & fecha_envio_espera_1.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) _
                        & "', '%d/%m/%Y') WHERE id_bulto_espera = " & id_bulto_espera
                    cnx.manipuladorDatos(instruciones_bultos_espera_3)

                End If

            Next
            lect.Close()
            ' The connection is closed here on success and in both Catch blocks on failure.
            ' Statements that ran before an exception are not undone: rows already inserted or
            ' updated stay in the database.
            cnx.cerrarConexion()

        Catch excepcion1 As MySqlException
            ' This Catch comes before the general one, so database errors are shown with the
            ' server's error number.
            MsgBox("Error numero " & excepcion1.Number & ": " & excepcion1.Message)
            cnx.cerrarConexion()
        Catch excepcion2 As Exception
            ' Covers the other runtime errors, such as an unchecked required radio or a First call
            ' with no Button to find.
            MsgBox("Error: " & excepcion2.Message)
            cnx.cerrarConexion()
        End Try

    End Sub

End Class
