' Exports accounting subaccounts, one CSV line per account, for the people returned by a
' caller-supplied SQL query. Fichero_Subcuentas runs the query on the shared connection cn and
' turns each result row into one or more rows of TablaTemporal in myDatasetGENERICO. It then calls
' GenerarCSV to write that table to the path typed in txt_PathSubcuentas. The global
' G_ProvinciaColegio_Prefijo decides how many extra rows a debtor account produces, each with
' digit groups of the account code rewritten. TablaTemporal is shared state that the method clears
' on every exit path.
Imports Newtonsoft.Json


Partial Public Class econ_Contabilidad_v2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The query in vsql must return the columns Nombre, Codigo, DNI, Direccion, Poblacion,
    ''' Provincia, cp, email, CuentaContableDeudor and CuentaContableAcreedor. If one is missing,
    ''' row.Item throws, and the Catch block logs the error. concepto is used only as the label of
    ''' the summary line appended to lblMensajes.
    ''' </summary>
    Private Sub Fichero_Subcuentas(ByVal vsql As String, ByVal concepto As String)
        ' The command runs on the form's shared connection cn, which must already be open;
        ' otherwise ExecuteReader throws and the error is logged like any other.
        Dim comandoSQL As New SqlClient.SqlCommand(vsql, cn)
        Dim Tabla As New DataTable

        Try
            ' The whole result set is loaded into memory before any output row is built, so the
            ' loop below works on a fixed snapshot.
            Tabla.Load(comandoSQL.ExecuteReader)

            ' Counts output rows, not source records. For example, under prefix "VI" a record with
            ' both accounts adds 1 + 3 + 1 = 5.
            Dim numeroRegistros As Integer = 0

            For Each row As DataRow In Tabla.Rows
                ' Every field starts as an empty string, so a DBNull column ends up as "" and
                ' Strings.Left always gets a real string.
                Dim vCodigoConta As String = ""
                Dim vNombre As String = ""
                Dim vDNI As String = ""
                Dim vDomicilio As String = ""
                Dim vPoblacion As String = ""
                Dim vProvincia As String = ""
                Dim vCP As String = ""
                Dim Vemail As String = ""
                Dim vCodigo As String = ""

                ' Assigning the Object from row.Item to a String relies on implicit conversion, so
                ' non-text column values are converted to their string form.
                If Not IsDBNull(row.Item("Nombre")) Then vNombre = row.Item("Nombre")
                If Not IsDBNull(row.Item("Codigo")) Then vCodigo = row.Item("Codigo")
                If Not IsDBNull(row.Item("DNI")) Then vDNI = row.Item("DNI")
                If Not IsDBNull(row.Item("Direccion")) Then vDomicilio = row.Item("Direccion")
                If Not IsDBNull(row.Item("Poblacion")) Then vPoblacion = row.Item("Poblacion")
                If Not IsDBNull(row.Item("Provincia")) Then vProvincia = row.Item("Provincia")
                If Not IsDBNull(row.Item("cp")) Then vCP = row.Item("cp")
                If Not IsDBNull(row.Item("email")) Then Vemail = row.Item("email")

                ' Debtor rows and all prefix variants below depend on this column; a record with a
                ' null debtor account contributes only its creditor row, if any.
                If Not IsDBNull(row.Item("CuentaContableDeudor")) Then
                    vCodigoConta = row.Item("CuentaContableDeudor")

                    Dim myRow As DataRow

                    ' Rows.Add with no values creates a row with column defaults, adds it to the
                    ' table at once and returns it, so the assignments that follow fill a row that
                    ' is already in the table. Columns not set here keep their defaults.
                    myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                    myRow.Item("campo1") = vCodigoConta
                    ' Text fields are cut to fixed widths: name 40, address 35, town 25, province
                    ' 20, postcode 5, email 50. A 45-character name keeps its first 40 characters;
                    ' shorter values pass unchanged. DNI is not truncated.
                    myRow.Item("campo2") = Strings.Left(vNombre, 40)
                    myRow.Item("campo3") = vDNI
                    myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                    myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                    myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                    myRow.Item("campo7") = Strings.Left(vCP, 5)
                    myRow.Item("campo21") = Strings.Left(Vemail, 50)
                    myRow.Item("campo40") = 0

                    numeroRegistros = numeroRegistros + 1


                    ' Each prefix block below is a separate If, not an ElseIf, so a prefix that
                    ' appears in several blocks gets one extra row per matching block. These eight
                    ' prefixes share a single variant row.
                    If G_ProvinciaColegio_Prefijo = "AS" Or
                       G_ProvinciaColegio_Prefijo = "TE" Or
                       G_ProvinciaColegio_Prefijo = "AB" Or
                       G_ProvinciaColegio_Prefijo = "BZ" Or
                       G_ProvinciaColegio_Prefijo = "BU" Or
                       G_ProvinciaColegio_Prefijo = "GR" Or
                       G_ProvinciaColegio_Prefijo = "CC" Or
                       G_ProvinciaColegio_Prefijo = "LE" Then

                        'ASTURIAS
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        ' Replace substitutes every occurrence of "4300" anywhere in the code, so
                        ' "43000012" becomes "55100012". A code without "4300" is copied
                        ' unchanged, and the extra row is still added.
                        vCodigoConta = Replace(vCodigoConta, "4300", "5510")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If

                    ' Adds exactly one extra row; a code that does not start with "430" goes into
                    ' it as it is.
                    If G_ProvinciaColegio_Prefijo = "IB" Then

                        'BALEARES
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        ' This matches on three digits, so "43000001" becomes "55100001". Only a
                        ' leading "430" is replaced; digits past the prefix are kept as they are.
                        If vCodigoConta.StartsWith("430") Then vCodigoConta = "551" & vCodigoConta.Substring(3)

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If


                    ' Navarra gets two extra rows, this one and the "4439" variant further down.
                    ' Each starts again from the original code.
                    If G_ProvinciaColegio_Prefijo = "NA" Then

                        'NAVARRA
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        ' For example, "44380001" becomes "40080001". A code without "4438" gives
                        ' an extra row with the original code.
                        vCodigoConta = Replace(vCodigoConta, "4438", "4008")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If

                    ' Alava gets three extra rows, rewriting "4300" to "4008", "4009" and "4750"
                    ' in turn.
                    If G_ProvinciaColegio_Prefijo = "VI" Then

                        'ALAVA
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        ' For example, "43000005" becomes "40080005" here.
                        vCodigoConta = Replace(vCodigoConta, "4300", "4008")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If


                    ' La Rioja gets a single extra row with "4300" rewritten to "5550", for
                    ' example "43000007" to "55500007".
                    If G_ProvinciaColegio_Prefijo = "LO" Then

                        'LA RIOJA
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        vCodigoConta = Replace(vCodigoConta, "4300", "5550")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If

                    ' Alicante gets two extra rows from the same "4420" group: this one with
                    ' "4460" and the next block with "5524".
                    If G_ProvinciaColegio_Prefijo = "AL" Then

                        'ALICANTE
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        vCodigoConta = Replace(vCodigoConta, "4420", "4460")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If


                    If G_ProvinciaColegio_Prefijo = "AL" Then

                        'ALICANTE
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        ' For example, "44200003" becomes "55240003" here.
                        vCodigoConta = Replace(vCodigoConta, "4420", "5524")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If

                    If G_ProvinciaColegio_Prefijo = "NA" Then

                        'NAVARRA
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        ' For example, "44390001" becomes "40090001". A code containing only
                        ' "4438" is copied unchanged into this row.
                        vCodigoConta = Replace(vCodigoConta, "4439", "4009")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If

                    If G_ProvinciaColegio_Prefijo = "VI" Then

                        'ALAVA
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        vCodigoConta = Replace(vCodigoConta, "4300", "4009")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If

                    If G_ProvinciaColegio_Prefijo = "VI" Then

                        'ALAVA
                        vCodigoConta = row.Item("CuentaContableDeudor")
                        ' For example, "43000005" becomes "47500005", the last of the three Alava
                        ' variants.
                        vCodigoConta = Replace(vCodigoConta, "4300", "4750")

                        myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                        myRow.Item("campo1") = vCodigoConta
                        myRow.Item("campo2") = Strings.Left(vNombre, 40)
                        myRow.Item("campo3") = vDNI
                        myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                        myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                        myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                        myRow.Item("campo7") = Strings.Left(vCP, 5)
                        myRow.Item("campo21") = Strings.Left(Vemail, 50)
                        myRow.Item("campo40") = 0

                        numeroRegistros = numeroRegistros + 1

                    End If


                End If

                ' The creditor account is handled independently of the debtor account and of the
                ' prefix. It adds exactly one row, with the code copied as stored. A record with
                ' neither account adds nothing.
                If Not IsDBNull(row.Item("CuentaContableAcreedor")) Then
                    vCodigoConta = row.Item("CuentaContableAcreedor")

                    Dim myRow As DataRow

                    myRow = myDatasetGENERICO.Tables("TablaTemporal").Rows.Add
                    myRow.Item("campo1") = vCodigoConta
                    myRow.Item("campo2") = Strings.Left(vNombre, 40)
                    myRow.Item("campo3") = vDNI
                    myRow.Item("campo4") = Strings.Left(vDomicilio, 35)
                    myRow.Item("campo5") = Strings.Left(vPoblacion, 25)
                    myRow.Item("campo6") = Strings.Left(vProvincia, 20)
                    myRow.Item("campo7") = Strings.Left(vCP, 5)
                    myRow.Item("campo21") = Strings.Left(Vemail, 50)
                    myRow.Item("campo40") = 0

                    numeroRegistros = numeroRegistros + 1

                End If

            Next

            ' With no rows built, no file is written and no summary line is shown; the Finally
            ' block still runs.
            If numeroRegistros > 0 Then
                ' The first argument to GenerarCSV is passed as given. Only a True result leads to
                ' the summary line below.
                If GenerarCSV(41, txt_PathSubcuentas.Text) Then


                    ' The table is cleared after a successful write. If GenerarCSV returns
                    ' False or an exception occurs, the Finally block below clears it, so the
                    ' rows are not added to the next export from this dataset.
                    myDatasetGENERICO.Tables("TablaTemporal").Clear()
                    ' The summary is appended, not replaced, so repeated exports build up a list
                    ' of "- concepto count" lines in the label.
                    lblMensajes.Text = lblMensajes.Text & vbNewLine & "- " & concepto & " " & numeroRegistros
                    lblMensajes.Visible = True
                    ' Forces the form to repaint so the new summary line appears at once, even
                    ' while the calling code keeps running.
                    Refresh()

                End If
            End If


        Catch ex As Exception
            ' Errors are logged rather than rethrown, so the caller carries on even when nothing
            ' was written. Rows already added for earlier records are discarded by the Finally
            ' block.
            AlmacenarERROR("Incidencia-51", ex.Message, "econ_Contabilidad - Fichero_Subcuentas_Colegiados", False)
        Finally
            ' This runs on success, failure and exception alike. The guard prevents a second
            ' exception if the dataset or the table is not present.
            If myDatasetGENERICO IsNot Nothing AndAlso myDatasetGENERICO.Tables.Contains("TablaTemporal") Then
                myDatasetGENERICO.Tables("TablaTemporal").Clear()
            End If
        End Try

    End Sub


End Class
