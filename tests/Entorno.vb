' Test helpers: the forms the program opens, its modal message boxes (closed and recorded
' while a handler waits on them), the local database and the mail stand-in's folder.
Imports System.IO
Imports System.Reflection
Imports MySqlConnector

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Dialogos
    Implements IDisposable
    Public ReadOnly Textos As New List(Of String)
    Public Respuesta As DialogResult = DialogResult.OK
    Private WithEvents reloj As New Timer With {.Interval = 50}

    Public Sub New()
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.GetType().Assembly Is GetType(Form).Assembly Then
                Dim campo As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                ' Mono's file dialog answers OK only through its own "Open" button.
                If Respuesta = DialogResult.OK AndAlso f.Text = "Open" Then
                    f.AcceptButton.PerformClick()
                Else
                    f.DialogResult = Respuesta
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class

Public Module Entorno
    Public ReadOnly CarpetaCorreo As String = Path.Combine(If(Environment.GetEnvironmentVariable("WINDOWSAPP3_RUN"), "/var/tmp/windowsapp3"), "correo")

    ' The server setting points the program at this machine. Mono's test host reads no
    ' App.config for it, so it is set each time the settings are (re)loaded.
    Sub New()
        AddHandler WindowsApp3.My.MySettings.Default.SettingsLoaded, Sub(s, e) s("Servidor") = "127.0.0.1"
        WindowsApp3.My.MySettings.Default.Reload()
        If WindowsApp3.My.MySettings.Default.Servidor <> "127.0.0.1" Then Throw New InvalidOperationException("Servidor")
    End Sub

    ' The program's login window (its default instance, as the program starts it), shown.
    Public Function Login() As WindowsApp3.Panelinicio
        Dim p As WindowsApp3.Panelinicio = WindowsApp3.My.MyProject.Forms.Panelinicio
        p.Show()
        Return p
    End Function

    ' A login through the window's own buttons: the requests form, or the shipment manager.
    Public Function Entrar(usuario As String, clave As String) As WindowsApp3.SolicitudPorteBasica
        Dim p = Login()
        p.email.Text = usuario
        p.password.Text = clave
        Using d As New Dialogos
            p.btn_autenticar.PerformClick()
        End Using
        Return Abierto(Of WindowsApp3.SolicitudPorteBasica)()
    End Function

    Public Function Gestor() As WindowsApp3.FormPortes
        Dim p = Login()
        p.email.Text = "gestor@empresa.example"
        p.password.Text = "Gestor1"
        Using d As New Dialogos
            p.btn_gestor.PerformClick()
        End Using
        Return Abierto(Of WindowsApp3.FormPortes)()
    End Function

    Public Function Abierto(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ' Closes every window the test opened, without running the forms' own closing handlers.
    Public Sub CerrarTodo()
        Dim formularios As Object = WindowsApp3.My.MyProject.Forms
        Dim abiertos As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        For Each campo As FieldInfo In formularios.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim f As Form = TryCast(campo.GetValue(formularios), Form)
            If f IsNot Nothing AndAlso Not abiertos.Contains(f) Then abiertos.Add(f)
        Next
        For Each f As Form In abiertos
            CerrarConexiones(f, 2)
            f.Dispose()
        Next
        For Each p As PropertyInfo In formularios.GetType().GetProperties()
            If GetType(Form).IsAssignableFrom(p.PropertyType) Then p.SetValue(formularios, Nothing)
        Next
        Application.DoEvents()
    End Sub

    ' The program's forms open their connections and never close them; closed here, they go back
    ' to the pool instead of filling it over a long test run.
    Private Sub CerrarConexiones(objeto As Object, nivel As Integer)
        Dim tipo As Type = objeto.GetType()
        Do While tipo IsNot Nothing AndAlso tipo.Assembly Is GetType(WindowsApp3.Conexion).Assembly
            For Each campo As FieldInfo In tipo.GetFields(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                Dim valor As Object = campo.GetValue(objeto)
                If TypeOf valor Is WindowsApp3.Conexion Then
                    CType(valor, WindowsApp3.Conexion).conexion.Close()
                ElseIf TypeOf valor Is MySqlConnection Then
                    CType(valor, MySqlConnection).Close()
                ElseIf nivel > 0 AndAlso valor IsNot Nothing AndAlso Not TypeOf valor Is Control AndAlso valor.GetType().Assembly Is tipo.Assembly Then
                    CerrarConexiones(valor, nivel - 1)
                End If
            Next
            tipo = tipo.BaseType
        Loop
    End Sub

    Public Function Consulta(sql As String, ParamArray valores() As Object) As Object
        Using cn As New MySqlConnection("server=127.0.0.1;port=23306;user id=app_user;password=<password>;database=intranet;SslMode=Required")
            cn.Open()
            Dim cmd As New MySqlCommand(sql, cn)
            For i As Integer = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function CorreosNuevos(antes As Integer) As String()
        Return Directory.GetFiles(CarpetaCorreo, "*.eml").OrderBy(Function(f) f).Skip(antes).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    Public Function CuantosCorreos() As Integer
        Return If(Directory.Exists(CarpetaCorreo), Directory.GetFiles(CarpetaCorreo, "*.eml").Length, 0)
    End Function
End Module
