' Logs a user in by binding to LDAP with a DN built from the email's domain. It then looks the
' employee up in the database, keeps their cod_empleado and refuses inactive ones. Any failure,
' from a missing password to a database error, yields False.
Imports System
Imports System.IO
Imports System.DirectoryServices

Public Class autenticarLDAP
    Dim cnx As New Conexion()
    Dim lect As MySqlConnector.MySqlDataReader
    Public validado As Boolean = False
    ''Propiedades LDAP
    Public id_empleado_auth As Integer

    Public Function autenticarUsuarioLDAP(path As String, dominio As String, email As String, contrasena As String) As Boolean
        Dim usuario As String
        If String.IsNullOrEmpty(contrasena) Then
            Return False
        End If
        If Not email.Contains("@") Then
            Return False
        End If
        If email.Split("@")(1) = "empresa.example" Then
            usuario = "uid=" & email.Split("@")(0) & ",ou=people,dc=empresa,dc=example"
        ElseIf email.Split("@")(1) = "empresa-pt.example" Then
            usuario = "uid=" & email.Split("@")(0) & ",ou=people,dc=empresa-pt,dc=example"
        Else
            Return False
        End If
        Dim entrada As DirectoryEntry = New DirectoryEntry(("LDAP://" + dominio),
        usuario, contrasena, AuthenticationTypes.None)
        Try
            ' RefreshCache forces the bind (under Mono too, where NativeObject always throws), so
            ' wrong credentials throw and end up in the Catch.
            entrada.RefreshCache()
            ' validado stays True even when the active check below refuses the user.
            Me.validado = True
            Dim is_empleado_activo As Integer = 0
            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            lect = cnx.consulta("SELECT cod_empleado, IFNULL(is_activo_doraemon, 0) AS is_activo_doraemon FROM empleados WHERE email = '" + MySqlConnector.MySqlHelper.EscapeString(email) + "'")
            ' With several matching rows, the last one read wins.
            While lect.Read
                id_empleado_auth = Integer.Parse((lect("cod_empleado")))
                is_empleado_activo = Integer.Parse(lect("is_activo_doraemon"))
            End While
            lect.Close()
            cnx.cerrarConexion()
            ' An employee who is not active, or has no row, is refused.
            If is_empleado_activo = 0 Then Return False
        Catch ex As Exception
            Return False
        Finally
            ' This runs on every exit from the Try, including the early Return False.
            entrada.Dispose()
        End Try
        Return True
    End Function

End Class
