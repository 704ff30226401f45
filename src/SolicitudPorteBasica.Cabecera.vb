' Records a shipment header, builds a grid of package rows and reads back extra recipients for a
' shipment revision. añadir_cabecera reads the form fields and looks up the highest stored
' revision for the shipment id. It raises the revision when the form's revision matches that
' value, then inserts a new header row. Button7_Click turns the dimension, weight and radio-button
' inputs into one grid row. recuperar_otros_destinatarios stores what it finds in ODest and
' returns it. Each method opens the shared cnx connection if it is closed and closes it at the end
' or after an error.
Imports MySqlConnector

Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The last recipients value that was read. It is never cleared, so a query that finds no rows
    ''' returns the previous value.
    ''' </summary>
    Public ODest As String

    Private Sub añadir_cabecera()

        ' These conversions run before the Try block, so non-numeric text or an empty selection
        ' throws here without the error message box.
        Dim id_porte As Integer = CType(TextBox45.Text, Integer)
        Dim revision_n As Integer = CType(TextBox46.Text, Integer)
        Dim asunto As Integer = CType(ComboBox3.SelectedValue, Integer)
        Dim solicitante As Integer = CType(ComboBox4.SelectedValue, Integer)
        ' Empty combo text maps to 0, and the insert later turns 0 into SQL Null.
        Dim palabra_clave As Integer = CType(IIf(ComboBox7.Text = "", 0, ComboBox7.SelectedValue), Integer)
        Dim sub_asunto As Integer = CType(IIf(ComboBox8.Text = "", 0, ComboBox8.SelectedValue), Integer)
        Dim fecha As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim palabrauso As String = TextBox18.Text
        Dim clasificacion As RadioButton = GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
        Dim observaciones As String = TextBox8.Text
        ' The literal "Null" is placed unquoted in the INSERT, so an empty inventory selection
        ' stores NULL.
        Dim inventario As String = IIf(ComboBox21.Text = "", "Null", ComboBox21.SelectedValue)
        Try
            If Not (cnx.isOpen) Then
                cnx.abrirConexion()
            End If
            Dim lect2 As MySqlDataReader
            ' MAX picks the latest revision for the shipment id. NULL columns in the result row
            ' become -1 in the loop below.
            Dim sele As String = "SELECT id_propio, MAX(revision_porte) AS revision_porte, observaciones" & vbCrLf & "FROM" & vbCrLf & vbTab & "prts_cabecera_portes as prts_cp" & vbCrLf & "WHERE" & vbCrLf & "prts_cp.id_propio= " & id_porte
            lect2 = cnx.consulta(sele)
            Dim id_propio As Integer = 0
            Dim revision As Integer = Nothing
            While lect2.Read
                revision = IIf(IsDBNull(lect2("revision_porte")), -1, lect2("revision_porte"))
                ' Stored observations are put in front of the typed text with an underscore, e.g.
                ' stored "A" and typed "B" give "A_B".
                observaciones = IIf(IsDBNull(lect2("observaciones")), observaciones, lect2("observaciones") & "_" & observaciones)
                id_propio = IIf(IsDBNull(lect2("id_propio")), -1, lect2("id_propio"))
            End While

            lect2.Close()
            ' Example: shipment 12, form revision 2, stored maximum 2 gives an insert of revision
            ' 3, and 3 is shown in TextBox46. If the stored maximum is 3, the form's 2 is kept.
            If id_propio = id_porte And revision = revision_n Then
                revision_n += 1
                TextBox46.Text = revision_n
            Else
                revision_n = revision_n
                TextBox46.Text = revision_n
            End If
            Dim insert As String = "INSERT INTO prts_cabecera_portes (revision_porte, id_propio, id_asunto, solicitante, fecha, palabra_clave, clasificacion_envio, observaciones, id_albaran, id_inventario, id_subasunto) " & vbCrLf &
                "VALUES (" & revision_n & ", " & id_porte & ", " & asunto & ", " & solicitante & ", " & "Now(), '" & MySqlHelper.EscapeString(palabrauso) & "', '" & MySqlHelper.EscapeString(clasificacion.Text) & "', '" & MySqlHelper.EscapeString(observaciones) & "', " & IIf(palabra_clave = 0, "Null", palabra_clave) & ", " & IIf(sub_asunto = 0, "Null", sub_asunto) & ", " & inventario & ")"
            cnx.manipuladorDatos(insert)
            cnx.cerrarConexion()
        Catch ex As Exception

            MsgBox("Error numero: " & Err.Number & ": " & Err.Description)
            cnx.cerrarConexion()
        End Try
    End Sub

    Dim lect As MySqlDataReader
    Dim tipo_de_bulto As String

    ''' <summary>
    ''' Adds one package row to DataGridView1 and updates the package count in TextBox19.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            Dim med As RadioButton = GroupBox8.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim frag As RadioButton = GroupBox7.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim peligro As RadioButton = GroupBox10.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim peligro_text As String
            If peligro Is Nothing Then
                peligro_text = "No aplica"
            Else
                peligro_text = peligro.Text
            End If
            Dim seleccion As RadioButton = GroupBox9.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim refrigeracion_text As String
            If seleccion Is Nothing Then
                refrigeracion_text = "No aplica"
            Else
                refrigeracion_text = seleccion.Text
            End If
            Dim manua As String
            ' CheckBox4 overrides CheckBox3. When neither is checked, the value is "Correcto".
            If CheckBox3.Checked Then
                manua = CheckBox3.Text
            Else
                manua = "Correcto"
            End If

            If CheckBox4.Checked Then
                manua = CheckBox4.Text
            End If

            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim clasificacion As RadioButton = GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            Dim clasi_env As String
            If clasificacion Is Nothing Then
                clasi_env = "No aplica"
            Else
                clasi_env = clasificacion.Text
            End If

            ' Adds the three dimension fields, e.g. 10+20+30 gives 60. Integer.Parse throws on
            ' decimals, and the generic handler catches that.
            Dim vol As Double = FormatNumber(Double.Parse(Integer.Parse(IIf(TextBox21.Text = "", 0, TextBox21.Text)) + Integer.Parse(IIf(TextBox16.Text = "", 0, TextBox16.Text)) + Integer.Parse(IIf(TextBox15.Text = "", 0, TextBox15.Text))), 2)
            ' Divides each dimension by 1000 and multiplies the results, e.g. 1000, 2000 and 500
            ' give 1*2*0.5 = 1.000.
            Dim ton As Double = FormatNumber(Double.Parse(Double.Parse(IIf(TextBox21.Text = "", 0, TextBox21.Text) / 1000) * Double.Parse(IIf(TextBox16.Text = "", 0, TextBox16.Text) / 1000) * Double.Parse(IIf(TextBox15.Text = "", 0, TextBox15.Text) / 1000)), 3)
            ' Uses the row count plus one as the next number. The row number is 1 while TextBox19
            ' is empty.
            Dim num_cajas As Integer = Val(DataGridView1.Rows.Count) + 1
            ' If no radio button is checked in GroupBox8 or GroupBox7, reading .Text throws and
            ' the generic handler shows the message.
            DataGridView1.Rows.Add(Val(IIf(TextBox19.Text = "", 1, num_cajas)), Val(TextBox21.Text), Val(TextBox16.Text), Val(TextBox15.Text), Val(TextBox10.Text), vol, ton, tipo_de_bulto, med.Text, frag.Text, IIf(TextBox23.Text = "", "Sin especificar", TextBox23.Text), IIf(TextBox25.Text = "", "Sin especificar", TextBox25.Text), peligro_text, manua, refrigeracion_text, clasi_env)
            DataGridView1.Visible = True

            ' Turns off the blank new row, so the count below includes only added packages.
            DataGridView1.AllowUserToAddRows = False
            cnx.cerrarConexion()
            num_cajas = Val(DataGridView1.Rows.Count)
            TextBox19.Text = num_cajas

        Catch ex_Mysql As MySqlException
            MsgBox("Error numero " & ex_Mysql.Number & ": " & ex_Mysql.Message)
            cnx.cerrarConexion()

        Catch ex As Exception

            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub


    ''' <summary>
    ''' Has no declared return type, so it returns Object. It reuses the shared lect reader, and the
    ''' loop keeps the last row's value when several rows match.
    ''' </summary>
    Public Function recuperar_otros_destinatarios(porte As Integer, revision As Integer)
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim sql As String = "SELECT otros_destinatarios FROM prts_datos_porte WHERE id_porte_cabecera= " & porte & " And revision_porte= " & revision
        lect = cnx.consulta(sql)
        While lect.Read
            ODest = lect.Item("otros_destinatarios")
        End While
        lect.Close()
        cnx.cerrarConexion()

        Return ODest
    End Function
End Class
