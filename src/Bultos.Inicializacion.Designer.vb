Partial Class Bultos
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox86 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox81 = New System.Windows.Forms.TextBox()
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales = New System.Windows.Forms.GroupBox()
        Me.RadioButtonEnvioClienteDatosGenerales = New System.Windows.Forms.RadioButton()
        Me.RadioButtonMaterialesDatosGenerales = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales = New System.Windows.Forms.RadioButton()
        Me.RadioButtonHerramientasAsuntoDatosGenerales = New System.Windows.Forms.RadioButton()
        Me.GroupBoxBultosDatosRecogida = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSobreBultos = New System.Windows.Forms.RadioButton()
        Me.RadioButtonPaqueteBultos = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCajaBultos = New System.Windows.Forms.RadioButton()
        Me.RadioButtonPaletBultos = New System.Windows.Forms.RadioButton()
        Me.RadioButtonOtroBultos = New System.Windows.Forms.RadioButton()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.LabelCantidadBultos = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.LabelLargoBultos = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.LabelAltoBultos = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.LabelAnchoBultos = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.LabelPesoBultos = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.LabelAsuntoDatosGenerales = New System.Windows.Forms.Label()
        Me.ComboBoxAsuntoDatosGenerales = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ButtonAñadir = New System.Windows.Forms.Button()
        Me.ButtonQuitar = New System.Windows.Forms.Button()
        Me.ButtonSubir = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox85 = New System.Windows.Forms.TextBox()
        Me.TextBox84 = New System.Windows.Forms.TextBox()
        Me.TextBox83 = New System.Windows.Forms.TextBox()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.TextBox109 = New System.Windows.Forms.TextBox()
        Me.TextBox108 = New System.Windows.Forms.TextBox()
        Me.TextBox107 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox127 = New System.Windows.Forms.TextBox()
        Me.TextBox126 = New System.Windows.Forms.TextBox()
        Me.TextBox125 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TextBox116 = New System.Windows.Forms.TextBox()
        Me.TextBox117 = New System.Windows.Forms.TextBox()
        Me.TextBox115 = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.TextBox113 = New System.Windows.Forms.TextBox()
        Me.TextBox112 = New System.Windows.Forms.TextBox()
        Me.TextBox111 = New System.Windows.Forms.TextBox()
        Me.TextBox131 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBox121 = New System.Windows.Forms.TextBox()
        Me.TextBox120 = New System.Windows.Forms.TextBox()
        Me.TextBox119 = New System.Windows.Forms.TextBox()
        Me.TextBox129 = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TextBox124 = New System.Windows.Forms.TextBox()
        Me.TextBox123 = New System.Windows.Forms.TextBox()
        Me.TextBox122 = New System.Windows.Forms.TextBox()
        Me.TextBox128 = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBox118 = New System.Windows.Forms.TextBox()
        Me.TextBox114 = New System.Windows.Forms.TextBox()
        Me.TextBox110 = New System.Windows.Forms.TextBox()
        Me.TextBox130 = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox87 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox88 = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.TextBox79 = New System.Windows.Forms.TextBox()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.TextBox80 = New System.Windows.Forms.TextBox()
        Me.TextBox93 = New System.Windows.Forms.TextBox()
        Me.TextBox92 = New System.Windows.Forms.TextBox()
        Me.TextBox91 = New System.Windows.Forms.TextBox()
        Me.TextBox90 = New System.Windows.Forms.TextBox()
        Me.TextBox89 = New System.Windows.Forms.TextBox()
        Me.TextBox98 = New System.Windows.Forms.TextBox()
        Me.TextBox97 = New System.Windows.Forms.TextBox()
        Me.TextBox96 = New System.Windows.Forms.TextBox()
        Me.TextBox95 = New System.Windows.Forms.TextBox()
        Me.TextBox94 = New System.Windows.Forms.TextBox()
        Me.TextBox103 = New System.Windows.Forms.TextBox()
        Me.TextBox102 = New System.Windows.Forms.TextBox()
        Me.TextBox101 = New System.Windows.Forms.TextBox()
        Me.TextBox100 = New System.Windows.Forms.TextBox()
        Me.TextBox99 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBox104 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TextBox105 = New System.Windows.Forms.TextBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextBox106 = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.SuspendLayout()
        Me.GroupBoxBultosDatosRecogida.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(35, 13)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Porte"
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(45, 8)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.ReadOnly = True
        Me.TextBox45.Size = New System.Drawing.Size(55, 20)
        Me.TextBox45.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(108, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(28, 13)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Rev."
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(138, 8)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.ReadOnly = True
        Me.TextBox46.Size = New System.Drawing.Size(30, 20)
        Me.TextBox46.TabIndex = 3
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(176, 11)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(28, 13)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "Ruta"
        '
        'TextBox86
        '
        Me.TextBox86.Location = New System.Drawing.Point(210, 8)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.ReadOnly = True
        Me.TextBox86.Size = New System.Drawing.Size(50, 20)
        Me.TextBox86.TabIndex = 5
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(270, 11)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(72, 13)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "Transporte:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(335, 11)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(0, 13)
        Me.Label46.TabIndex = 7
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.AutoCheck = False
        Me.CheckBox5.Location = New System.Drawing.Point(448, 10)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(168, 17)
        Me.CheckBox5.TabIndex = 8
        Me.CheckBox5.Text = "Incluye bultos en espera"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 39)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 13)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "Origen"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(60, 36)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(240, 21)
        Me.ComboBox1.TabIndex = 10
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(310, 39)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 13)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "Destino"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(362, 36)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(240, 21)
        Me.ComboBox2.TabIndex = 12
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(8, 66)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(97, 13)
        Me.Label34.TabIndex = 13
        Me.Label34.Text = "Persona destino"
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(100, 63)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox3.TabIndex = 14
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(310, 66)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(47, 13)
        Me.Label33.TabIndex = 15
        Me.Label33.Text = "Entrega"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Location = New System.Drawing.Point(362, 63)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker1.TabIndex = 16
        '
        'TextBox81
        '
        Me.TextBox81.Location = New System.Drawing.Point(470, 63)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.ReadOnly = True
        Me.TextBox81.Size = New System.Drawing.Size(60, 20)
        Me.TextBox81.TabIndex = 17
        '
        'GroupBoxClasificacionEnvioAsuntoDatosGenerales
        '
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.Add(Me.RadioButtonEnvioClienteDatosGenerales)
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.Add(Me.RadioButtonMaterialesDatosGenerales)
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.Add(Me.RadioButtonCorrespondenciaAsuntoDatosGenerales)
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.Add(Me.RadioButtonHerramientasAsuntoDatosGenerales)
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Location = New System.Drawing.Point(8, 90)
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Name = "GroupBoxClasificacionEnvioAsuntoDatosGenerales"
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Size = New System.Drawing.Size(600, 42)
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.TabIndex = 18
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.TabStop = False
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.Text = "Clasificación del envío"
        '
        'RadioButtonEnvioClienteDatosGenerales
        '
        Me.RadioButtonEnvioClienteDatosGenerales.AutoSize = True
        Me.RadioButtonEnvioClienteDatosGenerales.Location = New System.Drawing.Point(8, 17)
        Me.RadioButtonEnvioClienteDatosGenerales.Name = "RadioButtonEnvioClienteDatosGenerales"
        Me.RadioButtonEnvioClienteDatosGenerales.Size = New System.Drawing.Size(119, 17)
        Me.RadioButtonEnvioClienteDatosGenerales.TabIndex = 0
        Me.RadioButtonEnvioClienteDatosGenerales.Text = "Envío al Cliente"
        Me.RadioButtonEnvioClienteDatosGenerales.UseVisualStyleBackColor = True
        '
        'RadioButtonMaterialesDatosGenerales
        '
        Me.RadioButtonMaterialesDatosGenerales.AutoSize = True
        Me.RadioButtonMaterialesDatosGenerales.Location = New System.Drawing.Point(130, 17)
        Me.RadioButtonMaterialesDatosGenerales.Name = "RadioButtonMaterialesDatosGenerales"
        Me.RadioButtonMaterialesDatosGenerales.Size = New System.Drawing.Size(82, 17)
        Me.RadioButtonMaterialesDatosGenerales.TabIndex = 1
        Me.RadioButtonMaterialesDatosGenerales.Text = "Materiales"
        Me.RadioButtonMaterialesDatosGenerales.UseVisualStyleBackColor = True
        '
        'RadioButtonCorrespondenciaAsuntoDatosGenerales
        '
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales.AutoSize = True
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales.Location = New System.Drawing.Point(222, 17)
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales.Name = "RadioButtonCorrespondenciaAsuntoDatosGenerales"
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales.Size = New System.Drawing.Size(175, 17)
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales.TabIndex = 2
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales.Text = "Correspondencia (Interno)"
        Me.RadioButtonCorrespondenciaAsuntoDatosGenerales.UseVisualStyleBackColor = True
        '
        'RadioButtonHerramientasAsuntoDatosGenerales
        '
        Me.RadioButtonHerramientasAsuntoDatosGenerales.AutoSize = True
        Me.RadioButtonHerramientasAsuntoDatosGenerales.Location = New System.Drawing.Point(398, 17)
        Me.RadioButtonHerramientasAsuntoDatosGenerales.Name = "RadioButtonHerramientasAsuntoDatosGenerales"
        Me.RadioButtonHerramientasAsuntoDatosGenerales.Size = New System.Drawing.Size(156, 17)
        Me.RadioButtonHerramientasAsuntoDatosGenerales.TabIndex = 3
        Me.RadioButtonHerramientasAsuntoDatosGenerales.Text = "Herramientas (Interno)"
        Me.RadioButtonHerramientasAsuntoDatosGenerales.UseVisualStyleBackColor = True
        '
        'GroupBoxBultosDatosRecogida
        '
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.RadioButtonSobreBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.RadioButtonPaqueteBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.RadioButtonCajaBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.RadioButtonPaletBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.RadioButtonOtroBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.TextBox7)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.LabelCantidadBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.TextBox3)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.LabelLargoBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.TextBox4)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.LabelAltoBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.TextBox5)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.LabelAnchoBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.TextBox6)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.LabelPesoBultos)
        Me.GroupBoxBultosDatosRecogida.Controls.Add(Me.TextBox8)
        Me.GroupBoxBultosDatosRecogida.Location = New System.Drawing.Point(8, 134)
        Me.GroupBoxBultosDatosRecogida.Name = "GroupBoxBultosDatosRecogida"
        Me.GroupBoxBultosDatosRecogida.Size = New System.Drawing.Size(600, 72)
        Me.GroupBoxBultosDatosRecogida.TabIndex = 19
        Me.GroupBoxBultosDatosRecogida.TabStop = False
        Me.GroupBoxBultosDatosRecogida.Text = "Bulto"
        '
        'RadioButtonSobreBultos
        '
        Me.RadioButtonSobreBultos.AutoSize = True
        Me.RadioButtonSobreBultos.Location = New System.Drawing.Point(8, 17)
        Me.RadioButtonSobreBultos.Name = "RadioButtonSobreBultos"
        Me.RadioButtonSobreBultos.Size = New System.Drawing.Size(51, 17)
        Me.RadioButtonSobreBultos.TabIndex = 0
        Me.RadioButtonSobreBultos.Text = "Sobre"
        Me.RadioButtonSobreBultos.UseVisualStyleBackColor = True
        '
        'RadioButtonPaqueteBultos
        '
        Me.RadioButtonPaqueteBultos.AutoSize = True
        Me.RadioButtonPaqueteBultos.Location = New System.Drawing.Point(70, 17)
        Me.RadioButtonPaqueteBultos.Name = "RadioButtonPaqueteBultos"
        Me.RadioButtonPaqueteBultos.Size = New System.Drawing.Size(63, 17)
        Me.RadioButtonPaqueteBultos.TabIndex = 1
        Me.RadioButtonPaqueteBultos.Text = "Paquete"
        Me.RadioButtonPaqueteBultos.UseVisualStyleBackColor = True
        '
        'RadioButtonCajaBultos
        '
        Me.RadioButtonCajaBultos.AutoSize = True
        Me.RadioButtonCajaBultos.Checked = True
        Me.RadioButtonCajaBultos.Location = New System.Drawing.Point(145, 17)
        Me.RadioButtonCajaBultos.Name = "RadioButtonCajaBultos"
        Me.RadioButtonCajaBultos.Size = New System.Drawing.Size(44, 17)
        Me.RadioButtonCajaBultos.TabIndex = 2
        Me.RadioButtonCajaBultos.TabStop = True
        Me.RadioButtonCajaBultos.Text = "Caja"
        Me.RadioButtonCajaBultos.UseVisualStyleBackColor = True
        '
        'RadioButtonPaletBultos
        '
        Me.RadioButtonPaletBultos.AutoSize = True
        Me.RadioButtonPaletBultos.Location = New System.Drawing.Point(205, 17)
        Me.RadioButtonPaletBultos.Name = "RadioButtonPaletBultos"
        Me.RadioButtonPaletBultos.Size = New System.Drawing.Size(51, 17)
        Me.RadioButtonPaletBultos.TabIndex = 3
        Me.RadioButtonPaletBultos.Text = "Palet"
        Me.RadioButtonPaletBultos.UseVisualStyleBackColor = True
        '
        'RadioButtonOtroBultos
        '
        Me.RadioButtonOtroBultos.AutoSize = True
        Me.RadioButtonOtroBultos.Location = New System.Drawing.Point(265, 17)
        Me.RadioButtonOtroBultos.Name = "RadioButtonOtroBultos"
        Me.RadioButtonOtroBultos.Size = New System.Drawing.Size(44, 17)
        Me.RadioButtonOtroBultos.TabIndex = 4
        Me.RadioButtonOtroBultos.Text = "Otro"
        Me.RadioButtonOtroBultos.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(320, 16)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(90, 20)
        Me.TextBox7.TabIndex = 5
        '
        'LabelCantidadBultos
        '
        Me.LabelCantidadBultos.AutoSize = True
        Me.LabelCantidadBultos.Location = New System.Drawing.Point(420, 19)
        Me.LabelCantidadBultos.Name = "LabelCantidadBultos"
        Me.LabelCantidadBultos.Size = New System.Drawing.Size(115, 13)
        Me.LabelCantidadBultos.TabIndex = 6
        Me.LabelCantidadBultos.Text = "Bultos en el porte"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(535, 16)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(55, 20)
        Me.TextBox3.TabIndex = 7
        '
        'LabelLargoBultos
        '
        Me.LabelLargoBultos.AutoSize = True
        Me.LabelLargoBultos.Location = New System.Drawing.Point(8, 47)
        Me.LabelLargoBultos.Name = "LabelLargoBultos"
        Me.LabelLargoBultos.Size = New System.Drawing.Size(66, 13)
        Me.LabelLargoBultos.TabIndex = 8
        Me.LabelLargoBultos.Text = "Largo (mm)"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(80, 44)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(55, 20)
        Me.TextBox4.TabIndex = 9
        '
        'LabelAltoBultos
        '
        Me.LabelAltoBultos.AutoSize = True
        Me.LabelAltoBultos.Location = New System.Drawing.Point(145, 47)
        Me.LabelAltoBultos.Name = "LabelAltoBultos"
        Me.LabelAltoBultos.Size = New System.Drawing.Size(59, 13)
        Me.LabelAltoBultos.TabIndex = 10
        Me.LabelAltoBultos.Text = "Alto (mm)"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(210, 44)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(55, 20)
        Me.TextBox5.TabIndex = 11
        '
        'LabelAnchoBultos
        '
        Me.LabelAnchoBultos.AutoSize = True
        Me.LabelAnchoBultos.Location = New System.Drawing.Point(275, 47)
        Me.LabelAnchoBultos.Name = "LabelAnchoBultos"
        Me.LabelAnchoBultos.Size = New System.Drawing.Size(66, 13)
        Me.LabelAnchoBultos.TabIndex = 12
        Me.LabelAnchoBultos.Text = "Ancho (mm)"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(350, 44)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(55, 20)
        Me.TextBox6.TabIndex = 13
        '
        'LabelPesoBultos
        '
        Me.LabelPesoBultos.AutoSize = True
        Me.LabelPesoBultos.Location = New System.Drawing.Point(415, 47)
        Me.LabelPesoBultos.Name = "LabelPesoBultos"
        Me.LabelPesoBultos.Size = New System.Drawing.Size(59, 13)
        Me.LabelPesoBultos.TabIndex = 14
        Me.LabelPesoBultos.Text = "Peso (kg)"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(480, 44)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(60, 20)
        Me.TextBox8.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 215)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Suma medidas (mm)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(130, 212)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(70, 20)
        Me.TextBox1.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(210, 215)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Volumen (m³)"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(296, 212)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(70, 20)
        Me.TextBox10.TabIndex = 23
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(380, 213)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(100, 17)
        Me.CheckBox1.TabIndex = 24
        Me.CheckBox1.Text = "Documentación"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton3)
        Me.GroupBox4.Controls.Add(Me.RadioButton4)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 236)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(100, 42)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Apilable"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(8, 17)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(36, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.Text = "Sí"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Location = New System.Drawing.Point(52, 17)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(36, 17)
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "No"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton5)
        Me.GroupBox5.Controls.Add(Me.RadioButton6)
        Me.GroupBox5.Location = New System.Drawing.Point(112, 236)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(100, 42)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Frágil"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(8, 17)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(36, 17)
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.Text = "Sí"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(52, 17)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(36, 17)
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "No"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RadioButton14)
        Me.GroupBox10.Controls.Add(Me.RadioButton15)
        Me.GroupBox10.Location = New System.Drawing.Point(216, 236)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(150, 42)
        Me.GroupBox10.TabIndex = 27
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Aéreo / marítimo"
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(8, 17)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton14.TabIndex = 0
        Me.RadioButton14.Text = "Aéreo"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(70, 17)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(69, 17)
        Me.RadioButton15.TabIndex = 1
        Me.RadioButton15.Text = "Marítimo"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Enabled = False
        Me.CheckBox3.Location = New System.Drawing.Point(376, 250)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(113, 17)
        Me.CheckBox3.TabIndex = 28
        Me.CheckBox3.Text = "No paletizado A"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Enabled = False
        Me.CheckBox4.Location = New System.Drawing.Point(490, 250)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(113, 17)
        Me.CheckBox4.TabIndex = 29
        Me.CheckBox4.Text = "No paletizado B"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RadioButton1)
        Me.GroupBox8.Controls.Add(Me.RadioButton2)
        Me.GroupBox8.Controls.Add(Me.RadioButton7)
        Me.GroupBox8.Controls.Add(Me.RadioButton8)
        Me.GroupBox8.Enabled = False
        Me.GroupBox8.Location = New System.Drawing.Point(8, 280)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(360, 42)
        Me.GroupBox8.TabIndex = 30
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Tipo de contenedor"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 17)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(63, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "20 pies"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(82, 17)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(63, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "40 pies"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(156, 17)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(82, 17)
        Me.RadioButton7.TabIndex = 2
        Me.RadioButton7.Text = "40 pies HC"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(250, 17)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(44, 17)
        Me.RadioButton8.TabIndex = 3
        Me.RadioButton8.Text = "Otro"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(376, 288)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(228, 26)
        Me.Button2.TabIndex = 31
        Me.Button2.Text = "Quitar aéreo/marítimo y contenedor"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 331)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Medios de carga"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(106, 328)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(196, 20)
        Me.TextBox9.TabIndex = 33
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(310, 331)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(115, 13)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "Medios de descarga"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(428, 328)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(176, 20)
        Me.TextBox25.TabIndex = 35
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox9)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 354)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 186)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reparto del coste por asunto"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.LabelAsuntoDatosGenerales)
        Me.GroupBox9.Controls.Add(Me.ComboBoxAsuntoDatosGenerales)
        Me.GroupBox9.Controls.Add(Me.Label2)
        Me.GroupBox9.Controls.Add(Me.TextBox2)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 20)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(333, 40)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = ""
        '
        'LabelAsuntoDatosGenerales
        '
        Me.LabelAsuntoDatosGenerales.AutoSize = True
        Me.LabelAsuntoDatosGenerales.Location = New System.Drawing.Point(5, 18)
        Me.LabelAsuntoDatosGenerales.Name = "LabelAsuntoDatosGenerales"
        Me.LabelAsuntoDatosGenerales.Size = New System.Drawing.Size(41, 13)
        Me.LabelAsuntoDatosGenerales.TabIndex = 0
        Me.LabelAsuntoDatosGenerales.Text = "Asunto"
        '
        'ComboBoxAsuntoDatosGenerales
        '
        Me.ComboBoxAsuntoDatosGenerales.FormattingEnabled = True
        Me.ComboBoxAsuntoDatosGenerales.Location = New System.Drawing.Point(49, 13)
        Me.ComboBoxAsuntoDatosGenerales.Name = "ComboBoxAsuntoDatosGenerales"
        Me.ComboBoxAsuntoDatosGenerales.Size = New System.Drawing.Size(100, 21)
        Me.ComboBoxAsuntoDatosGenerales.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(158, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Porcentaje"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(219, 13)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(47, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "100"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(366, 362)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 26)
        Me.Button3.TabIndex = 37
        Me.Button3.Text = "Añadir asunto"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(366, 398)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(238, 30)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "Añadir bulto al porte"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(366, 432)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(238, 26)
        Me.Button5.TabIndex = 39
        Me.Button5.Text = "Borrar bultos marcados"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(366, 464)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(238, 26)
        Me.Button16.TabIndex = 40
        Me.Button16.Text = "Guardar como bulto en espera"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(366, 500)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(238, 30)
        Me.Button4.TabIndex = 41
        Me.Button4.Text = "Solicitar porte y enviar correo"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Button9)
        Me.GroupBox13.Controls.Add(Me.Button10)
        Me.GroupBox13.Controls.Add(Me.Button11)
        Me.GroupBox13.Controls.Add(Me.Button12)
        Me.GroupBox13.Controls.Add(Me.Button13)
        Me.GroupBox13.Controls.Add(Me.Button14)
        Me.GroupBox13.Controls.Add(Me.Button15)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 544)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(600, 74)
        Me.GroupBox13.TabIndex = 42
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Cargas rápidas (añaden el bulto)"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(6, 18)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(145, 24)
        Me.Button9.TabIndex = 0
        Me.Button9.Text = "Sobre 235x175x10, 1 kg"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(153, 18)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(145, 24)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "Palet 1200x1000x800"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(300, 18)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(145, 24)
        Me.Button11.TabIndex = 2
        Me.Button11.Text = "Contenedor 20 pies"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(447, 18)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(145, 24)
        Me.Button12.TabIndex = 3
        Me.Button12.Text = "Camión"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(6, 44)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(145, 24)
        Me.Button13.TabIndex = 4
        Me.Button13.Text = "Contenedor 40 pies"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(153, 44)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(145, 24)
        Me.Button14.TabIndex = 5
        Me.Button14.Text = "Contenedor 40 pies HC"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(300, 44)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(145, 24)
        Me.Button15.TabIndex = 6
        Me.Button15.Text = "Contenedor 20 + palets"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(8, 622)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(440, 82)
        Me.ListBox1.TabIndex = 43
        '
        'ButtonAñadir
        '
        Me.ButtonAñadir.Location = New System.Drawing.Point(456, 622)
        Me.ButtonAñadir.Name = "ButtonAñadir"
        Me.ButtonAñadir.Size = New System.Drawing.Size(148, 26)
        Me.ButtonAñadir.TabIndex = 44
        Me.ButtonAñadir.Text = "Adjuntar archivos..."
        Me.ButtonAñadir.UseVisualStyleBackColor = True
        '
        'ButtonQuitar
        '
        Me.ButtonQuitar.Location = New System.Drawing.Point(456, 650)
        Me.ButtonQuitar.Name = "ButtonQuitar"
        Me.ButtonQuitar.Size = New System.Drawing.Size(148, 26)
        Me.ButtonQuitar.TabIndex = 45
        Me.ButtonQuitar.Text = "Quitar de la lista"
        Me.ButtonQuitar.UseVisualStyleBackColor = True
        '
        'ButtonSubir
        '
        Me.ButtonSubir.Location = New System.Drawing.Point(456, 678)
        Me.ButtonSubir.Name = "ButtonSubir"
        Me.ButtonSubir.Size = New System.Drawing.Size(148, 26)
        Me.ButtonSubir.TabIndex = 46
        Me.ButtonSubir.Text = "Subir archivos al porte"
        Me.ButtonSubir.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(456, 622)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 47
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(531, 622)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 48
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = True
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column19, Me.Column17, Me.Column18, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column11, Me.Column8, Me.Column9, Me.Column10, Me.Column15, Me.Column12, Me.Column13, Me.Column14, Me.Column16, Me.Column20})
        Me.DataGridView1.Location = New System.Drawing.Point(8, 710)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(600, 266)
        Me.DataGridView1.TabIndex = 61
        '
        'Column1
        '
        Me.Column1.HeaderText = "Borrar"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 45
        '
        'Column2
        '
        Me.Column2.HeaderText = "Nº"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 35
        '
        'Column19
        '
        Me.Column19.HeaderText = "Clasificación"
        Me.Column19.Name = "Column19"
        Me.Column19.ReadOnly = True
        Me.Column19.Width = 100
        '
        'Column17
        '
        Me.Column17.HeaderText = "Origen"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        Me.Column17.Width = 110
        '
        'Column18
        '
        Me.Column18.HeaderText = "Destino"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column18.Width = 110
        '
        'Column3
        '
        Me.Column3.HeaderText = "Largo"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 50
        '
        'Column4
        '
        Me.Column4.HeaderText = "Alto"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 50
        '
        'Column5
        '
        Me.Column5.HeaderText = "Ancho"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 50
        '
        'Column6
        '
        Me.Column6.HeaderText = "Peso"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 50
        '
        'Column7
        '
        Me.Column7.HeaderText = "Tipo"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 60
        '
        'Column11
        '
        Me.Column11.HeaderText = "Aéreo/marítimo"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Width = 85
        '
        'Column8
        '
        Me.Column8.HeaderText = "Apilable"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 55
        '
        'Column9
        '
        Me.Column9.HeaderText = "Frágil"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 50
        '
        'Column10
        '
        Me.Column10.HeaderText = "Paletizado"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Width = 80
        '
        'Column15
        '
        Me.Column15.HeaderText = "Contenedor"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        Me.Column15.Width = 75
        '
        'Column12
        '
        Me.Column12.HeaderText = "Documentación"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Width = 90
        '
        'Column13
        '
        Me.Column13.HeaderText = "Medios carga"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.Width = 90
        '
        'Column14
        '
        Me.Column14.HeaderText = "Medios descarga"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        Me.Column14.Width = 90
        '
        'Column16
        '
        Me.Column16.HeaderText = "Id bulto"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        Me.Column16.Width = 55
        '
        'Column20
        '
        Me.Column20.HeaderText = "Persona destino"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        Me.Column20.Width = 110
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Location = New System.Drawing.Point(616, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(640, 46)
        Me.GroupBox2.TabIndex = 49
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Servicio"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(113, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 32)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "08:30"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(188, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 32)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "10:00"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(263, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 32)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "12:00"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(338, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 32)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "13:30"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(413, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 32)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "14:00"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(488, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 32)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "19:00"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(563, 12)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(70, 32)
        Me.Label55.TabIndex = 6
        Me.Label55.Text = "19:00 E_Concert"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox11)
        Me.GroupBox3.Controls.Add(Me.TextBox12)
        Me.GroupBox3.Controls.Add(Me.TextBox13)
        Me.GroupBox3.Controls.Add(Me.TextBox14)
        Me.GroupBox3.Controls.Add(Me.TextBox15)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.TextBox20)
        Me.GroupBox3.Controls.Add(Me.TextBox19)
        Me.GroupBox3.Controls.Add(Me.TextBox18)
        Me.GroupBox3.Controls.Add(Me.TextBox17)
        Me.GroupBox3.Controls.Add(Me.TextBox16)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.TextBox26)
        Me.GroupBox3.Controls.Add(Me.TextBox24)
        Me.GroupBox3.Controls.Add(Me.TextBox23)
        Me.GroupBox3.Controls.Add(Me.TextBox22)
        Me.GroupBox3.Controls.Add(Me.TextBox21)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.TextBox31)
        Me.GroupBox3.Controls.Add(Me.TextBox30)
        Me.GroupBox3.Controls.Add(Me.TextBox29)
        Me.GroupBox3.Controls.Add(Me.TextBox28)
        Me.GroupBox3.Controls.Add(Me.TextBox27)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.TextBox36)
        Me.GroupBox3.Controls.Add(Me.TextBox35)
        Me.GroupBox3.Controls.Add(Me.TextBox34)
        Me.GroupBox3.Controls.Add(Me.TextBox33)
        Me.GroupBox3.Controls.Add(Me.TextBox32)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.TextBox41)
        Me.GroupBox3.Controls.Add(Me.TextBox40)
        Me.GroupBox3.Controls.Add(Me.TextBox39)
        Me.GroupBox3.Controls.Add(Me.TextBox38)
        Me.GroupBox3.Controls.Add(Me.TextBox37)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Location = New System.Drawing.Point(616, 50)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(640, 172)
        Me.GroupBox3.TabIndex = 50
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "MRW"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(113, 16)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(70, 20)
        Me.TextBox11.TabIndex = 0
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(188, 16)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(70, 20)
        Me.TextBox12.TabIndex = 1
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(263, 16)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(70, 20)
        Me.TextBox13.TabIndex = 2
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(413, 16)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(70, 20)
        Me.TextBox14.TabIndex = 3
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(488, 16)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(70, 20)
        Me.TextBox15.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Precio base"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(113, 42)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(70, 20)
        Me.TextBox20.TabIndex = 6
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(188, 42)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(70, 20)
        Me.TextBox19.TabIndex = 7
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(263, 42)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(70, 20)
        Me.TextBox18.TabIndex = 8
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(413, 42)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(70, 20)
        Me.TextBox17.TabIndex = 9
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(488, 42)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(70, 20)
        Me.TextBox16.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Peso 40-60 kg"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(113, 68)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(70, 20)
        Me.TextBox26.TabIndex = 12
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(188, 68)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(70, 20)
        Me.TextBox24.TabIndex = 13
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(263, 68)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(70, 20)
        Me.TextBox23.TabIndex = 14
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(413, 68)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(70, 20)
        Me.TextBox22.TabIndex = 15
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(488, 68)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(70, 20)
        Me.TextBox21.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 71)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Peso 60-80 kg"
        '
        'TextBox31
        '
        Me.TextBox31.Enabled = False
        Me.TextBox31.Location = New System.Drawing.Point(113, 94)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(70, 20)
        Me.TextBox31.TabIndex = 18
        '
        'TextBox30
        '
        Me.TextBox30.Enabled = False
        Me.TextBox30.Location = New System.Drawing.Point(188, 94)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(70, 20)
        Me.TextBox30.TabIndex = 19
        '
        'TextBox29
        '
        Me.TextBox29.Enabled = False
        Me.TextBox29.Location = New System.Drawing.Point(263, 94)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(70, 20)
        Me.TextBox29.TabIndex = 20
        '
        'TextBox28
        '
        Me.TextBox28.Enabled = False
        Me.TextBox28.Location = New System.Drawing.Point(413, 94)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(70, 20)
        Me.TextBox28.TabIndex = 21
        '
        'TextBox27
        '
        Me.TextBox27.Enabled = False
        Me.TextBox27.Location = New System.Drawing.Point(488, 94)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(70, 20)
        Me.TextBox27.TabIndex = 22
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 97)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 13)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Aéreo/marítimo"
        '
        'TextBox36
        '
        Me.TextBox36.Enabled = False
        Me.TextBox36.Location = New System.Drawing.Point(113, 120)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(70, 20)
        Me.TextBox36.TabIndex = 24
        '
        'TextBox35
        '
        Me.TextBox35.Enabled = False
        Me.TextBox35.Location = New System.Drawing.Point(188, 120)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(70, 20)
        Me.TextBox35.TabIndex = 25
        '
        'TextBox34
        '
        Me.TextBox34.Enabled = False
        Me.TextBox34.Location = New System.Drawing.Point(263, 120)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(70, 20)
        Me.TextBox34.TabIndex = 26
        '
        'TextBox33
        '
        Me.TextBox33.Enabled = False
        Me.TextBox33.Location = New System.Drawing.Point(413, 120)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(70, 20)
        Me.TextBox33.TabIndex = 27
        '
        'TextBox32
        '
        Me.TextBox32.Enabled = False
        Me.TextBox32.Location = New System.Drawing.Point(488, 120)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(70, 20)
        Me.TextBox32.TabIndex = 28
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 123)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Otros"
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(113, 146)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(70, 20)
        Me.TextBox41.TabIndex = 30
        Me.TextBox41.Text = "0"
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(188, 146)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(70, 20)
        Me.TextBox40.TabIndex = 31
        Me.TextBox40.Text = "0"
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(263, 146)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(70, 20)
        Me.TextBox39.TabIndex = 32
        Me.TextBox39.Text = "0"
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(413, 146)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(70, 20)
        Me.TextBox38.TabIndex = 33
        Me.TextBox38.Text = "0"
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(488, 146)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(70, 20)
        Me.TextBox37.TabIndex = 34
        Me.TextBox37.Text = "0"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 149)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 13)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Total"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TextBox73)
        Me.GroupBox6.Controls.Add(Me.TextBox72)
        Me.GroupBox6.Controls.Add(Me.TextBox71)
        Me.GroupBox6.Controls.Add(Me.TextBox69)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.TextBox68)
        Me.GroupBox6.Controls.Add(Me.TextBox67)
        Me.GroupBox6.Controls.Add(Me.TextBox66)
        Me.GroupBox6.Controls.Add(Me.TextBox64)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.TextBox85)
        Me.GroupBox6.Controls.Add(Me.TextBox84)
        Me.GroupBox6.Controls.Add(Me.TextBox83)
        Me.GroupBox6.Controls.Add(Me.TextBox82)
        Me.GroupBox6.Controls.Add(Me.Label36)
        Me.GroupBox6.Controls.Add(Me.TextBox60)
        Me.GroupBox6.Controls.Add(Me.TextBox55)
        Me.GroupBox6.Controls.Add(Me.TextBox50)
        Me.GroupBox6.Controls.Add(Me.TextBox43)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.TextBox75)
        Me.GroupBox6.Controls.Add(Me.TextBox74)
        Me.GroupBox6.Controls.Add(Me.TextBox70)
        Me.GroupBox6.Controls.Add(Me.TextBox65)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.TextBox63)
        Me.GroupBox6.Controls.Add(Me.TextBox62)
        Me.GroupBox6.Controls.Add(Me.TextBox61)
        Me.GroupBox6.Controls.Add(Me.TextBox59)
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.GroupBox6.Controls.Add(Me.TextBox58)
        Me.GroupBox6.Controls.Add(Me.TextBox57)
        Me.GroupBox6.Controls.Add(Me.TextBox56)
        Me.GroupBox6.Controls.Add(Me.TextBox54)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.TextBox53)
        Me.GroupBox6.Controls.Add(Me.TextBox52)
        Me.GroupBox6.Controls.Add(Me.TextBox51)
        Me.GroupBox6.Controls.Add(Me.TextBox49)
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.TextBox48)
        Me.GroupBox6.Controls.Add(Me.TextBox47)
        Me.GroupBox6.Controls.Add(Me.TextBox44)
        Me.GroupBox6.Controls.Add(Me.TextBox42)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Location = New System.Drawing.Point(616, 224)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(640, 250)
        Me.GroupBox6.TabIndex = 51
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "SEUR"
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(113, 16)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(70, 20)
        Me.TextBox73.TabIndex = 0
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(188, 16)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(70, 20)
        Me.TextBox72.TabIndex = 1
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(338, 16)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(70, 20)
        Me.TextBox71.TabIndex = 2
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(488, 16)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(70, 20)
        Me.TextBox69.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 13)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "Precio base"
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(113, 42)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(70, 20)
        Me.TextBox68.TabIndex = 5
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(188, 42)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(70, 20)
        Me.TextBox67.TabIndex = 6
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(338, 42)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(70, 20)
        Me.TextBox66.TabIndex = 7
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(488, 42)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(70, 20)
        Me.TextBox64.TabIndex = 8
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 45)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 13)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Fijo peso"
        '
        'TextBox85
        '
        Me.TextBox85.Location = New System.Drawing.Point(113, 68)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(70, 20)
        Me.TextBox85.TabIndex = 10
        '
        'TextBox84
        '
        Me.TextBox84.Location = New System.Drawing.Point(188, 68)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(70, 20)
        Me.TextBox84.TabIndex = 11
        '
        'TextBox83
        '
        Me.TextBox83.Location = New System.Drawing.Point(338, 68)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(70, 20)
        Me.TextBox83.TabIndex = 12
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(488, 68)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(70, 20)
        Me.TextBox82.TabIndex = 13
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(6, 71)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(72, 13)
        Me.Label36.TabIndex = 14
        Me.Label36.Text = "Combustible"
        '
        'TextBox60
        '
        Me.TextBox60.Enabled = False
        Me.TextBox60.Location = New System.Drawing.Point(113, 94)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(70, 20)
        Me.TextBox60.TabIndex = 15
        '
        'TextBox55
        '
        Me.TextBox55.Enabled = False
        Me.TextBox55.Location = New System.Drawing.Point(188, 94)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(70, 20)
        Me.TextBox55.TabIndex = 16
        '
        'TextBox50
        '
        Me.TextBox50.Enabled = False
        Me.TextBox50.Location = New System.Drawing.Point(338, 94)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(70, 20)
        Me.TextBox50.TabIndex = 17
        '
        'TextBox43
        '
        Me.TextBox43.Enabled = False
        Me.TextBox43.Location = New System.Drawing.Point(488, 94)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(70, 20)
        Me.TextBox43.TabIndex = 18
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 97)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 13)
        Me.Label23.TabIndex = 19
        Me.Label23.Text = "Aéreo/marítimo"
        '
        'TextBox75
        '
        Me.TextBox75.Enabled = False
        Me.TextBox75.Location = New System.Drawing.Point(113, 120)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(70, 20)
        Me.TextBox75.TabIndex = 20
        '
        'TextBox74
        '
        Me.TextBox74.Enabled = False
        Me.TextBox74.Location = New System.Drawing.Point(188, 120)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(70, 20)
        Me.TextBox74.TabIndex = 21
        '
        'TextBox70
        '
        Me.TextBox70.Enabled = False
        Me.TextBox70.Location = New System.Drawing.Point(338, 120)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(70, 20)
        Me.TextBox70.TabIndex = 22
        '
        'TextBox65
        '
        Me.TextBox65.Enabled = False
        Me.TextBox65.Location = New System.Drawing.Point(488, 120)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(70, 20)
        Me.TextBox65.TabIndex = 23
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 123)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 13)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "Otros"
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(113, 146)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(70, 20)
        Me.TextBox63.TabIndex = 25
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(188, 146)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(70, 20)
        Me.TextBox62.TabIndex = 26
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(338, 146)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(70, 20)
        Me.TextBox61.TabIndex = 27
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(488, 146)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(70, 20)
        Me.TextBox59.TabIndex = 28
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 149)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 13)
        Me.Label29.TabIndex = 29
        Me.Label29.Text = "Sábado"
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(113, 172)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(70, 20)
        Me.TextBox58.TabIndex = 30
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(188, 172)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(70, 20)
        Me.TextBox57.TabIndex = 31
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(338, 172)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(70, 20)
        Me.TextBox56.TabIndex = 32
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(488, 172)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(70, 20)
        Me.TextBox54.TabIndex = 33
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 175)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 13)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "Largo > 3000"
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(113, 198)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(70, 20)
        Me.TextBox53.TabIndex = 35
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(188, 198)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(70, 20)
        Me.TextBox52.TabIndex = 36
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(338, 198)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(70, 20)
        Me.TextBox51.TabIndex = 37
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(488, 198)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(70, 20)
        Me.TextBox49.TabIndex = 38
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 201)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(84, 13)
        Me.Label31.TabIndex = 39
        Me.Label31.Text = "No paletizado"
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(113, 224)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(70, 20)
        Me.TextBox48.TabIndex = 40
        Me.TextBox48.Text = "0"
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(188, 224)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(70, 20)
        Me.TextBox47.TabIndex = 41
        Me.TextBox47.Text = "0"
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(338, 224)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(70, 20)
        Me.TextBox44.TabIndex = 42
        Me.TextBox44.Text = "0"
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(488, 224)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(70, 20)
        Me.TextBox42.TabIndex = 43
        Me.TextBox42.Text = "0"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 227)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(35, 13)
        Me.Label32.TabIndex = 44
        Me.Label32.Text = "Total"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.TextBox109)
        Me.GroupBox14.Controls.Add(Me.TextBox108)
        Me.GroupBox14.Controls.Add(Me.TextBox107)
        Me.GroupBox14.Controls.Add(Me.Label48)
        Me.GroupBox14.Controls.Add(Me.TextBox127)
        Me.GroupBox14.Controls.Add(Me.TextBox126)
        Me.GroupBox14.Controls.Add(Me.TextBox125)
        Me.GroupBox14.Controls.Add(Me.Label54)
        Me.GroupBox14.Controls.Add(Me.TextBox116)
        Me.GroupBox14.Controls.Add(Me.TextBox117)
        Me.GroupBox14.Controls.Add(Me.TextBox115)
        Me.GroupBox14.Controls.Add(Me.Label50)
        Me.GroupBox14.Location = New System.Drawing.Point(616, 476)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(640, 94)
        Me.GroupBox14.TabIndex = 52
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "NACEX"
        '
        'TextBox109
        '
        Me.TextBox109.Location = New System.Drawing.Point(188, 16)
        Me.TextBox109.Name = "TextBox109"
        Me.TextBox109.Size = New System.Drawing.Size(70, 20)
        Me.TextBox109.TabIndex = 0
        '
        'TextBox108
        '
        Me.TextBox108.Location = New System.Drawing.Point(263, 16)
        Me.TextBox108.Name = "TextBox108"
        Me.TextBox108.Size = New System.Drawing.Size(70, 20)
        Me.TextBox108.TabIndex = 1
        '
        'TextBox107
        '
        Me.TextBox107.Location = New System.Drawing.Point(488, 16)
        Me.TextBox107.Name = "TextBox107"
        Me.TextBox107.Size = New System.Drawing.Size(70, 20)
        Me.TextBox107.TabIndex = 2
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(6, 19)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(72, 13)
        Me.Label48.TabIndex = 3
        Me.Label48.Text = "Precio base"
        '
        'TextBox127
        '
        Me.TextBox127.Location = New System.Drawing.Point(188, 42)
        Me.TextBox127.Name = "TextBox127"
        Me.TextBox127.Size = New System.Drawing.Size(70, 20)
        Me.TextBox127.TabIndex = 4
        '
        'TextBox126
        '
        Me.TextBox126.Location = New System.Drawing.Point(263, 42)
        Me.TextBox126.Name = "TextBox126"
        Me.TextBox126.Size = New System.Drawing.Size(70, 20)
        Me.TextBox126.TabIndex = 5
        '
        'TextBox125
        '
        Me.TextBox125.Location = New System.Drawing.Point(488, 42)
        Me.TextBox125.Name = "TextBox125"
        Me.TextBox125.Size = New System.Drawing.Size(70, 20)
        Me.TextBox125.TabIndex = 6
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(6, 45)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(90, 13)
        Me.Label54.TabIndex = 7
        Me.Label54.Text = "Exceso medidas"
        '
        'TextBox116
        '
        Me.TextBox116.Location = New System.Drawing.Point(188, 68)
        Me.TextBox116.Name = "TextBox116"
        Me.TextBox116.Size = New System.Drawing.Size(70, 20)
        Me.TextBox116.TabIndex = 8
        Me.TextBox116.Text = "0"
        '
        'TextBox117
        '
        Me.TextBox117.Location = New System.Drawing.Point(263, 68)
        Me.TextBox117.Name = "TextBox117"
        Me.TextBox117.Size = New System.Drawing.Size(70, 20)
        Me.TextBox117.TabIndex = 9
        Me.TextBox117.Text = "0"
        '
        'TextBox115
        '
        Me.TextBox115.Location = New System.Drawing.Point(488, 68)
        Me.TextBox115.Name = "TextBox115"
        Me.TextBox115.Size = New System.Drawing.Size(70, 20)
        Me.TextBox115.TabIndex = 10
        Me.TextBox115.Text = "0"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(6, 71)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(35, 13)
        Me.Label50.TabIndex = 11
        Me.Label50.Text = "Total"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.TextBox113)
        Me.GroupBox15.Controls.Add(Me.TextBox112)
        Me.GroupBox15.Controls.Add(Me.TextBox111)
        Me.GroupBox15.Controls.Add(Me.TextBox131)
        Me.GroupBox15.Controls.Add(Me.Label49)
        Me.GroupBox15.Controls.Add(Me.TextBox121)
        Me.GroupBox15.Controls.Add(Me.TextBox120)
        Me.GroupBox15.Controls.Add(Me.TextBox119)
        Me.GroupBox15.Controls.Add(Me.TextBox129)
        Me.GroupBox15.Controls.Add(Me.Label52)
        Me.GroupBox15.Controls.Add(Me.TextBox124)
        Me.GroupBox15.Controls.Add(Me.TextBox123)
        Me.GroupBox15.Controls.Add(Me.TextBox122)
        Me.GroupBox15.Controls.Add(Me.TextBox128)
        Me.GroupBox15.Controls.Add(Me.Label53)
        Me.GroupBox15.Controls.Add(Me.TextBox118)
        Me.GroupBox15.Controls.Add(Me.TextBox114)
        Me.GroupBox15.Controls.Add(Me.TextBox110)
        Me.GroupBox15.Controls.Add(Me.TextBox130)
        Me.GroupBox15.Controls.Add(Me.Label51)
        Me.GroupBox15.Location = New System.Drawing.Point(616, 572)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(640, 120)
        Me.GroupBox15.TabIndex = 53
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "TNT"
        '
        'TextBox113
        '
        Me.TextBox113.Location = New System.Drawing.Point(188, 16)
        Me.TextBox113.Name = "TextBox113"
        Me.TextBox113.Size = New System.Drawing.Size(70, 20)
        Me.TextBox113.TabIndex = 0
        '
        'TextBox112
        '
        Me.TextBox112.Location = New System.Drawing.Point(263, 16)
        Me.TextBox112.Name = "TextBox112"
        Me.TextBox112.Size = New System.Drawing.Size(70, 20)
        Me.TextBox112.TabIndex = 1
        '
        'TextBox111
        '
        Me.TextBox111.Location = New System.Drawing.Point(488, 16)
        Me.TextBox111.Name = "TextBox111"
        Me.TextBox111.Size = New System.Drawing.Size(70, 20)
        Me.TextBox111.TabIndex = 2
        '
        'TextBox131
        '
        Me.TextBox131.Location = New System.Drawing.Point(563, 16)
        Me.TextBox131.Name = "TextBox131"
        Me.TextBox131.Size = New System.Drawing.Size(70, 20)
        Me.TextBox131.TabIndex = 3
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(6, 19)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(72, 13)
        Me.Label49.TabIndex = 4
        Me.Label49.Text = "Precio base"
        '
        'TextBox121
        '
        Me.TextBox121.Location = New System.Drawing.Point(188, 42)
        Me.TextBox121.Name = "TextBox121"
        Me.TextBox121.Size = New System.Drawing.Size(70, 20)
        Me.TextBox121.TabIndex = 5
        '
        'TextBox120
        '
        Me.TextBox120.Location = New System.Drawing.Point(263, 42)
        Me.TextBox120.Name = "TextBox120"
        Me.TextBox120.Size = New System.Drawing.Size(70, 20)
        Me.TextBox120.TabIndex = 6
        '
        'TextBox119
        '
        Me.TextBox119.Location = New System.Drawing.Point(488, 42)
        Me.TextBox119.Name = "TextBox119"
        Me.TextBox119.Size = New System.Drawing.Size(70, 20)
        Me.TextBox119.TabIndex = 7
        '
        'TextBox129
        '
        Me.TextBox129.Location = New System.Drawing.Point(563, 42)
        Me.TextBox129.Name = "TextBox129"
        Me.TextBox129.Size = New System.Drawing.Size(70, 20)
        Me.TextBox129.TabIndex = 8
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(6, 45)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(84, 13)
        Me.Label52.TabIndex = 9
        Me.Label52.Text = "Islas destino"
        '
        'TextBox124
        '
        Me.TextBox124.Location = New System.Drawing.Point(188, 68)
        Me.TextBox124.Name = "TextBox124"
        Me.TextBox124.Size = New System.Drawing.Size(70, 20)
        Me.TextBox124.TabIndex = 10
        '
        'TextBox123
        '
        Me.TextBox123.Location = New System.Drawing.Point(263, 68)
        Me.TextBox123.Name = "TextBox123"
        Me.TextBox123.Size = New System.Drawing.Size(70, 20)
        Me.TextBox123.TabIndex = 11
        '
        'TextBox122
        '
        Me.TextBox122.Location = New System.Drawing.Point(488, 68)
        Me.TextBox122.Name = "TextBox122"
        Me.TextBox122.Size = New System.Drawing.Size(70, 20)
        Me.TextBox122.TabIndex = 12
        '
        'TextBox128
        '
        Me.TextBox128.Location = New System.Drawing.Point(563, 68)
        Me.TextBox128.Name = "TextBox128"
        Me.TextBox128.Size = New System.Drawing.Size(70, 20)
        Me.TextBox128.TabIndex = 13
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(6, 71)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(78, 13)
        Me.Label53.TabIndex = 14
        Me.Label53.Text = "Islas origen"
        '
        'TextBox118
        '
        Me.TextBox118.Location = New System.Drawing.Point(188, 94)
        Me.TextBox118.Name = "TextBox118"
        Me.TextBox118.Size = New System.Drawing.Size(70, 20)
        Me.TextBox118.TabIndex = 15
        Me.TextBox118.Text = "0"
        '
        'TextBox114
        '
        Me.TextBox114.Location = New System.Drawing.Point(263, 94)
        Me.TextBox114.Name = "TextBox114"
        Me.TextBox114.Size = New System.Drawing.Size(70, 20)
        Me.TextBox114.TabIndex = 16
        Me.TextBox114.Text = "0"
        '
        'TextBox110
        '
        Me.TextBox110.Location = New System.Drawing.Point(488, 94)
        Me.TextBox110.Name = "TextBox110"
        Me.TextBox110.Size = New System.Drawing.Size(70, 20)
        Me.TextBox110.TabIndex = 17
        Me.TextBox110.Text = "0"
        '
        'TextBox130
        '
        Me.TextBox130.Location = New System.Drawing.Point(563, 94)
        Me.TextBox130.Name = "TextBox130"
        Me.TextBox130.Size = New System.Drawing.Size(70, 20)
        Me.TextBox130.TabIndex = 18
        Me.TextBox130.Text = "0"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(6, 97)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(35, 13)
        Me.Label51.TabIndex = 19
        Me.Label51.Text = "Total"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(620, 704)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(47, 13)
        Me.Label39.TabIndex = 54
        Me.Label39.Text = "Agencia"
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(672, 700)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(110, 21)
        Me.ComboBox4.TabIndex = 55
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(792, 704)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(53, 13)
        Me.Label40.TabIndex = 56
        Me.Label40.Text = "Servicio"
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(845, 700)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(85, 21)
        Me.ComboBox5.TabIndex = 57
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label41)
        Me.GroupBox11.Controls.Add(Me.TextBox87)
        Me.GroupBox11.Controls.Add(Me.Label42)
        Me.GroupBox11.Controls.Add(Me.TextBox88)
        Me.GroupBox11.Location = New System.Drawing.Point(940, 694)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(316, 46)
        Me.GroupBox11.TabIndex = 58
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Opción más barata"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 20)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(78, 13)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Diferencia €"
        '
        'TextBox87
        '
        Me.TextBox87.Location = New System.Drawing.Point(80, 17)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.ReadOnly = True
        Me.TextBox87.Size = New System.Drawing.Size(70, 20)
        Me.TextBox87.TabIndex = 1
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(160, 20)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(78, 13)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "Diferencia %"
        '
        'TextBox88
        '
        Me.TextBox88.Location = New System.Drawing.Point(236, 17)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.ReadOnly = True
        Me.TextBox88.Size = New System.Drawing.Size(70, 20)
        Me.TextBox88.TabIndex = 3
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ComboBox6)
        Me.GroupBox7.Controls.Add(Me.ComboBox7)
        Me.GroupBox7.Controls.Add(Me.ComboBox8)
        Me.GroupBox7.Controls.Add(Me.ComboBox9)
        Me.GroupBox7.Controls.Add(Me.TextBox79)
        Me.GroupBox7.Controls.Add(Me.TextBox78)
        Me.GroupBox7.Controls.Add(Me.TextBox77)
        Me.GroupBox7.Controls.Add(Me.TextBox76)
        Me.GroupBox7.Controls.Add(Me.TextBox80)
        Me.GroupBox7.Controls.Add(Me.TextBox93)
        Me.GroupBox7.Controls.Add(Me.TextBox92)
        Me.GroupBox7.Controls.Add(Me.TextBox91)
        Me.GroupBox7.Controls.Add(Me.TextBox90)
        Me.GroupBox7.Controls.Add(Me.TextBox89)
        Me.GroupBox7.Controls.Add(Me.TextBox98)
        Me.GroupBox7.Controls.Add(Me.TextBox97)
        Me.GroupBox7.Controls.Add(Me.TextBox96)
        Me.GroupBox7.Controls.Add(Me.TextBox95)
        Me.GroupBox7.Controls.Add(Me.TextBox94)
        Me.GroupBox7.Controls.Add(Me.TextBox103)
        Me.GroupBox7.Controls.Add(Me.TextBox102)
        Me.GroupBox7.Controls.Add(Me.TextBox101)
        Me.GroupBox7.Controls.Add(Me.TextBox100)
        Me.GroupBox7.Controls.Add(Me.TextBox99)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Controls.Add(Me.Label18)
        Me.GroupBox7.Controls.Add(Me.Label19)
        Me.GroupBox7.Controls.Add(Me.Label35)
        Me.GroupBox7.Controls.Add(Me.Label45)
        Me.GroupBox7.Controls.Add(Me.Button8)
        Me.GroupBox7.Location = New System.Drawing.Point(616, 744)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(640, 184)
        Me.GroupBox7.TabIndex = 59
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Transportistas (camión, furgón, portacontenedor)"
        '
        'ComboBox6
        '
        Me.ComboBox6.Enabled = False
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(150, 16)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox6.TabIndex = 0
        '
        'ComboBox7
        '
        Me.ComboBox7.Enabled = False
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(250, 16)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox7.TabIndex = 1
        '
        'ComboBox8
        '
        Me.ComboBox8.Enabled = False
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(350, 16)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox8.TabIndex = 2
        '
        'ComboBox9
        '
        Me.ComboBox9.Enabled = False
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(450, 16)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(95, 21)
        Me.ComboBox9.TabIndex = 3
        '
        'TextBox79
        '
        Me.TextBox79.Enabled = False
        Me.TextBox79.Location = New System.Drawing.Point(150, 43)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(90, 20)
        Me.TextBox79.TabIndex = 4
        '
        'TextBox78
        '
        Me.TextBox78.Enabled = False
        Me.TextBox78.Location = New System.Drawing.Point(150, 69)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(90, 20)
        Me.TextBox78.TabIndex = 5
        '
        'TextBox77
        '
        Me.TextBox77.Enabled = False
        Me.TextBox77.Location = New System.Drawing.Point(150, 95)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(90, 20)
        Me.TextBox77.TabIndex = 6
        '
        'TextBox76
        '
        Me.TextBox76.Enabled = False
        Me.TextBox76.Location = New System.Drawing.Point(150, 121)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(90, 20)
        Me.TextBox76.TabIndex = 7
        '
        'TextBox80
        '
        Me.TextBox80.Location = New System.Drawing.Point(150, 156)
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.Size = New System.Drawing.Size(90, 20)
        Me.TextBox80.TabIndex = 8
        '
        'TextBox93
        '
        Me.TextBox93.Enabled = False
        Me.TextBox93.Location = New System.Drawing.Point(250, 43)
        Me.TextBox93.Name = "TextBox93"
        Me.TextBox93.Size = New System.Drawing.Size(90, 20)
        Me.TextBox93.TabIndex = 9
        '
        'TextBox92
        '
        Me.TextBox92.Enabled = False
        Me.TextBox92.Location = New System.Drawing.Point(250, 69)
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.Size = New System.Drawing.Size(90, 20)
        Me.TextBox92.TabIndex = 10
        '
        'TextBox91
        '
        Me.TextBox91.Enabled = False
        Me.TextBox91.Location = New System.Drawing.Point(250, 95)
        Me.TextBox91.Name = "TextBox91"
        Me.TextBox91.Size = New System.Drawing.Size(90, 20)
        Me.TextBox91.TabIndex = 11
        '
        'TextBox90
        '
        Me.TextBox90.Enabled = False
        Me.TextBox90.Location = New System.Drawing.Point(250, 121)
        Me.TextBox90.Name = "TextBox90"
        Me.TextBox90.Size = New System.Drawing.Size(90, 20)
        Me.TextBox90.TabIndex = 12
        '
        'TextBox89
        '
        Me.TextBox89.Location = New System.Drawing.Point(250, 156)
        Me.TextBox89.Name = "TextBox89"
        Me.TextBox89.Size = New System.Drawing.Size(90, 20)
        Me.TextBox89.TabIndex = 13
        '
        'TextBox98
        '
        Me.TextBox98.Enabled = False
        Me.TextBox98.Location = New System.Drawing.Point(350, 43)
        Me.TextBox98.Name = "TextBox98"
        Me.TextBox98.Size = New System.Drawing.Size(90, 20)
        Me.TextBox98.TabIndex = 14
        '
        'TextBox97
        '
        Me.TextBox97.Enabled = False
        Me.TextBox97.Location = New System.Drawing.Point(350, 69)
        Me.TextBox97.Name = "TextBox97"
        Me.TextBox97.Size = New System.Drawing.Size(90, 20)
        Me.TextBox97.TabIndex = 15
        '
        'TextBox96
        '
        Me.TextBox96.Enabled = False
        Me.TextBox96.Location = New System.Drawing.Point(350, 95)
        Me.TextBox96.Name = "TextBox96"
        Me.TextBox96.Size = New System.Drawing.Size(90, 20)
        Me.TextBox96.TabIndex = 16
        '
        'TextBox95
        '
        Me.TextBox95.Enabled = False
        Me.TextBox95.Location = New System.Drawing.Point(350, 121)
        Me.TextBox95.Name = "TextBox95"
        Me.TextBox95.Size = New System.Drawing.Size(90, 20)
        Me.TextBox95.TabIndex = 17
        '
        'TextBox94
        '
        Me.TextBox94.Location = New System.Drawing.Point(350, 156)
        Me.TextBox94.Name = "TextBox94"
        Me.TextBox94.Size = New System.Drawing.Size(90, 20)
        Me.TextBox94.TabIndex = 18
        '
        'TextBox103
        '
        Me.TextBox103.Enabled = False
        Me.TextBox103.Location = New System.Drawing.Point(450, 43)
        Me.TextBox103.Name = "TextBox103"
        Me.TextBox103.Size = New System.Drawing.Size(90, 20)
        Me.TextBox103.TabIndex = 19
        '
        'TextBox102
        '
        Me.TextBox102.Enabled = False
        Me.TextBox102.Location = New System.Drawing.Point(450, 69)
        Me.TextBox102.Name = "TextBox102"
        Me.TextBox102.Size = New System.Drawing.Size(90, 20)
        Me.TextBox102.TabIndex = 20
        '
        'TextBox101
        '
        Me.TextBox101.Enabled = False
        Me.TextBox101.Location = New System.Drawing.Point(450, 95)
        Me.TextBox101.Name = "TextBox101"
        Me.TextBox101.Size = New System.Drawing.Size(90, 20)
        Me.TextBox101.TabIndex = 21
        '
        'TextBox100
        '
        Me.TextBox100.Enabled = False
        Me.TextBox100.Location = New System.Drawing.Point(450, 121)
        Me.TextBox100.Name = "TextBox100"
        Me.TextBox100.Size = New System.Drawing.Size(90, 20)
        Me.TextBox100.TabIndex = 22
        '
        'TextBox99
        '
        Me.TextBox99.Location = New System.Drawing.Point(450, 156)
        Me.TextBox99.Name = "TextBox99"
        Me.TextBox99.Size = New System.Drawing.Size(90, 20)
        Me.TextBox99.TabIndex = 23
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 13)
        Me.Label16.TabIndex = 24
        Me.Label16.Text = "Precio base"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 13)
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "Disponibilidad"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 98)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(66, 13)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "Suplemento"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 124)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(90, 13)
        Me.Label35.TabIndex = 27
        Me.Label35.Text = "Aéreo/marítimo"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(6, 159)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(35, 13)
        Me.Label45.TabIndex = 28
        Me.Label45.Text = "Total"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(6, 14)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(138, 25)
        Me.Button8.TabIndex = 29
        Me.Button8.Text = "Guardar costes"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label43)
        Me.GroupBox12.Controls.Add(Me.TextBox104)
        Me.GroupBox12.Controls.Add(Me.Label44)
        Me.GroupBox12.Controls.Add(Me.TextBox105)
        Me.GroupBox12.Controls.Add(Me.CheckBox2)
        Me.GroupBox12.Controls.Add(Me.Label47)
        Me.GroupBox12.Controls.Add(Me.TextBox106)
        Me.GroupBox12.Location = New System.Drawing.Point(616, 930)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(640, 46)
        Me.GroupBox12.TabIndex = 60
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Estimación por km / portacontenedor"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(6, 20)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(20, 13)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Km"
        '
        'TextBox104
        '
        Me.TextBox104.Location = New System.Drawing.Point(32, 17)
        Me.TextBox104.Name = "TextBox104"
        Me.TextBox104.Size = New System.Drawing.Size(60, 20)
        Me.TextBox104.TabIndex = 1
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(100, 20)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(109, 13)
        Me.Label44.TabIndex = 2
        Me.Label44.Text = "Precio estimado €"
        '
        'TextBox105
        '
        Me.TextBox105.Location = New System.Drawing.Point(200, 17)
        Me.TextBox105.Name = "TextBox105"
        Me.TextBox105.ReadOnly = True
        Me.TextBox105.Size = New System.Drawing.Size(70, 20)
        Me.TextBox105.TabIndex = 3
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Location = New System.Drawing.Point(285, 18)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(113, 17)
        Me.CheckBox2.TabIndex = 4
        Me.CheckBox2.Text = "Portacontenedor"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(415, 20)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(28, 13)
        Me.Label47.TabIndex = 5
        Me.Label47.Text = "Nota"
        '
        'TextBox106
        '
        Me.TextBox106.Enabled = False
        Me.TextBox106.Location = New System.Drawing.Point(452, 17)
        Me.TextBox106.Name = "TextBox106"
        Me.TextBox106.Size = New System.Drawing.Size(180, 20)
        Me.TextBox106.TabIndex = 6
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "Archivos para adjuntar al porte"
        '
        'Bultos
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1264, 980)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.ButtonSubir)
        Me.Controls.Add(Me.ButtonQuitar)
        Me.Controls.Add(Me.ButtonAñadir)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.GroupBox13)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBoxBultosDatosRecogida)
        Me.Controls.Add(Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales)
        Me.Controls.Add(Me.TextBox81)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TextBox86)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.TextBox46)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.Label26)
        Me.Name = "Bultos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bultos del porte"
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.ResumeLayout(False)
        Me.GroupBoxClasificacionEnvioAsuntoDatosGenerales.PerformLayout()
        Me.GroupBoxBultosDatosRecogida.ResumeLayout(False)
        Me.GroupBoxBultosDatosRecogida.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
