' EstablecerRuta (the route editor) opened from the manager for an open shipment with no route yet.
Imports System.Reflection

''' <summary>
''' Each test builds a shipment with GestorTests.NuevoPorte, loads it in the manager and opens the
''' route editor with Button8. Only the first test deletes the route first.
''' </summary>
Public Class RutaTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
    End Sub

    Private Shared Sub Elegir(r As WindowsApp3.EstablecerRuta, direccion As Integer, contacto As Integer)
        ' The list's first address (1) can be chosen: the form opens with no row selected.
        r.ComboBox1.SelectedValue = direccion
        ' Both lists are set by id through SelectedValue, address first and then contact.
        r.ComboBox2.SelectedValue = contacto
    End Sub

    <Fact>
    Public Sub Generar_ruta_con_origen_destino_e_intermedio()
        Dim id = GestorTests.NuevoPorte(1)
        ' NuevoPorte always writes a route, so it is deleted here.
        Consulta("DELETE FROM prts_ruta WHERE id_porte_cabecera = @p0", id)
        ' A waiting package uses the same address pair as the new route, 1 to 2, so the editor
        ' should list it. Its id comes back through LAST_INSERT_ID.
        Dim espera = Consulta("INSERT INTO prts_bulto_espera (origen, destino, persona_contacto_origen, fecha_entrega) VALUES (1, 2, 1001, CURDATE() + INTERVAL 9 DAY); SELECT LAST_INSERT_ID()")
        Dim g = GestorTests.Cargado(id)
        g.Button8.PerformClick()
        Dim r = Abierto(Of WindowsApp3.EstablecerRuta)()
        Assert.False(r.Button2.Enabled)

        Elegir(r, 1, 1003)
        ' Button7 takes the chosen address and contact as origin, and Button6 takes them as
        ' destination.
        r.Button7.PerformClick()
        Elegir(r, 2, 1004)
        r.Button6.PerformClick()
        Assert.Contains(r.DataGridView1.Rows.Cast(Of DataGridViewRow), Function(f) CStr(f.Cells(3).Value) = CStr(espera))
        ' Other tests' waiting packages may share this pair, so at least one is required.
        Assert.True(Val(r.TextBox5.Text) >= 1)
        ' Setting the origin again lists the waiting packages once, not twice.
        Dim cuantos = r.TextBox5.Text
        ' Clearing and retyping the origin runs the lookup again, and the count must stay the
        ' same.
        r.TextBox1.Text = "" : r.TextBox1.Text = "Delegación Madrid"
        Assert.Equal(cuantos, r.TextBox5.Text)

        ' Almacén Sevilla is added to the addresses and dragged into the intermediate points.
        Elegir(r, 3, 1003)
        ' Button3 adds address 3 to the draggable addresses. The three fields then stand in for
        ' the drag start, and the drop into GroupBox3 creates the intermediate point's date and
        ' time boxes.
        r.Button3.PerformClick()
        Dim campo = Function(n As String) GetType(WindowsApp3.EstablecerRuta).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance)
        campo("nombre_check_arrastrado").SetValue(r, "Almacén Sevilla")
        campo("persona_arrastrada").SetValue(r, "-1003")
        campo("groupbox_origen").SetValue(r, "GroupBox4")
        GestorTests.Lanzar(r.GroupBox3, "OnDragDrop", New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
        ' Names starting with xtextbox do not start with textbox, so each Single picks one box:
        ' the date here, the time next.
        r.GroupBox3.Controls.OfType(Of TextBox).Single(Function(t) t.Name.StartsWith("textbox")).Text = "20/12/2030"
        r.GroupBox3.Controls.OfType(Of TextBox).Single(Function(t) t.Name.StartsWith("xtextbox")).Text = "10:00"
        r.RadioButton2.Checked = True

        Using d As New Dialogos With {.Respuesta = DialogResult.Yes}
            r.Button2.PerformClick()
        End Using
        Dim ruta = Consulta("SELECT id_ruta FROM prts_datos_porte WHERE id_porte_cabecera = @p0", id)
        ' The new route's id shows in TextBox7, and the stored transport is the chosen radio
        ' button's text.
        Assert.Equal(CStr(ruta), r.TextBox7.Text)
        Assert.Equal(r.RadioButton2.Text, Consulta("SELECT transporte FROM prts_datos_porte WHERE id_porte_cabecera = @p0", id))
        ' Made by the manager who is logged in.
        Assert.Equal(1002, Consulta("SELECT Creado_por FROM prts_ruta WHERE id_ruta = @p0", ruta))
        Assert.Equal("1 1003", Consulta("SELECT CONCAT(id_direccionDelegacion, ' ', Persona_contacto) FROM prts_elementos_ruta WHERE id_ruta = @p0 AND odp = 'Origen'", ruta))
        Assert.Equal("2 1004", Consulta("SELECT CONCAT(id_direccionDelegacion, ' ', Persona_contacto) FROM prts_elementos_ruta WHERE id_ruta = @p0 AND odp = 'Destino'", ruta))
        ' The date typed as 20/12/2030 is stored as 2030-12-20, together with the 10:00 slot.
        Assert.Equal("3 1003 2030-12-20 10:00", Consulta("SELECT CONCAT_WS(' ', id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario) FROM prts_elementos_ruta WHERE id_ruta = @p0 AND odp = 'Puntos Intermedios1'", ruta))
        ' Saving also opened the waiting-package form with the new route and the destination's
        ' name.
        Dim b = Abierto(Of WindowsApp3.Bulto_en_Espera)()
        Assert.Equal(CStr(ruta), CStr(b.rutabl_es))
        Assert.Equal("Delegación Coruña", b.destinobl_es)
        ' Closing the editor writes the new route id back into the manager's TextBox11.
        r.Close()
        Assert.Equal(CStr(ruta), g.TextBox11.Text)
    End Sub

    Private Shared Function Editor() As WindowsApp3.EstablecerRuta
        Dim g = GestorTests.Cargado(GestorTests.NuevoPorte(1))
        g.Button8.PerformClick()
        Return Abierto(Of WindowsApp3.EstablecerRuta)()
    End Function

    <Fact>
    Public Sub Crear_direccion_con_Form4()
        Dim r = Editor()
        Dim nombre = "Dirección " & Guid.NewGuid().ToString("N").Substring(0, 10)
        ' The type Cliente is chosen with address 5 selected, then a new name is typed. TextBox12
        ' holds street, number, staircase and door separated by commas.
        r.ComboBox9.Text = "Cliente"
        Elegir(r, 5, 1003)
        r.ComboBox1.Text = nombre
        r.TextBox12.Text = "Calle Nueva,12,B,3"
        ' Button1 opens Form4 with the four parts split into its boxes.
        r.Button1.PerformClick()
        Dim f = Abierto(Of WindowsApp3.Form4)()
        Assert.Equal("Calle Nueva 12 B 3", String.Join(" ", f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text))
        Assert.Equal(1, CInt(f.ComboBox1.SelectedValue))
        Using d As New Dialogos
            f.Button1.PerformClick()
        End Using
        ' Saving hides Form4. The stored row takes delegation 1 from Form4's ComboBox1 and the
        ' type Cliente.
        Assert.False(f.Visible)
        Assert.Equal("1 Calle Nueva 12 B 3 Las Palmas de Gran Canaria Cliente", Consulta("SELECT CONCAT_WS(' ', id_delegacion, calle, numero, escalera, puerta, localidad, tipo) FROM prts_direcciones_envio WHERE nombre_direccion = @p0", nombre))
    End Sub

    <Fact>
    Public Sub Contacto_externo_mostrado_y_nuevo()
        Dim r = Editor()
        ' The company's own addresses are of the type the requests form stores; an employee contact shows their phone and e-mail.
        r.ComboBox9.Text = "Solvirel"
        ' The address list for this type must hold exactly the stored rows of that type, in id
        ' order.
        Assert.Equal(CStr(Consulta("SELECT GROUP_CONCAT(id_direccionDelegacion ORDER BY id_direccionDelegacion) FROM prts_direcciones_envio WHERE tipo = 'Solvirel'")), String.Join(",", CType(r.ComboBox1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(f) f("id_direccionDelegacion"))))
        Elegir(r, 3, 1003)
        ' Leaving the contact box fills in its phone and e-mail.
        GestorTests.Lanzar(r.ComboBox2, "OnLostFocus", EventArgs.Empty)
        Assert.Equal("600100105 laura.martin@empresa.example", r.TextBox17.Text & " " & r.TextBox6.Text)
        r.ComboBox9.Text = "Cliente"
        Elegir(r, 5, 1003)
        ' CheckBox1 switches the contact list to external contacts, which are picked by id.
        r.CheckBox1.Checked = True
        r.ComboBox2.SelectedValue = 1000002
        GestorTests.Lanzar(r.ComboBox2, "OnLostFocus", EventArgs.Empty)
        Assert.Equal("928000002 elena@cliente.example", r.TextBox17.Text & " " & r.TextBox6.Text)

        Dim nombre = "Contacto " & Guid.NewGuid().ToString("N").Substring(0, 10)
        r.ComboBox2.Text = nombre
        r.TextBox17.Text = "928111222"
        r.TextBox6.Text = "nuevo@cliente.example"
        Using d As New Dialogos
            ' Button5 saves the typed name, phone and e-mail as an external contact tied to
            ' address 5, the selected one.
            r.Button5.PerformClick()
        End Using
        Assert.Equal("928111222 nuevo@cliente.example 5", Consulta("SELECT CONCAT_WS(' ', telefono, email, id_direccionDelegacion) FROM prts_contactos_externos WHERE nombre_completo = @p0", nombre))
    End Sub
End Class
