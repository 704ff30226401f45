' Panelinicio: requester and manager logins against the local directory and database.
Public Class LoginTests
    Implements IDisposable

    ''' <summary>
    ''' CerrarTodo disposes the windows and clears the default instances, so each test's Login gets
    ''' a new Panelinicio.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
    End Sub

    <Fact>
    Public Sub Solicitante_entra_en_solicitudes()
        Dim p = Login()
        ' A name without a domain is accepted here, and the window then holds the full address as
        ' the user.
        p.email.Text = "solicitante"
        p.password.Text = "Solicitante1"
        Using d As New Dialogos
            p.btn_autenticar.PerformClick()
        End Using
        Dim s = Abierto(Of WindowsApp3.SolicitudPorteBasica)()
        Assert.NotNull(s)
        Assert.Equal("1001", s._auth_id)
        ' After a successful login the login window is hidden.
        Assert.False(p.Visible)
        Assert.Equal("solicitante@empresa.example", p.usuario)
        Assert.Equal("solicitante@empresa.example", WindowsApp3.My.MySettings.Default.StrUser)
        ' The password is remembered protected, and the next start shows it again.
        Assert.NotEqual("Solicitante1", WindowsApp3.My.MySettings.Default.StrPass)
        ' Disposing every window and reloading the settings mimics a fresh start, so the new
        ' window must fill in the password from the saved settings.
        CerrarTodo()
        WindowsApp3.My.MySettings.Default.Reload()
        Assert.Equal("Solicitante1", Login().password.Text)
    End Sub

    <Fact>
    Public Sub Gestor_entra_en_el_gestor_de_portes()
        Dim p = Login()
        p.email.Text = "gestor@empresa.example"
        p.password.Text = "Gestor1"
        Using d As New Dialogos
            p.btn_gestor.PerformClick()
        End Using
        Dim g = Abierto(Of WindowsApp3.FormPortes)()
        ' The window opened is the project's default FormPortes instance, the one CerrarTodo later
        ' clears.
        Assert.Same(WindowsApp3.My.MyProject.Forms.FormPortes, g)
        Assert.Equal("1002", g._auth_id)
        ' _permisos is compared entry by entry as text.
        Assert.Contains("ver_gestiones", g._permisos.Cast(Of Object).Select(Function(x) CStr(x)))
    End Sub

    <Fact>
    Public Sub Sin_ver_gestiones_no_entra_en_el_gestor()
        Dim p = Login()
        ' A name without its domain is refused with a message at this button.
        p.email.Text = "gestor"
        p.password.Text = "Gestor1"
        Using d As New Dialogos
            p.btn_gestor.PerformClick()
            Assert.Equal({"Error de autenticación, compruebe los datos."}, d.Textos)
        End Using
        ' This requester passes the directory but lacks ver_gestiones, so the second message
        ' appears.
        p.email.Text = "solicitante@empresa.example"
        p.password.Text = "Solicitante1"
        Using d As New Dialogos
            p.btn_gestor.PerformClick()
            Assert.Equal({"Usuario sin acceso a gestor de portes."}, d.Textos)
        End Using
        Assert.Null(Abierto(Of WindowsApp3.FormPortes)())
        ' After a refusal both fields are cleared.
        Assert.Equal("", p.email.Text)
        Assert.Equal("", p.password.Text)
        ' A later login in the same window goes through.
        Assert.NotNull(Gestor())
    End Sub

    ''' <summary>
    ''' Three refusals: a wrong password, an unknown address, and an empty password, which gets its
    ''' own message.
    ''' </summary>
    <Theory>
    <InlineData("solicitante", "mala", "Error de autenticación, compruebe los datos.")>
    <InlineData("alguien@otra.example", "Solicitante1", "Error de autenticación, compruebe los datos.")>
    <InlineData("solicitante", "", "Error de autenticación, compruebe que todos los campos estan rellenos.")>
    Public Sub Rechazos(usuario As String, clave As String, mensaje As String)
        Dim p = Login()
        p.email.Text = usuario
        p.password.Text = clave
        Using d As New Dialogos
            p.btn_autenticar.PerformClick()
            Assert.Equal({mensaje}, d.Textos)
        End Using
        ' A refused login keeps the window visible and opens no requests form.
        Assert.True(p.Visible)
        Assert.Null(Abierto(Of WindowsApp3.SolicitudPorteBasica)())
    End Sub

    ' An employee marked inactive is refused though the directory accepts the password.
    <Fact>
    Public Sub Empleado_inactivo_no_entra()
        ' Employee 5043 is switched off before the login and back on in Finally, so a failed
        ' assertion still leaves the shared database as other tests expect.
        Consulta("UPDATE empleados SET is_activo_doraemon = 0 WHERE cod_empleado = 5043")
        Try
            Dim p = Login()
            p.email.Text = "usuario5043"
            p.password.Text = "Usuario5043"
            Using d As New Dialogos
                p.btn_autenticar.PerformClick()
                Assert.Equal({"Error de autenticación, compruebe los datos."}, d.Textos)
            End Using
            Assert.Null(Abierto(Of WindowsApp3.SolicitudPorteBasica)())
        Finally
            Consulta("UPDATE empleados SET is_activo_doraemon = 1 WHERE cod_empleado = 5043")
        End Try
    End Sub
End Class
