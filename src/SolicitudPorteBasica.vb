' Keeps the form's working state (DataTables, lists, hash tables, two Conexion objects, and a
' position with its step) and builds the form through InitializeComponent, releasing the designer
' container on disposal.
Imports System.ComponentModel
Imports System.Net.Mail
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Public destinatarios_SolPBas As New ArrayList
    ''' <summary>
    ''' Each name in a Dim list with As New gets its own DataTable, so no two tables share rows.
    ''' </summary>
    Dim tabla_01, tabla_02, tabla_03, tabla_04, tabla_05, tabla_06, tabla_07, tabla_08, tabla_09, tabla_10, tabla_11, tabla_12, tabla_13 As New DataTable, tabla_14, tabla_15, tabla_16, tabla_17, tabla_18, tabla_19, tabla_20, tabla_21 As New DataTable, tabla_filtro_portes As New DataTable
    Dim posicion As Integer = 75, incr_posicion As Integer = 40
    Dim cnx As New Conexion, cnx2 As New Conexion, nuevobulto As Integer = 0
    Dim array_bultos As New ArrayList
    Dim tablaemail, tablaemailorigen, tablaemaildestino, tablaemailestados, tablaemailgenerales, tablaemailcontorigen, tablaemailcontdestino As New DataTable
    Public adjuntos As New ArrayList
    Public rel_nombre As New Hashtable
    Dim tipo_estado As New Hashtable
    Dim hora_entrega As String

    ''' <summary>
    ''' InitializeComponent creates the designer's controls, so it must run before any of them is
    ''' used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar reemplazos de formulario de Windows Forms
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally still disposes the base form if components.Dispose throws; components is
        ' released only when disposing is True.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
