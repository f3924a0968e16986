Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Fichero SEPA de transferencias (pain.001.001.03), hermano del de adeudos que escribe
''' fRemesas: recibe las transferencias volcadas en Generica (Texto2 nombre, Texto3 IBAN,
''' Texto4 concepto, Numerico1 importe, Numerico2 TClave), pide la empresa y la cuenta de cargo,
''' escribe el XML en G_HistoricosDiscos\Transferencias\ y marca las transferencias remesadas.
''' </summary>
Public Class TransferenciasSepa

    ''' <summary>
    ''' Form that is refreshed after a file is generated; when it is Nothing, nothing is refreshed.
    ''' </summary>
    Public ftransfe As fTransferencias
    ''' <summary>
    ''' Set only by CargarDatos and read through its table Generica, so the Load totals and
    ''' generation both depend on CargarDatos running first.
    ''' </summary>
    Dim L_Datos As DataSet
    ''' <summary>
    ''' Stays empty unless CargarDatos received the "si=" form; Load preselects the company only
    ''' when this holds a code other than NULL.
    ''' </summary>
    Dim L_Empresa As String = ""

    Public Sub CargarDatos(ByVal Datos As DataSet, ByVal Empresa As String)
        L_Datos = Datos
        ' "si=" seguido del código de la empresa cuando todas las transferencias son de una.
        If Empresa.StartsWith("si=") Then L_Empresa = Mid(Empresa, 4)
    End Sub

    Private Sub TransferenciasSepa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBoxEmpresa.Items.Add(G_nickColegio)
        ComboBoxEmpresa.Items.Add(G_nickColegio2)
        ComboBoxEmpresa.Items.Add(G_nickColegio3)
        ' Company texts not among the three added items are still placed in the combo text and
        ' later fall to the third branch of cmdGenerar's Select Case.
        If L_Empresa <> "" And L_Empresa <> "NULL" Then ComboBoxEmpresa.Text = L_Empresa
        RellenarCombo("Select gbbanco from bancos order by gbbanco", ComboBoxBanco, "cn")
        dtpFecha.Value = Today
        Dim Total As Double = 0
        If L_Datos IsNot Nothing Then
            For Each row As DataRow In L_Datos.Tables("Generica").Rows
                ' Each amount is rounded to two decimals before adding, so the label matches the
                ' sum of the written amounts: 1.234 and 2.346 give 1.23 + 2.35 = 3.58.
                Total += CDbl(Format(row("Numerico1"), "####0.00"))
            Next
            Label1.Text = "Transferencias: " & L_Datos.Tables("Generica").Rows.Count
        End If
        Label2.Text = "Importe total: " & Format(Total, "####0.00")
    End Sub

    ''' <summary>
    ''' Fills the debtor IBAN and BIC from the chosen bank; if several rows match, the last one
    ''' wins, and if none match, the boxes keep their previous values.
    ''' </summary>
    Private Sub ComboBoxBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxBanco.SelectedIndexChanged
        Try
            Dim cmd As New SqlCommand("Select * from bancos WHERE GBbanco=@banco", cn)
            cmd.Parameters.AddWithValue("@banco", ComboBoxBanco.Text)
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader)
            For Each row As DataRow In dt.Rows
                TextBoxIban.Text = "" & row("gbcuenta").ToString
                TextBoxBIC.Text = "" & row("gbBIC").ToString
            Next
        Catch ex As Exception
            AlmacenarERROR("Incidencia-297", ex.Message, "TransferenciasSepa - Banco", False)
        End Try
    End Sub

    ''' <summary>
    ''' Format writes the system decimal separator, and the XML needs a dot: 1234.5 becomes
    ''' "1234,50" and then "1234.50". The pattern has no thousands grouping, so the only comma
    ''' replaced is the decimal one.
    ''' </summary>
    Private Function Importe(ByVal valor As Double) As String
        Return Replace(Format(valor, "####0.00"), ",", ".")
    End Function

    ''' <summary>
    ''' DBNull values become an empty string; the text is trimmed and then escaped for XML, so
    ''' characters such as &amp; and &lt; cannot break the markup.
    ''' </summary>
    Private Function Xml(ByVal texto As Object) As String
        Return System.Security.SecurityElement.Escape(Trim("" & texto.ToString))
    End Function

    Private Sub cmdGenerar_Click(sender As Object, e As EventArgs) Handles cmdGenerar.Click
        If L_Datos Is Nothing OrElse L_Datos.Tables("Generica").Rows.Count = 0 Then
            MsgBox("No hay transferencias que enviar", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Trim(TextBoxIban.Text) = "" Or ComboBoxEmpresa.Text = "" Then
            MsgBox("Indique la empresa, la cuenta de cargo y la fecha de ejecución", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim CIF, Nombre, IdOrdenante As String
        ' Any company text that is neither the first nor the third nick uses the second company's
        ' data.
        Select Case ComboBoxEmpresa.Text
            Case G_nickColegio
                CIF = G_CIFColegio : Nombre = G_NombreColegio : IdOrdenante = G_AT02_1
            Case G_nickColegio3
                CIF = G_CIFColegio3 : Nombre = G_NombreColegio3 : IdOrdenante = G_AT02_3
            Case Else
                CIF = G_CIFColegio2 : Nombre = G_NombreColegio2 : IdOrdenante = G_AT02_2
        End Select
        ' Without a configured ordering-party identifier, the CIF is sent in its place.
        If IdOrdenante = "" Then IdOrdenante = CIF

        Try
            ' Next batch number is the highest stored one plus one; a negative result counts as
            ' zero, so the first batch is number 1.
            Dim NumRemesa As Long = LanzarSQL_Long("Select max(tnumremesa) from transferencias", "cn")
            If NumRemesa < 0 Then NumRemesa = 0
            NumRemesa = NumRemesa + 1
            Dim Ahora As Date = Now
            Dim FechaCreacion As String = Format(Ahora, "yyyyMMddHHmmss")
            ' CIF plus a timestamp to the second; it also prefixes PmtInfId and every EndToEndId.
            Dim MsgId As String = CIF & "-" & FechaCreacion
            ' Recomputed with the same rounding as Load, so CtrlSum equals the sum of the InstdAmt
            ' values written below.
            Dim Total As Double = 0
            For Each row As DataRow In L_Datos.Tables("Generica").Rows
                Total += CDbl(Format(row("Numerico1"), "####0.00"))
            Next
            Dim NumTx As Integer = L_Datos.Tables("Generica").Rows.Count

            Dim Lineas As New List(Of String)
            Lineas.Add("<?xml version=""1.0"" encoding=""UTF-8"" ?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">")
            Lineas.Add("<CstmrCdtTrfInitn>")
            Lineas.Add("<GrpHdr><MsgId>" & Xml(MsgId) & "</MsgId><CreDtTm>" & Format(Ahora, "yyyy-MM-dd") & "T" & Format(Ahora, "HH:mm:ss") & "</CreDtTm><NbOfTxs>" & NumTx & "</NbOfTxs><CtrlSum>" & Importe(Total) & "</CtrlSum><InitgPty><Nm>" & Xml(Nombre) & "</Nm><Id><OrgId><Othr><Id>" & Xml(IdOrdenante) & "</Id></Othr></OrgId></Id></InitgPty></GrpHdr>")
            Lineas.Add("<PmtInf><PmtInfId>" & Xml(MsgId) & "-TRF1</PmtInfId><PmtMtd>TRF</PmtMtd><NbOfTxs>" & NumTx & "</NbOfTxs><CtrlSum>" & Importe(Total) & "</CtrlSum>" &
                       "<PmtTpInf><SvcLvl><Cd>SEPA</Cd></SvcLvl></PmtTpInf><ReqdExctnDt>" & Format(dtpFecha.Value, "yyyy-MM-dd") & "</ReqdExctnDt>" &
                       "<Dbtr><Nm>" & Xml(Nombre) & "</Nm></Dbtr><DbtrAcct><Id><IBAN>" & Xml(Replace(TextBoxIban.Text, " ", "")) & "</IBAN></Id></DbtrAcct>" &
                       "<DbtrAgt><FinInstnId><BIC>" & Xml(TextBoxBIC.Text) & "</BIC></FinInstnId></DbtrAgt><ChrgBr>SLEV</ChrgBr>")
            ' Transaction counter for EndToEndId, giving MsgId-T1, MsgId-T2, and so on in row
            ' order.
            Dim n As Integer = 1
            For Each row As DataRow In L_Datos.Tables("Generica").Rows
                ' InstrId carries the TClave. The name is cut to 70 characters and the concept to
                ' 140 before escaping, so entities can make the escaped text longer.
                Lineas.Add("<CdtTrfTxInf><PmtId><InstrId>" & Xml(row("Numerico2")) & "</InstrId><EndToEndId>" & Xml(MsgId) & "-T" & n & "</EndToEndId></PmtId>" &
                           "<Amt><InstdAmt Ccy=""EUR"">" & Importe(CDbl(row("Numerico1"))) & "</InstdAmt></Amt>" &
                           "<Cdtr><Nm>" & Xml(Mid(Trim("" & row("Texto2").ToString), 1, 70)) & "</Nm></Cdtr>" &
                           "<CdtrAcct><Id><IBAN>" & Xml(Replace("" & row("Texto3").ToString, " ", "")) & "</IBAN></Id></CdtrAcct>" &
                           "<RmtInf><Ustrd>" & Xml(Mid(Trim("" & row("Texto4").ToString), 1, 140)) & "</Ustrd></RmtInf></CdtTrfTxInf>")
                n += 1
            Next
            Lineas.Add("</PmtInf></CstmrCdtTrfInitn></Document>")

            Dim VLugar As String = G_HistoricosDiscos & "Transferencias\"
            If Not Directory.Exists(VLugar) Then Directory.CreateDirectory(VLugar)
            ' For example, company "X" with batch 42 gives Trf_X_42.xml in the Transferencias
            ' folder.
            Dim Fichero As String = VLugar & "Trf_" & ComboBoxEmpresa.Text & "_" & NumRemesa & ".xml"
            ' Escrito en la codificación que declara su cabecera, sea cual sea la del sistema.
            File.WriteAllLines(Fichero, Lineas, New System.Text.UTF8Encoding(False))

            ' Las transferencias del fichero quedan remesadas con su número de remesa.
            For Each row As DataRow In L_Datos.Tables("Generica").Rows
                ' The rows are marked only after the file is written. An exception part way leaves
                ' the earlier rows marked and is logged by the Catch.
                Dim cmd As New SqlCommand("UPDATE transferencias SET tremesado=1, tnumremesa=@numremesa WHERE tclave=@tclave", cn)
                cmd.Parameters.AddWithValue("@numremesa", NumRemesa)
                cmd.Parameters.AddWithValue("@tclave", row("Numerico2"))
                cmd.ExecuteNonQuery()
            Next

            MsgBox("Fichero de transferencias generado:" & vbCrLf & Fichero)
            ' Reloads the parent grid so the transfers just sent are shown with their new state.
            If ftransfe IsNot Nothing Then
                ftransfe.LimpiarDataG2()
                ftransfe.buscarTransacciones()
            End If
            Me.Close()
        Catch ex As Exception
            AlmacenarERROR("Incidencia-297", ex.Message, "TransferenciasSepa - Generar", True)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without writing a file or marking any transfer.
    ''' </summary>
    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class
