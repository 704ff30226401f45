''' <summary>
''' Only direct children of the form and group box are visited; controls inside nested containers
''' are left untouched.
''' </summary>
Public Class LimpiarFormulario
    Sub LimpiarCampos(control As Form, gb As GroupBox)

        Dim ti, l
        For Each ti In control.Controls
            If TypeOf ti Is TextBox Then
                Dim c As TextBox
                c = ti
                c.Clear()
            ElseIf TypeOf ti Is ComboBox Then
                ' ComboBox4 keeps its text here; every other combo box is reset.
                If Not (ti.name = "ComboBox4") Then
                    Dim z As ComboBox
                    z = ti
                    VaciarCombo(z)
                End If
            ElseIf TypeOf ti Is RadioButton Then
                Dim r As RadioButton
                r = ti
                r.Checked = False
            End If
        Next

        ' Unlike the form loop, this loop also empties the rows of any grid in the group box.
        For Each l In gb.Controls
            If TypeOf l Is TextBox Then
                Dim k As TextBox
                k = l
                k.Clear()
            ElseIf TypeOf l Is ComboBox Then
                If Not (l.name = "ComboBox4") Then
                    Dim cmb As ComboBox
                    cmb = l
                    VaciarCombo(cmb)
                End If
            ElseIf TypeOf l Is RadioButton Then
                Dim rad As RadioButton
                rad = l
                rad.Checked = False
            ElseIf TypeOf l Is DataGridView Then
                l.rows.clear()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the panel's direct children are cleared, and no combo box is exempt here, ComboBox4
    ''' included.
    ''' </summary>
    Sub LimpiarCamposPanel(control As Form, pl As Panel)
        Dim i
        For Each i In pl.Controls
            If TypeOf i Is TextBox Then
                Dim t1 As TextBox
                t1 = i
                t1.Clear()
            ElseIf TypeOf i Is ComboBox Then
                Dim c1 As ComboBox
                c1 = i
                VaciarCombo(c1)
            ElseIf TypeOf i Is RadioButton Then
                Dim r1 As RadioButton
                r1 = i
                r1.Checked = False
            ElseIf TypeOf i Is DataGridView Then
                i.rows.clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Leaves a combo box with no text and no selected row, so that choosing any row, the first
    ''' one included, runs its SelectedIndexChanged handler. Under Mono ResetText keeps the row,
    ''' and the first -1 moves a bound list back to its first row, so -1 is set twice.
    ''' </summary>
    Shared Sub VaciarCombo(cmb As ComboBox)
        cmb.ResetText()
        cmb.SelectedIndex = -1
        cmb.SelectedIndex = -1
    End Sub

End Class
