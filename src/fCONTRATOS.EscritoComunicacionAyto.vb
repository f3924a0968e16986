' Event handlers for the contract form. One handler builds a communication letter: it reads the
' owners grid, the collegiate grid and the address fields, then fills bookmarks in a copy of a
' Word template through late-bound automation. Two handlers change the entry date or the contract
' number after confirmation, save through Almacenar, and log the old and new values with
' AlmacenarERROR. The three visado checkbox handlers each set L_Modificacion and enable
' cmdGuardar. Outside the "IB" prefix, they also keep at most one box checked.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.IO.File
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports ClosedXML.Excel
Imports Newtonsoft.Json


Partial Public Class fCONTRATOS
    Inherits System.Windows.Forms.Form

#Region "RESPALDO"
    ''' <summary>
    ''' Builds the letter in a temporary copy, so the template file itself is never written to. Any
    ''' failure, such as Word being absent or a bookmark missing, falls into the Catch block.
    ''' </summary>
    Private Sub EscritoDeComunicaciónAyuntamientoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscritoDeComunicaciónAyuntamientoToolStripMenuItem.Click

        Dim wrdApp, wrdDoc As Object
        Try
            Dim nuevoFichero As String
            nuevoFichero = funcionesGenerales.NuevoFicheroTemporal("doc")

            FileCopy("" & G_PathReportsNET & "certificados.docx", nuevoFichero)

            Dim Titulo, subtitulo, texto, pie As String
            Dim cuerpo, despedida As String
            Dim Propietarios, Colegiados, InmueblePref, titulacion As String

            Titulo = ""
            subtitulo = ""
            texto = ""
            pie = ""
            cuerpo = ""
            despedida = ""
            Propietarios = ""
            Colegiados = ""
            Dim row As Integer
            Dim rowColegiado As Integer
            InmueblePref = ""
            titulacion = ""

            Titulo = "Escrito de comunicación"

            ' Joins the trimmed names in column 2 with ", ", so "A" and "B" give "A, B". If the
            ' first name is blank, the next name is added without a separator, because
            ' Propietarios is still empty.
            For row = 0 To GridPropietarios.RowCount - 1
                If Propietarios = "" Then
                    Propietarios = Trim(GridPropietarios.Rows(row).Cells(2).Value)
                Else
                    Propietarios = Propietarios & ", " & Trim(GridPropietarios.Rows(row).Cells(2).Value)
                End If

            Next

            ' For each collegiate, the code appends the title text and then the Don_Colegiado
            ' text, looked up by the code in column 0. CLng throws on a non-numeric code, which
            ' ends up in the Catch block.
            For rowColegiado = 0 To GridColegiados.RowCount - 1
                If Colegiados = "" Then
                    Colegiados = Trim(f_TitulacionColegiado(GridColegiados.Rows(rowColegiado).Cells(0).Value, False))
                    Colegiados = Colegiados & " " & Don_Colegiado("where ccolegiado = " & CLng(GridColegiados.Rows(rowColegiado).Cells(0).Value), True)
                Else
                    Colegiados = Colegiados & ", " & Trim(f_TitulacionColegiado(GridColegiados.Rows(rowColegiado).Cells(0).Value, False))
                    Colegiados = Colegiados & " " & Don_Colegiado("where ccolegiado = " & CLng(GridColegiados.Rows(rowColegiado).Cells(0).Value), True)
                End If
            Next

            ' Address parts are joined with single spaces, so empty fields leave double spaces in
            ' the sentence.
            InmueblePref = CnewVia.Text & " " & _
            CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & _
            " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & _
            CnewPuerta.Text & " " & CodPos.Text & " " & Municipio.Text

            titulacion = txtTI.Text

            texto = "Buenos días, " + vbNewLine + vbNewLine
            ' The sentence reads "...Propietarios ha designado al Colegiados, como titulacion de
            ' las obras que han de realizarse en InmueblePref", between the greeting and the
            ' farewell.
            cuerpo = "Se adjunta escrito de comunicación en el cual " & Propietarios & " ha designado al " & Colegiados & ", como " & titulacion & " de las obras que han de realizarse en " & InmueblePref
            despedida = vbNewLine & vbNewLine & "Reciba un cordial saludo."
            texto = texto & cuerpo & despedida
            ' Late binding through CreateObject needs Word installed; otherwise this line throws.
            wrdApp = CreateObject("Word.Application")

            wrdDoc = wrdApp.Documents.open(nuevoFichero)
            ' The template must contain bookmarks named Titulo, Subtitulo, Texto and Pie. Setting
            ' Range.Text replaces the bookmark's range with the given text.
            wrdDoc.Bookmarks.Item("Titulo").Range.Text = Titulo
            wrdDoc.Bookmarks.Item("Subtitulo").Range.Text = subtitulo
            wrdDoc.Bookmarks.Item("Texto").Range.Text = texto
            wrdDoc.Bookmarks.Item("Pie").Range.Text = pie

            ' On success Word is shown with the document open and unsaved, and the user takes over
            ' from there.
            wrdApp.Visible = True

        Catch ex As Exception
            ' Closes the Word instance and records the error as Incidencia-309 without stopping
            ' the form.
            CerrarWord(wrdApp)
            AlmacenarERROR("Incidencia-309", ex.Message, "FContratos_Confirmación", False)
        End Try


    End Sub
