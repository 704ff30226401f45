' Loads open matters and a route's origin and destination addresses from MySQL into shared tables
' and pre-selects the matching combo box entries, and shares out percentages among the group boxes
' inside GroupBox1. The three loaders use the shared connection cnx, opening it only if closed and
' closing it on success and in every catch path. Each reads the route id from TextBox86.
' contarasunt gives every box an equal share, sumarporcent keeps the entered shares within 99, and
' both write the remainder to TextBox2.
Imports MySqlConnector

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    ' **************************************
    ' Declaramos los objetos de acceso a DB
    ' **************************************
    ''' <summary>
    ''' Stacks the child group boxes of GroupBox1 top to bottom in collection order, keeping each
    ''' one's X position.
    ''' </summary>
    Private Sub ReordenarFiltros()
        Try
            Dim TopInicial As Integer = 20
            For Each ctrl As Control In GroupBox1.Controls
                Dim ctrlLeft As Integer = ctrl.Location.X
                If TypeOf ctrl Is GroupBox Then
                    ctrl.Location = New Point(ctrlLeft, TopInicial)
                    ' Boxes land at Y = 20, 20 + incr_posicion, 20 + 2 × incr_posicion and so on,
                    ' and posicion tracks the next free Y. If there are no group boxes, posicion
                    ' is left unchanged.
                    TopInicial = TopInicial + incr_posicion
                    posicion = TopInicial
                End If
            Next ctrl

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub
    Private Sub cargar_asuntos()
        Try
            If (cnx.isOpen = False) Then
                cnx.abrirConexion()
            End If
            'Cargamos lista de asuntos
            Dim query As String = "SELECT * from asuntos WHERE estado_asunto_libro <> 'Cerrado' AND estado_asunto_libro <> 'Terminado'"
            ' Fill adds rows to whatever tabla already holds. Nothing here clears it first, so
            ' calling this again can add the same matters a second time.
            Dim adaptador As New MySqlDataAdapter(query, cnx.conexion)
            adaptador.Fill(tabla)

            'ahora buscamos el asunto en cuestio: 
            Dim query2 As String = "SELECT a.asunto FROM asuntos AS a
