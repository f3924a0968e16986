' Searches the Remesas table and shows the matching rows in a grid. On load, menu items are shown
' or hidden according to the province prefix, and six field selectors are filled from
' Aux_Busqueda_Remesas. BuscarRegistros first resets the class-level SQLTablas, SQLWhere and
' SQLWhere2 fragments. It then calls CampoBusqueda once for each non-empty search box, and each
' call appends its join text and condition to those fragments. The assembled pieces go to
' rellenar_flexgrid_Busquedas, and optionally to a letter generator. CambiarComaxPunto turns
' comma-decimal input into dot-decimal text that can be placed straight into the SQL.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML
Imports ClosedXML.Excel
Imports System.Net.Mail
Imports System.Web.Mail
Imports System.util
Imports System.Drawing.Printing


Partial Public Class econ_BusquedaCobros_v2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once when the form opens. Menu visibility must be settled here, before the user can
    ''' reach the menus, and every combo is filled before any search can read its text.
    ''' </summary>
    Private Sub econ_BusquedaCobros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These two items are hidden for every province before the per-province Select runs, so no
        ' branch can show them.
        GestionarRemesasDeDevolucionesToolStripMenuItem.Visible = False
        DEMOProcesarDiscoSEPAXMLDevolucionesToolStripMenuItem.Visible = False


        ' Each branch sets only the items it names, and any item a branch leaves out keeps its
        ' designer visibility. For example, the "AL" branch never touches
        ' FacturasAGENCIASerieAASISAToolStripMenuItem. Any prefix not listed falls into Case Else.
        Select Case variables.G_ProvinciaColegio_Prefijo
            Case "AL"
                FacturasAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Visible = False
                CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                ToolStripMenuItem20.Visible = False
                ToolStripMenuItem22.Visible = False
                ToolStripMenuItem21.Visible = False
                ToolStripMenuItem25.Visible = False
                ToolStripMenuItem26.Visible = False
                ToolStripMenuItem27.Visible = False
            Case "HU"
                FacturasAGENCIASerieAASISAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieEMAPHREToolStripMenuItem.Visible = False
                FacturasAGENCIASerieZZURICHToolStripMenuItem.Visible = False
                ToolStripMenuItem10.Visible = False
                ToolStripMenuItem11.Visible = False
                ToolStripMenuItem12.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem18.Visible = False
                ToolStripMenuItem20.Visible = False
                ToolStripMenuItem22.Visible = False
                ToolStripMenuItem21.Visible = False
                DeTODASLASLÍNEASToolStripMenuItem.Visible = False
                ToolStripMenuItem25.Visible = False
                ToolStripMenuItem26.Visible = False
                ToolStripMenuItem27.Visible = False
            Case "BZ"
                ToolStripMenuItem20.Visible = True
                FacturasAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieAASISAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieEMAPHREToolStripMenuItem.Visible = False
                FacturasAGENCIASerieZZURICHToolStripMenuItem.Visible = False
                FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Visible = False
                CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                ToolStripMenuItem10.Visible = False
                ToolStripMenuItem11.Visible = False
                ToolStripMenuItem12.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem18.Visible = False
                ToolStripMenuItem17.Visible = False
                DeTODASLASLÍNEASToolStripMenuItem.Visible = False
                ToolStripMenuItem25.Visible = False
                ToolStripMenuItem26.Visible = False
                ToolStripMenuItem27.Visible = False
            Case "CC"
                FacturasAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieAASISAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieEMAPHREToolStripMenuItem.Visible = False
                FacturasAGENCIASerieZZURICHToolStripMenuItem.Visible = False
                FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Visible = False
                ToolStripMenuItem10.Visible = False
                ToolStripMenuItem11.Visible = False
                ToolStripMenuItem12.Visible = False
                CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem18.Visible = False
                ToolStripMenuItem19.Visible = False
                ToolStripMenuItem25.Visible = False
                ToolStripMenuItem26.Visible = False
                ToolStripMenuItem27.Visible = False
                ' "CC" is the only branch that sets ToolStripMenuItem28 at all.
                ToolStripMenuItem28.Visible = True
            Case "NA"
                ToolStripMenuItem20.Visible = True
                FacturasAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieAASISAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieEMAPHREToolStripMenuItem.Visible = False
                FacturasAGENCIASerieZZURICHToolStripMenuItem.Visible = False
                FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Visible = False
                CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                ToolStripMenuItem10.Visible = False
                ToolStripMenuItem11.Visible = False
                ToolStripMenuItem12.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem18.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem22.Visible = False
                ToolStripMenuItem21.Visible = False
                DeTODASLASLÍNEASToolStripMenuItem.Visible = False
                ToolStripMenuItem25.Visible = False
                ToolStripMenuItem26.Visible = False
                ToolStripMenuItem27.Visible = False
            Case "TE"
                ' "TE" is the only branch that makes ToolStripMenuItem25, 26 and 27 visible; every
                ' other branch hides them.
                ToolStripMenuItem25.Visible = True
                ToolStripMenuItem26.Visible = True
                ToolStripMenuItem27.Visible = True

                FacturasAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieAASISAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieEMAPHREToolStripMenuItem.Visible = False
                FacturasAGENCIASerieZZURICHToolStripMenuItem.Visible = False
                FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Visible = False
                CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                ToolStripMenuItem10.Visible = False
                ToolStripMenuItem11.Visible = False
                ToolStripMenuItem12.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem18.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem20.Visible = True
                ToolStripMenuItem22.Visible = False
                ToolStripMenuItem21.Visible = False
                DeTODASLASLÍNEASToolStripMenuItem.Visible = False
            Case Else
                ToolStripMenuItem25.Visible = False
                ToolStripMenuItem26.Visible = False
                ToolStripMenuItem27.Visible = False

                FacturasAGENCIASerieSSinIVAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieAASISAToolStripMenuItem.Visible = False
                FacturasAGENCIASerieEMAPHREToolStripMenuItem.Visible = False
                FacturasAGENCIASerieZZURICHToolStripMenuItem.Visible = False
                FacturasAGENCIASerieSSinIVAToolStripMenuItemVisibleFalseToolStripMenuItem.Visible = False
                CargarRecibosDevueltosMARCADOSDeAGENCIASerieSSinIVAToolStripMenuItem.Visible = False


                ToolStripMenuItem10.Visible = False
                ToolStripMenuItem11.Visible = False
                ToolStripMenuItem12.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem18.Visible = False
                ToolStripMenuItem17.Visible = False
                ToolStripMenuItem20.Visible = True
                ToolStripMenuItem22.Visible = False
                ToolStripMenuItem21.Visible = False
                DeTODASLASLÍNEASToolStripMenuItem.Visible = False
        End Select

        Dim str As String

        ' All six combos get the same ordered list of field labels. Each combo's starting choice
        ' is the label whose ORDEN equals that combo's index, 0 to 5.
        str = "Select NombreCampoRetocado from Aux_Busqueda_Remesas ORDER BY NombreCampoRetocado"
        funcionesGenerales.RellenarCombo(str, cbo_busqueda0, "cn")
        cbo_busqueda0.Text = funcionesGenerales.LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=0", "cn")
        funcionesGenerales.RellenarCombo(str, cbo_busqueda1, "cn")
        cbo_busqueda1.Text = funcionesGenerales.LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=1", "cn")
        funcionesGenerales.RellenarCombo(str, cbo_busqueda2, "cn")
        cbo_busqueda2.Text = funcionesGenerales.LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=2", "cn")
        funcionesGenerales.RellenarCombo(str, cbo_busqueda3, "cn")
        cbo_busqueda3.Text = funcionesGenerales.LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=3", "cn")
        funcionesGenerales.RellenarCombo(str, cbo_busqueda4, "cn")
        cbo_busqueda4.Text = funcionesGenerales.LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=4", "cn")
        funcionesGenerales.RellenarCombo(str, cbo_busqueda5, "cn")
        cbo_busqueda5.Text = funcionesGenerales.LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=5", "cn")

    End Sub

    ''' <summary>
    ''' Only delegates to BuscarRegistros, so any search behaviour lives there.
    ''' </summary>
    Private Sub CmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BuscarRegistros()
    End Sub

    ''' <summary>
    ''' Builds the query from up to six criteria and fills the grid. The three class-level fragments
    ''' are cleared first because CampoBusqueda appends to them. Without the reset, a second search
    ''' would stack the previous search's joins and conditions.
    ''' </summary>
    Sub BuscarRegistros()
        Try

            lblupdate.Visible = False
            Me.Cursor = Cursors.WaitCursor
            LimpiarGrid()
            SQLTablas = ""
            SQLWhere = ""
            SQLWhere2 = ""


            Dim campos As String
            campos = " remesas.*"

            Dim SQLPrincipal As String
            Dim SQLOrder As String
            Dim SqlPrincipal02 As String
            ' With cksinfactura checked, both base queries keep only rows whose rtipoorigen is
            ' 'COBRO3'. Otherwise SQLPrincipal has no WHERE clause, and the fallback
            ' SqlPrincipal02 limits RFechaCreacion to the range from 01/01 of the server date's
            ' year up to the server date.
            If cksinfactura.Checked = True Then
                SQLPrincipal = "Select distinct *, cast(rnumremesa as int) as rnumremesa, cast(rnumremesadevolucion as int) as rnumremesadevolucion from Remesas WHERE rtipoorigen='COBRO3'"
                SqlPrincipal02 = "Select distinct *,cast(rnumremesa as int) as rnumremesa, cast(rnumremesadevolucion as int) as rnumremesadevolucion from Remesas WHERE rtipoorigen='COBRO3'"
            Else
                SQLPrincipal = "Select distinct " & campos & ", cast(rnumremesa as int) as rnumremesa, cast(rnumremesadevolucion as int) as rnumremesadevolucion from Remesas"
                SqlPrincipal02 = "Select distinct " & campos & ",cast(rnumremesa as int) as rnumremesa, cast(rnumremesadevolucion as int) as rnumremesadevolucion from Remesas WHERE 1=1 and RFechaCreacion between '" & "01/" & "01/" & Format(variables.G_FechaServidor_S, "yyyy") & "' and '" & variables.G_FechaServidor_S & "'"

            End If


            ' Boxes are processed in index order from 0 to 5. An empty box is skipped, so its
            ' combo choice has no effect.
            If txt_busqueda0.Text <> "" Then
                CampoBusqueda(0)
            End If
            If txt_busqueda1.Text <> "" Then
                CampoBusqueda(1)
            End If
            If txt_busqueda2.Text <> "" Then
                CampoBusqueda(2)
            End If
            If txt_busqueda3.Text <> "" Then
                CampoBusqueda(3)
            End If
            If txt_busqueda4.Text <> "" Then
                CampoBusqueda(4)
            End If
            If txt_busqueda5.Text <> "" Then
                CampoBusqueda(5)
            End If

            Dim SQLPrincipal2_0 As String


            ' " Where 1=1 " gives the " and ..." fragments something to attach to. When
            ' cksinfactura is checked this variable stays Nothing, which concatenates as empty
            ' text, because that base query already has its own WHERE.
            If cksinfactura.Checked = False Then
                SQLPrincipal2_0 = " Where 1=1 "
            End If


            SQLOrder = " order by Rclave desc"

            ' If no criterion produced a condition, the year-limited SqlPrincipal02 replaces the
            ' base query and every fragment is cleared. An empty search therefore returns only the
            ' current year's rows, or only the COBRO3 rows when cksinfactura is checked.
            If SQLWhere2 = "" Then
                SQLPrincipal = SqlPrincipal02
                SQLTablas = ""
                SQLPrincipal2_0 = ""
                SQLWhere = ""
                SQLWhere2 = ""
                SQLOrder = " order by Rclave desc"
            End If
            ' Widens a "not cancelled" test to include NULL, so rows whose anulado was never set
            ' still match. Replace rewrites every occurrence of the text.
            If SQLWhere2.Contains("anulado = 0") = True Then
                SQLWhere2 = Replace(SQLWhere2, "anulado = 0", "(anulado = 0 OR  anulado IS NULL)")
            End If


            ' The fragments are passed separately, not joined, so rellenar_flexgrid_Busquedas can
            ' combine them itself.
            rellenar_flexgrid_Busquedas(SQLPrincipal, SQLTablas, SQLPrincipal2_0, SQLWhere, SQLWhere2, SQLOrder)
            DGridRemesas.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells

            ' The letters receive the same filters as the grid, but sorted by ROrigen descending
            ' rather than by Rclave.
            If CrearCartasDevoluciones.Checked = True Then
                listadosgenerales.CartaDevolucion(SQLPrincipal & SQLTablas & SQLPrincipal2_0 & SQLWhere & SQLWhere2 + "  ORDER BY ROrigen desc")
            End If


        Catch ex As Exception
            ' Errors are shown and logged here and not rethrown. Because CampoBusqueda shows its
            ' own message and then rethrows, a failure there produces two message boxes:
            ' Incidencia-86 first, then Incidencia-85.
            Dim Mensaje As String
            Mensaje = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(Mensaje, MsgBoxStyle.Critical, "GESCOAAT")
            funcionesGenerales.AlmacenarERROR("Incidencia-85", Mensaje, "FALLO FUNCION BUSQUEDA EN econCobros", False)
        End Try
        ' Sits after the Try block, so the wait cursor is reset whether or not the search failed.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Empties the grid before each search so rows from the previous result are not left on screen.
    ''' </summary>
    Private Sub LimpiarGrid()
        DGridRemesas.Rows.Clear()
        DGridRemesas.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Turns one combo/text-box pair into SQL. The combo's label is looked up in
    ''' Aux_busqueda_Remesas to get the real column name, its TipoCampo and any extra join and where
    ''' text. The join and where text are appended to SQLTablas and SQLWhere. The value condition is
    ''' built in SQLLimpio and appended to SQLWhere2.
    ''' </summary>
    Private Sub CampoBusqueda(ByVal indice As Integer)
        Dim NombreCampoReal As String

        Dim sqlconsulta As String
        Dim SQLLimpio As String = ""
        Dim dtLECTURA As New DataTable

        Try

            Select Case indice
                Case 0
                    ' Single quotes in the label are doubled so the text stays one well-formed SQL
                    ' string literal.
                    sqlconsulta = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda0.Text, "'", "''") & "'"
                Case 1
                    sqlconsulta = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda1.Text, "'", "''") & "'"
                Case 2
                    sqlconsulta = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda2.Text, "'", "''") & "'"
                Case 3
                    sqlconsulta = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda3.Text, "'", "''") & "'"
                Case 4
                    sqlconsulta = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda4.Text, "'", "''") & "'"
                Case 5
                    sqlconsulta = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda5.Text, "'", "''") & "'"
            End Select

            ' SqlCommand.ExecuteReader needs an open connection, so variables.cn must already be
            ' open when a search runs.
            Dim sqladaptador As New SqlClient.SqlCommand(sqlconsulta, variables.cn)

            dtLECTURA = New DataTable
            dtLECTURA.Load(sqladaptador.ExecuteReader)

            dtLECTURA.TableName = "TABLALECTURA"
            Dim drFILA As DataRow

            Dim Campo, Cadena, MinimoFecha, MaximoFecha, re, re2 As String



            ' If no row matches the label, SQLLimpio stays empty and the criterion adds nothing.
            ' If several rows match, every row's Tablas and Where text is appended, but SQLLimpio
            ' is overwritten each time, so only the last row's condition reaches SQLWhere2.
            For Each drFILA In dtLECTURA.Rows
                NombreCampoReal = drFILA("NombreCampoReal")


                If Not IsDBNull(drFILA("Tablas")) Then
                    If drFILA("tablas") <> "" Then
                        Dim Pos As Integer

                        ' InStr acts as a duplicate check: join text already present anywhere in
                        ' SQLTablas is not added again. The matching Where text is still appended
                        ' every time, so two boxes on fields of the same table add the join once
                        ' and its where text twice.
                        Pos = InStr(SQLTablas, drFILA("Tablas"))
                        If Pos = 0 Then

                            SQLTablas = SQLTablas & drFILA("Tablas")

                        End If


                        SQLWhere = SQLWhere & drFILA("Where")

                    End If
                Else
                    SQLTablas = SQLTablas & ""
                    SQLWhere = SQLWhere & ""
                End If

                Select Case indice
                    Case 0
                        Cadena = txt_busqueda0.Text
                        Campo = cbo_busqueda0.Text

                    Case 1
                        Cadena = txt_busqueda1.Text
                        Campo = cbo_busqueda1.Text

                    Case 2
                        Cadena = txt_busqueda2.Text
                        Campo = cbo_busqueda2.Text

                    Case 3
                        Cadena = txt_busqueda3.Text
                        Campo = cbo_busqueda3.Text

                    Case 4
                        Cadena = txt_busqueda4.Text
                        Campo = cbo_busqueda4.Text

                    Case 5
                        Cadena = txt_busqueda5.Text
                        Campo = cbo_busqueda5.Text

                End Select


                ' These four spellings of NULL/NULO become IS NULL for any field type. The check
                ' comes before the TipoCampo dispatch, so it also applies to numbers, dates and
                ' booleans.
                If Cadena = "NULL" Or Cadena = "NULO" Or Cadena = "null" Or Cadena = "nulo" Then
                    SQLLimpio = " and " & NombreCampoReal & " IS NULL"
                Else
                    Select Case drFILA("TipoCampo")

                        Case "Texto"
                            ' VACIO (uppercase only) also maps to IS NULL, and LLENO (uppercase
                            ' only) means not empty. Any other text becomes a substring match; for
                            ' example, ana becomes like '%ana%'.
                            If Cadena = "NULO" Or Cadena = "VACIO" Then
                                SQLLimpio = " and " & NombreCampoReal & " IS NULL"
                            ElseIf Cadena = "LLENO" Then
                                SQLLimpio = " and " & NombreCampoReal & "<>''"
                            Else
                                SQLLimpio = " and " & NombreCampoReal & " like '%" & Replace(Cadena, "'", "''") & "%'"
                            End If
                        ' The box value is the lower bound, and a prompt asks for the upper bound,
                        ' pre-filled with the same value. Typing "10,5" and accepting the default
                        ' gives >=10.5 AND <=10.5, which is an exact match. Cancelling returns "",
                        ' which is not numeric, so only the lower bound is kept.
                        Case "Numerico"
                            ' The converted value is placed in the SQL without quotes. Non-numeric
                            ' text comes back as "0", so a box containing "abc" filters on >=0.
                            re = CambiarComaxPunto(Cadena)
                            SQLLimpio = " and " & NombreCampoReal & ">=" & re
                            re2 = InputBox(Campo & " intervalo máximo:", "Selección del intervalo", Cadena)

                            If IsNumeric(re2) Then
                                re2 = CambiarComaxPunto(re2)
                                SQLLimpio = SQLLimpio & " AND " & NombreCampoReal & "<=" & re2
                            End If
                        ' An exact equality with no prompt, using the same comma-to-dot
                        ' conversion.
                        Case "NumericoSimple"

                            re = CambiarComaxPunto(Cadena)
                            SQLLimpio = " and " & NombreCampoReal & "=" & re

                        ' The box text is the lower bound, placed in the SQL as a quoted string
                        ' literal. A prompt asks for the upper bound and is pre-filled with the
                        ' server date. Clearing it or cancelling leaves only the lower bound.
                        Case "Fecha"

                            MinimoFecha = Cadena

                            If MinimoFecha <> "" Then
                                SQLLimpio = " and " & NombreCampoReal & ">='" & Replace(MinimoFecha, "'", "''") & "'"
                            End If
                            MaximoFecha = InputBox(Campo & " intervalo máximo:", "Selección del intervalo", variables.G_FechaServidor_S)


                            If MaximoFecha <> "" Then
                                SQLLimpio = SQLLimpio & " and " & NombreCampoReal & "<='" & Replace(MaximoFecha, "'", "''") & "'"
                            End If
                        ' Only the listed spellings of yes or true give = 1; any other text,
                        ' including "no" or a typo, gives = 0.
                        Case "Booleano"
                            If Cadena = "s" Or Cadena = "S" Or Cadena = "SI" Or Cadena = "SÍ" _
                            Or Cadena = "Si" Or Cadena = "si" Or Cadena = "Sí" Or Cadena = "true" _
                            Or Cadena = "True" Or Cadena = "Verdadero" Then
                                SQLLimpio = " and " & NombreCampoReal & " = 1"
                            Else
                                SQLLimpio = " and " & NombreCampoReal & " = 0"
                            End If
                    End Select
                End If
            Next

            ' Appended once, after the loop, so each call adds at most one value condition.
            SQLWhere2 = SQLWhere2 + SQLLimpio

            dtLECTURA = Nothing
            sqladaptador = Nothing

        Catch ex As Exception
            Dim Mensaje As String
            Mensaje = "Incidencia: " & Err.Number & " " & Err.Description
            MsgBox(Mensaje, MsgBoxStyle.Critical, "GESCOAAT")
            funcionesGenerales.AlmacenarERROR("Incidencia-86", Mensaje, "FALLO FUNCION BUSQUEDA EN econCobros", False)
            ' Rethrowing sends the failure to BuscarRegistros's handler, which stops the search
            ' before the grid is filled.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Converts comma-decimal input to dot-decimal text for the SQL. The integer part comes from
    ''' Fix on the whole string, which relies on a comma-decimal culture, and the decimals are the
    ''' text after the first comma. Worked example: "12,75" becomes 12 and ".75", giving "12.75".
    ''' Under that culture, "1.234,5" gives 1234 and ".5", so thousands points are dropped.
    ''' </summary>
    Function CambiarComaxPunto(ByVal nOriginal As String) As String

        Dim vComa As Integer
        Dim decimales As String = ""
        Dim CifraDefinitiva As String

        If IsNumeric(nOriginal) Then
            Dim CifraEntera As Long
            CifraEntera = Fix(nOriginal)
            ' Only the first comma is looked for, and everything after it is copied as the
            ' decimals.
            vComa = InStr(nOriginal, ",")
            If vComa > 0 Then
                decimales = Mid(nOriginal, vComa + 1, Len(nOriginal) - vComa)
                decimales = "." & decimales


            End If
            CifraDefinitiva = CifraEntera & decimales
            ' Restores the minus sign lost when the integer part is zero. For example, "-0,5"
            ' gives 0 and ".5", which would be "0.5", so the code prefixes "-" to give "-0.5".
            If CifraEntera = 0 And Trim(nOriginal).StartsWith("-") Then CifraDefinitiva = "-" & CifraDefinitiva
        Else
            ' Any text that IsNumeric rejects becomes "0", so the caller always receives something
            ' numeric to place in the SQL.
            CifraDefinitiva = 0
        End If

        Return (CifraDefinitiva)
    End Function

End Class
