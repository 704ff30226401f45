' Builds the HTML body of a shipment email by filling a fixed HTML template with values from the
' first row of several DataTables. Tbl holds pickup data, Tbl1 delivery data, Tbl2 package data,
' Tbl4 classification, agency and service, and Tbl5 and Tbl6 the origin and destination contacts.
' Status, classification and carrier time slot become checkbox or image markup, and free-text
' values are HTML-encoded. All values are read into locals first; the template is then fetched and
' each {{placeholder}} is replaced. The result is a UTF-8 text/html AlternateView to attach to a
' mail message.
Imports System.Text
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Mime

Partial Public Class FormPortes
    Inherits Form

    ''' <summary>
    ''' Only Tbl is checked for Nothing; every table read below must also be non-null and have at
    ''' least one row, because each value is read from Rows(0). Later rows are ignored.
    ''' </summary>
    Public Shared Function comvertToHTML(ByVal Tbl As DataTable, ByVal Tbl1 As DataTable, ByVal Tbl2 As DataTable, ByVal Tbl3 As DataTable, ByVal Tbl4 As DataTable, ByVal Tbl5 As DataTable, ByVal Tbl6 As DataTable, ByVal estado As Integer, ByVal estado_texto As String) As AlternateView
        Dim clase As String = ""
        Dim content As New StringBuilder
        ' Throws before anything is read, so a missing pickup table fails fast rather than failing
        ' on the first Tbl access further down.
        If Tbl Is Nothing Then
            Throw New ArgumentException("Tbl")
        End If


        ' Stays empty for any estado not listed (for example 3 or 0), so the {{imagen}}
        ' placeholder then receives only the two line breaks.
        Dim estados As String = ""

        ' Each status code maps to exactly one image tag. The checks are plain equality, so their
        ' order does not matter and at most one branch runs.
        If estado = 1 Then

            estados = "<img src='http://empresa.example/imagenes/ABIERTO.gif'/>"
        ElseIf estado = 2 Then

            estados = "<img src='http://empresa.example/imagenes/SOLICITADO.gif'/>"

        ElseIf estado = 4 Then

            estados = "<img src='http://empresa.example/imagenes/ENGESTION.gif'/>"

        ElseIf estado = 5 Then

            estados = "<img src='http://empresa.example/imagenes/COMUNICADOAGENCIA.gif'/>"

        ElseIf estado = 6 Then

            estados = "<img src='http://empresa.example/imagenes/RECOGIDO.gif'/>"
        ElseIf estado = 8 Then

            estados = "<img src='http://empresa.example/imagenes/ENTREGADO.gif'/>"

        ElseIf estado = 7 Then

            estados = "<img src='http://empresa.example/imagenes/ENSEGUIMIENTO.gif'/>"
        End If


        ' All four classification boxes start unchecked; the exact-match chain below checks at
        ' most one of them.
        Dim option_herramientas As String = "<input type='checkbox' />"
        Dim option_materiales As String = "<input type='checkbox' />"
        Dim option_correspondencia As String = "<input type='checkbox' />"
        Dim option_cliente As String = "<input type='checkbox' />"

        ' IIf evaluates both of its branches, which is harmless here because reading a DBNull
        ' column does not throw; the DBNull case becomes an empty string. A column name absent
        ' from the table would throw.
        Dim clasificacion As String = IIf(IsDBNull(Tbl4.Rows(0)("clasificacion_envio")), "", Tbl4.Rows(0)("clasificacion_envio"))
        ' Comparisons are exact and case-sensitive, so a stored value with different spacing or
        ' accents leaves every classification box unchecked.
        If clasificacion = "Herramientas (Interno)" Then
            option_herramientas = "<input type='checkbox' checked />"
        ElseIf clasificacion = "Materiales" Then
            option_materiales = "<input type='checkbox' checked />"
        ElseIf clasificacion = "Correspondencia (Interno)" Then
            option_correspondencia = "<input type='checkbox' checked />"
        ElseIf clasificacion = "Envío al Cliente" Then
            option_cliente = "<input type='checkbox' checked />"
        End If

        ' The column names for agency and service are held in locals and used as indexers on the
        ' Tbl4 row.
        Dim empresa_respuesta As String = "Agencia"

        Dim empresas As String = IIf(IsDBNull(Tbl4.Rows(0)(empresa_respuesta)), "", Tbl4.Rows(0)(empresa_respuesta))

        Dim servicio As String = "Servicio"

        Dim List1 As String = IIf(IsDBNull(Tbl4.Rows(0)(servicio)), "", Tbl4.Rows(0)(servicio))




        ' Slot boxes for the two carriers start unchecked. Only one box is checked, and only when
        ' both the agency and the time string match a listed pair exactly.
        Dim MRW0830n As String = "<input type='checkbox' />"
        Dim MRW1000n As String = "<input type='checkbox' />"
        Dim MRW1200n As String = "<input type='checkbox' />"
        Dim MRW1400n As String = "<input type='checkbox' />"
        Dim MRW1900n As String = "<input type='checkbox' />"

        Dim SEUR0830n As String = "<input type='checkbox' />"
        Dim SEUR1000n As String = "<input type='checkbox' />"
        Dim SEUR1330n As String = "<input type='checkbox' />"
        Dim SEUR1900n As String = "<input type='checkbox' />"
        ' An empty agency, including one that was DBNull, skips slot selection entirely, so all
        ' nine slot boxes stay unchecked.
        If empresas <> "" Then

            If empresas = "MRW" Then


                ' The first carrier offers 08:30, 10:00, 12:00, 14:00 and 19:00; a value such as
                ' 13:30 matches none of them, so no box is checked.
                If List1 = "08:30" Then
                    MRW0830n = "<input type='checkbox' checked />"
                ElseIf List1 = "10:00" Then
                    MRW1000n = "<input type='checkbox' checked />"
                ElseIf List1 = "12:00" Then
                    MRW1200n = "<input type='checkbox' checked />"
                ElseIf List1 = "14:00" Then
                    MRW1400n = "<input type='checkbox' checked />"
                ElseIf List1 = "19:00" Then
                    MRW1900n = "<input type='checkbox' checked />"
                End If

            ElseIf empresas = "SEUR" Then

                ' The second carrier has a different slot set: 13:30 instead of 12:00 and 14:00.
                ' For example, service 13:30 checks SEUR1330n, while 12:00 checks nothing.
                If List1 = "08:30" Then
                    SEUR0830n = "<input type='checkbox' checked />"
                ElseIf List1 = "10:00" Then
                    SEUR1000n = "<input type='checkbox' checked />"
                ElseIf List1 = "13:30" Then
                    SEUR1330n = "<input type='checkbox' checked />"
                ElseIf List1 = "19:00" Then
                    SEUR1900n = "<input type='checkbox' checked />"
                End If

            End If
        End If

        Dim asunto As String = IIf(IsDBNull(Tbl4.Rows(0)("asunto")), "", Tbl4.Rows(0)("asunto"))
        Dim palabra_clave As String = IIf(IsDBNull(Tbl4.Rows(0)("palabra_clave")), "", Tbl4.Rows(0)("palabra_clave"))
        ' Pickup dates and times come from different tables: the date from Tbl, the time window
        ' and contact from Tbl5.
        Dim fecha_rec As String = IIf(IsDBNull(Tbl.Rows(0)("Fecha de Recogida")), "", Tbl.Rows(0)("Fecha de Recogida"))
        Dim horario_recogida As String = IIf(IsDBNull(Tbl5.Rows(0)("Horario de Recogida")), "", Tbl5.Rows(0)("Horario de Recogida"))
        Dim camion As String = IIf(IsDBNull(Tbl.Rows(0)("camion")), "", Tbl.Rows(0)("camion"))

        Dim medios_carga As String = IIf(IsDBNull(Tbl.Rows(0)("medios_carga")), "", Tbl.Rows(0)("medios_carga"))
        Dim nombre_empresa_origen As String = IIf(IsDBNull(Tbl.Rows(0)("nombre_direccion")), "", Tbl.Rows(0)("nombre_direccion"))
        ' The parts are joined with ", " and no null check, so empty escalera and puerta still
        ' leave their separators. For example Mayor, 5, "" and "" give "Mayor, 5, , ".
        Dim direccion_origen As String = Tbl.Rows(0)("Direccion_de_Recogida") & ", " & Tbl.Rows(0)("numero") & ", " & Tbl.Rows(0)("escalera") & ", " & Tbl.Rows(0)("puerta")


        Dim localidad_origen As String = IIf(IsDBNull(Tbl.Rows(0)("localidad")), "", Tbl.Rows(0)("localidad"))
        Dim cod_postal_origen As String = IIf(IsDBNull(Tbl.Rows(0)("cod_postal")), "", Tbl.Rows(0)("cod_postal"))
        Dim provincia_origen As String = IIf(IsDBNull(Tbl.Rows(0)("provincia")), "", Tbl.Rows(0)("provincia"))
        Dim nombre_contacto_origen As String = IIf(IsDBNull(Tbl5.Rows(0)("Contacto")), "", Tbl5.Rows(0)("Contacto"))

        Dim telefono_contacto_origen As String = IIf(IsDBNull(Tbl5.Rows(0)("Telefono")), "", Tbl5.Rows(0)("Telefono"))

        ' Delivery values mirror the pickup ones: the date and address come from Tbl1, and the
        ' time window and contact come from Tbl6.
        Dim fecha_entrega As String = IIf(IsDBNull(Tbl1.Rows(0)("Fecha de Entrega")), "", Tbl1.Rows(0)("Fecha de Entrega"))
        Dim horario_entrega As String = IIf(IsDBNull(Tbl6.Rows(0)("Horario de Entrega")), "", Tbl6.Rows(0)("Horario de Entrega"))

        Dim medios_descarga As String = IIf(IsDBNull(Tbl.Rows(0)("medios_descarga")), "", Tbl.Rows(0)("medios_descarga"))
        Dim nombre_empresa_destino As String = IIf(IsDBNull(Tbl1.Rows(0)("nombre_direccion")), "", Tbl1.Rows(0)("nombre_direccion"))
        ' The same comma join as the origin address, so empty parts again leave trailing ", "
        ' separators.
        Dim direccion_destino As String = Tbl1.Rows(0)("Direccion_de_Entrega") & ", " & Tbl1.Rows(0)("numero") & ", " & Tbl1.Rows(0)("escalera") & ", " & Tbl1.Rows(0)("puerta")

        Dim localidad_destino As String = IIf(IsDBNull(Tbl1.Rows(0)("localidad")), "", Tbl1.Rows(0)("localidad"))
        Dim cod_postal_destino As String = IIf(IsDBNull(Tbl1.Rows(0)("cod_postal")), "", Tbl1.Rows(0)("cod_postal"))
        Dim provincia_destino As String = IIf(IsDBNull(Tbl1.Rows(0)("provincia")), "", Tbl1.Rows(0)("provincia"))
        Dim nombre_contacto_destino As String = IIf(IsDBNull(Tbl6.Rows(0)("Contacto")), "", Tbl6.Rows(0)("Contacto"))
        Dim telefono_contacto_destino As String = IIf(IsDBNull(Tbl6.Rows(0)("Telefono")), "", Tbl6.Rows(0)("Telefono"))

        Dim observaciones_destino As String = IIf(IsDBNull(Tbl.Rows(0)("observaciones")), "", Tbl.Rows(0)("observaciones"))

        Dim yes As String = ""
        Dim yes1 As String = ""

        ' The box is always rendered checked whatever apilable holds; the stored text,
        ' HTML-encoded, follows it to show the actual value.
        Dim apilable As String = IIf(IsDBNull(Tbl2.Rows(0)("apilable")), "", Tbl2.Rows(0)("apilable"))


        Dim check As String = "<input type='checkbox' checked "
        yes = check & " />" & WebUtility.HtmlEncode(apilable)

        ' Same pattern as apilable: a checked box followed by the encoded fragil text.
        Dim fragil As String = IIf(IsDBNull(Tbl2.Rows(0)("fragil")), "", Tbl2.Rows(0)("fragil"))
        Dim check1 As String = "<input type='checkbox' checked "
        yes1 = check1 & " />" & WebUtility.HtmlEncode(fragil)

        ' Only the first package row is read, so a shipment with several packages shows the values
        ' of Tbl2 row 0 alone.
        Dim bultos As String = IIf(IsDBNull(Tbl2.Rows(0)("orden_bulto")), "", Tbl2.Rows(0)("orden_bulto"))
        Dim tipo_bulto As String = IIf(IsDBNull(Tbl2.Rows(0)("tipo_bulto")), "", Tbl2.Rows(0)("tipo_bulto"))
        Dim peso As String = IIf(IsDBNull(Tbl2.Rows(0)("Peso(Kg)")), "", Tbl2.Rows(0)("Peso(Kg)"))
        ' Dimensions follow the order length x height x width in millimetres. For example, Largo
        ' 1200, Alto 800 and Ancho 600 give "1200x800x600".
        Dim dimensiones As String = Tbl2.Rows(0)("Largo(mm)") & "x" & Tbl2.Rows(0)("Alto(mm)") & "x" & Tbl2.Rows(0)("Ancho(mm)")

        ' The template must contain the {{...}} tokens used below; any token it lacks is skipped
        ' silently, because Replace finds nothing to change.
        Dim path As String = "http://empresa.example/plantillas/F-PG-06-07_.htm"
        ' The template text is loaded here, after all values have been gathered, so a table error
        ' surfaces before the template is read.
        Dim htmlString As String = ReadURLFile(path)

        ' Status markup is inserted raw because it is HTML built in this method; the line breaks
        ' separate the image from what follows.
        htmlString = htmlString.Replace("{{imagen}}", estados & "<br><br>")


        ' Database text is passed through HtmlEncode so characters such as < or & in subjects or
        ' addresses cannot break the template markup.
        htmlString = htmlString.Replace("{{asunto}}", IIf(IsDBNull(asunto), "", WebUtility.HtmlEncode(asunto)))
        htmlString = htmlString.Replace("{{objeto}}", IIf(IsDBNull(palabra_clave), "", WebUtility.HtmlEncode(palabra_clave)))
        ' Checkbox markup is inserted unencoded; encoding it would show the tag as literal text
        ' instead of a box.
        htmlString = htmlString.Replace("{{herramientas}}", IIf(IsDBNull(option_herramientas), "", option_herramientas))

        htmlString = htmlString.Replace("{{materiales}}", IIf(IsDBNull(option_materiales), "", option_materiales))
        htmlString = htmlString.Replace("{{correspondencia}}", IIf(IsDBNull(option_correspondencia), "", option_correspondencia))
        htmlString = htmlString.Replace("{{enviocliente}}", IIf(IsDBNull(option_cliente), "", option_cliente))
        htmlString = htmlString.Replace("{{apilable}}", IIf(IsDBNull(yes), "", yes))
        htmlString = htmlString.Replace("{{fragil}}", IIf(IsDBNull(yes1), "", yes1))
        ' String.Replace changes every occurrence, so a token repeated in the template is filled
        ' everywhere with the same value.
        htmlString = htmlString.Replace("{{fecha_recogida}}", IIf(IsDBNull(fecha_rec), "", WebUtility.HtmlEncode(fecha_rec)))
        htmlString = htmlString.Replace("{{horario_recogida}}", IIf(IsDBNull(horario_recogida), "", WebUtility.HtmlEncode(horario_recogida)))
        ' Token names are case-sensitive and must match the template exactly, including the
        ' capital E in Empresa_origen and Empresa_destino.
        htmlString = htmlString.Replace("{{Empresa_origen}}", IIf(IsDBNull(nombre_empresa_origen), "", WebUtility.HtmlEncode(nombre_empresa_origen)))
        htmlString = htmlString.Replace("{{direccion_origen}}", IIf(IsDBNull(direccion_origen), "", WebUtility.HtmlEncode(direccion_origen)))
        htmlString = htmlString.Replace("{{caracteristicas_camion}}", IIf(IsDBNull(camion), "", WebUtility.HtmlEncode(camion)))
        htmlString = htmlString.Replace("{{medios_carga}}", IIf(IsDBNull(medios_carga), "", WebUtility.HtmlEncode(medios_carga)))
        htmlString = htmlString.Replace("{{medios_descarga}}", IIf(IsDBNull(medios_descarga), "", WebUtility.HtmlEncode(medios_descarga)))
        htmlString = htmlString.Replace("{{localidad_origen}}", IIf(IsDBNull(localidad_origen), "", WebUtility.HtmlEncode(localidad_origen)))
        htmlString = htmlString.Replace("{{cpostal_origen}}", IIf(IsDBNull(cod_postal_origen), "", WebUtility.HtmlEncode(cod_postal_origen)))
        htmlString = htmlString.Replace("{{provincia_origen}}", IIf(IsDBNull(provincia_origen), "", WebUtility.HtmlEncode(provincia_origen)))
        htmlString = htmlString.Replace("{{pcontacto_origen}}", IIf(IsDBNull(nombre_contacto_origen), "", WebUtility.HtmlEncode(nombre_contacto_origen)))
        htmlString = htmlString.Replace("{{telcontacto_origen}}", IIf(IsDBNull(telefono_contacto_origen), "", WebUtility.HtmlEncode(telefono_contacto_origen)))

        ' Delivery placeholders are filled in the same way as pickup ones, each value encoded
        ' before insertion.
        htmlString = htmlString.Replace("{{fecha_entrega}}", IIf(IsDBNull(fecha_entrega), "", WebUtility.HtmlEncode(fecha_entrega)))
        htmlString = htmlString.Replace("{{Empresa_destino}}", IIf(IsDBNull(nombre_empresa_destino), "", WebUtility.HtmlEncode(nombre_empresa_destino)))
        htmlString = htmlString.Replace("{{direccion_destino}}", IIf(IsDBNull(direccion_destino), "", WebUtility.HtmlEncode(direccion_destino)))
        htmlString = htmlString.Replace("{{localidad_destino}}", IIf(IsDBNull(localidad_destino), "", WebUtility.HtmlEncode(localidad_destino)))

        htmlString = htmlString.Replace("{{cpostal_destino}}", IIf(IsDBNull(cod_postal_destino), "", WebUtility.HtmlEncode(cod_postal_destino)))
        htmlString = htmlString.Replace("{{provincia_destino}}", IIf(IsDBNull(provincia_destino), "", WebUtility.HtmlEncode(provincia_destino)))
        htmlString = htmlString.Replace("{{pcontacto_destino}}", IIf(IsDBNull(nombre_contacto_destino), "", WebUtility.HtmlEncode(nombre_contacto_destino)))
        htmlString = htmlString.Replace("{{telcontacto_destino}}", IIf(IsDBNull(telefono_contacto_destino), "", WebUtility.HtmlEncode(telefono_contacto_destino)))

        htmlString = htmlString.Replace("{{observaciones_destino}}", IIf(IsDBNull(observaciones_destino), "", WebUtility.HtmlEncode(observaciones_destino)))

        Dim var As String = Mid(cod_postal_destino, 1, 2)


        ' Exactly one slot token, or none, receives checked markup; the rest get the unchecked
        ' box, so the slot grid still renders in full.
        htmlString = htmlString.Replace("{{MRW0830}}", IIf(IsDBNull(MRW0830n), "", MRW0830n))
        htmlString = htmlString.Replace("{{MRW1000}}", IIf(IsDBNull(MRW1000n), "", MRW1000n))
        htmlString = htmlString.Replace("{{MRW1200}}", IIf(IsDBNull(MRW1200n), "", MRW1200n))
        htmlString = htmlString.Replace("{{MRW1400}}", IIf(IsDBNull(MRW1400n), "", MRW1400n))
        htmlString = htmlString.Replace("{{MRW1900}}", IIf(IsDBNull(MRW1900n), "", MRW1900n))
        htmlString = htmlString.Replace("{{SEUR0830}}", IIf(IsDBNull(SEUR0830n), "", SEUR0830n))
        htmlString = htmlString.Replace("{{SEUR1000}}", IIf(IsDBNull(SEUR1000n), "", SEUR1000n))
        htmlString = htmlString.Replace("{{SEUR1330}}", IIf(IsDBNull(SEUR1330n), "", SEUR1330n))
        htmlString = htmlString.Replace("{{SEUR1900}}", IIf(IsDBNull(SEUR1900n), "", SEUR1900n))


        ' Package values are encoded because they are raw column text, which may include unit
        ' suffixes or symbols.
        htmlString = htmlString.Replace("{{bultos}}", IIf(IsDBNull(bultos), "", WebUtility.HtmlEncode(bultos)))
        htmlString = htmlString.Replace("{{tipo_bulto}}", IIf(IsDBNull(tipo_bulto), "", WebUtility.HtmlEncode(tipo_bulto)))
        htmlString = htmlString.Replace("{{peso}}", IIf(IsDBNull(peso), "", WebUtility.HtmlEncode(peso)))
        htmlString = htmlString.Replace("{{dimensiones}}", IIf(IsDBNull(dimensiones), "", WebUtility.HtmlEncode(dimensiones)))


        ' The view declares UTF-8 and text/html, so accented Spanish text in the template and data
        ' reaches mail clients intact.
        Dim avHtml As AlternateView = AlternateView.CreateAlternateViewFromString(htmlString, Encoding.UTF8, MediaTypeNames.Text.Html)

        Return avHtml
    End Function

End Class
