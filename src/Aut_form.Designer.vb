<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Aut_form
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.email = New System.Windows.Forms.TextBox()
        Me.password = New System.Windows.Forms.TextBox()
        Me.btn_autenticar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Usuario (e.mail)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Contraseña"
        '
        'email
        '
        Me.email.Location = New System.Drawing.Point(118, 10)
        Me.email.Name = "email"
        Me.email.Size = New System.Drawing.Size(203, 20)
        Me.email.TabIndex = 2
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(118, 48)
        Me.password.Name = "password"
        Me.password.Size = New System.Drawing.Size(203, 20)
        Me.password.TabIndex = 3
        '
        'btn_autenticar
        '
        Me.btn_autenticar.Location = New System.Drawing.Point(138, 84)
        Me.btn_autenticar.Name = "btn_autenticar"
        Me.btn_autenticar.Size = New System.Drawing.Size(75, 23)
        Me.btn_autenticar.TabIndex = 4
        Me.btn_autenticar.Text = "Entrar"
        Me.btn_autenticar.UseVisualStyleBackColor = True
        '
        'Aut_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(336, 118)
        Me.Controls.Add(Me.btn_autenticar)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.email)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Aut_form"
        Me.Text = "Aut_form"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents email As TextBox
    Friend WithEvents password As TextBox
    Friend WithEvents btn_autenticar As Button
End Class
