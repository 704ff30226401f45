<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Panelinicio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_autenticar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.email = New System.Windows.Forms.TextBox()
        Me.password = New System.Windows.Forms.TextBox()
        Me.btn_gestor = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_autenticar
        '
        Me.btn_autenticar.Location = New System.Drawing.Point(184, 160)
        Me.btn_autenticar.Name = "btn_autenticar"
        Me.btn_autenticar.Size = New System.Drawing.Size(127, 33)
        Me.btn_autenticar.TabIndex = 3
        Me.btn_autenticar.Text = "Entrar"
        Me.btn_autenticar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(61, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Usuario"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(61, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Contraseña"
        '
        'email
        '
        Me.email.Location = New System.Drawing.Point(141, 61)
        Me.email.Name = "email"
        Me.email.Size = New System.Drawing.Size(219, 20)
        Me.email.TabIndex = 1
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(141, 90)
        Me.password.Name = "password"
        Me.password.Size = New System.Drawing.Size(219, 20)
        Me.password.TabIndex = 2
        Me.password.UseSystemPasswordChar = True
        '
        'btn_gestor
        '
        Me.btn_gestor.Location = New System.Drawing.Point(21, 160)
        Me.btn_gestor.Name = "btn_gestor"
        Me.btn_gestor.Size = New System.Drawing.Size(127, 33)
        Me.btn_gestor.TabIndex = 4
        Me.btn_gestor.Text = "Gestor de Portes"
        Me.btn_gestor.UseVisualStyleBackColor = True
        Me.btn_gestor.Visible = True
        '
        'Panelinicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 223)
        Me.Controls.Add(Me.btn_gestor)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.email)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_autenticar)
        Me.Name = "Panelinicio"
        Me.Text = "Panel Acceso Portes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_autenticar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents email As System.Windows.Forms.TextBox
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents btn_gestor As Button
End Class
