Imports Renci.SshNet
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Net.Mail

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Dim cnx As Conexion = New Conexion()
    Dim funciones As Funciones = New Funciones(Nothing, Nothing, 2)
    Dim formportes As FormPortes = New FormPortes()
    Dim tablaemail As DataTable = New DataTable()
    Dim tablaemailorigen As DataTable = New DataTable()
    Dim tablaemaildestino As DataTable = New DataTable()
    Dim tablaemailestados As DataTable = New DataTable()
    Dim tablaemailgenerales As DataTable = New DataTable()
    Dim tablaemailcontorigen As DataTable = New DataTable()
    Dim tablaemailcontdestino As DataTable = New DataTable()
    Public adjuntos As ArrayList = New ArrayList
    Public rel_nombre As Hashtable = New Hashtable


    'Variables usadas para el cálculo de posición y Name del control que se dibuja
    Dim indice_control As Integer = 100
    Dim posicion As Integer = 55
    Dim incr_posicion As Integer = 35


    Dim tabla As DataTable = New DataTable
    Dim tabla1 As DataTable = New DataTable
    Dim tabla2 As DataTable = New DataTable
    Dim tabla3 As DataTable = New DataTable
    Dim tabla4 As DataTable = New DataTable
    Dim tabla5 As DataTable = New DataTable
    Dim tabla6 As DataTable = New DataTable
    Dim tabla7 As DataTable = New DataTable
    Dim tabla8 As DataTable = New DataTable
    Dim tabla9 As DataTable = New DataTable
    Dim tabla10 As DataTable = New DataTable

    Dim toolTip1 As ToolTip = New ToolTip()
    Dim toolTip2 As ToolTip = New ToolTip()
    Dim toolTip3 As ToolTip = New ToolTip()
    Dim idbulto As Integer = 0
    Dim nuevobulto As Integer = 0
    Public bulto_espera As Integer = 0
    Dim tabla21 As New DataTable
    Dim tabla22 As New DataTable
    Dim tabla23 As New DataTable

    ''' <summary>
    ''' Field initializers such as cnx and funciones run before this body, so they exist before
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched. components stays Nothing if the designer added no
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placing the base call in Finally means the form's own handle and controls are still
            ' released even if disposing the designer components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
