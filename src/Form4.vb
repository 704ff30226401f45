' Edits a shipping address before saving it. The public fields are filled in from outside the
' form. Load spreads the comma-separated direccionrt over four text boxes and fills the delegation
' list. Button1 then inserts a row into prts_direcciones_envio under nombrert, but only when no
' row with that name exists yet. Every value passes through escapar before it is pasted into the
' SQL text.
Imports MySqlConnector
Public Class Form4
    Dim cnx As New Conexion
    Dim lect As MySqlDataReader
    Public nombrert As String
    Public localidadrt As String
    Public provinciart As String
    Public cpostalrt As String
    Public paisrt As String
    Public id_delegacionrt As String
    Public direccionrt As String
    Public tiport As String

    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cadena As String = direccionrt

        Dim delimitador As String = ","
        ' Split keeps surrounding spaces and drops pieces past the fourth: "Mayor, 5,B,2,X" gives
        ' "Mayor", " 5", "B" and "2", and X is shown nowhere.
        Dim cadenas As String() = cadena.Split(delimitador)
        If cadenas.Count = 1 Then
            TextBox1.Text = cadenas(0)
        ElseIf cadenas.Count = 2 Then
            TextBox1.Text = cadenas(0)
            TextBox2.Text = cadenas(1)
        ElseIf cadenas.Count = 3 Then
            TextBox1.Text = cadenas(0)
            TextBox2.Text = cadenas(1)
            TextBox3.Text = cadenas(2)
        ElseIf cadenas.Count > 3 Then
            TextBox1.Text = cadenas(0)
            TextBox2.Text = cadenas(1)
            TextBox3.Text = cadenas(2)
            TextBox4.Text = cadenas(3)
        End If

        ' The list has to be bound before SelectedValue is set. Val turns a value that starts with
        ' digits into its leading number, so "12abc" selects 12, and an empty id gives 0.
        cargardelegacion()
        ComboBox1.SelectedValue = CInt(Val(id_delegacionrt))

    End Sub
    Private Sub cargardelegacion()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If
        Dim dt As New DataTable
        Dim consulta As String
        consulta = "SELECT * from delegaciones"
        Dim da As New MySqlDataAdapter(consulta, cnx.conexion)
        da.Fill(dt)
        ComboBox1.DataSource = dt
        ComboBox1.DisplayMember = "delegacion"
        ComboBox1.ValueMember = "id_delegacion"
        cnx.cerrarConexion()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not ComboBox1.Text = "" Then
            ' This checks the id passed in, not the combo; the combo's choice overwrites it on the
            ' next line.
            If id_delegacionrt = "" Then
                MsgBox("Introduce codigo de delegación")
            Else
                id_delegacionrt = ComboBox1.SelectedValue
                If cnx.isOpen() = False Then
                    cnx.abrirConexion()
                End If
                Dim calle As String = TextBox1.Text
                Dim numero As String = TextBox2.Text
                Dim escalera As String = TextBox3.Text
                Dim puerta As String = TextBox4.Text
                Dim nombre_desalida As String = Nothing

                ''''Compruebo que esa direccion todabia no exista /////////////////////////////////////////////////////////////////
                Dim consulta As String = "SELECT nombre_direccion
            FROM
            prts_direcciones_envio
            WHERE
            nombre_direccion= '" & escapar(nombrert) & "'"
                lect = cnx.consulta(consulta)
                ' If no row matches, nombre_desalida stays Nothing and the insert runs; if the
                ' name already exists, the click does nothing and the form stays open.
                While lect.Read
                    nombre_desalida = lect("nombre_direccion")
                End While
                lect.Close()
                If IsNothing(nombre_desalida) Then

                    Dim enviar As String = "INSERT INTO prts_direcciones_envio (nombre_direccion,id_delegacion, calle, numero, escalera, puerta, localidad, provincia, cod_postal, pais, tipo) VALUES('" & escapar(nombrert) & "', '" & escapar(id_delegacionrt) & "', '" & escapar(calle) & "', '" & escapar(numero) & "', '" & escapar(escalera) & "', '" & escapar(puerta) & "', '" & escapar(localidadrt) & "', '" & escapar(provinciart) & "', '" & escapar(cpostalrt) & "', '" & escapar(paisrt) & "', '" & escapar(tiport) & "')"

                    cnx.manipuladorDatos(enviar)
                    cnx.cerrarConexion()
                    Me.Close()
                End If
            End If

        End If

    End Sub

    Private Function escapar(valor As String) As String
        ' Nothing becomes an empty string, so fields left unset are stored as ''. EscapeString
        ' escapes quote characters so that a value such as O'Neil stays inside its single-quoted
        ' literal.
        If valor Is Nothing Then
            Return ""
        End If
        Return MySqlHelper.EscapeString(valor)
    End Function
End Class
