Imports System.Data.SqlClient

''' <summary>
''' Search form over the Remesas table with six search slots, each a field combo (cbo_busquedaN)
''' paired with a value box (txt_busquedaN). BuscarRegistros resets the shared SQL fragments, calls
''' CampoBusqueda once for each filled slot, and passes the fragments to
''' rellenar_flexgrid_Busquedas, which runs the query and fills DGridRemesas.
''' </summary>
Public Class econ_Cobros
  ''' <summary>
  ''' Extra FROM text collected from the Tablas column of Aux_Busqueda_Remesas, added only when not
  ''' already present.
  ''' </summary>
  Dim SQLTablas As String
  ''' <summary>
  ''' Text collected from the Where column of Aux_Busqueda_Remesas for each field used; it goes
  ''' straight after the base WHERE clause.
  ''' </summary>
  Dim SQLWhere As String
  ''' <summary>
  ''' Filter conditions built from the value boxes, each beginning with " and"; if it stays empty
  ''' the search falls back to a default query.
  ''' </summary>
  Dim SQLWhere2 As String

  Private Sub econ_Cobros_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Me.Dispose()
  End Sub

  Private Sub econ_Cobros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' The same field list goes into all six combos, and each combo's starting text is the label
    ' whose ORDEN equals the combo's index, from 0 to 5.
    Dim SQLCombo As String = "Select NombreCampoRetocado from Aux_Busqueda_Remesas ORDER BY NombreCampoRetocado"
    RellenarCombo(SQLCombo, cbo_busqueda0, "cn")
    cbo_busqueda0.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=0", "cn")
    RellenarCombo(SQLCombo, cbo_busqueda1, "cn")
    cbo_busqueda1.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=1", "cn")
    RellenarCombo(SQLCombo, cbo_busqueda2, "cn")
    cbo_busqueda2.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=2", "cn")
    RellenarCombo(SQLCombo, cbo_busqueda3, "cn")
    cbo_busqueda3.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=3", "cn")
    RellenarCombo(SQLCombo, cbo_busqueda4, "cn")
    cbo_busqueda4.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=4", "cn")
    RellenarCombo(SQLCombo, cbo_busqueda5, "cn")
    cbo_busqueda5.Text = LanzarSQL_String("Select NombreCampoRetocado from Aux_Busqueda_Remesas WHERE ORDEN=5", "cn")
  End Sub

  Private Sub CmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBuscar.Click
    BuscarRegistros()
  End Sub

  ''' <summary>
  ''' Builds the query as vSQL + SQLTablas + vSQL3 + SQLWhere + SQLWhere2 + vSQL4, in that order,
  ''' because rellenar_flexgrid_Busquedas joins its six arguments exactly as given.
  ''' </summary>
  Sub BuscarRegistros()
    Dim Errores As String
    Try
      Me.Cursor = Cursors.WaitCursor
      LimpiarGrid()

      ' The three fields must be cleared first because CampoBusqueda only appends to them, so text
      ' from the previous search would otherwise carry over.
      SQLTablas = ""
      SQLWhere = ""
      SQLWhere2 = ""

      Dim vSQL As String
      Dim vSQL3 As String
      Dim vSQL4 As String
      Dim vSQL6 As String
      Dim Campos_Tabla_Remesa As String = " remesas.*"
      If BuscarSoloPendientes.Checked = True Then
        vSQL = "Select " & Campos_Tabla_Remesa & " from Remesas"
        vSQL3 = " WHERE RPendiente='True' "
        vSQL6 = "Select * from Remesas WHERE RPendiente='True'"
      Else
        vSQL = "Select " & Campos_Tabla_Remesa & " from Remesas"
        ' In this branch the fallback query keeps only rows created from 1 January of the year of
        ' G_FechaServidor_S up to G_FechaServidor_S itself.
        vSQL6 = "Select" & Campos_Tabla_Remesa & " from Remesas WHERE 1=1 and RFechaCreacion between '01/01/" & Format(G_FechaServidor_S, "yyyy") & "' and '" & G_FechaServidor_S & "'"
      End If
      ' Filled boxes add their conditions in index order 0 to 5; an empty box adds nothing.
      If txt_busqueda0.Text <> "" Then CampoBusqueda(0)
      If txt_busqueda1.Text <> "" Then CampoBusqueda(1)
      If txt_busqueda2.Text <> "" Then CampoBusqueda(2)
      If txt_busqueda3.Text <> "" Then CampoBusqueda(3)
      If txt_busqueda4.Text <> "" Then CampoBusqueda(4)
      If txt_busqueda5.Text <> "" Then CampoBusqueda(5)
      If BuscarSoloPendientes.Checked = False Then
        ' The always-true "1=1" lets every later fragment start with " and", whether or not any
        ' join text comes before it.
        vSQL3 = " Where 1=1 "
      End If
      vSQL4 = " order by Rclave desc"
      ' With no filter built, the query becomes vSQL6 alone, so any table or join text already
      ' collected is dropped along with the "order by".
      If SQLWhere2 = "" Then
        vSQL = vSQL6
        SQLTablas = ""
        vSQL3 = ""
        SQLWhere = ""
        SQLWhere2 = ""
        vSQL4 = ""
      End If
      rellenar_flexgrid_Busquedas(vSQL, SQLTablas, vSQL3, SQLWhere, SQLWhere2, vSQL4)
      DGridRemesas.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
      Me.Cursor = Cursors.Default
    Catch ex As Exception
      ' The message is shown to the user and also logged; the cursor is reset after the Try block
      ' so it is restored on this path too.
      Errores = "Incidencia: " & Err.Number & " " & Err.Description
      MsgBox(Errores, MsgBoxStyle.Critical, "GESCOAAT")
      AlmacenarERROR("Incidencia-85", Errores, "FALLO FUNCION BUSQUEDA EN econCobros", False)
    End Try
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub LimpiarGrid()
    DGridRemesas.Rows.Clear()
    DGridRemesas.DataSource = Nothing
  End Sub

  ''' <summary>
  ''' Looks up the definition of the label chosen in slot indice and merges its table and join text
  ''' into SQLTablas and SQLWhere. It then turns the slot's value into a condition based on
  ''' TipoCampo and appends it to SQLWhere2. The shared connection cn must already be open for
  ''' ExecuteReader.
  ''' </summary>
  Private Sub CampoBusqueda(ByVal indice As Integer)
    Dim nPosicion As Integer
    Dim nWhere As String
    Dim vWhere As String = ""
    Dim vTipoBusq As String
    Dim vBusqueda As String
    Dim vTabla As New DataTable
    Dim vFecha As String
    Dim vFecha2 As String
    Dim Errores As String
    Dim SQLComplTipo As String

    Try
      Select Case indice
        Case 0
          ' Apostrophes in the label are doubled so the literal stays valid and still matches the
          ' stored label.
          SQLComplTipo = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda0.Text, "'", "''") & "'"
        Case 1
          SQLComplTipo = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda1.Text, "'", "''") & "'"
        Case 2
          SQLComplTipo = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda2.Text, "'", "''") & "'"
        Case 3
          SQLComplTipo = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda3.Text, "'", "''") & "'"
        Case 4
          SQLComplTipo = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda4.Text, "'", "''") & "'"
        Case 5
          SQLComplTipo = "Select * from Aux_busqueda_Remesas where NombreCampoRetocado='" & Replace(cbo_busqueda5.Text, "'", "''") & "'"
      End Select

      Dim cmd1 As New SqlCommand(SQLComplTipo, cn)
      vTabla = New DataTable
      vTabla.Load(cmd1.ExecuteReader())
      vTabla.TableName = "TABLALECTURA"

      ' vWhere is replaced on each pass, so if several definition rows match, only the condition
      ' from the last one reaches SQLWhere2.
      For Each row As DataRow In vTabla.Rows
        nWhere = row.Item("NombreCampoReal")
        If Not IsDBNull(row.Item("Tablas")) Then
          If row.Item("tablas") <> "" Then
            ' InStr stops the same table text from being added twice when two slots use fields of
            ' the same table.
            nPosicion = InStr(SQLTablas, row.Item("Tablas"))
            If nPosicion = 0 Then SQLTablas = SQLTablas & row.Item("Tablas")
            SQLWhere = SQLWhere & row.Item("Where")
          End If
        Else
          SQLTablas = SQLTablas & ""
          SQLWhere = SQLWhere & ""
        End If


        Select Case indice
          Case 0
            vBusqueda = txt_busqueda0.Text
            vTipoBusq = cbo_busqueda0.Text
          Case 1
            vBusqueda = txt_busqueda1.Text
            vTipoBusq = cbo_busqueda1.Text
          Case 2
            vBusqueda = txt_busqueda2.Text
            vTipoBusq = cbo_busqueda2.Text
          Case 3
            vBusqueda = txt_busqueda3.Text
            vTipoBusq = cbo_busqueda3.Text
          Case 4
            vBusqueda = txt_busqueda4.Text
            vTipoBusq = cbo_busqueda4.Text
          Case 5
            vBusqueda = txt_busqueda5.Text
            vTipoBusq = cbo_busqueda5.Text
        End Select
        ' Any of these four spellings gives an IS NULL test, whatever the field type.
        If vBusqueda = "NULL" Or vBusqueda = "NULO" Or vBusqueda = "null" Or vBusqueda = "nulo" Then
          vWhere = " and " & nWhere & " IS NULL"
        Else
          Select Case row.Item("TipoCampo")
            Case "Texto"
              ' For text, VACIO means IS NULL and LLENO means not empty; any other value is a
              ' contains match, so "ab" becomes like '%ab%'.
              If vBusqueda = "NULO" Or vBusqueda = "VACIO" Then
                vWhere = " and " & nWhere & " IS NULL"
              Else
                If vBusqueda = "LLENO" Then
                  vWhere = " and " & nWhere & "<>''"
                Else
                  vWhere = " and " & nWhere & " like '%" & Replace(vBusqueda, "'", "''") & "%'"
                End If
              End If

            ' The box value is the lower bound, and the InputBox asks for an upper bound prefilled
            ' with that same value. Typing "10,5" and accepting the default gives ">=10.5 AND
            ' <=10.5". Cancelling returns "", which is not numeric, so only the lower bound is
            ' kept.
            Case "Numerico"
              Dim nValor As String
              Dim nValor1 As String

              nValor = CambiarComaxPunto(vBusqueda)

              vWhere = " and " & nWhere & ">=" & nValor
              nValor = InputBox(vTipoBusq & " intervalo máximo:", "Selección del intervalo", vBusqueda)
              If IsNumeric(nValor) Then
                nValor1 = CambiarComaxPunto(nValor)
                vWhere = vWhere & " AND " & nWhere & "<=" & nValor1
              End If
            Case "NumericoSimple"
              Dim nValor As String
              nValor = CambiarComaxPunto(vBusqueda)
              vWhere = " and " & nWhere & "=" & nValor

            ' The box value is quoted as the lower date bound. The InputBox proposes
            ' G_FechaServidor_S as the upper bound, and clearing it or cancelling leaves the range
            ' open-ended.
            Case "Fecha"
              vFecha = vBusqueda
              If vFecha <> "" Then
                vWhere = " and " & nWhere & ">='" & Replace(vFecha, "'", "''") & "'"
              End If
              vFecha2 = InputBox(vTipoBusq & " intervalo máximo:", "Selección del intervalo", G_FechaServidor_S)
              If vFecha2 <> "" Then vWhere = vWhere & " and " & nWhere & "<='" & Replace(vFecha2, "'", "''") & "'"

            Case "Booleano"
              ' Only these exact spellings count as yes and give "= 1"; anything else, including a
              ' typo, filters for "= 0".
              If vBusqueda = "s" Or vBusqueda = "S" Or vBusqueda = "SI" Or vBusqueda = "SÍ" Or vBusqueda = "Si" Or vBusqueda = "si" Or vBusqueda = "Sí" Or vBusqueda = "true" Or vBusqueda = "True" Or vBusqueda = "Verdadero" Then
                vWhere = " and " & nWhere & " = 1"
              Else
                vWhere = " and " & nWhere & " = 0"
              End If

          End Select
        End If
      Next

      ' If no definition row matched the label, vWhere is still "" and the slot adds nothing,
      ' which can leave SQLWhere2 empty and trigger the fallback in BuscarRegistros.
      SQLWhere2 = SQLWhere2 & vWhere
      vTabla = Nothing
      cmd1 = Nothing
    Catch ex As Exception
      Errores = "Incidencia: " & Err.Number & " " & Err.Description
      MsgBox(Errores, MsgBoxStyle.Critical, "GESCOAAT")
      AlmacenarERROR("Incidencia-86", Errores, "FALLO FUNCION BUSQUEDA EN econCobros", False)
    End Try
  End Sub

  ''' <summary>
  ''' Rewrites a comma-decimal string with a dot for SQL. Fix gives the integer part, and the digits
  ''' after the first comma are appended after a dot. "12,75" becomes 12 &amp; ".75" = "12.75".
  ''' Input that is not numeric gives "0".
  ''' </summary>
  Public Function CambiarComaxPunto(ByVal nOriginal As String) As String
    Dim nValor As String
    Dim nValor1 As String = ""
    Dim nPosicion As Integer
    If IsNumeric(nOriginal) Then

      Dim pepe As Long = Fix(nOriginal)
      nPosicion = InStr(nOriginal, ",")
      If nPosicion > 0 Then
        nValor1 = Mid(nOriginal, nPosicion + 1, Len(nOriginal) - nPosicion)
        nValor1 = "." & nValor1
      End If
      nValor = CStr(pepe) & nValor1
      ' Restores the minus sign that CStr(0) cannot carry, so "-0,5" becomes "-0.5" rather than
      ' "0.5".
      If pepe = 0 AndAlso Trim(nOriginal).StartsWith("-") Then nValor = "-" & nValor
    Else
      nValor = 0
    End If
    CambiarComaxPunto = nValor
  End Function


  ''' <summary>
  ''' Clears the grid, refills the FormaPago list and the Banco list from the bancos table, runs the
  ''' joined query, and adds one grid row for each Remesas row, with the code and name taken from
  ''' either Clientes or Colegiados.
  ''' </summary>
  Private Sub rellenar_flexgrid_Busquedas(ByVal vSQL1 As String, ByVal VSQL2 As String, ByVal vSQL3 As String, ByVal vSQL4 As String, ByVal vSQL5 As String, ByVal vSQL6 As String)
    Dim vSQLaux As String = ""
    Dim vTabla As New DataTable
    Dim vTablaaux As New DataTable
    Dim cmd3 As SqlCommand
    Dim cmd4 As SqlCommand
    Dim vColegiado As String = ""
    Dim vNombreColegiado As String = ""
    Dim vFormaPago As String = ""
    Dim vFechaPago As String = ""
    Dim vImporte As String = ""
    Dim vCCTransferencia As String = ""
    Dim vPagado As Boolean = False
    Dim vBanco As String = ""
    Dim NumCobros As Integer = 0
    Dim Errores As String

    Try

      DGridRemesas.Rows.Clear()
      FormaPago.Items.Clear()
      FormaPago.Items.Add("Cargo Cuenta Bancaria")
      FormaPago.Items.Add("Transferencia")
      FormaPago.Items.Add("Paypal")
      FormaPago.Items.Add("TPV Virtual")
      FormaPago.Items.Add("TPV Físico")
      FormaPago.Items.Add("Caja")
      FormaPago.Items.Add("Talón")
      FormaPago.Items.Add("Cheque")
      FormaPago.Items.Add("Saldo Histórico")
      FormaPago.Items.Add("Bono Visado")
      FormaPago.Items.Add("Pendiente")

      Banco.Items.Clear()
      ' The first Banco entry is blank so a row with no bank can still show a valid choice.
      Banco.Items.Add("")
      'rellenado del combo banco
      Dim cmdBanco As New SqlCommand("Select gbbanco from bancos" & " order by gbbanco", cn)
      vTablaaux = New DataTable
      ' A failure while loading banks is only logged, and the search continues with whatever banks
      ' were added.
      Try
        vTablaaux.Load(cmdBanco.ExecuteReader())
        For Each row As DataRow In vTablaaux.Rows
          If Not IsDBNull(row.Item("gbbanco")) Then Banco.Items.Add(row.Item("gbbanco"))
        Next
        vTablaaux = Nothing
        cmdBanco = Nothing
      Catch ex As Exception
        AlmacenarERROR("Incidencia-M1", ex.Message, "econ_Cobros_ComboBancos", False)
      End Try
      'fin del relleno del combo banco

      cmd3 = New SqlCommand(vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, cn)
      vTabla.Load(cmd3.ExecuteReader())
      vTabla.TableName = "TABLALECTURA"
      NumCobros = vTabla.Rows.Count
      ' A non-null, non-zero Rcliente selects the Clientes lookup; otherwise ROrigen is matched in
      ' Colegiados. Both queries alias the code as COD so the same grid column is filled either
      ' way.
      For Each row As DataRow In vTabla.Rows
        If Not IsDBNull(row.Item("Rcliente")) Then
          If row.Item("Rcliente") <> 0 Then
            vSQLaux = "Select CCliente as COD, nombre from Clientes where CCliente='" & row.Item("Rcliente") & "'"
          Else
            vSQLaux = "Select CColegiadoOficial as COD, nombre from Colegiados where CColegiado='" & row.Item("ROrigen") & "'"
          End If
        Else
          vSQLaux = "Select CColegiadoOficial as COD, nombre from Colegiados where CColegiado='" & row.Item("ROrigen") & "'"
        End If
        cmd4 = New SqlCommand(vSQLaux, cn)
        vTablaaux = New DataTable
        vTablaaux.Load(cmd4.ExecuteReader())
        vTablaaux.TableName = "TABLALECTURAAUX"
        ' If the lookup returns several rows, the last one wins; if it returns none, code and name
        ' stay blank.
        For Each rowaux As DataRow In vTablaaux.Rows
          vColegiado = rowaux.Item("COD")
          vNombreColegiado = rowaux.Item("Nombre")
        Next
        vTablaaux = Nothing
        cmd4 = Nothing
        If Not IsDBNull(row.Item("Rformapago")) Then vFormaPago = row.Item("Rformapago")
        If Not IsDBNull(row.Item("RImporte")) Then vImporte = row.Item("RImporte")
        If Not IsDBNull(row.Item("RPagado")) Then vPagado = row.Item("RPagado")
        ' The payment date is shown as dd/MM/yyyy text rather than as a date value.
        If Not IsDBNull(row.Item("Rfechapago")) Then vFechaPago = Format(row.Item("Rfechapago"), "dd/MM/yyyy")
        If Not IsDBNull(row.Item("Rbanco")) Then vBanco = row.Item("Rbanco")
        If Not IsDBNull(row.Item("Rcctransferencia")) Then vCCTransferencia = row.Item("Rcctransferencia")
        ' The order of these eight values must match the order of the grid's columns.
        DGridRemesas.Rows.Add(vColegiado, vNombreColegiado, vFormaPago, vBanco, vCCTransferencia, vImporte, vPagado, vFechaPago)
        ' Resetting after each row stops a null column from showing the previous row's value.
        vColegiado = ""
        vNombreColegiado = ""
        vFormaPago = ""
        vBanco = ""
        vCCTransferencia = ""
        vImporte = ""
        vPagado = False
        vFechaPago = ""
      Next
      lbl_Resultados.Visible = True
      ' The count is the number of rows returned by the main query, not the number of lookups that
      ' succeeded.
      lbl_Resultados.Text = "Total Resultados: " & CStr(NumCobros)
    Catch ex As Exception
      Errores = "Incidencia: " & Err.Number & " " & Err.Description
      MsgBox(Errores, MsgBoxStyle.Critical, "GESCOAAT")
      AlmacenarERROR("Incidencia-87", Errores, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
      ' The full query text is logged as a second entry so a failing statement can be seen.
      AlmacenarERROR("Incidencia-87-BIS", vSQL1 & VSQL2 & vSQL3 & vSQL4 & vSQL5 & vSQL6, "FALLO FUNCION BUSQUEDA EN fbusquedas2", False)
    End Try
    vTabla = Nothing
    cmd3 = Nothing
  End Sub


#Region "PARA forzar entrada en combo"
  ''' <summary>
  ''' Setting DropDown on grid combo cells lets the user type a value that is not in the item list.
  ''' </summary>
  Private Sub DGridRemesas_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DGridRemesas.EditingControlShowing
    Dim Combo As ComboBox

    'Referenced the ComboBox Cell.
    If TypeOf e.Control Is ComboBox Then
      Combo = TryCast(e.Control, ComboBox)

      'Set the DropDown Style of the ComboBox.
      Combo.DropDownStyle = ComboBoxStyle.DropDown
    End If
  End Sub

  ''' <summary>
  ''' Pressing Enter in any of the six boxes runs the search, and Handled stops the key from
  ''' reaching the box.
  ''' </summary>
  Private Sub txt_busqueda0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda0.KeyPress
    If e.KeyChar = Chr(13) Then
      BuscarRegistros()
      e.Handled = True
    End If
  End Sub

  Private Sub txt_busqueda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda1.KeyPress
    If e.KeyChar = Chr(13) Then
      BuscarRegistros()
      e.Handled = True
    End If
  End Sub

  Private Sub txt_busqueda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda2.KeyPress
    If e.KeyChar = Chr(13) Then
      BuscarRegistros()
      e.Handled = True
    End If
  End Sub

  Private Sub txt_busqueda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda3.KeyPress
    If e.KeyChar = Chr(13) Then
      BuscarRegistros()
      e.Handled = True
    End If
  End Sub

  Private Sub txt_busqueda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda4.KeyPress
    If e.KeyChar = Chr(13) Then
      BuscarRegistros()
      e.Handled = True
    End If
  End Sub

  Private Sub txt_busqueda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_busqueda5.KeyPress
    If e.KeyChar = Chr(13) Then
      BuscarRegistros()
      e.Handled = True
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Numbers pending COBRO remesas separately for the two RCuentaSalida values and shows both
  ''' results. The second call reads the maximum after the first has saved: with a maximum of 40,
  ''' the first group gets 41 and the second 42, but if the first group had no rows, the second also
  ''' gets 41.
  ''' </summary>
  Private Sub COBROSToolStripMenuItem_Click(sender As Object, e As EventArgs)
    Dim Datos As String
    Dim Datos1 As String = "BELLAREX: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave,RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO1'")
    Dim Datos2 As String = "AGENCIA: " & Cambia_Numero_remesa_de_COBROS("SELECT rclave, RNUMREMESA,RPENDIENTE FROM REMESAS WHERE RFECHACREACION<='" & G_FechaServidor_S & "' AND RtipoOrigen='COBRO' AND RNUMREMESA=0 AND RCuentaSalida='COLEGIO2'")

    Datos = Datos1 & vbCrLf & vbCrLf & Datos2
    MsgBox(Datos, MsgBoxStyle.Information)
  End Sub

  ''' <summary>
  ''' Gives every row returned by vsql the next remesa number, writes the rows back, and returns a
  ''' message with the number and the row count, or the error text.
  ''' </summary>
  Private Function Cambia_Numero_remesa_de_COBROS(ByVal vsql As String) As String
    Dim Datos As String

    Datos = "Remesa Generada correctamente, Nº "
    Dim Contador As Long = 0
    Dim cmbCounter As SqlCommandBuilder
    Dim adapter As SqlDataAdapter
    Dim dsMovimientos As DataSet
    Dim Remesa As Long

    Try
      ' A negative maximum is used as it is, without the increment.
      Remesa = LanzarSQL_Long("Select max(RNumRemesa) from remesas", "cn")
      If Remesa >= 0 Then
        Remesa = Remesa + 1
      End If
      dsMovimientos = New DataSet

      adapter = New SqlDataAdapter(vsql, cn)
      adapter.Fill(dsMovimientos, "TABLA")
      cmbCounter = New SqlCommandBuilder(adapter)
      adapter.UpdateCommand = cmbCounter.GetUpdateCommand
      For Each row As DataRow In dsMovimientos.Tables("TABLA").Rows()
        row("RNUMREMESA") = Remesa
        row("Rpendiente") = 1
        Contador = Contador + 1

      Next
      ' A single Update writes every changed row; if it throws, the catch returns the error text
      ' instead of a count.
      adapter.Update(dsMovimientos, "TABLA")

    Catch ex As Exception
      AlmacenarERROR("Incidencia-C3", ex.Message, "econ_COBROS", False)
      Datos = "Incidencia-C3 al generar Remesa: "
      Return (Datos & ex.Message)
    End Try


    ' A count of zero means vsql matched no rows, and the "none pending" message is returned even
    ' though nothing was changed.
    If Contador > 0 Then
      Return (Datos & " (" & Remesa & ")" & vbCrLf & "Cobros procesados " & Contador)

    Else
      Return (" Ningún COBRO pendiente")
    End If
  End Function
End Class
