' Works out shipping quotes for a parcel on a form by querying a MySQL price table for each
' carrier and service, writing each quote into a text box, and then picking the cheapest one.
' MRW_SEUR calls obtener_zona first. It then fills the carriers' base-price boxes one service at a
' time, taking each service name from a label's text. After those it adds fixed weight surcharges
' and, for SEUR, a fuel surcharge built from the boxes already filled. The price routines share
' the form's connection cnx and reader lect, opening the connection when it is closed and closing
' it at the end or on error. seleccionaragenciaservicio then reads the quote boxes, so it expects
' them to hold numbers.
Imports MySqlConnector
Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    'Definimos funciones y variables

#Region "Funciones en relación a seleccionar la agencia más barata"
    ''' <summary>
    ''' In "Agencia" mode, checks nine quote boxes in a fixed order and keeps the lowest nonzero
    ''' one, setting the carrier and delivery time from the winning box. The comparison is strictly
    ''' less-than, so on a tie the earlier box wins. Example: TextBox37=12.5 and TextBox42=10 leave
    ''' min=10, SEUR, 19:00.
    ''' </summary>
    Private Sub seleccionaragenciaservicio()
        If Label46.Text = "Agencia" Then
            ' Starts from a high ceiling. If every box is zero, no branch runs and
            ' ComboBox4/ComboBox5 keep their previous values.
            Dim min As Decimal = 1000000
            ' Zero means no quote; preciobaseMRW writes 0 for shipments over its weight or size
            ' limits. Comparing the text with 0 converts it to a number, so a non-numeric box
            ' raises an error.
            If TextBox37.Text <> 0 And CDbl(TextBox37.Text) < min Then
                min = CDec(TextBox37.Text)
                ComboBox5.Text = "19:00"
                ComboBox4.Text = "MRW"
            End If
            If TextBox38.Text <> 0 And CDbl(TextBox38.Text) < min Then
                min = CDec(TextBox38.Text)
                ComboBox5.Text = "14:00"
                ComboBox4.Text = "MRW"
            End If
            If TextBox39.Text <> 0 And CDbl(TextBox39.Text) < min Then
                min = CDec(TextBox39.Text)
                ComboBox5.Text = "12:00"
                ComboBox4.Text = "MRW"
            End If
            If TextBox40.Text <> 0 And CDbl(TextBox40.Text) < min Then
                min = CDec(TextBox40.Text)
                ComboBox5.Text = "10:00"
                ComboBox4.Text = "MRW"
            End If
            If TextBox41.Text <> 0 And CDbl(TextBox41.Text) < min Then
                min = CDec(TextBox41.Text)
                ComboBox5.Text = "10:00"
                ComboBox4.Text = "MRW"
            End If
            If TextBox42.Text <> 0 And CDbl(TextBox42.Text) < min Then
                min = CDec(TextBox42.Text)
                ComboBox5.Text = "19:00"
                ComboBox4.Text = "SEUR"
            End If
            If TextBox44.Text <> 0 And CDbl(TextBox44.Text) < min Then
                min = CDec(TextBox44.Text)
                ComboBox5.Text = "13:30"
                ComboBox4.Text = "SEUR"
            End If
            If TextBox47.Text <> 0 And CDbl(TextBox47.Text) < min Then
                min = CDec(TextBox47.Text)
                ComboBox5.Text = "10:00"
                ComboBox4.Text = "SEUR"
            End If
            If TextBox48.Text <> 0 And CDbl(TextBox48.Text) < min Then
                min = CDec(TextBox48.Text)
                ComboBox5.Text = "08:30"
                ComboBox4.Text = "SEUR"
            End If
        Else
            ' In any other mode, the carrier comes from the stored cost record for the id in
            ' TextBox45 and the revision in TextBox46. If several rows match, the last one read
            ' wins; if none match, ComboBox4 is left unchanged.
            Dim precios As String = "SELECT id_agencia FROM prts_coste_transportistas WHERE id_propio= '" & TextBox45.Text.Replace("\", "\\").Replace("'", "''") & "' AND revision= '" & TextBox46.Text.Replace("\", "\\").Replace("'", "''") & "'"
            lect = cnx.consulta(precios)
            While lect.Read
                ComboBox4.Text = IIf(IsDBNull(lect("id_agencia")), "", lect("id_agencia"))
            End While
        End If
    End Sub
#End Region

#Region "FUNCIONES AGENCIAS MRW Y SEUR"

    ''' <summary>
    ''' Doubles backslashes and single quotes so any value can sit inside a single-quoted SQL
    ''' literal. A Nothing value becomes an empty string.
    ''' </summary>
    Private Function EscaparTexto(valor As Object) As String
        Return Convert.ToString(valor).Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' The order matters: zone lookup, then base prices, then surcharges. combustibleSEUR sums the
    ''' boxes above it in GroupBox6, so those boxes must already be filled. Each label passed in
    ''' supplies the service text used as the price-table key.
    ''' </summary>
    Private Sub MRW_SEUR()
        obtener_zona()


        'envio MRW 
        preciobaseMRW(TextBox11, Label5)
        preciobaseMRW(TextBox12, Label6)
        preciobaseMRW(TextBox13, Label7)
        preciobaseMRW(TextBox14, Label9)
        preciobaseMRW(TextBox15, Label10)
        fijopesoMRW()

        'envio SEUR
        preciobaseSEUR(TextBox73, Label5)
        preciobaseSEUR(TextBox72, Label6)
        preciobaseSEUR(TextBox71, Label8)
        preciobaseSEUR(TextBox69, Label10)
        fijopesoSEUR()

        ' Each of these boxes becomes 5% of the sum of the boxes stacked above it in the same
        ' column.
        combustibleSEUR(TextBox85, GroupBox6)
        combustibleSEUR(TextBox84, GroupBox6)
        combustibleSEUR(TextBox83, GroupBox6)
        combustibleSEUR(TextBox82, GroupBox6)
        Largo3000SEUR()
        NopaletizadoSEUR()

        'NACEX
        PrecioBaseNacex(TextBox107, Label10)
        PrecioBaseNacex(TextBox109, Label6)
        PrecioBaseNacex(TextBox108, Label7)
        fijoNacex()

        'TNT
        PrecioBaseTNT(TextBox111, Label10)
        PrecioBaseTNT(TextBox112, Label7)
        PrecioBaseTNT(TextBox113, Label6)
        PrecioBaseTNT(TextBox131, Label55)
        fijoTNT()


    End Sub

    ''' <summary>
    ''' Builds an MRW quote from a size bracket taken from TextBox1 and a weight from TextBox8
    ''' rounded to a multiple of 5. It charges a base price for up to 40 kg plus a per-5 kg extra,
    ''' and writes the result into sender instead of returning it.
    ''' </summary>
    Private Function preciobaseMRW(sender As TextBox, l As Label) 'agregado l para hacer más versátil el código
        Try
            Dim dim_real As Integer
            Dim precioDB As String
            Dim precioDBAdicional As String
            Dim tarifaclimrw As String
            Dim peso As Integer
            Dim pais As String
            Dim provdest As String
            Dim zona As String
            Dim tipomrw As String
            Dim servicio As String

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' Size bracket: divide TextBox1 by 500, truncate, add 1, multiply by 50. Example: 1200
            ' gives 2.4, then 2, then 3, then 150. Anything under 500 gives 50, which is raised to
            ' 100 below.
            dim_real = (Fix((Double.Parse(TextBox1.Text) / 500)) + 1) * 50
            If dim_real < 51 Then
                dim_real = 100
            End If
            tarifaclimrw = "SOLVIREL"
            zona = ""

            ' The destination province comes from the address chosen in ComboBox2, and the last
            ' row read wins. If no row matches, provdest stays Nothing and is escaped to an empty
            ' string.
            Dim zone As String = "SELECT pais, provincia FROM prts_direcciones_envio WHERE prts_direcciones_envio.nombre_direccion='" & ComboBox2.Text.Replace("\", "\\").Replace("'", "''") & "'"

            lect = cnx.consulta(zone)
            Do While lect.Read()
                pais = lect("pais")
                provdest = lect("provincia")
            Loop
            lect.Close()
            ' Zone type is looked up by the destination province together with the origin selected
            ' in ComboBox1.
            Dim agency As String = "SELECT ze.tipo_mrw FROM prts_zonas_envio AS ze
LEFT JOIN provincias AS p ON p.cod_prov=ze.origen
WHERE ze.provincia= '" & EscaparTexto(provdest) & "' AND ze.origen= '" & EscaparTexto(ComboBox1.SelectedValue) & "'"
            lect = cnx.consulta(agency)
            While lect.Read
                tipomrw = lect("tipo_mrw")
            End While
            lect.Close()
            ' Integer.Parse rejects text such as "23.5", which the general handler then reports. A
            ' weight that is not a multiple of 5 is divided by 5, rounded by funciones.Redondeo to
            ' 0 decimals, and multiplied back by 5.
            If (Integer.Parse(TextBox8.Text) Mod 5) = 0 Then
                peso = Integer.Parse(TextBox8.Text)
            Else
                peso = funciones.Redondeo(Integer.Parse(TextBox8.Text) / 5, 0) * 5
            End If
            Dim cp As Integer = 0
            Dim dif As Integer = 0

            ' Above 40 kg, the base row is looked up at 40 and each further 5 kg block is billed
            ' at the additional rate. Example: 55 kg gives cp=40 and dif=3.
            If (peso > 40) Then
                cp = 40
                dif = (peso - 40) / 5
            Else
                cp = peso
            End If
            'precio
            servicio = l.Text
            ' The price row is keyed by service, capped weight and size bracket. If no row
            ' matches, preciobase stays 0.
            precioDB = "SELECT precio FROM prts_preciario WHERE agencia='MRW' and tarifa='" & tarifaclimrw & "' and servicio='" & EscaparTexto(servicio) & "' and  peso='" & cp & "' and dimensiones='" & dim_real & "'"
            lect = cnx.consulta(precioDB)
            Dim preciobase As Decimal = 0
            Dim precioadicional As Decimal = 0
            While lect.Read
                preciobase = lect("precio")
            End While
            lect.Close()

            'adicional
            precioDBAdicional = "SELECT precio FROM prts_preciario WHERE agencia='MRW' and tarifa='" & tarifaclimrw & "' and servicio='" & EscaparTexto(servicio) & "' and adicional='adicional' and  peso=" & 5
            lect = cnx.consulta(precioDBAdicional)
            While lect.Read
                precioadicional = lect("precio") * dif
            End While
            lect.Close()
            ' Over 80 kg or a bracket over 300 writes 0, meaning no MRW quote.
            ' seleccionaragenciaservicio skips zeros.
            If peso > 80 Or dim_real > 300 Then
                sender.Text = 0
            Else
                sender.Text = Val(preciobase + precioadicional)
            End If
            cnx.cerrarConexion()

        Catch ex As MySqlException ' errores de MySQL
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception ' otro error
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Function


    ''' <summary>
    ''' Resets ten surcharge boxes to 0.00, then fills one row for brackets up to 300. That row gets
    ''' 9 for 40 to under 60 kg or 15 for 60 to 80 kg, and the first box of the row stays 0.
    ''' Example: 65 kg sets TextBox24, 23, 22 and 21 to 15.00. Val turns non-numeric text into 0
    ''' instead of failing. This bracket has no 100 minimum.
    ''' </summary>
    Private Sub fijopesoMRW()
        Try

            TextBox20.Text = FormatNumber(0, 2)
            TextBox19.Text = FormatNumber(0, 2)
            TextBox18.Text = FormatNumber(0, 2)
            TextBox17.Text = FormatNumber(0, 2)
            TextBox16.Text = FormatNumber(0, 2)
            TextBox26.Text = FormatNumber(0, 2)
            TextBox24.Text = FormatNumber(0, 2)
            TextBox23.Text = FormatNumber(0, 2)
            TextBox22.Text = FormatNumber(0, 2)
            TextBox21.Text = FormatNumber(0, 2)

            Dim fijo20 As Double = 9
            Dim fijo70 As Double = 15
            Dim dim_real As Integer = (Int((Val(TextBox1.Text) / 500)) + 1) * 50


            ' An oversized bracket leaves every box at the zeros set above.
            If dim_real > 300 Then
            Else
                If Val(TextBox8.Text) >= 40 And Val(TextBox8.Text) < 60 Then
                    TextBox20.Text = FormatNumber(0, 2)
                    TextBox19.Text = FormatNumber(fijo20, 2)
                    TextBox18.Text = FormatNumber(fijo20, 2)
                    TextBox17.Text = FormatNumber(fijo20, 2)
                    TextBox16.Text = FormatNumber(fijo20, 2)

                ElseIf Val(TextBox8.Text) >= 60 And Val(TextBox8.Text) <= 80 Then
                    TextBox26.Text = FormatNumber(0, 2)
                    TextBox24.Text = FormatNumber(fijo70, 2)
                    TextBox23.Text = FormatNumber(fijo70, 2)
                    TextBox22.Text = FormatNumber(fijo70, 2)
                    TextBox21.Text = FormatNumber(fijo70, 2)
                Else
                    TextBox20.Text = FormatNumber(0, 2)
                    TextBox19.Text = FormatNumber(0, 2)
                    TextBox18.Text = FormatNumber(0, 2)
                    TextBox17.Text = FormatNumber(0, 2)
                    TextBox16.Text = FormatNumber(0, 2)
                    TextBox26.Text = FormatNumber(0, 2)
                    TextBox24.Text = FormatNumber(0, 2)
                    TextBox23.Text = FormatNumber(0, 2)
                    TextBox22.Text = FormatNumber(0, 2)
                    TextBox21.Text = FormatNumber(0, 2)
                End If
            End If

        Catch ex As MySqlException ' errores de MySQL
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception ' otro error
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SEUR quote keyed by service (the label text), weight and a zone type looked up from
    ''' the destination province alone. The result is written into sender.
    ''' </summary>
    Private Function preciobaseSEUR(sender As TextBox, l As Label) 'agregado l para hacer más versátil el código
        Try
            Dim dim_real As Integer
            Dim precioDB As String
            Dim precioDBAdicional As String
            Dim precioDBAdicionalKg As String
            Dim tarifaclimrw As String
            Dim pais As String
            Dim provdest As String
            Dim zona As String
            Dim tipomrw As String
            Dim controlpeso As Integer
            Dim tiempo As String



            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            dim_real = (Int((Val(TextBox1.Text) / 500)) + 1) * 50
            tarifaclimrw = "SOLVIREL"
            zona = ""

            Dim zone As String = "SELECT pais, provincia FROM prts_direcciones_envio WHERE prts_direcciones_envio.nombre_direccion='" & ComboBox2.Text.Replace("\", "\\").Replace("'", "''") & "'"

            lect = cnx.consulta(zone)
            Do While lect.Read()
                pais = lect("pais")
                provdest = lect("provincia")
            Loop
            lect.Close()
            Dim agency As String = "SELECT tipo_seur FROM prts_zonas_envio WHERE prts_zonas_envio.provincia='" & EscaparTexto(provdest) & "'"
            lect = cnx.consulta(agency)
            While lect.Read
                tipomrw = lect("tipo_seur")
            End While
            lect.Close()

            tiempo = l.Text

            controlpeso = Integer.Parse(TextBox8.Text)
            Dim peso10 As Integer = 0
            Dim peso1 As Integer = 0
            ' For the 19:00 service above 290 kg, the base is looked up at 290 and the excess is
            ' billed per kg. Example: 320 kg gives peso10=290 and peso1=30. All other cases look
            ' up the exact weight.
            If controlpeso > 290 And tiempo = "19:00" Then
                peso10 = 290
                peso1 = controlpeso - 290
            Else
                peso10 = controlpeso
            End If

            'precio
            precioDB = "SELECT precio FROM prts_preciario WHERE agencia='SEUR' and tarifa='" & tarifaclimrw & "' and servicio='" & EscaparTexto(tiempo) & "' and  peso='" & peso10 & "' and zona='" & EscaparTexto(tipomrw) & "'"
            lect = cnx.consulta(precioDB)
            Dim preciobase As Decimal = 0
            Dim precioadicionalkg As Decimal = 0
            Dim precioadicional As Decimal = 0


            While lect.Read
                preciobase = lect("precio")
            End While
            lect.Close()
            'adicional
            precioDBAdicional = "SELECT precio FROM prts_preciario WHERE agencia='SEUR' and tarifa='" & tarifaclimrw & "' and servicio='" & EscaparTexto(tiempo) & "' and adicional='adicional' and  peso=" & 1 & " and zona='" & EscaparTexto(tipomrw) & "'"
            lect = cnx.consulta(precioDBAdicional)
            While lect.Read
                precioadicionalkg = lect("precio") * peso1
            End While
            lect.Close()

            'adicional 2
            precioDBAdicionalKg = "SELECT precio FROM prts_preciario WHERE agencia='SEUR' and tarifa='" & tarifaclimrw & "' and servicio='" & EscaparTexto(tiempo) & "' and adicional='adicional' and zona='" & EscaparTexto(tipomrw) & "'"
            ' This query has no weight filter, so the last matching row wins and its price is
            ' multiplied by the full weight.
            lect = cnx.consulta(precioDBAdicionalKg)
            While lect.Read
                precioadicional = lect("precio") * controlpeso
            End While
            lect.Close()
            'precios
            If controlpeso > 100 And tiempo <> "19:00" Then
                sender.Text = Double.Parse(precioadicional)
            Else
                sender.Text = Double.Parse(preciobase + precioadicionalkg)
            End If
            cnx.cerrarConexion()
        Catch ex As MySqlException ' errores de MySQL
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception ' otro error
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Function


    ''' <summary>
    ''' Adds up the text of every control in gb that has sender's X position and a smaller Y, so it
    ''' sits above sender in the same column. Empty text counts as 0, and the total is then reduced
    ''' to 5%. Example: 20.00 and 9.00 above give 29, then 1.45. Dots are turned into commas before
    ''' parsing, so parsing relies on a comma-decimal culture.
    ''' </summary>
    Private Function combustibleSEUR(sender As TextBox, gb As GroupBox) As Double
        Try
            ' Cleared first so the sum starts at zero and a previous fuel value is not added in.
            sender.Text = 0
            For Each ctrl As Control In gb.Controls
                If ctrl.Location.X = sender.Location.X And ctrl.Location.Y < sender.Location.Y Then
                    ' GroupDigits is off so the running total has no thousands separators and
                    ' still parses on the next pass.
                    sender.Text = FormatNumber(Double.Parse(IIf(ctrl.Text = "", 0, ctrl.Text.Replace(".", ",")) + Double.Parse(IIf(sender.Text = "", 0, sender.Text.Replace(".", ",")))), 2, GroupDigits:=TriState.False)
                End If
            Next
            sender.Text = FormatNumber(Double.Parse(CDbl(sender.Text) * 0.05), 2)
        Catch ex As MySqlException ' errores de MySQL
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception ' otro error
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Function

#End Region


End Class
