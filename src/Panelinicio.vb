' Signs a user in against a directory server through autenticarLDAP. It then loads the user's
' permission slugs from MySQL and opens either the porte request form or the porte manager,
' passing the employee id and the permission list to it. After a successful sign-in the
' credentials are saved in application settings, with the password encrypted under the current
' Windows user's data protection scope; on load they are decrypted to prefill the fields.
' recuperar_permisos must run only after autenticarUsuarioLDAP succeeds, because it reads the id
' that call leaves on auth.
Imports MySqlConnector
Imports System.Security.Cryptography
Imports System.Text

Public Class Panelinicio
    ''' <summary>
    ''' Copied from the fields at the end of every button click, whatever the result, so after a
    ''' failed attempt contraseña holds the cleared, empty password text.
    ''' </summary>
    Public usuario, contraseña As String

    ''' <summary>
    ''' recuperar_permisos replaces this list on each successful sign-in, and the opened form
    ''' receives that same list object.
    ''' </summary>
    Public permisos As New ArrayList
    Dim auth = New autenticarLDAP
    Dim cnx As New Conexion
    Dim lect As MySqlDataReader

    Private Sub Panelinicio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.ChkUser = True Then
            email.Text = My.Settings.StrUser
        Else
            email.Text = ""
        End If

        If My.Settings.ChkPass = True Then
            ' If the stored value cannot be decrypted, DesprotegerContraseña returns it unchanged,
            ' so the field shows the stored text.
            password.Text = DesprotegerContraseña(My.Settings.StrPass)
        Else
            password.Text = ""
        End If

        ' Pressing Enter takes the request-form path, not the manager path.
        Me.AcceptButton = btn_autenticar
    End Sub

    Private Sub btn_autenticar_Click(sender As Object, e As EventArgs) Handles btn_autenticar.Click

        ' In VB, comparing a string with Nothing treats Nothing as an empty string, so both fields
        ' must be non-empty; And evaluates both sides.
        If email.Text <> Nothing And password.Text <> Nothing Then

            If Not email.Text.Contains("@") Then
                email.Text = email.Text + "@empresa.example"
            End If

            Dim resultado = auth.autenticarUsuarioLDAP("LDAP://", "mail.empresa.example", email.Text, password.Text)

            If resultado Then
                recuperar_permisos()
                Dim solicitud As New SolicitudPorteBasica
                solicitud._auth_id = auth.id_empleado_auth
                solicitud._permisos = permisos
                'guardar credenciales
                My.Settings.ChkUser = True
                My.Settings.StrUser = email.Text
                My.Settings.ChkPass = True
                My.Settings.StrPass = ProtegerContraseña(password.Text)
                My.Settings.Save()
                My.Settings.Reload()

                solicitud.Show()
                Me.Hide()
            Else
                password.Text = ""
                MsgBox("Error de autenticación, compruebe los datos.", MsgBoxStyle.Exclamation, Nothing)
            End If
        Else
            password.Text = ""
            MsgBox("Error de autenticación, compruebe que todos los campos estan rellenos.", MsgBoxStyle.Exclamation, Nothing)
        End If

        usuario = email.Text
        contraseña = password.Text
    End Sub

    Private Sub btn_gestor_Click(sender As Object, e As EventArgs) Handles btn_gestor.Click

        ' Unlike btn_autenticar, no domain is appended here, so the address must be typed in full.
        If email.Text <> Nothing And password.Text <> Nothing Then

            Dim resultado = auth.autenticarUsuarioLDAP("LDAP://", "mail.empresa.example", email.Text, password.Text)

            If resultado Then
                recuperar_permisos()

                If permisos.Contains("ver_gestiones") Then
                    ' Assigns VB's default form instance, so every successful opening reuses the
                    ' same FormPortes object.
                    Dim portes As FormPortes = FormPortes
                    portes._auth_id = auth.id_empleado_auth
                    portes._permisos = permisos
                    'guardar credenciales
                    My.Settings.ChkUser = True
                    My.Settings.StrUser = email.Text
                    My.Settings.ChkPass = True
                    My.Settings.StrPass = ProtegerContraseña(password.Text)
                    My.Settings.Save()
                    My.Settings.Reload()

                    portes.Show()
                    Me.Hide()
                Else
                    ' A user who is authenticated but lacks "ver_gestiones" has both fields
                    ' cleared, which also leaves usuario empty.
                    email.Text = ""
                    password.Text = ""
                    MsgBox("Usuario sin acceso a gestor de portes.", MsgBoxStyle.Exclamation, Nothing)
                End If
            Else
                password.Text = ""
                MsgBox("Error de autenticación, compruebe los datos.", MsgBoxStyle.Exclamation, Nothing)
            End If
        Else
            password.Text = ""
            MsgBox("Error de autenticación, compruebe que todos los campos estan rellenos.", MsgBoxStyle.Exclamation, Nothing)
        End If

        usuario = email.Text
        contraseña = password.Text
    End Sub

    Private Shared Function ProtegerContraseña(texto As String) As String
        ' A null input is encrypted as an empty string, and no extra entropy is used, so only the
        ' same Windows account can decrypt the value. Base64 lets the result be stored as a
        ' settings string.
        Dim datos As Byte() = Encoding.UTF8.GetBytes(If(texto, ""))
        Return Convert.ToBase64String(ProtectedData.Protect(datos, Nothing, DataProtectionScope.CurrentUser))
    End Function

    Private Shared Function DesprotegerContraseña(valor As String) As String
        If String.IsNullOrEmpty(valor) Then Return ""
        Try
            Dim datos As Byte() = ProtectedData.Unprotect(Convert.FromBase64String(valor), Nothing, DataProtectionScope.CurrentUser)
            Return Encoding.UTF8.GetString(datos)
        Catch ex As FormatException
            Return valor
        Catch ex As CryptographicException
            Return valor
        End Try
    End Function

    Private Sub recuperar_permisos()
        Dim consulta As String
        ' Val reads only the leading number, so "42abc" gives 42 and non-numeric text gives 0; the
        ' query then embeds a plain Long.
        Dim id_empleado As Long = CLng(Val(CStr(auth.id_empleado_auth)))

        ' Unions the permission ids granted to the user directly with those of the user's roles.
        ' UNION and GROUP BY leave one row per id, and the LEFT JOIN yields a null slug when an id
        ' has no row in permissions.
        consulta = "SELECT p.slug 
         FROM(SELECT p.permission_id
              FROM permission_user AS p
              WHERE p.user_id = " & id_empleado & " UNION
              SELECT pr.permission_id
              FROM permission_role AS pr
              WHERE pr.role_id IN (SELECT role_id FROM role_user WHERE user_id = " & id_empleado & ")) AS s
              LEFT JOIN permissions AS p On p.id = s.permission_id
              GROUP BY s.permission_id"

        lect = cnx.consulta(consulta)

        ' A fresh list replaces the old one, so a user with no permissions ends up with an empty
        ' list.
        permisos = New ArrayList

        While lect.Read()
            permisos.Add(lect.Item("slug"))
        End While

        lect.Close()
    End Sub

End Class
