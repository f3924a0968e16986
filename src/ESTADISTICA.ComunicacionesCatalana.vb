' Two handlers keep each group of three check boxes (CheckBox1/2/3 and CheckBox1_1/2_2/3_3)
' consistent, so the third box acts as an opposite of the first two and at least one box in the
' group stays checked. Button4 reads a value from txtCat_Fecha1 and builds a parameterised query
' over DORTENO_REGISTROS. It copies the estadistica_catalana.xls template, opens it in Excel
' through late-bound COM and writes a title plus one sheet row per result. It then saves the
' workbook and leaves Excel visible. Button1_1 only delegates to
' Resumen_Tipo_Intervencion_Y_Tipo_Obra.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class ESTADISTICA
    Inherits System.Windows.Forms.Form

    '********** SECCION CATALAN
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged, CheckBox1.CheckedChanged, CheckBox2.CheckedChanged
        Dim block As CheckBox
        block = sender

        ' Setting Checked on another box inside this handler raises this same handler again for
        ' that box. The cascade ends because each nested call finds the states already consistent.
        Select Case block.Name
            Case "CheckBox1"


                If CheckBox1.Checked = True Then
                    CheckBox3.Checked = False
                End If
                ' Unchecking the last of boxes 1 and 2 re-checks box 3, so the group is never left
                ' empty.
                If CheckBox1.Checked = False And CheckBox2.Checked = False Then
                    CheckBox3.Checked = True
                End If

            Case "CheckBox2"

                If CheckBox2.Checked = True Then
                    CheckBox3.Checked = False
                End If

                If CheckBox2.Checked = False And CheckBox1.Checked = False Then
                    CheckBox3.Checked = True
                End If

            Case "CheckBox3"
                If CheckBox3.Checked = True Then
                    CheckBox1.Checked = False
                    CheckBox2.Checked = False
                End If

                ' Unchecking box 3 while 1 and 2 are both off checks both of them. The nested
                ' calls for those boxes then keep box 3 off.
                If CheckBox3.Checked = False And CheckBox1.Checked = False And CheckBox2.Checked = False Then
                    CheckBox1.Checked = True
                    CheckBox2.Checked = True
                End If

        End Select
    End Sub

    '********** SECCION VALENCIAN / CASTELLAN
    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3_3.CheckedChanged, CheckBox1_1.CheckedChanged, CheckBox2_2.CheckedChanged
        ' Same rules as the Catalan group, applied to the Valencian/Castilian boxes.
        Dim block As CheckBox
        block = sender

        Select Case block.Name
            Case "CheckBox1_1"


                If CheckBox1_1.Checked = True Then
                    CheckBox3_3.Checked = False
                End If
                If CheckBox1_1.Checked = False And CheckBox2_2.Checked = False Then
                    CheckBox3_3.Checked = True
                End If

            Case "CheckBox2_2"

                If CheckBox2_2.Checked = True Then
                    CheckBox3_3.Checked = False
                End If

                If CheckBox2_2.Checked = False And CheckBox1_1.Checked = False Then
                    CheckBox3_3.Checked = True
                End If

            Case "CheckBox3_3"
                If CheckBox3_3.Checked = True Then
                    CheckBox1_1.Checked = False
                    CheckBox2_2.Checked = False
                End If

                If CheckBox3_3.Checked = False And CheckBox1_1.Checked = False And CheckBox2_2.Checked = False Then
                    CheckBox1_1.Checked = True
                    CheckBox2_2.Checked = True
                End If

        End Select
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


        Dim _fecha_desde As String
        Dim _CAMPOS As String
        Dim _FILTROS As String
        Dim _FILTROS_2 As String
        Dim _GROUP_BY As String
        Dim _ORDER_BY As String

        Dim _SQL As String
        Dim comando As New SqlCommand

        Dim dt As New DataTable
        Dim validar As Boolean
        Dim h As Object = Nothing


        Dim ultimo_id As Long
        ' Data rows start at sheet row 5, below the title in A1.
        ultimo_id = 5

        validar = True


        Try

            '---- FECHA DESDE-------'
            If IsNumeric(txtCat_Fecha1.Text) = True Then
                _fecha_desde = txtCat_Fecha1.Text
            Else
                validar = False
                MsgBox("Fecha Fin no es correcta")
            End If


            _CAMPOS = "SELECT DATA_FITXER,CodExpediente,DNI,COLE_NOM,COLE_PAR,OBR_PEM FROM [DORTENO_REGISTROS] "

            ' Grouping on every selected column collapses identical rows into one.
            _GROUP_BY = " GROUP BY  DATA_FITXER,CodExpediente,DNI,COLE_NOM,COLE_PAR,OBR_PEM"
            _ORDER_BY = " ORDER BY  DATA_FITXER ASC, CODEXPEDIENTE ASC"


            If validar = True Then

                ' The leading wildcard matches DATA_FITXER values that end with the entered text.
                ' For example, entering 05 matches any value ending in 05.
                _FILTROS = " WHERE DATA_FITXER LIKE '%' + @fecha_desde  "

                _SQL = _CAMPOS & _FILTROS & _FILTROS_2 & _GROUP_BY & _ORDER_BY


                Dim _PathFinal As String
                _PathFinal = funcionesGenerales.CopiaPlantilla(G_PathReportsNET & "estadistica_catalana.xls", "xls")

                ' If the template copy is not found, the export silently does nothing.
                If System.IO.File.Exists(_PathFinal) Then


                    Dim s As Object
                    Dim wb As Object

                    h = CreateObject("Excel.Application")

                    wb = h.Workbooks.open(_PathFinal)

                    s = h.Worksheets("ESTADISTICA")


                    s.Range("A1").VALUE = "ESTADÍSTICAS CATALANA " & _fecha_desde

                    comando = New SqlCommand(_SQL, cn)
                    comando.Parameters.AddWithValue("@fecha_desde", _fecha_desde)
                    ' All result rows are loaded into memory before anything is written to the
                    ' sheet.
                    dt.Load(comando.ExecuteReader)


                    ' Each record fills columns A–F of the current row. For example, the third
                    ' record lands on row 7.
                    For Each columna As DataRow In dt.Rows
                        s.Range("A" & ultimo_id).VALUE = columna("DATA_FITXER")
                        s.Range("B" & ultimo_id).VALUE = columna("CodExpediente")
                        s.Range("C" & ultimo_id).VALUE = columna("DNI")
                        s.Range("D" & ultimo_id).VALUE = columna("COLE_NOM")
                        s.Range("E" & ultimo_id).VALUE = columna("COLE_PAR")
                        s.Range("F" & ultimo_id).VALUE = columna("OBR_PEM")

                        ultimo_id = ultimo_id + 1
                    Next columna

                    dt = Nothing
                    comando = Nothing

                    ' With alerts off, SaveAs overwrites the existing file without prompting.
                    h.Application.DisplayAlerts = False

                    wb.SaveAs(_PathFinal, ConflictResolution:=Microsoft.Office.Interop.Excel.XlSaveConflictResolution.xlLocalSessionChanges)

                    ' Excel is shown and the references are dropped rather than closed, so the
                    ' user continues working in the open workbook.
                    h.Visible = True
                    wb = Nothing
                    h = Nothing

                End If

            End If

        Catch ex As Exception
            ' On any failure, the Excel instance is quit and released, so no hidden Excel process
            ' is left running.
            If h IsNot Nothing Then
                Try
                    h.DisplayAlerts = False
                    h.Quit()
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(h)
                Catch
                End Try
                h = Nothing
            End If
            ' The error is logged under code Incidencia-412 instead of being shown to the user.
            funcionesGenerales.AlmacenarERROR("Incidencia-412", ex.Message, "Estadistica", False)
        End Try

    End Sub

    Private Sub Button1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_1.Click

        Resumen_Tipo_Intervencion_Y_Tipo_Obra()

    End Sub
End Class
