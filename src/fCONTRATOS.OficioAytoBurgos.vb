' Fills a Word template with data from the contract form. It opens the file at the given path
' through Word automation, writes form values, grid rows and a postal code looked up by town into
' named bookmarks, then saves the document and shows Word. The title texts depend on the
' intervention type. Any exception shows a message, logs an incident and closes Word through
' CerrarWord.
Partial Public Class fCONTRATOS
	Inherits System.Windows.Forms.Form

#Region "Generación de Documentos"

	Private Sub oficio_ayto_BU(rutafichero As String)

		Dim DesProm, SESION_Web As String
		Dim DireccionAyto As String = ""
		Dim CadenaProy As String = ""
		Dim Titulo, Titulo2 As String
		Dim wApp, wDOC As Object

		Try

			' Types "03" and "05" get the safety and health coordination titles; any other value,
			' including empty, gets the execution direction titles.
			Select Case L_TipoIntervencion
				Case "03", "05"
					Titulo = "NOMBRAMIENTO DE COORDINACIÓN DE DE SEGURIDAD Y SALUD DE LA OBRA"
					Titulo2 = "Coordinación de Seguridad y Salud"

				Case Else
					Titulo = "NOMBRAMIENTO DE DIRECTOR DE LA EJECUCIÓN DE OBRA"
					Titulo2 = "Dirección de la Ejecución de Obra"
			End Select

			' wApp and wDOC are late-bound Objects, so a bookmark name missing from the template
			' raises at run time and lands in the Catch.
			wApp = CreateObject("Word.Application")

			wDOC = wApp.Documents.open(rutafichero)

			With wDOC

				.Bookmarks.Item("numregistro").Range.Text = CodExpediente.Text

				If GridColegiados.Rows.Count > 0 Then
					'/*************************************************************************************************************
					' RELLENAMOS EL RECTANGULO CONSTRUCTOR
					'/*************************************************************************************************************

					Dim Fila As Integer

					'Construimos el texto contructor
					For Fila = 1 To GridColegiados.Rows.Count

						' CadenaProy is empty for the first row and a line break afterwards, so
						' two rows give "(A) X", a line break, then "(B) Y", with no leading or
						' trailing break.
						DesProm = DesProm & CadenaProy & "(" & GridColegiados.Rows(Fila - 1).Cells(1).Value & ") " & GridColegiados.Rows(Fila - 1).Cells(2).Value
						CadenaProy = vbCrLf
					Next Fila

					.Bookmarks.Item("colegiado").Range.Text = DesProm

				End If

				'/*************************************************************************************************************
				' OBTENEMOS POPIETARIOS
				'/*************************************************************************************************************
				CadenaProy = ""
				If GridPropietarios.Rows.Count > 0 Then
					'Construimos el texto contructor
					For Fila As Integer = 1 To GridPropietarios.Rows.Count
						' Same separator scheme as the colegiado list, taking only column 2 of
						' each owner row.
						SESION_Web = SESION_Web & CadenaProy & GridPropietarios.Rows(Fila - 1).Cells(2).Value
						CadenaProy = vbCrLf
					Next Fila

					.Bookmarks.Item("promotor").Range.Text = SESION_Web

				End If

				.Bookmarks.Item("titulo").Range.Text = Titulo
				.Bookmarks.Item("titulo2").Range.Text = Titulo2
				.Bookmarks.Item("municipio1").Range.Text = cmbAyuntamiento.Text			'municipio

				If cmbAyuntamiento.Text <> "" Then
					' Single quotes are doubled before the town name goes into the SQL text, and
					' top(1) keeps one postal code when several rows match.
					DireccionAyto = LanzarSQL_String("Select top(1) cp from pueblos where poblacion='" & cmbAyuntamiento.Text.Replace("'", "''") & "'", "cn")
				Else
					' An empty town only warns, and filling continues with an empty postal code.
					MsgBox("El ayuntamiento no puede estar vacio o debe ser uno de la lista")
				End If
				.Bookmarks.Item("direccion1").Range.Text = DireccionAyto & " " & cmbAyuntamiento.Text
				.Bookmarks.Item("obra").Range.Text = ClaseTrabajo.Text

				' Parts are joined by single spaces, so empty fields leave runs of spaces.
				.Bookmarks.Item("emplazamiento").Range.Text = CnewVia.Text & " " & CnewDireccion.Text & " " & CnewNumero.Text & " " & CnewPortal.Text & " " & CnewEscalera.Text & " " & CnewPiso.Text & " " & CnewPuerta.Text & " " & CodPos.Text & " " & Municipio.Text & " " & Provincia.Text

				.Bookmarks.Item("provinciafecha").Range.Text = variables.G_ProvinciaColegio

				' The \d escapes keep "de" literal, and the whole date is uppercased.
				.Bookmarks.Item("fecha").Range.Text = UCase(Format(variables.G_FechaServidor_S, "dd \de MMMM \de yyyy"))

				.Bookmarks.Item("municipio2").Range.Text = cmbAyuntamiento.Text
				.SaveAs()
			End With

			' Word is shown only after the save succeeds.
			wApp.Visible = True
		Catch ex As Exception
			MsgBox("No puede abrirse el fichero: " & variables.G_PathReportsNET & "oficio_ayto.doc")
			AlmacenarERROR("Incidencia-140", ex.Message, "fContratos .", False)
			CerrarWord(wApp)
		End Try

	End Sub


#End Region

End Class