LEFT JOIN prts_cabecera_portes as cp ON cp.id_asunto=a.id_asunto
LEFT JOIN prts_ruta AS r ON r.id_porte_cabecera=cp.id_propio
WHERE r.id_ruta= " & Val(TextBox86.Text) & " AND cp.revision_porte = @revision"

            ' TextBox86.Text <= id_ruta <= prts_ruta
            ' TextBox46.Text <= revision porte
            Dim comando As New MySqlCommand(query2, cnx.conexion)
            comando.Parameters.AddWithValue("@revision", TextBox46.Text)
            lect = comando.ExecuteReader()
            ' If several rows match, the last one read wins. If none match, asunto keeps whatever
            ' value it already held.
            While lect.Read()
                asunto = lect.Item("asunto")
            End While
            lect.Close()

            ComboBoxAsuntoDatosGenerales.Text = asunto


            cnx.cerrarConexion()
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub
    Private Sub cargar_origen()
        Try
            Dim query As String
            Dim adaptador As MySqlDataAdapter

            Dim origen As String

            If (cnx.isOpen = False) Then
                cnx.abrirConexion()
            End If
            'Cargamos lista de direcciones del ORIGEN
            query = "SELECT prts_er.id_direccionDelegacion, prts_de.nombre_direccion FROM prts_elementos_ruta AS prts_er
        LEFT JOIN prts_direcciones_envio AS prts_de ON prts_de.id_direccionDelegacion = prts_er.id_direccionDelegacion
        WHERE prts_er.id_ruta=" & Val(TextBox86.Text) & " and (prts_er.odp= 'Origen' OR prts_er.odp like 'punto%')"
            adaptador = New MySqlDataAdapter(query, cnx.conexion)

            adaptador.Fill(tabla1)

            ' Only the 'Origen' row is used to pick the entry shown in ComboBox1.
            Dim query2 As String = "SELECT prts_de.nombre_direccion FROM prts_elementos_ruta AS prts_er
        LEFT JOIN prts_direcciones_envio AS prts_de ON prts_de.id_direccionDelegacion = prts_er.id_direccionDelegacion
        WHERE prts_er.id_ruta= " & Val(TextBox86.Text) & " and prts_er.odp= 'Origen'"
            lect = cnx.consulta(query2)
            While lect.Read()
                origen = lect.Item("nombre_direccion")
            End While
            lect.Close()
            ' If no 'Origen' row exists, origen is still Nothing and the combo box text ends up
            ' empty.
            ComboBox1.Text = origen
            cnx.cerrarConexion()
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Sub cargar_destino()
        Try
            Dim query As String
            Dim adaptador As MySqlDataAdapter

            Dim destino As String

            If (cnx.isOpen = False) Then
                cnx.abrirConexion()
            End If
            'Cargamos lista de direcciones del DESTINO
            query = "SELECT prts_er.id_direccionDelegacion, prts_de.nombre_direccion FROM prts_elementos_ruta AS prts_er
        LEFT JOIN prts_direcciones_envio AS prts_de ON prts_de.id_direccionDelegacion = prts_er.id_direccionDelegacion
        WHERE prts_er.id_ruta=" & Val(TextBox86.Text) & " and (prts_er.odp= 'Destino' OR prts_er.odp like 'punto%')"
            adaptador = New MySqlDataAdapter(query, cnx.conexion)

            adaptador.Fill(tabla2)


            Dim query2 As String = "SELECT prts_de.nombre_direccion FROM prts_elementos_ruta AS prts_er
        LEFT JOIN prts_direcciones_envio AS prts_de ON prts_de.id_direccionDelegacion = prts_er.id_direccionDelegacion
        WHERE prts_er.id_ruta= " & Val(TextBox86.Text) & " and prts_er.odp= 'Destino'"
            lect = cnx.consulta(query2)
            While lect.Read()

                destino = lect.Item("nombre_direccion")

            End While
            lect.Close()
            ' If no 'Destino' row exists, destino is still Nothing and ComboBox2 text ends up
            ' empty.
            ComboBox2.Text = destino


            cnx.cerrarConexion()
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Sub sumarporcent(sender As Object, e As EventArgs)
        Try


            Dim porcentaje As Integer = 0
            For Each cont As Control In GroupBox1.Controls
                Dim porcent As Integer = 0
                Dim cajaPorcent As Control = Nothing
                If TypeOf cont Is GroupBox Then
                    ' Inside each group box, the last TextBox found other than TextBox2 supplies
                    ' the share. That box is also the one corrected when the total overflows.
                    For Each cont2 As Control In cont.Controls
                        If TypeOf cont2 Is TextBox Then
                            If cont2.Name <> "TextBox2" Then
                                porcent = Val(cont2.Text)
                                cajaPorcent = cont2
                                ' A value over 99 counts as 0, and the 0 is written to the sender
                                ' rather than to the box that was read.
                                If porcent > 99 Then
                                    porcent = 0
                                    sender.text = porcent
                                End If
                            End If
                        End If
                    Next cont2
                    ' Keeps the running total at 99 or less. For example, with 60 and then 50, the
                    ' second share becomes 99 - 60 = 39, the box shows 39, the total is 99 and
                    ' TextBox2 shows 1.
                    If porcentaje + porcent > 99 Then
                        porcent = Val(99 - porcentaje)
                        cajaPorcent.Text = porcent
                    End If
                    porcentaje = porcentaje + porcent
                End If
            Next cont
            TextBox2.Text = 100 - porcentaje
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub contarasunt()
        Try
            ' This counts every control in GroupBox1, group box or not, and the string is
            ' converted back to a number in the arithmetic below.
            Dim nasuntos As String = GroupBox1.Controls.Count
            Dim porcentaje As Integer = 0
            For Each cont As Control In GroupBox1.Controls
                Dim porcent As Integer = 0
                If TypeOf cont Is GroupBox Then
                    For Each cont2 As Control In cont.Controls
                        If TypeOf cont2 Is TextBox Then
                            If cont2.Name <> "TextBox2" Then
                                ' Each share is the whole part of 100 / count. For example, with 3
                                ' controls each box gets 33.
                                porcent = Int(100 / nasuntos)
                                cont2.Text = porcent
                            End If
                        End If
                    Next cont2
                End If
                ' This line runs for every control, so only the last one counts. With 3 controls
                ' and a group box last, it gives 100 - 33 × 2 = 34. If the last control is not a
                ' group box, porcent is 0 and it gives 100.
                porcentaje = 100 - (porcent * (nasuntos - 1))
            Next cont
            TextBox2.Text = porcentaje
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub
End Class
