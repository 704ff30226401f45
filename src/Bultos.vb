' Declares the state of a Windows Forms window: the controls it hosts, a MySqlConnector data
' reader, private string fields and public fields that other code can assign or read. Each control
' field is declared Friend WithEvents, so event handlers can bind to it through Handles clauses.
' No field has an initializer, so strings start as Nothing, numeric fields at zero and the Date at
' Date.MinValue until something assigns them. Nothing shown here opens a connection or runs a
' query.
Imports MySqlConnector

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from anywhere in the assembly. Because they are
    ''' WithEvents, assigning a new instance to one of these fields moves any Handles-bound handlers
    ''' to the new control automatically.
    ''' </summary>
    Friend WithEvents TextBox46 As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents TextBox45 As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents GroupBoxBultosDatosRecogida As GroupBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents LabelPesoBultos As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents RadioButtonOtroBultos As RadioButton
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents LabelAnchoBultos As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents LabelAltoBultos As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents LabelLargoBultos As Label
    Friend WithEvents RadioButtonSobreBultos As RadioButton
    Friend WithEvents RadioButtonPaqueteBultos As RadioButton
    Friend WithEvents RadioButtonCajaBultos As RadioButton
    Friend WithEvents RadioButtonPaletBultos As RadioButton
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents LabelCantidadBultos As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents RadioButton14 As RadioButton
    Friend WithEvents RadioButton15 As RadioButton
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents ComboBoxAsuntoDatosGenerales As ComboBox
    Friend WithEvents LabelAsuntoDatosGenerales As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents RadioButton7 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents TextBox81 As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents TextBox82 As TextBox
    Friend WithEvents TextBox83 As TextBox
    Friend WithEvents TextBox84 As TextBox
    Friend WithEvents TextBox85 As TextBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents TextBox86 As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Button5 As Button
    ''' <summary>
    ''' DoWork on a BackgroundWorker runs on a thread-pool thread, so controls cannot be touched
    ''' directly from there. ProgressChanged and RunWorkerCompleted are raised on the UI thread when
    ''' the worker was started from it, so UI updates belong in those events.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Button6 As Button
    Friend WithEvents GroupBoxClasificacionEnvioAsuntoDatosGenerales As GroupBox
    Friend WithEvents RadioButtonEnvioClienteDatosGenerales As RadioButton
    Friend WithEvents RadioButtonMaterialesDatosGenerales As RadioButton
    Friend WithEvents RadioButtonCorrespondenciaAsuntoDatosGenerales As RadioButton
    Friend WithEvents RadioButtonHerramientasAsuntoDatosGenerales As RadioButton
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Label38 As Label
    ''' <summary>
    ''' The cells of this check box column hold Boolean values, and may be Nothing before a value is
    ''' set. The grid shows columns in the order they are added to its Columns collection, not in
    ''' the order of the numbers in their names.
    ''' </summary>
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column19 As DataGridViewTextBoxColumn
    Friend WithEvents Column17 As DataGridViewTextBoxColumn
    Friend WithEvents Column18 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column15 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
    Friend WithEvents Column13 As DataGridViewTextBoxColumn
    Friend WithEvents Column14 As DataGridViewTextBoxColumn
    Friend WithEvents Column16 As DataGridViewTextBoxColumn
    Friend WithEvents Column20 As DataGridViewTextBoxColumn
    Friend WithEvents Button7 As Button
    Friend WithEvents Label40 As Label
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents Label39 As Label
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents Label42 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents TextBox88 As TextBox
    Friend WithEvents TextBox87 As TextBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents ComboBox9 As ComboBox
    Friend WithEvents ComboBox8 As ComboBox
    Friend WithEvents ComboBox7 As ComboBox
    Friend WithEvents ComboBox6 As ComboBox
    Friend WithEvents TextBox99 As TextBox
    Friend WithEvents TextBox100 As TextBox
    Friend WithEvents TextBox101 As TextBox
    Friend WithEvents TextBox102 As TextBox
    Friend WithEvents TextBox103 As TextBox
    Friend WithEvents TextBox94 As TextBox
    Friend WithEvents TextBox95 As TextBox
    Friend WithEvents TextBox96 As TextBox
    Friend WithEvents TextBox97 As TextBox
    Friend WithEvents TextBox98 As TextBox
    Friend WithEvents TextBox89 As TextBox
    Friend WithEvents TextBox90 As TextBox
    Friend WithEvents TextBox91 As TextBox
    Friend WithEvents TextBox92 As TextBox
    Friend WithEvents TextBox93 As TextBox

    ''' <summary>
    ''' Kept as a field rather than a local, so one reader is shared across methods. MySqlConnector
    ''' allows only one open reader per connection, so this reader must be closed before another
    ''' command runs on the same connection.
    ''' </summary>
    Dim lect As MySqlDataReader
    ''' <summary>
    ''' Starts as Nothing; the VB &amp; operator treats Nothing as an empty string, so text can be
    ''' appended to it without first initializing it.
    ''' </summary>
    Dim tablahtml As String

    ''' <summary>
    ''' Four private strings that start as Nothing. Nothing shown here assigns them.
    ''' </summary>
    Dim zona_envio_mrw As String
    Dim zona_envio_seur As String
    Dim zona_envio_nacex As String
    Dim zona_envio_tnt As String




    Dim asunto As String


    ''' <summary>
    ''' Declared separately from agencia and servicio below, so each pair can hold its own values at
    ''' the same time.
    ''' </summary>
    Dim agenciab As String
    Dim serviciob As String

    Dim agencia As String
    Dim servicio As String

    Dim xx As String

    ''' <summary>
    ''' A private String that starts as Nothing until it is assigned.
    ''' </summary>
    Dim tiponopaletizado As String

    ''' <summary>
    ''' Public fields rather than properties, so callers can set them directly on the form instance,
    ''' for example before showing it. The Long and Integer fields start at 0 and fecha_max starts
    ''' at Date.MinValue, so an unassigned value cannot be told apart from an explicit zero or
    ''' minimum date.
    ''' </summary>
    Public origenbl_es As Long
    Public destinobl_es As Long
    Public nombre_d As Long
    Public fecha_max As Date
    Public transportebl_es As String
    Public idportebl As Integer
    Public revisionbl As Integer
    Public rutabl As Integer
    ''' <summary>
    ''' A public String that stays Nothing until a caller assigns it.
    ''' </summary>
    Public _auth_id As String
End Class
