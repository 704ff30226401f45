' Holds one MySQL connection per instance, opened in the constructor, and builds every command
' through montadorSentencia, so reads, updates and the id lookup share that connection and
' whatever transaction is in mytrans. A failed open shows a message box instead of throwing, so
' later calls can find the connection closed; callers check isOpen and reopen with abrirConexion.
Imports System
Imports MySqlConnector
Imports System.Data

Public Class Conexion
    Public conexion As New MySqlConnection With {.ConnectionString = "server=" & My.Settings.Servidor & ";port=23306;user id=app_user;password=<password>;database=intranet;SslMode = Required"}

    Public conectionString As String = conexion.ConnectionString
    ''' <summary>
    ''' Copied onto each command that montadorSentencia builds; while it is Nothing, commands run
    ''' outside any transaction.
    ''' </summary>
    Public mytrans As MySqlTransaction
    Private db As String = "Produccion"

    Public Sub New()
        Try
            conexion.Open()
        Catch ex As MySqlException
            MessageBox.Show("Error de Conexión a la Base de Datos: " + ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The returned reader keeps the connection busy until the caller closes it, and no other
    ''' command can run on it meanwhile.
    ''' </summary>
    Public Function consulta(ByVal sentenciaSql As String) As MySqlDataReader
        Dim stmt As MySqlCommand = montadorSentencia(sentenciaSql)
        Dim reader As MySqlDataReader = stmt.ExecuteReader()
        Return reader
    End Function

    Public Function manipuladorDatos(ByVal sentenciaSql As String) As Integer
        Dim intt As Integer = montadorSentencia(sentenciaSql).ExecuteNonQuery()
        Return intt
    End Function

    Private Function montadorSentencia(ByVal sentenciaSql As String) As MySqlCommand
        Dim stmt As New MySqlCommand
        stmt.CommandText = sentenciaSql
        stmt.CommandType = CommandType.Text
        stmt.Connection = conexion
        stmt.Transaction = mytrans
        Return stmt
    End Function

    ''' <summary>
    ''' Reads the table's next AUTO_INCREMENT value for the intranet schema from information_schema
    ''' and subtracts one, so 58 gives 57; with no matching table, id stays 0.
    ''' </summary>
    Public Function ultimo_id(ByVal tabla As String) As Long
        Dim id As Long
        Dim rdr As MySqlDataReader
        Dim stmt As MySqlCommand = montadorSentencia("select auto_increment from information_schema.tables where TABLE_SCHEMA='intranet' and TABLE_NAME=@tabla")
        stmt.Parameters.AddWithValue("@tabla", tabla)
        rdr = stmt.ExecuteReader()
        Try
            While rdr.Read()
                id = Long.Parse(rdr.Item("auto_increment")) - 1
                Exit While
            End While
        Finally
            rdr.Close()
        End Try
        Return id
    End Function

    Public Sub cerrarConexion()
        conexion.Close()
    End Sub
    Public Sub abrirConexion()
        conexion.Open()
    End Sub
    Public Function isOpen() As Boolean
        If conexion.State = ConnectionState.Open Then
            Return (True)
        Else
            Return (False)
        End If
    End Function
End Class
