Imports System.Data.SqlClient

Imports Newtonsoft.Json

Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel

Partial Public Class fbusquedacol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one semicolon-separated line per matching member to Plataforma_Compartida_Altas.csv
    ''' under G_HistoricosDiscos, after a fixed header. vWhere is appended right after "WHERE", so
    ''' it must be a complete, non-empty condition. Every field adds its ";" even when null or
    ''' empty, so each row has the same column count.
    ''' </summary>
    Private Sub imprimir_CSV_PlatfCompartida(vWhere As String)
        Dim o_fichero_CSV As Boolean = True
        Dim vdatos As DataTable = New DataTable()
        Dim neProcesados As Integer = 0

        Try
            ' File number 2 is opened for output, which replaces any earlier file of that name.
            ' FileClose(2) sits after the Try, so the file is closed on success and on failure.
            FileOpen(2, G_HistoricosDiscos + "Plataforma_Compartida_Altas.csv", OpenMode.Output)
            Dim vSqlAux As String
            Dim vselect As String = "SELECT ccolegiado,ccolegiadooficial,vunombre,vuapellidos,dni,movil,vuCP,[e-mail] as email,vuPoblacion,vuDomicilio,vuprovincia,nmusaat,npremaat,conmusat,conpremaat,musaatplus FROM colegiados WHERE  " & vWhere
            Dim Comando As SqlCommand = New SqlCommand(vselect, cn)
            vdatos = New DataTable()
            vdatos.Load(Comando.ExecuteReader)
            vdatos.TableName = "TABLALECTURA"

            Dim vlinea As String
            Dim valoraux As String
            ' Each row appends its values in exactly this order, giving 15 values joined by 14
            ' semicolons. A new column needs both a header name here and an appended value below,
            ' at the same position.
            vlinea = "Nombre;Apellidos;DNI;Direccion;Poblacion;Provincia;Email;Telefono;Titulacion;Musaat;Premaat;CodigoColegiado;ColegioProcedencia;Pass;User"

            PrintLine(2, vlinea)

            For Each Rs As DataRow In vdatos.Rows
                vlinea = ""
                If Not IsDBNull(Rs("vunombre")) Then
                    vlinea = Rs("vunombre")
                Else
                    vlinea = ""
                End If
                If Not IsDBNull(Rs("vuapellidos")) Then
                    vlinea = vlinea & ";" & Rs("vuapellidos")
                Else
                    vlinea = vlinea & ";"
                End If

                If Not IsDBNull(Rs("dni")) Then
                    ' The DNI is passed with width 9 and fill character "0". It is the only field
                    ' given a fixed width.
                    valoraux = PonerrellenocadIzq(Rs("dni"), 9, "0")
                    vlinea = vlinea & ";" & valoraux
                Else
                    vlinea = vlinea & ";"
                End If
                If Not IsDBNull(Rs("vuDomicilio")) Then
                    valoraux = Rs("vuDomicilio")
                    ' Only the address has its semicolons replaced. A semicolon inside a name,
                    ' town or email would shift the later columns of that row.
                    valoraux = valoraux.Replace(";", " ")
                    vlinea = vlinea & ";" & valoraux
                Else
                    vlinea = vlinea & ";"
                End If
                If Not IsDBNull(Rs("vuPoblacion")) Then
                    vlinea = vlinea & ";" & Rs("vuPoblacion")
                Else
                    vlinea = vlinea & ";"
                End If
                If Not IsDBNull(Rs("vuprovincia")) Then
                    vlinea = vlinea & ";" & Rs("vuprovincia")
                Else
                    vlinea = vlinea & ";"
                End If
                If Not IsDBNull(Rs("email")) Then
                    vlinea = vlinea & ";" & Rs("email")
                Else
                    vlinea = vlinea & ";"
                End If
                If Not IsDBNull(Rs("movil")) Then
                    vlinea = vlinea & ";" & Rs("movil")
                Else
                    vlinea = vlinea & ";"
                End If

                ' The qualification is looked up per member through f_TitulacionColegiado. An
                ' empty result still leaves an empty column.
                valoraux = f_TitulacionColegiado(Rs("ccolegiado"), True)
                If valoraux <> "" Then
                    vlinea = vlinea & ";" & valoraux
                Else
                    vlinea = vlinea & ";"
                End If

                'MUSAAT
                valoraux = "0"
                ' The Then branch is empty, so the MUSAAT number is used only when conmusat is
                ' non-null and True. It also needs nmusaat to be non-blank and not "0,00", and
                ' musaatplus to be "MUSAAT" after trimming and upper-casing. In every other case
                ' the column stays "0". Example: conmusat True, nmusaat "123", musaatplus " musaat
                ' " gives 123. The same row with a null musaatplus gives 0.
                If Not (IsDBNull(Rs("conmusat")) = False AndAlso Rs("conmusat") = True) Then
                Else
                    If Not (IsDBNull(Rs("nmusaat")) OrElse Trim(Rs("nmusaat")) = "" OrElse Rs("nmusaat") = "0,00") Then
                        If Not (IsDBNull(Rs("musaatplus")) OrElse UCase(Trim(Rs("musaatplus"))) <> "MUSAAT") Then
                            valoraux = Rs("nmusaat")
                        End If
                    End If
                End If
                vlinea = vlinea & ";" & valoraux

                'PREMAAT
                valoraux = "0"
                ' Uses the same flag test as MUSAAT, on conpremaat. The only other requirement is
                ' a non-blank npremaat: there is no "0,00" check and no plus check.
                If Not (IsDBNull(Rs("conpremaat")) = False AndAlso Rs("conpremaat") = True) Then
                Else
                    If Not (IsDBNull(Rs("npremaat")) OrElse Trim(Rs("npremaat")) = "") Then
                        valoraux = Rs("npremaat")
                    End If
                End If
                vlinea = vlinea & ";" & valoraux


                If Not IsDBNull(Rs("ccolegiadooficial")) Then
                    vlinea = vlinea & ";" & Rs("ccolegiadooficial")
                Else
                    vlinea = vlinea & ";"
                End If

                ' G_ProvinciaColegio fills the origin column with the same value on every row.
                vlinea = vlinea & ";" & G_ProvinciaColegio

                'Si tiene Pass y User, debemos sacar del ICP los datos
                'Tb debemos incluir los datos de Login/Pass de ICP, si los tuviera para crear
                '           el acceso de plataforma extranet: Ccolegiadooficial,Pass y User
                vSqlAux = "Select clave from colegiados where ccolegiadooficial='" & Replace(Rs("ccolegiadooficial") & "", "'", "''") & "'"
                ' Password and user are read from the "cnExtranet" connection, one query each, so
                ' every row makes two extra round trips. A null ccolegiadooficial becomes ""
                ' through & "". A result equal to the text "NULL" leaves the column empty.
                valoraux = LanzarSQL_String(vSqlAux, "cnExtranet")
                If valoraux <> "NULL" Then
                    vlinea = vlinea & ";" & Trim(valoraux)
                Else
                    vlinea = vlinea & ";"
                End If
                vSqlAux = "Select usuario from colegiados where ccolegiadooficial='" & Replace(Rs("ccolegiadooficial") & "", "'", "''") & "'"
                valoraux = LanzarSQL_String(vSqlAux, "cnExtranet")
                If valoraux <> "NULL" Then
                    vlinea = vlinea & ";" & Trim(valoraux)
                Else
                    vlinea = vlinea & ";"
                End If

                PrintLine(2, vlinea)
                ' The counter only decides the final message: success with the path, or the
                ' no-members notice.
                neProcesados = neProcesados + 1
            Next

            vdatos = Nothing
            Comando = Nothing
        Catch ex As Exception
            Dim Err As String
            Err = Information.Err.Description
            ' After a failure the rows already written stay in the file. Setting the flag to False
            ' skips both end messages, so the user sees only the error box.
            o_fichero_CSV = False
            AlmacenarERROR("Incidencia-391", Err, "imprimir_CSV_plataformacompartida", False)
            MsgBox("Fichero no ha podido generarse " & vbCrLf & Err, MsgBoxStyle.Exclamation, "Fichero CSV")
        End Try
        FileClose(2)
        If o_fichero_CSV Then
            If neProcesados > 0 Then
                MsgBox("Fichero generado correctamente " & vbCrLf & G_HistoricosDiscos & "Plataforma_Compartida_Altas.csv", MsgBoxStyle.Information, "Fichero CSV")
                ' Opens the folder in the shell, not the CSV file itself.
                System.Diagnostics.Process.Start(G_HistoricosDiscos)
            Else
                MsgBox("Ningún nuevo colegiado en situación de ser comunicado", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub cmdLibroConEtiqueta_Click(sender As System.Object, e As System.EventArgs) Handles cmdLibroConEtiqueta.Click
        ' A custom search, where L_Tipo_Busqueda_Combo is set, prints labels straight away.
        ' Otherwise the member filter or at least one criterion text is required, and the label
        ' explains why nothing happened.
        If L_Tipo_Busqueda_Combo <> "" Then
            DataGrid_ImprimirEtiquetasPDF()
        Else
            If (BuscarSoloColegiados.Checked = True) Or (txt_busqueda0.Text <> "") Or (txt_busqueda1.Text <> "") Or (txt_busqueda2.Text <> "") Then
                DataGrid_ImprimirEtiquetasPDF()
            Else
                lbl_Resultados.Text = "Selecciona algún criterio para realizar la búsqueda"
            End If
        End If

    End Sub

    Private Sub CmdEnviar_Click(sender As System.Object, e As System.EventArgs) Handles CmdEnviar.Click
        Cursor = Cursors.WaitCursor
        Try
            Dim FichaEmailmasivo As New email
            ' The email form opens even when the query text is empty. In that case it is shown
            ' without a prepared mass send. The cursor reset sits after the Try, so it runs on
            ' every path.
            Dim SQLAux As String = FormarSQLBusquedaParaEmail()
            If SQLAux <> "" Then
                FichaEmailmasivo.Preparar_Envio_Masivo("", SQLAux, True)
            End If
            FichaEmailmasivo.ShowDialog()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-432", ex.Message, "Envio Email Masivo", True)
        End Try
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Reads the VU_ coefficients for login and password, builds a credentials XML block and sends
    ''' a BorraSociedad request through enviarMensajeSoapBORRADOS. A coefficient whose value,
    ''' ignoring spaces and case, equals the default text checked below is treated as not
    ''' configured.
    ''' </summary>
    Private Sub BorraSociedadToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BorraSociedadToolStripMenuItem.Click
        Dim vuSUARIO, vContraseña As String
        Try
            Dim ESTADO_OK() As String = {"-------------------------CORRECTOS----------------------------"}
            Dim ESTADO_ERROR() As String = {"-------------------------ERRORES SERVIDOR----------------------------"}

            Dim command As New SqlCommand
            Dim sCommand As New SqlCommand
            Dim Comando_Coef As New SqlCommand
            Dim vdatos As New DataTable
            Dim vdatos_colegiados As DataTable = New DataTable()
            Dim vdatos_Coef As DataTable = New DataTable()
            Dim Rs2 As DataRow
            Dim xmlDoc As XmlDocument
            Dim vSQLAux As String
            Dim vConta_Coef As Integer

            'Recuperar ahora los coeficientes usuario/pass para conexion a VU
            vSQLAux = "SELECT * From COEFICIENTES Where (NomCoef Like 'VU_%')"
            Comando_Coef = New SqlCommand(vSQLAux, cn)
            vdatos_Coef.Load(Comando_Coef.ExecuteReader)
            vConta_Coef = 0
            For Each Rs2 In vdatos_Coef.Rows
                Select Case UCase(Rs2.Item("NomCoef"))
                    Case "VU_LOGIN"
                        If UCase(Replace(Rs2.Item("ValorCoef"), " ", "")) <> "ESCRIBASUUSUARIO" Then
                            vuSUARIO = Rs2.Item("ValorCoef")
                            vConta_Coef = vConta_Coef + 1
                        End If
                    Case "VU_PASSWORD"
                        If UCase(Replace(Rs2.Item("ValorCoef"), " ", "")) <> "XXXX" Then
                            vContraseña = Rs2.Item("ValorCoef")
                            vConta_Coef = vConta_Coef + 1
                        End If
                    Case "VU_EMAIL"
                        If UCase(Replace(Rs2.Item("ValorCoef"), " ", "")) <> "ESCRIBASUEMAIL" Then
                            Dim vEmail As String
                            vEmail = Rs2.Item("ValorCoef")
                            vConta_Coef = vConta_Coef + 1
                        End If
                End Select

            Next

            vdatos_Coef = Nothing
            Comando_Coef = Nothing

            ' A String never assigned is Nothing, which VB compares equal to "". So a missing or
            ' rejected login or password also stops here.
            If vuSUARIO = "" OrElse vContraseña = "" Then
                MsgBox("Debe configurar el usuario y la contraseña de conexión (VU_LOGIN / VU_PASSWORD)", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' SecurityElement.Escape turns characters such as <, > and & into entities, so they
            ' cannot break the XML element they sit in.
            vSQLAux = "<credenciales><usuario>" & System.Security.SecurityElement.Escape(vuSUARIO) & "</usuario><cod_entidad>" & F_CodigoColegio() & "</cod_entidad><password>" & System.Security.SecurityElement.Escape(vContraseña) & "</password></credenciales>"

            ' Chr(34) supplies the double quotes around the namespace attribute value.
            Dim vcomienzo As String = "<BorraSociedad xmlns=" & Chr(34) & "http://vu.cgate.es/" & Chr(34) & ">"
            Dim vFin As String = "</BorraSociedad>"
            Dim parametros(0) As String
            parametros(0) = "<num_reg_colegio>02_M_00003</num_reg_colegio><cif>B00000000</cif>"

            ' The opening tag, closing tag, credentials and the one-element parameter array go
            ' into the request. The XmlDocument it returns is handed to procesarRespuestaSoap
            ' together with the two single-line header arrays.
            xmlDoc = enviarMensajeSoapBORRADOS(vcomienzo, vFin, vSQLAux, parametros, "sociedades")
            procesarRespuestaSoap("XXXX", "YYYY", xmlDoc, "s", ESTADO_OK, ESTADO_ERROR, "zzzz")

        Catch ex As Exception
            ' Errors here are only shown, not passed to AlmacenarERROR as the other handlers in
            ' this file do.
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