#End Region

    Private Sub CambiarFechaEntradaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CambiarFechaEntradaToolStripMenuItem.Click

        Dim FE_Anterior As String
        Dim FE_Nueva As String

        FE_Anterior = FechaContrato.Text

        If MsgBoxResult.Ok = MsgBox("¿Desea cambiar la fecha de Entrada de este expediente?" & vbCrLf & _
                                      "¡¡¡ ATENCIÓN !!!, esto puede afectar a comunicacion de información, solo debe realizarlo para 'arreglar' expedientes previos a la migración, o expedientes antiguos en papel." & vbCrLf & _
                                      "¿Desea Continuar? pulse Aceptar", MsgBoxStyle.OkCancel) Then


            ' InputBox returns an empty string when cancelled, which fails IsDate and shows "Fecha
            ' incorrecta".
            FE_Nueva = InputBox("Fecha de Entrada actual:", "Fecha Entrada", FechaContrato.Text)

            If IsDate(FE_Nueva) Then
                'Actualizar fecha entrada en el expediente:
                FechaContrato.Text = FE_Nueva

                ' The text box is updated before saving, so it keeps the new date even if
                ' Almacenar returns False. The change is logged only when saving succeeds.
                If Almacenar() Then
                    AlmacenarERROR("Incidencia-312", "No error, el usuario cambió la fecha de entrada era: " & FE_Anterior & " y ahora es " & FE_Nueva, "ncontrato: " & L_ncontrato, False)
                End If

            Else
                MsgBox("Fecha incorrecta", MsgBoxStyle.Exclamation)
            End If
        End If


    End Sub
    Private Sub CambiarNºContratoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CambiarNºContratoToolStripMenuItem.Click
        Dim CE_Anterior As String
        Dim CE_Nuevo As String

        CE_Anterior = CodExpediente.Text

        If MsgBoxResult.Ok = MsgBox("¿Desea cambiar el Nº de Contrato?" & vbCrLf & _
                                      "¿Desea Continuar? pulse Aceptar", MsgBoxStyle.OkCancel) Then


            CE_Nuevo = InputBox("Nº de Contrato:", "Código Obra", CodExpediente.Text)

            ' Only the length is checked: any 12-character string is accepted, and anything else
            ' shows "Código incorrecto".
            If Len(CE_Nuevo) = 12 Then
                'Actualizar Nº de Contrato en el expediente:
                CodExpediente.Text = CE_Nuevo

                If Almacenar() Then
                    AlmacenarERROR("Incidencia-312", "No error, el usuario cambió el Nº de Contrato era : " & CE_Anterior & " y ahora es " & CE_Nuevo, "ncontrato: " & L_ncontrato, False)
                End If

            Else
                MsgBox("Código incorrecto", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each click marks the record as modified and enables saving. With prefix "IB" nothing else
    ''' happens, so several visado types may be checked together.
    ''' </summary>
    Private Sub CLIC_TIPOVISADO_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CIT.Click

        L_Modificacion = True
        cmdGuardar.Enabled = True

        Select Case G_ProvinciaColegio_Prefijo
            Case "IB"
            Case Else


                ' Checking this box clears the other two. Unchecking it leaves them as they are.
                If CIT.Checked = True Then
                    CVCTP.Checked = False
                    cchkvo.Checked = False
                End If

        End Select

    End Sub
    Private Sub CLIC_TIPOVISADO_2(ByVal sender As Object, ByVal e As System.EventArgs) Handles CVCTP.Click
        L_Modificacion = True
        cmdGuardar.Enabled = True

        Select Case G_ProvinciaColegio_Prefijo
            Case "IB"

            Case Else


                ' Same exclusivity rule as for CIT, seen from CVCTP.
                If CVCTP.Checked = True Then
                    CIT.Checked = False
                    cchkvo.Checked = False
                End If

        End Select

    End Sub
    Private Sub CLIC_TIPOVISADO_3(ByVal sender As Object, ByVal e As System.EventArgs) Handles cchkvo.Click

        L_Modificacion = True
        cmdGuardar.Enabled = True

        Select Case G_ProvinciaColegio_Prefijo
            Case "IB"

            Case Else


                ' Same exclusivity rule, seen from cchkvo.
                If cchkvo.Checked = True Then
                    CVCTP.Checked = False
                    CIT.Checked = False
                End If

        End Select

    End Sub

End Class
