' Builds an Excel list of professionals for a court-expert list by starting a workbook from the
' bolsa_listados.xls template through COM automation. Rows from the given table are read in
' surname order over cnExtranet. Each member number is checked against the colegiados table with
' three LanzarSQL_String lookups on "cn". Only members that pass all three checks get a row,
' written from row 6 down. The workbook is left open and visible instead of saved, and failures
' are shown and logged.
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Net.Mail
Imports System.Deployment.Application
Imports System.Data.SqlClient

Partial Public Class fPrincipal
    Inherits System.Windows.Forms.Form

    Sub generar_ListadoBolsaTE(tabla As String, FormularioOrigen As Object)
        FormularioOrigen.Cursor = Cursors.WaitCursor
        Dim nfilaAct As Integer
        Dim CIF As String
        Dim Colegiado As String
        Dim Nombre As String
        Dim Desc_Aux As String
        Dim NumColegio As String
        Dim PosicionColegio As String
        Dim titulocol As String
        Dim Juzgado As String
        Dim iRow As Integer
        Dim StrSQL As String
        Dim Semaforo As String
        Dim Total As String
        Dim sqlcmd As SqlCommand
        Dim dtSQLNom As DataTable
        Dim Colegiados As String
        Dim Orden As String
        Dim i
        Dim MiVisible
        Dim MiLibro
        Dim MiRango As String
        Dim dr As DataRow
        Dim runShell As Long
        Dim titulo, numcolegiado, nombre1, ejerciente, situacion As String

        Try
            i = CreateObject("Excel.Application")
            MiLibro = i.Workbooks.Add(G_PathReportsNET & "bolsa_listados.xls")
            MiVisible = MiLibro.ActiveSheet
            ' Rows 1 to 5 come from the template, so the first data row is 6 and the counter moves
            ' only when a row is written.
            nfilaAct = 6
            titulo = "PROFESIONALES QUE SOLICITAN SU INCLUSIÓN EN LA LISTA "

            StrSQL = "select * from " & tabla & " order by apellidos"
            dtSQLNom = New DataTable
            dtSQLNom.TableName = "TablaLectura"
            sqlcmd = New SqlCommand(StrSQL, cnExtranet)
            dtSQLNom.Load(sqlcmd.ExecuteReader)

            ' Only peritosJ and peritosC get a title in cell (1,1); any other table keeps the
            ' template's cell.
            If tabla = "peritosJ" Then
                MiVisible.Cells(1, 1).Value = "Listado de Peritos Judiciales " & vbNewLine & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
            ElseIf tabla = "peritosC" Then
                MiVisible.Cells(1, 1).Value = "Listado de Peritos Terceros " & vbNewLine & "Periodo: 1 de Enero de 2018 a 31 de Diciembre de 2018"
            End If

            CIF = ""
            Colegiado = ""
            Total = ""
            For Each dr In dtSQLNom.Rows
                ' Quotes in the member number are doubled before being joined into each query; the
                ' three lookups check registration status, practising status and a list of
                ' accepted situation keywords.
                CIF = LanzarSQL_String("select situacion from colegiados where ccolegiadooficial='" & Replace(dr("ccolegiadooficial").ToString(), "'", "''") & "' and situacion='Alta'", "cn")
                Colegiado = LanzarSQL_String("select cejerciente from colegiados where ccolegiadooficial='" & Replace(dr("ccolegiadooficial").ToString(), "'", "''") & "' and cejerciente='Ejerciente'", "cn")
                Total = LanzarSQL_String("select csituacion from colegiados where ccolegiadooficial='" & Replace(dr("ccolegiadooficial").ToString(), "'", "''") & "' and (csituacion like '%Alta%' or csituacion like '%Asalariado%' or csituacion like '%Contratado%' or csituacion like '%Empresario%' or csituacion like '%Funcionario%' or csituacion like '%Jubilado%' or csituacion like '%Liberal%' or csituacion like '%Exento Cuota%')", "cn")

                ' A member is skipped if any lookup yields the text "NULL", so no blank rows are
                ' left between written ones.
                If CIF <> "NULL" And Colegiado <> "NULL" And Total <> "NULL" Then
                    nombre1 = Trim(dr("apellidos"))
                    MiVisible.Cells(nfilaAct, 1) = dr("ccolegiadooficial")
                    MiVisible.Cells(nfilaAct, 2) = nombre1
                    MiVisible.Cells(nfilaAct, 3).Value = dr("nombre")
                    MiVisible.Cells(nfilaAct, 4).Value = dr("e-mail")
                    MiVisible.Cells(nfilaAct, 5).Value = dr("movil")
                    MiVisible.Cells(nfilaAct, 6).Value = dr("direccion")
                    MiVisible.Cells(nfilaAct, 7).Value = dr("cp")
                    MiVisible.Cells(nfilaAct, 8).Value = dr("poblacion")
                    nfilaAct = nfilaAct + 1
                End If
            Next

            ' Showing Excel and dropping the references hands the open, unsaved workbook to the
            ' user.
            i.Visible = True
            MiLibro = Nothing
            i = Nothing

        Catch ex As Exception
            ' The Excel instance goes to CerrarExcel before the message and log, and Finally
            ' restores the cursor on both paths.
            CerrarExcel(i)
            MsgBox("Error al crear excel " & ex.Message)
            AlmacenarERROR("Incidencia-298", "Error al crear excel" & ex.Message, "generar_ListadoBolsaTE", False)
        Finally
            FormularioOrigen.Cursor = Cursors.Default
        End Try
    End Sub

End Class
