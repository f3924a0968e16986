' Builds a membership certificate for the mutual, or for the AL college an informe, for the member
' shown on the form. It does this by starting Word through late-bound COM, creating a document
' from the certificados.docx template and writing text into its Titulo, Subtitulo, Texto and Pie
' bookmarks. The heading wording is chosen by the college prefix, while the body and footer are
' chosen by the upper-case province name. The member's details are read straight from the form's
' text boxes and option buttons. The menu handlers open frm_registros_generales filtered by the
' official member number, or show the Marcadores dialog for the current member.
Imports Microsoft.VisualBasic.FileIO

Imports System.Drawing.Printing
Imports System.Web
Imports System.Web.Mail



Partial Public Class fcolegiados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tipo only matters for the AL prefix and the ALICANTE footer. With the default empty string,
    ''' presi stays empty for AL, so the Titulo bookmark is cleared, and the footer keeps its
    ''' generic Vº Bº / EL PRESIDENTE text.
    ''' </summary>
    Private Sub Certificado_PREMAAT(Optional ByVal tipo As String = "")

        Dim PASA As Boolean = True
        Dim msg As String = ""

        ' When both checks fail, the second message overwrites the first, so only the BAJA warning
        ' is shown. The warning stops the certificate from being built.
        If conPREMAAT.Checked = False Then
            PASA = False : msg = "El colegiado no tiene activo PREMAAT"
        End If

        If OSituacion0.Checked = False Then
            PASA = False : msg = "El colegiado está en situación de BAJA"
        End If

        If PASA = False Then
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' WordApp1 starts as Nothing so the Catch block can still hand it to CerrarWord when
        ' CreateObject itself fails.
        Dim WordApp1 As Object = Nothing
        Dim WordDoc1 As Object

        Dim presi As String = ""
        Dim sec As String = "C E R T I F I C A:"
        Dim nombre As String
        Dim apellido As String
        Dim titulo1 As String

        Dim texto1 As String
        Dim colegiado As String
        Dim textrep As String

        Dim FechaNacimiento As Date

        Dim DatoSTR As String = ""

        Try


            ' CreateObject binds late, so every member call on WordApp1 and WordDoc1 is resolved
            ' at run time and fails only then, inside the Try, if Word is not installed.
            WordApp1 = CreateObject("Word.Application")

            ' Documents.Add creates a new unsaved document based on the template file.
            ' G_PathReportsNET is concatenated directly, so it must already end with a path
            ' separator.
            WordDoc1 = WordApp1.Documents.Add(G_PathReportsNET & "certificados.docx")

            '' Con las distintas situaciones
            Select Case G_ProvinciaColegio_Prefijo

                ' If tipo is neither CERTIFICADO nor INFORME, neither inner case runs, so presi
                ' remains empty and sec keeps the CERTIFICA heading.
                Case "AL"
                    Select Case tipo
                        Case "CERTIFICADO"
                            presi = "Dª. LUCÍA PRADO NIETO, SECRETARIA DE LA JUNTA DE GOBIERNO DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE ALICANTE, DEL QUE ES PRESIDENTE DON RAMÓN SOTO GIL"
                        Case "INFORME"
                            presi = "D. TOMÁS FERRER SANZ, EN CALIDAD DE JEFE DE ADMINISTRACION DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITECTOS TÉCNICOS E INGENIEROS DE EDIFICACIÓN DE ALICANTE, DEL QUE ES PRESIDENTE DON RAMÓN SOTO GIL"
                            sec = "I N F O R M A:"
                    End Select

                Case "HU"
                    presi = "D. JAVIER MOLINA CANO,SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE HUESCA"
                Case "CO"
                    presi = "DON SERGIO BLANCO MARÍN, ARQUITECTO TÉCNICO, SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE CÓRDOBA"
                Case "LE"
                    presi = "Dª. CARMEN LOZANO RUIZ, SECRETARIA DEL COLEGIO OFICIAL DE APAREJADORES, ARQUITÉCTOS TÉCNICOS DE LEÓN."
                Case Else
                    ' Unknown prefixes get a blank line in place of the secretary's name, to be
                    ' filled in by hand in Word, followed by the college's province name in upper
                    ' case.
                    presi = "D. ____ ,SECRETARIO DEL COLEGIO OFICIAL DE APAREJADORES Y ARQUITECTOS TÉCNICOS DE " & UCase(G_ProvinciaColegio)
            End Select


            ' If the template lacks any of the named bookmarks, Item throws and the Catch reports
            ' it as an unopenable file.
            WordDoc1.Bookmarks.Item("Titulo").Range.Text = presi
            WordDoc1.Bookmarks.Item("Subtitulo").Range.Text = sec


            nombre = SacarNombre(tcolegiado2.Text)
            apellido = SacarApellidos(tcolegiado2.Text)
            titulo1 = f_TitulacionColegiado(tcolegiado0.Text, False)

            '''' titulo1 = valor de la tabla de titulos, asociado al numero de colegiado

            If Osexo1.Checked = True Then
                presi = "Dña. "
                colegiado = "colegiada Nº " & tcolegiado1.Text

            Else
                presi = "D. "
                colegiado = "colegiado Nº " & tcolegiado1.Text

            End If


            Dim FechaTexto As String
            Dim Colegio As String = UCase(G_ProvinciaColegio)

            ' For example, with Osexo1 checked, nombre N, apellido A, titulo1 T and member number
            ' 7, texto1 becomes "Dña. N A, T colegiada Nº 7". titulo1 is then overwritten below
            ' with the full body that embeds texto1.
            texto1 = presi & nombre & " " & apellido & ", " & titulo1 & " " & colegiado
            FechaTexto = UCase(G_ProvinciaColegio)
            ' This Select is keyed on the full province name in upper case, while the one above
            ' uses the prefix. Both must match for the title and the body to agree. Only the exact
            ' upper-case names "ALICANTE", "HUESCA" and "CORDOBA" have a wording of their own;
            ' every other college gets the current-law wording with its own name.
            Select Case FechaTexto

                Case "ALICANTE"
                    titulo1 = "Que " & texto1 & ", pertenece a la PREVISION MUTUA DE APAREJADORES Y ARQUITECTOS TECNICOS M.P.S. (P.R.E.M.A.A.T.) con el número de mutualista " & tcolegiado33.Text & ", siendo esta una Mutualidad de Previsión Social que tiene carácter complementario y alternativo al sistema público de la Seguridad Social, de conformidad con lo establecido en el artículo 43.1 de la Ley 20/2015 de 14 de julio de Ordenación, Supervisión y Solvencia de las entidades aseguradoras y reaseguradoras y en la disposición adicional decimoctava del Texto Refundido de la Ley General de la Seguridad Social aprobado por el Real Decreto Legislativo 8/2015 de 30 de octubre, hallándose al día de hoy al corriente en su pago. " & vbCrLf & "Y para que así conste donde proceda y a petición del interesado, expido la presente en Alicante a " & G_FechaServidor_S_larga

                Case "HUESCA"
                    titulo1 = "Que " & texto1 & ", pertenece a la PREVISION MUTUA DE APAREJADORES Y ARQUITECTOS TECNICOS (P.R.E.M.A.A.T.) con el número de mutualista " & tcolegiado33.Text & ", siendo esta una Mutualidad de Previsión Social sustitutoria del Régimen Especial de la Seguridad Social de Trabajadores por Cuenta Propia o Autónomos, según lo dispuesto en la Ley 30/1995 de 8 de noviembre, de Ordenación y Supervisión de los Seguros Privados, hallándose al día de hoy al corriente en su pago. " & vbCrLf & "Y para que así conste donde proceda y a petición del interesado, expido la presente en Huesca a " & G_FechaServidor_S_larga

                Case "CORDOBA"

                    ' Only the CORDOBA wording states a start date, read from tcolegiado61. IsDate
                    ' guards the implicit String-to-Date conversion, which uses the current
                    ' culture.
                    DatoSTR = tcolegiado61.Text
                    If IsDate(DatoSTR) = True Then
                        FechaNacimiento = DatoSTR
                        ' The backslashes escape the d and e of "de" so they print literally
                        ' instead of being read as day or era specifiers. The es-ES culture yields
                        ' a Spanish month name: two-digit day, month name, four-digit year.
                        DatoSTR = FechaNacimiento.ToString("dd \de MMMM \de yyyy", System.Globalization.CultureInfo.CreateSpecificCulture("es-ES"))
                    Else
                        ' When the field is empty or unparsable, this fallback text is printed in
                        ' the certificate in place of the date.
                        DatoSTR = "NO CONSTA FECHA EFECTO"
                    End If


                    ' Unlike the ALICANTE and HUESCA texts, this one and the Case Else text place
                    ' the issuing city from G_ProvinciaColegio as stored, not upper-cased. The
                    ' blank for the receiving body is left for the user to fill in Word.
                    titulo1 = "Que " & texto1 & ", ejercitando la facultad de opción que se establece en el artículo 43.1 " &
                    "de la Ley 20/2015 de 14 de julio de Ordenación, Supervisión y Solvencia de las entidades aseguradoras y reaseguradoras " &
                    "y en la disposición adicional decimoctava del Texto Refundido de la Ley General de la Seguridad Social aprobado por el Real Decreto Legislativo " &
                    "8/2015 de 30 de octubre, se encuentra adscrito y al corriente de sus " &
                    "pagos, a la Previsión Mutua de Aparejadores y Arquitectos Técnicos, como sistema alternativo al Régimen Especial de " &
                    "Trabajadores Autónomos, desde el día " & DatoSTR & " con el " &
                    "número de mutualista " & tcolegiado33.Text & "." & vbCrLf & vbCrLf &
                    "     Y para que conste y surta los efectos oportunos ante ____________, expido el " &
                    "presente certificado en " & G_ProvinciaColegio & " a " & G_FechaServidor_S_larga

                Case Else
                    titulo1 = "Que " & texto1 & ", pertenece a la PREVISION MUTUA DE APAREJADORES Y ARQUITECTOS TECNICOS M.P.S. (P.R.E.M.A.A.T.) con el número de mutualista " & tcolegiado33.Text & ", siendo esta una Mutualidad de Previsión Social que tiene carácter complementario y alternativo al sistema público de la Seguridad Social, de conformidad con lo establecido en el artículo 43.1 de la Ley 20/2015 de 14 de julio de Ordenación, Supervisión y Solvencia de las entidades aseguradoras y reaseguradoras y en la disposición adicional decimoctava del Texto Refundido de la Ley General de la Seguridad Social aprobado por el Real Decreto Legislativo 8/2015 de 30 de octubre, hallándose al día de hoy al corriente en su pago. " & vbCrLf & "Y para que así conste donde proceda y a petición del interesado, expido la presente en " & G_ProvinciaColegio & " a " & G_FechaServidor_S_larga

            End Select

            WordDoc1.Bookmarks.Item("Texto").Range.Text = titulo1

            ' This default footer stays for every province not matched below, and for ALICANTE
            ' when tipo is neither INFORME nor CERTIFICADO.
            textrep = "Vº Bº " & vbCrLf & vbCrLf & vbCrLf & "EL PRESIDENTE"
            FechaTexto = UCase(G_ProvinciaColegio)
            Select Case FechaTexto
                Case "ALICANTE"
                    If tipo = "INFORME" Then
                        textrep = "FDO.:" & vbCrLf & vbCrLf & vbCrLf & "D. TOMÁS FERRER SANZ" & vbCrLf & "JEFE DE ADMINISTRACION"
                    End If

                    If tipo = "CERTIFICADO" Then
                        textrep = "Vº Bº:" & vbCrLf & vbCrLf & vbCrLf & "Dª. LUCÍA PRADO NIETO" & vbCrLf & "SECRETARIA"
                    End If

                Case "HUESCA"
                    textrep = "EL SECRETARIO" & vbCrLf & vbCrLf & "Fdo.: D. Javier Molina Cano"

                Case "CORDOBA"
                    ' The two signature columns are laid out with runs of spaces, so changing any
                    ' name or title shifts the alignment of the whole block.
                    textrep = "                            Vº.Bº.                                                              FDO." & vbCrLf &
                    "                    PRESIDENTE                                                 SECRETARIO" & vbCrLf & vbCrLf & vbCrLf &
                    "           ALBERTO CASTRO PEÑA                    SERGIO BLANCO MARÍN"

            End Select

            WordDoc1.Bookmarks.Item("Pie").Range.Text = textrep

            ' Word is made visible only after every bookmark has been filled. The document is
            ' neither saved nor closed, so the user finishes or prints it from Word.
            WordApp1.Visible = True

        Catch ex As Exception
            ' Any exception from this block ends here, whether from starting Word, a missing
            ' bookmark or text building, yet the message always names the template file.
            MsgBox("No puede abrirse el fichero: " & G_PathReportsNET & "certificados.docx", MsgBoxStyle.OkOnly)
            AlmacenarERROR("Incidencia-231", ex.Message, "fcolegiados - ImprimirCertificadoSRC", False)
            ' CerrarWord may receive Nothing here when the failure happened before Word was
            ' created.
            CerrarWord(WordApp1)
        End Try


    End Sub

    Private Sub RegistroEntradasFundaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroEntradasFundaciónToolStripMenuItem.Click
        Dim num_col As String
        Dim consulta As String = ""

        num_col = tcolegiado1.Text
        ' Single quotes are doubled so the number fits inside an SQL string literal. For example,
        ' 12'3 gives WHERE RCColegiadoOficial='12''3'. The leading space lets the clause be
        ' appended to a query.
        consulta = " WHERE RCColegiadoOficial='" & Replace(num_col, "'", "''") & "'"
        Dim ews1 As New frm_registros_generales("Entrada Fundacion", consulta)
        ' The number box on the new form is filled after construction and before Show, so it is
        ' already set when the form first appears.
        ews1.TB_Ccolegiadooficial.Text = num_col
        ews1.Show()
    End Sub

    Private Sub RegistroSalidasFundaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroSalidasFundaciónToolStripMenuItem.Click
        Dim num_col As String
        Dim consulta As String = ""

        num_col = tcolegiado1.Text
        ' Identical to the entry handler except for the "Salida Fundacion" mode string passed to
        ' the form.
        consulta = " WHERE RCColegiadoOficial='" & Replace(num_col, "'", "''") & "'"
        Dim ews2 As New frm_registros_generales("Salida Fundacion", consulta)
        ews2.TB_Ccolegiadooficial.Text = num_col
        ews2.Show()
    End Sub

    Private Sub txtTitulacion_TextChanged(sender As Object, e As EventArgs) Handles txtTitulacion.TextChanged

    End Sub

    Private Sub tcolegiado41_TextChanged(sender As Object, e As EventArgs) Handles tcolegiado41.TextChanged

    End Sub

    Private Sub tcolegiado32_TextChanged(sender As Object, e As EventArgs) Handles tcolegiado32.TextChanged

    End Sub

    Private Sub MarcadoresPersonalizablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarcadoresPersonalizablesToolStripMenuItem.Click
        ' This handler passes tcolegiado0, the value also given to f_TitulacionColegiado, rather
        ' than the tcolegiado1 number used by the register handlers. ShowDialog blocks this form
        ' until Marcadores closes.
        Marcadores.L_ccolegiado = tcolegiado0.Text
        Marcadores.ShowDialog()
    End Sub
End Class
