' Builds the HTML body of a shipment-request email as an AlternateView with embedded images.
' comvertToHTML picks a status image from estado, always embeds a logo, turns the shipment
' classification and service time into checked or unchecked checkbox markup, and joins the package
' rows of Tbl2 into line-broken lists. It then fills the {{...}} placeholders of a template
' resource. Row 0 is read from Tbl, Tbl1, Tbl4, Tbl5 and Tbl6, so each of those needs at least one
' row. Data values pass through CodificarHtml before insertion, while prebuilt markup is inserted
' as is.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Text

Partial Public Class SolicitudPorteBasica
    Inherits Form

#Region "Metodos"

    ''' <summary>
    ''' Tbl and Tbl1 give pickup and delivery address fields. Tbl2 gives one row per package, Tbl4
    ''' the request-level data, and Tbl5 and Tbl6 the pickup and delivery schedule and contact. The
    ''' caller owns the returned view; disposing it also disposes the linked image resources and
    ''' their streams.
    ''' </summary>
    Public Shared Function comvertToHTML(Tbl As DataTable, Tbl1 As DataTable, Tbl2 As DataTable, Tbl3 As DataTable, Tbl4 As DataTable, Tbl5 As DataTable, Tbl6 As DataTable,
                                         estado As Integer, estado_texto As String, numero_porte As String) As AlternateView
        Dim comodin As String = ""

        Dim build As New StringBuilder()
        Dim img1 As LinkedResource = Nothing
        ' Only a Nothing Tbl is rejected here, with the parameter name as the message. The other
        ' tables are used as they come.
        If Tbl Is Nothing Then
            Throw New ArgumentException("Tbl")

        End If
        Dim imagen As String = ""

        ' Each handled status value (1, 2, 4, 5, 6, 7, 8) picks one resource image and a matching
        ' ContentId from IMG1 to IMG7. Any other value, such as 3, leaves imagen empty and img1
        ' Nothing, so no status picture is shown or attached.
        If estado = 1 Then
            imagen = "<img src='cid:IMG1'/>"
            Dim ic As New ImageConverter()
            ' ImageConverter serializes the resource Image to a byte array. The MemoryStream wraps
            ' it so LinkedResource can carry it as an inline part.
            Dim img() As Byte = DirectCast(ic.ConvertTo(My.Resources.ABIERTO_F, GetType(Byte())), Byte())
            Dim ms As New MemoryStream(img)
            img1 = New LinkedResource(ms, "image/gif")
            ' The ContentId must match the cid in the img tag above, or mail clients cannot
            ' resolve the picture.
            img1.ContentId = "IMG1"
        ElseIf estado = 2 Then
            imagen = "<img src='cid:IMG2'/>"
            Dim ic As New ImageConverter()
            Dim img() As Byte = DirectCast(ic.ConvertTo(My.Resources.SOLICITADO, GetType(Byte())), Byte())
            Dim ms As New MemoryStream(img)
            img1 = New LinkedResource(ms, "image/gif")
            img1.ContentId = "IMG2"

        ElseIf estado = 4 Then
            imagen = "<img src='cid:IMG3'/>"
            Dim ic As New ImageConverter()
            Dim img() As Byte = DirectCast(ic.ConvertTo(My.Resources.ENGESTION, GetType(Byte())), Byte())
            Dim ms As New MemoryStream(img)
            img1 = New LinkedResource(ms, "image/gif")
            img1.ContentId = "IMG3"

        ElseIf estado = 5 Then

            imagen = "<img src='cid:IMG4'/>"
            Dim ic As New ImageConverter()
            Dim img() As Byte = DirectCast(ic.ConvertTo(My.Resources.COMUNICADOAGENCIA, GetType(Byte())), Byte())
            Dim ms As New MemoryStream(img)
            img1 = New LinkedResource(ms, "image/gif")
            img1.ContentId = "IMG4"

        ElseIf estado = 6 Then

            imagen = "<img src='cid:IMG5'/>"
            Dim ic As New ImageConverter()
            Dim img() As Byte = DirectCast(ic.ConvertTo(My.Resources.RECOGIDO, GetType(Byte())), Byte())
            Dim ms As New MemoryStream(img)
            img1 = New LinkedResource(ms, "image/gif")
            img1.ContentId = "IMG5"

        ElseIf estado = 8 Then
            imagen = "<img src='cid:IMG6'/>"
            Dim ic As New ImageConverter()
            Dim img() As Byte = DirectCast(ic.ConvertTo(My.Resources.ENTREGADO, GetType(Byte())), Byte())
            Dim ms As New MemoryStream(img)
            img1 = New LinkedResource(ms, "image/gif")
            img1.ContentId = "IMG6"
        ElseIf estado = 7 Then
            imagen = "<img src='cid:IMG7'/>"
            Dim ic As New ImageConverter()
            Dim img() As Byte = DirectCast(ic.ConvertTo(My.Resources.ENSEGUIMIENTO, GetType(Byte())), Byte())
            Dim ms As New MemoryStream(img)
            img1 = New LinkedResource(ms, "image/gif")
            img1.ContentId = "IMG7"
        End If

        Dim imagen2 As String = ""
        Dim img2 As LinkedResource = Nothing


        ' The logo is embedded on every call as IMG8, independent of estado.
        imagen2 = "<img src='cid:IMG8'/>"
        Dim ic2 As New ImageConverter()
        Dim img2r() As Byte = DirectCast(ic2.ConvertTo(My.Resources.logo_solvirel, GetType(Byte())), Byte())
        Dim ms2 As New MemoryStream(img2r)
        img2 = New LinkedResource(ms2, "image/jpeg")
        img2.ContentId = "IMG8"


        ' All four classification boxes start unchecked. The matching branch below swaps in
        ' checked markup for at most one of them.
        Dim img_her As String = "<input type='checkbox' />"
        Dim img_mat As String = "<input type='checkbox' />"
        Dim img_cor As String = "<input type='checkbox' />"
        Dim img_client As String = "<input type='checkbox' />"


        ' The classification must match one of the four texts exactly, including case and accents.
        ' Any other value leaves every box unchecked.
        Dim img_her2 As String = Tbl4.Rows(0).Item("clasificacion_envio")

        If img_her2 = "Herramientas (Interno)" Then
            img_her = "<input type='checkbox' checked />"
        ElseIf img_her2 = "Materiales" Then
            img_mat = "<input type='checkbox' checked />"
        ElseIf img_her2 = "Correspondencia (Interno)" Then
            img_cor = "<input type='checkbox' checked />"
        ElseIf img_her2 = "Envío al Cliente" Then
            img_client = "<input type='checkbox' checked />"
        End If

        ' m counts package rows and Peso sums their weights. The string variables collect one line
        ' per package, joined with <br/>.
        Dim m As Integer = 0
        Dim bultos As String = Nothing
        Dim Tipo_bulto As String = Nothing
        Dim Peso As Integer = 0
        Dim medidas As String = Nothing
        Dim tb_apilable As String = Nothing
        Dim tb_fragil As String = Nothing

        ' The markup is deliberately left unclosed so that " />" can be appended before the column
        ' text that serves as the box label.
        Dim apilable_img As String = "<input type='checkbox' checked "
        Dim frag_img As String = Nothing

        Dim fragil_img As String = "<input type='checkbox' checked "

        ' The first row starts each list and later rows append with a <br/> separator. This keeps
        ' the type, weight, size, stackable and fragile columns aligned line by line per package.
        ' An empty Tbl2 leaves all lists Nothing and m and Peso at zero.
        For k As Integer = 0 To Tbl2.Rows.Count - 1
            If k = 0 Then
                Tipo_bulto = CodificarHtml(Tbl2.Rows(k).Item("orden_bulto")) & " " & CodificarHtml(Tbl2.Rows(k).Item("tipo_bulto"))

                bultos = CodificarHtml(Tbl2.Rows(k).Item("Peso(Kg)"))
                ' Dimensions are written as length x width x height in the column units. For
                ' example, 400, 300 and 200 give "400x300x200".
                medidas = CodificarHtml(Tbl2.Rows(k).Item("Largo(mm)")) & "x" & CodificarHtml(Tbl2.Rows(k).Item("Ancho(mm)")) & "x" & CodificarHtml(Tbl2.Rows(k).Item("Alto(mm)"))
                tb_apilable = apilable_img & " />" & CodificarHtml(Tbl2.Rows(k).Item("apilable"))
                tb_fragil = fragil_img & " />" & CodificarHtml(Tbl2.Rows(k).Item("fragil"))
            Else

                Tipo_bulto = Tipo_bulto & "<br/>" & CodificarHtml(Tbl2.Rows(k).Item("orden_bulto")) & " " & CodificarHtml(Tbl2.Rows(k).Item("tipo_bulto"))
                bultos = bultos & "<br/>" & CodificarHtml(Tbl2.Rows(k).Item("Peso(Kg)"))
                medidas = medidas & "<br/>" & CodificarHtml(Tbl2.Rows(k).Item("Largo(mm)")) & "x" & CodificarHtml(Tbl2.Rows(k).Item("Ancho(mm)")) & "x" & CodificarHtml(Tbl2.Rows(k).Item("Alto(mm)"))
                tb_apilable = tb_apilable & "<br/>" & apilable_img & " />" & CodificarHtml(Tbl2.Rows(k).Item("apilable"))
                tb_fragil = tb_fragil & "<br/>" & fragil_img & " />" & CodificarHtml(Tbl2.Rows(k).Item("fragil"))

            End If

            m += 1

            ' Each weight's text must be a whole number. A value like 12.5 makes Int32.Parse
            ' throw, and the whole build fails.
            Peso += Int32.Parse(Tbl2.Rows(k).Item("Peso(Kg)"))

        Next

        ' A DBNull service becomes an empty string, so no service box is ticked further down.
        Dim contacto_agencia As String = IIf(IsDBNull(Tbl4.Rows(0).Item("Agencia")), "", Tbl4.Rows(0).Item("Agencia"))
        Dim tipo_servicio As String = IIf(IsDBNull(Tbl4.Rows(0).Item("Servicio")), "", Tbl4.Rows(0).Item("Servicio"))


        Dim mrw_0830 As String = "<input type='checkbox' />"
        Dim mrw_1000 As String = "<input type='checkbox' />"
        Dim mrw_1200 As String = "<input type='checkbox' />"
        Dim mrw_1400 As String = "<input type='checkbox' />"
        Dim mrw_1900 As String = "<input type='checkbox' />"

        Dim seur_0830 As String = "<input type='checkbox' />"
        Dim seur_1000 As String = "<input type='checkbox' />"
        Dim seur_1330 As String = "<input type='checkbox' />"
        Dim seur_1900 As String = "<input type='checkbox' />"

        ' The total weight chooses the box group. A total of 80 or less ticks an MRW time, and
        ' anything heavier ticks a SEUR time. For example, 50 + 35 = 85 selects SEUR, and an empty
        ' package table (0) selects MRW.
        If Int32.Parse(Peso) <= 80 Then

            ' Times are compared after trimming, so " 10:00 " still matches. An unlisted time,
            ' including 13:30 in the MRW group, ticks nothing.
            If tipo_servicio.Trim() = "08:30" Then
                mrw_0830 = "<input type='checkbox' checked />"
            ElseIf tipo_servicio.Trim() = "10:00" Then
                mrw_1000 = "<input type='checkbox' checked />"
            ElseIf tipo_servicio.Trim() = "12:00" Then
                mrw_1200 = "<input type='checkbox' checked />"
            ElseIf tipo_servicio.Trim() = "14:00" Then
                mrw_1400 = "<input type='checkbox' checked />"
            ElseIf tipo_servicio.Trim() = "19:00" Then
                mrw_1900 = "<input type='checkbox' checked />"
            End If
        Else

            If tipo_servicio.Trim() = "08:30" Then
                seur_0830 = "<input type='checkbox' checked />"
            ElseIf tipo_servicio.Trim() = "10:00" Then
                seur_1000 = "<input type='checkbox' checked />"
            ElseIf tipo_servicio.Trim() = "13:30" Or tipo_servicio.Trim() = "14:00" Then
                seur_1330 = "<input type='checkbox' checked />"
            ElseIf tipo_servicio.Trim() = "19:00" Then
                seur_1900 = "<input type='checkbox' checked />"
            End If

        End If

        Dim asunto As String = IIf(IsDBNull(Tbl4.Rows(0).Item("asunto")), "", Tbl4.Rows(0).Item("asunto"))

        Dim obj As String = IIf(IsDBNull(Tbl4.Rows(0).Item("palabra_clave")), "", Tbl4.Rows(0).Item("palabra_clave"))

        ' The field reads below map DBNull to an empty string, taking each value from row 0 of its
        ' table.
        Dim fecha_recogida As String = IIf(IsDBNull(Tbl.Rows(0).Item("Fecha de Recogida")), "", Tbl.Rows(0).Item("Fecha de Recogida"))
        Dim horario_recogida As String = IIf(IsDBNull(Tbl5.Rows(0).Item("Horario de Recogida")), "", Tbl5.Rows(0).Item("Horario de Recogida"))
        Dim caracteristicas_camion As String = IIf(IsDBNull(Tbl.Rows(0).Item("camion")), "", Tbl.Rows(0).Item("camion"))
        Dim medios_carga As String = IIf(IsDBNull(Tbl.Rows(0).Item("medios_carga")), "", Tbl.Rows(0).Item("medios_carga"))
        Dim Empresa_origen As String = IIf(IsDBNull(Tbl.Rows(0).Item("nombre_direccion")), "", Tbl.Rows(0).Item("nombre_direccion"))
        ' The address parts are joined with ", " without null checks. Empty parts still keep their
        ' separators, so the text can end in ", , ".
        Dim direccion As String = Tbl.Rows(0).Item("Direccion_de_Recogida") & ", " & Tbl.Rows(0).Item("numero") & ", " &
                                Tbl.Rows(0).Item("escalera") & ", " & Tbl.Rows(0).Item("puerta")
        Dim localidad_origen As String = IIf(IsDBNull(Tbl.Rows(0).Item("localidad")), "", Tbl.Rows(0).Item("localidad"))
        Dim cpostal_origen As String = IIf(IsDBNull(Tbl.Rows(0).Item("cod_postal")), "", Tbl.Rows(0).Item("cod_postal"))
        Dim provincia_origen As String = IIf(IsDBNull(Tbl.Rows(0).Item("provincia")), "", Tbl.Rows(0).Item("provincia"))
        Dim pcontacto_origen As String = IIf(IsDBNull(Tbl5.Rows(0).Item("Contacto")), "", Tbl5.Rows(0).Item("Contacto"))
        Dim telcontacto_origen As String = IIf(IsDBNull(Tbl5.Rows(0).Item("Telefono")), "", Tbl5.Rows(0).Item("Telefono"))
        Dim fecha_entrega As String = IIf(IsDBNull(Tbl1.Rows(0).Item("Fecha de Entrega")), "", Tbl1.Rows(0).Item("Fecha de Entrega"))
        Dim horario_entrega As String = IIf(IsDBNull(Tbl6.Rows(0).Item("Horario de Entrega")), "", Tbl6.Rows(0).Item("Horario de Entrega"))
        Dim medios_descarga As String = IIf(IsDBNull(Tbl.Rows(0).Item("medios_descarga")), "", Tbl.Rows(0).Item("medios_descarga"))
        Dim Empresa_destino As String = IIf(IsDBNull(Tbl1.Rows(0).Item("nombre_direccion")), "", Tbl1.Rows(0).Item("nombre_direccion"))
        Dim direccion_dest As String = Tbl1.Rows(0).Item("Direccion_de_Entrega") & ", " & Tbl1.Rows(0).Item("numero") & ", " &
                                Tbl1.Rows(0).Item("escalera") & ", " & Tbl1.Rows(0).Item("puerta")
        Dim localidad_destino As String = IIf(IsDBNull(Tbl1.Rows(0).Item("localidad")), "", Tbl1.Rows(0).Item("localidad"))
        Dim cpostal_destino As String = IIf(IsDBNull(Tbl1.Rows(0).Item("cod_postal")), "", Tbl1.Rows(0).Item("cod_postal"))
        Dim provincia_destino As String = IIf(IsDBNull(Tbl1.Rows(0).Item("provincia")), "", Tbl1.Rows(0).Item("provincia"))
        Dim pcontacto_destino As String = IIf(IsDBNull(Tbl6.Rows(0).Item("Contacto")), "", Tbl6.Rows(0).Item("Contacto"))
        Dim telcontacto_destino As String = IIf(IsDBNull(Tbl6.Rows(0).Item("Telefono")), "", Tbl6.Rows(0).Item("Telefono"))
        Dim observaciones_destino As String = IIf(IsDBNull(Tbl.Rows(0).Item("observaciones")), "", Tbl.Rows(0).Item("observaciones"))
        ' The shipment number is placed in plain text here and is HTML-encoded only when inserted
        ' into the template.
        Dim mensaje_transportista As String = "Transportista, por favor incluya la siguiente referencia en su factura: CÓDIGO DE PORTE " & numero_porte


        ' The request date is formatted as day-month-year hour:minute and converted back to a Date
        ' by CDate. Assigning it to a String then renders it in the current culture's date format.
        Dim fecha_solicitud As String = CDate(Format(IIf(IsDBNull(Tbl4.Rows(0).Item("fecha")), "", Tbl4.Rows(0).Item("fecha")), "dd-MM-yyyy HH:mm"))
        Dim retraso_alquiler As String = IIf(IsDBNull(Tbl4.Rows(0).Item("alquiler_diario")), "", Tbl4.Rows(0).Item("alquiler_diario"))

        ' The template is a text resource trimmed of surrounding whitespace. Each Replace is
        ' case-sensitive and replaces every occurrence. A placeholder that the template lacks is
        ' ignored, and a template placeholder with no Replace stays as literal text.
        Dim resumen_solicitud As String = My.Resources.F_PG_06_07_.Trim
        ' The breaks are appended even when imagen is empty, so the layout spacing stays the same
        ' with or without a status picture.
        resumen_solicitud = resumen_solicitud.Replace("{{imagen}}", imagen & "<br><br>")
        resumen_solicitud = resumen_solicitud.Replace("{{imagen2}}", imagen2 & "<br>")
        ' Plain data values go through CodificarHtml, so characters such as & or < from the
        ' database appear as text and do not alter the markup.
        resumen_solicitud = resumen_solicitud.Replace("{{mensaje_transportista}}", CodificarHtml(mensaje_transportista))
        resumen_solicitud = resumen_solicitud.Replace("{{retraso_alquiler}}", CodificarHtml(retraso_alquiler))
        resumen_solicitud = resumen_solicitud.Replace("{{fecha_solicitud}}", CodificarHtml(fecha_solicitud))
        resumen_solicitud = resumen_solicitud.Replace("{{asunto}}", CodificarHtml(IIf(IsDBNull(asunto), "", asunto)))
        resumen_solicitud = resumen_solicitud.Replace("{{objeto}}", CodificarHtml(IIf(IsDBNull(obj), "", obj)))
        ' Checkbox and package-list strings are inserted without encoding because they contain
        ' markup. Their data parts were already encoded when the lists were built.
        resumen_solicitud = resumen_solicitud.Replace("{{herramientas}}", IIf(IsDBNull(img_her), "", img_her))
        resumen_solicitud = resumen_solicitud.Replace("{{materiales}}", IIf(IsDBNull(img_mat), "", img_mat))
        resumen_solicitud = resumen_solicitud.Replace("{{correspondencia}}", IIf(IsDBNull(img_cor), "", img_cor))
        resumen_solicitud = resumen_solicitud.Replace("{{enviocliente}}", IIf(IsDBNull(img_client), "", img_client))
        resumen_solicitud = resumen_solicitud.Replace("{{apilable}}", IIf(IsDBNull(tb_apilable), "", tb_apilable))
        resumen_solicitud = resumen_solicitud.Replace("{{fragil}}", IIf(IsDBNull(tb_fragil), "", tb_fragil))
        resumen_solicitud = resumen_solicitud.Replace("{{fecha_recogida}}", CodificarHtml(IIf(IsDBNull(fecha_recogida), "", fecha_recogida)))
        resumen_solicitud = resumen_solicitud.Replace("{{horario_recogida}}", CodificarHtml(IIf(IsDBNull(horario_recogida), "", horario_recogida)))

        resumen_solicitud = resumen_solicitud.Replace("{{Empresa_origen}}", CodificarHtml(IIf(IsDBNull(Empresa_origen), "", Empresa_origen)))
        resumen_solicitud = resumen_solicitud.Replace("{{direccion_origen}}", CodificarHtml(IIf(IsDBNull(direccion), "", direccion)))
        resumen_solicitud = resumen_solicitud.Replace("{{caracteristicas_camion}}", CodificarHtml(IIf(IsDBNull(caracteristicas_camion), "", caracteristicas_camion)))
        resumen_solicitud = resumen_solicitud.Replace("{{medios_carga}}", CodificarHtml(IIf(IsDBNull(medios_carga), "", medios_carga)))
        resumen_solicitud = resumen_solicitud.Replace("{{medios_descarga}}", CodificarHtml(IIf(IsDBNull(medios_descarga), "", medios_descarga)))

        resumen_solicitud = resumen_solicitud.Replace("{{localidad_origen}}", CodificarHtml(IIf(IsDBNull(localidad_origen), "", localidad_origen)))
        resumen_solicitud = resumen_solicitud.Replace("{{cpostal_origen}}", CodificarHtml(IIf(IsDBNull(cpostal_origen), "", cpostal_origen)))
        resumen_solicitud = resumen_solicitud.Replace("{{provincia_origen}}", CodificarHtml(IIf(IsDBNull(provincia_origen), "", provincia_origen)))
        resumen_solicitud = resumen_solicitud.Replace("{{pcontacto_origen}}", CodificarHtml(IIf(IsDBNull(pcontacto_origen), "", pcontacto_origen)))
        resumen_solicitud = resumen_solicitud.Replace("{{telcontacto_origen}}", CodificarHtml(IIf(IsDBNull(telcontacto_origen), "", telcontacto_origen)))
        resumen_solicitud = resumen_solicitud.Replace("{{fecha_entrega}}", CodificarHtml(IIf(IsDBNull(fecha_entrega), "", fecha_entrega)))
        resumen_solicitud = resumen_solicitud.Replace("{{Empresa_destino}}", CodificarHtml(IIf(IsDBNull(Empresa_destino), "", Empresa_destino)))
        resumen_solicitud = resumen_solicitud.Replace("{{direccion_destino}}", CodificarHtml(IIf(IsDBNull(direccion_dest), "", direccion_dest)))
        resumen_solicitud = resumen_solicitud.Replace("{{localidad_destino}}", CodificarHtml(IIf(IsDBNull(localidad_destino), "", localidad_destino)))
        resumen_solicitud = resumen_solicitud.Replace("{{cpostal_destino}}", CodificarHtml(IIf(IsDBNull(cpostal_destino), "", cpostal_destino)))
        resumen_solicitud = resumen_solicitud.Replace("{{provincia_destino}}", CodificarHtml(IIf(IsDBNull(provincia_destino), "", provincia_destino)))
        resumen_solicitud = resumen_solicitud.Replace("{{pcontacto_destino}}", CodificarHtml(IIf(IsDBNull(pcontacto_destino), "", pcontacto_destino)))
        resumen_solicitud = resumen_solicitud.Replace("{{telcontacto_destino}}", CodificarHtml(IIf(IsDBNull(telcontacto_destino), "", telcontacto_destino)))
        resumen_solicitud = resumen_solicitud.Replace("{{observaciones_destino}}", CodificarHtml(IIf(IsDBNull(observaciones_destino), "", observaciones_destino)))

        Dim zona As String = Mid(cpostal_destino, 1, 2)
        Dim exento_aduana As String = ""

        ' The customs placeholder is always replaced with an empty string.
        resumen_solicitud = resumen_solicitud.Replace("{{Exento_aduanas}}", exento_aduana)

        resumen_solicitud = resumen_solicitud.Replace("{{MRW0830}}", IIf(IsDBNull(mrw_0830), "", mrw_0830))
        resumen_solicitud = resumen_solicitud.Replace("{{MRW1000}}", IIf(IsDBNull(mrw_1000), "", mrw_1000))
        resumen_solicitud = resumen_solicitud.Replace("{{MRW1200}}", IIf(IsDBNull(mrw_1200), "", mrw_1200))
        resumen_solicitud = resumen_solicitud.Replace("{{MRW1400}}", IIf(IsDBNull(mrw_1400), "", mrw_1400))
        resumen_solicitud = resumen_solicitud.Replace("{{MRW1900}}", IIf(IsDBNull(mrw_1900), "", mrw_1900))

        resumen_solicitud = resumen_solicitud.Replace("{{SEUR0830}}", IIf(IsDBNull(seur_0830), "", seur_0830))
        resumen_solicitud = resumen_solicitud.Replace("{{SEUR1000}}", IIf(IsDBNull(seur_1000), "", seur_1000))
        resumen_solicitud = resumen_solicitud.Replace("{{SEUR1330}}", IIf(IsDBNull(seur_1330), "", seur_1330))
        resumen_solicitud = resumen_solicitud.Replace("{{SEUR1900}}", IIf(IsDBNull(seur_1900), "", seur_1900))


        ' {{bultos}} receives the package count m, while {{peso}} receives the per-package weight
        ' list held in the bultos variable.
        resumen_solicitud = resumen_solicitud.Replace("{{bultos}}", IIf(IsDBNull(m), "", m))
        resumen_solicitud = resumen_solicitud.Replace("{{tipo_bulto}}", IIf(IsDBNull(Tipo_bulto), "", Tipo_bulto))
        resumen_solicitud = resumen_solicitud.Replace("{{peso}}", IIf(IsDBNull(bultos), "", bultos))
        ' With exactly one package the header is just "peso (kg)". Otherwise the total is
        ' appended, for example weights 10 and 25 give "peso (kg) 35", and zero packages give
        ' "peso (kg) 0".
        resumen_solicitud = resumen_solicitud.Replace("{{peso_t}}", IIf(m = 1, "peso (kg)", "peso (kg) " & Int32.Parse(Peso)))
        resumen_solicitud = resumen_solicitud.Replace("{{dimensiones}}", IIf(IsDBNull(medidas), "", medidas))


        ' The filled template becomes a UTF-8 text/html view. The images are attached to the view
        ' itself so that the cid references in its HTML resolve.
        Dim view As AlternateView = AlternateView.CreateAlternateViewFromString(resumen_solicitud, System.Text.Encoding.UTF8,
                                                                          "text/html")
        ' The status image is attached only when estado matched a branch above, while the logo is
        ' added on every call.
        If img1 IsNot Nothing Then
            view.LinkedResources.Add(img1)
        End If
        view.LinkedResources.Add(img2)
        Return view

    End Function

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string and formats other values with
    ''' the current culture. HtmlEncode then escapes characters such as &lt;, &gt; and &amp;; for
    ''' example, "A&amp;B" becomes "A&amp;amp;B".
    ''' </summary>
    Private Shared Function CodificarHtml(valor As Object) As String
        Return WebUtility.HtmlEncode(Convert.ToString(valor))
    End Function

#End Region

End Class
