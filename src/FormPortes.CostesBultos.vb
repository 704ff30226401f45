' Fills DataGridView1 with one row per tabla3 row, costed for the options chosen on the form. The
' checked radio button in GroupBox1 picks a column set by its TabIndex, and the text of the
' checked button in GroupBox3 picks the column prefix. Together they decide which pb column and
' which group of surcharge columns are read from each row. Every grid row carries orden_bulto,
' origin, destination, the pb value, the summed surcharges and id_bulto.
Option Explicit On
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MySqlConnector
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Partial Public Class FormPortes
    Inherits Form

    ''' <summary>
    ''' Clears the grid before filling it, so repeated calls never stack old rows. The selection is
    ''' read at call time, so tabla3 must already be loaded and the radio buttons set before this
    ''' runs.
    ''' </summary>
    Private Sub costeseleccion()
        DataGridView1.Rows.Clear()
        ' FirstOrDefault returns Nothing when no button in the group is checked. Both groups need
        ' a checked button, or reading TabIndex or Text below throws a NullReferenceException.
        Dim RB2 As RadioButton = GroupBox1.Controls.OfType(Of RadioButton).FirstOrDefault(Function(r) r.Checked)
        Dim RB3 As RadioButton = GroupBox3.Controls.OfType(Of RadioButton).FirstOrDefault(Function(r) r.Checked)
        Dim codigo As Integer
        Dim origen, destino As String
        Dim km As Decimal
        Dim coste As Decimal
        Dim bultos As Integer

        ' Only the button's TabIndex matters, not its caption. 1 maps to the 0830 columns, 2 to
        ' 1000, 3 to 1200 or 1330, 4 and 5 to 1400 or 1330, and 6 to 1900. Any other TabIndex, or
        ' a text other than the two tested, leaves the grid empty.
        If (RB2.TabIndex = 1) And RB3.Text = "MRW" Then
            For Each fila As Object In tabla3.Rows
                ' Val takes each column's number as it is, so a price of 12.50 stays 12.50.
                ' Assigning to an Integer rounds any fraction.
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                ' km takes the stored pb value for the chosen column set as it is; no distance is
                ' computed here.
                km = Val(fila("MRW_0830pb"))
                ' Val reads only a period as the decimal separator and stops at the first
                ' character it cannot parse, so "1,5" contributes 1. Example: 1.5 + 2 + 0 + 0.75
                ' gives a coste of 4.25.
                coste = Val(fila("MRW_0830s40_60")) + Val(fila("MRW_0830s60_80")) + Val(fila("MRW_0830sa_m")) + Val(fila("MRW_0830sotros"))
                bultos = Val(fila("id_bulto"))
                ' The leading 0 fills the grid's first column for every row. The other six values
                ' must follow the grid's column order.
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        ElseIf RB2.TabIndex = 1 And RB3.Text = "SEUR" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("SEUR_0830pb"))
                ' This prefix sums seven surcharge columns instead of four, so the two column sets
                ' differ in count, not just in name.
                coste = Val(fila("SEUR_0830sfijo")) + Val(fila("SEUR_0830scomb")) + Val(fila("SEUR_0830sa_m")) + Val(fila("SEUR_0830sotros")) + Val(fila("SEUR_0830ssabado")) + Val(fila("SEUR_0830s3000")) + Val(fila("SEUR_0830snpal"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        End If
        ' These If blocks are separate rather than chained. Because RB2 has a single TabIndex, at
        ' most one of them adds rows.
        If (RB2.TabIndex = 2) And RB3.Text = "MRW" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("MRW_1000pb"))
                coste = Val(fila("MRW_1000s40_60")) + Val(fila("MRW_1000s60_80")) + Val(fila("MRW_1000sa_m")) + Val(fila("MRW_1000sotros"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        ElseIf RB2.TabIndex = 2 And RB3.Text = "SEUR" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("SEUR_1000pb"))
                coste = Val(fila("SEUR_1000sfijo")) + Val(fila("SEUR_1000scomb")) + Val(fila("SEUR_1000sa_m")) + Val(fila("SEUR_1000sotros")) + Val(fila("SEUR_1000ssabado")) + Val(fila("SEUR_1000s3000")) + Val(fila("SEUR_1000snpal"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        End If
        If (RB2.TabIndex = 3) And RB3.Text = "MRW" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("MRW_1200pb"))
                coste = Val(fila("MRW_1200s40_60")) + Val(fila("MRW_1200s60_80")) + Val(fila("MRW_1200sa_m")) + Val(fila("MRW_1200sotros"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        ElseIf RB2.TabIndex = 3 And RB3.Text = "SEUR" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                ' For TabIndex 3 this prefix reads the 1330 columns, not 1200. That is the same
                ' set the 4 and 5 branch reads below.
                km = Val(fila("SEUR_1330pb"))
                coste = Val(fila("SEUR_1330sfijo")) + Val(fila("SEUR_1330scomb")) + Val(fila("SEUR_1330sa_m")) + Val(fila("SEUR_1330sotros")) + Val(fila("SEUR_1330ssabado")) + Val(fila("SEUR_1330s3000")) + Val(fila("SEUR_1330snpal"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        End If
        ' TabIndex 4 and 5 share this branch, so either button produces identical rows.
        If (RB2.TabIndex = 4 Or RB2.TabIndex = 5) And RB3.Text = "MRW" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("MRW_1400pb"))
                coste = Val(fila("MRW_1400s40_60")) + Val(fila("MRW_1400s60_80")) + Val(fila("MRW_1400sa_m")) + Val(fila("MRW_1400sotros"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        ElseIf (RB2.TabIndex = 4 Or RB2.TabIndex = 5) And RB3.Text = "SEUR" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("SEUR_1330pb"))
                coste = Val(fila("SEUR_1330sfijo")) + Val(fila("SEUR_1330scomb")) + Val(fila("SEUR_1330sa_m")) + Val(fila("SEUR_1330sotros")) + Val(fila("SEUR_1330ssabado")) + Val(fila("SEUR_1330s3000")) + Val(fila("SEUR_1330snpal"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        End If
        ' TabIndex 6 reads the 1900 columns under both prefixes.
        If (RB2.TabIndex = 6) And RB3.Text = "MRW" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("MRW_1900pb"))
                coste = Val(fila("MRW_1900s40_60")) + Val(fila("MRW_1900s60_80")) + Val(fila("MRW_1900sa_m")) + Val(fila("MRW_1900sotros"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        ElseIf RB2.TabIndex = 6 And RB3.Text = "SEUR" Then
            For Each fila As Object In tabla3.Rows
                codigo = Val(fila("orden_bulto"))
                origen = fila("origen1")
                destino = fila("destino1")
                km = Val(fila("SEUR_1900pb"))
                coste = Val(fila("SEUR_1900sfijo")) + Val(fila("SEUR_1900scomb")) + Val(fila("SEUR_1900sa_m")) + Val(fila("SEUR_1900sotros")) + Val(fila("SEUR_1900ssabado")) + Val(fila("SEUR_1900s3000")) + Val(fila("SEUR_1900snpal"))
                bultos = Val(fila("id_bulto"))
                DataGridView1.Rows.Add(0, codigo, origen, destino, km, coste, bultos)
            Next
        End If

    End Sub
End Class
