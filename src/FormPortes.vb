' Holds the state of the FormPortes Windows Forms form, with no logic of its own: public fields
' the caller can set before showing it, plus private fields for a MySQL data reader, selection
' tracking and a set of decimal values.
Imports MySqlConnector

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form


    Public _auth_id As String
    ''' <summary>
    ''' _permisos is an untyped ArrayList, so its elements come back as Object and must be cast
    ''' before use.
    ''' </summary>
    Public _permisos As ArrayList
    Public idrutafp As Integer
    Public imagen As Integer


    Dim nuevo_estado As Integer
    ''' <summary>
    ''' A MySqlDataReader keeps its connection busy, so it must be closed before that connection
    ''' runs another command.
    ''' </summary>
    Dim lect As MySqlDataReader
    Dim tptransporte As String


    Dim nuevo_porte As Integer
    Dim porte_seleccionado As String


    Dim tablahtml As String
    'Para Pestaña Email
    '--para nombre bultos

    ''''PARA SEGUIMIENTO RECOGIDA EMAIL

    Dim nombre_text_arrastrado As String
    Dim groupbox_origen As String
    ''TABLAS PARA PODER SUBIR SEGUIMIENTO EMAIL RECOGIDA

    Dim mrw0830pb As Decimal
    ''' <summary>
    ''' Unassigned Decimal fields start at 0, so any of these not yet set read as zero.
    ''' </summary>
    Dim mrw1000pb As Decimal
    Dim mrw1200pb As Decimal
    Dim mrw1400pb As Decimal
    Dim mrw1900pb As Decimal

    Dim seur0830pb As Decimal
    Dim seur1000pb As Decimal
    Dim seur1330pb As Decimal
    Dim seur1900pb As Decimal

    Dim mrw0830spl As Decimal
    Dim mrw1000spl As Decimal
    Dim mrw1200spl As Decimal
    Dim mrw1400spl As Decimal
    Dim mrw1900spl As Decimal

    Dim seur0830spl As Decimal
    Dim seur1000spl As Decimal
    Dim seur1330spl As Decimal
    Dim seur1900spl As Decimal

    Dim mrw0830 As Decimal
    Dim mrw1000 As Decimal
    Dim mrw1200 As Decimal
    Dim mrw1400 As Decimal
    Dim mrw1900 As Decimal

    Dim seur0830 As Decimal
    Dim seur1000 As Decimal
    Dim seur1330 As Decimal
    Dim seur1900 As Decimal


    Dim xx As String
    Dim agencia As String

    ''' <summary>
    ''' Container for the form's designer components, kept so they can be disposed together with the
    ''' form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
