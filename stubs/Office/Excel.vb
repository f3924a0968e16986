' Stand-in for Microsoft Excel automation: the COM server behind CreateObject("Excel.Application") and
' the types of Microsoft.Office.Interop.Excel (also reached as Excel.* through
' "Imports Microsoft.Office.Interop" or "Imports Excel = Microsoft.Office.Interop.Excel").
' There is no Excel here. CreateObject finds Application by its ProgId. Workbooks are worked on
' through ClosedXML, so what the program writes is in the saved .xlsx. Showing Excel
' (Visible = True) saves every workbook with unsaved changes into the folder CarpetaSalida.
Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlSaveConflictResolution
        xlUserResolution = 1
        xlLocalSessionChanges = 2
        xlOtherSessionChanges = 3
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignCenterAcrossSelection = 7
        xlHAlignDistributed = -4117
        xlHAlignFill = 5
        xlHAlignGeneral = 1
        xlHAlignJustify = -4130
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlMedium = -4138
        xlThick = 4
        xlThin = 2
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlDash = -4115
        xlDashDot = 4
        xlDashDotDot = 5
        xlDot = -4118
        xlDouble = -4119
        xlLineStyleNone = -4142
    End Enum

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly _libros As Workbooks
        Private _visible As Boolean

        ' Where workbooks shown to the user are saved (Visible = True).
        Public Shared Property CarpetaSalida As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "syveZo")

        Public Sub New()
            _libros = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _libros
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' DisplayAlerts is only stored: nothing in this stub reads it. In Excel it decides whether
        ''' prompts such as the one asking to save changes appear.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each l As Workbook In _libros.Lista
                        l.Mostrar()
                    Next
                End If
            End Set
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                If _libros.Lista.Count = 0 Then Return Nothing
                Return _libros.Lista(_libros.Lista.Count - 1)
            End Get
        End Property

        Private Function Libro() As Workbook
            If _libros.Lista.Count = 0 Then Throw New System.Runtime.InteropServices.COMException("No hay ningún libro abierto.")
            Return ActiveWorkbook
        End Function

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Libro().ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Worksheets(Optional Index As Object = Nothing) As Object
            Get
                Return Libro().Worksheets(Index)
            End Get
        End Property

        Public ReadOnly Property Sheets(Optional Index As Object = Nothing) As Object
            Get
                Return Libro().Worksheets(Index)
            End Get
        End Property

        Public Property Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Return ActiveSheet.Cells(RowIndex, ColumnIndex)
            End Get
            Set(value As Object)
                ActiveSheet.Cells(RowIndex, ColumnIndex) = value
            End Set
        End Property

        Public Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Object
            Get
                Return ActiveSheet.Range(Cell1, Cell2)
            End Get
            Set(value As Object)
                ActiveSheet.Range(Cell1, Cell2) = value
            End Set
        End Property

        Public ReadOnly Property Columns(Optional Index As Object = Nothing) As Range
            Get
                Return ActiveSheet.Columns(Index)
            End Get
        End Property

        Public ReadOnly Property Rows(Optional Index As Object = Nothing) As Range
            Get
                Return ActiveSheet.Rows(Index)
            End Get
        End Property

        Public Sub Quit()
            ' Quit here drops every workbook without saving, changed or not, and asks nothing.
            ' Excel asks whether to save changed workbooks unless DisplayAlerts is False.
            _libros.Lista.Clear()
        End Sub

        Friend Shared Function RutaLocal(ruta As Object) As String
            Dim s As String = System.Convert.ToString(ruta)
            If System.IO.Path.DirectorySeparatorChar = "/"c Then s = s.Replace("\"c, "/"c)
            Return s
        End Function

        ' An Excel colour (a number as RGB() gives it: red + green * 256 + blue * 65536) or a Color.
        Friend Shared Function Color(valor As Object) As ClosedXML.Excel.XLColor
            If TypeOf valor Is System.Drawing.Color Then Return ClosedXML.Excel.XLColor.FromColor(DirectCast(valor, System.Drawing.Color))
            Dim n = System.Convert.ToInt64(valor)
            Return ClosedXML.Excel.XLColor.FromArgb(CInt(n And &HFF), CInt((n >> 8) And &HFF), CInt((n >> 16) And &HFF))
        End Function
    End Class

    Public Class Workbooks
        Implements System.Collections.IEnumerable

        Private ReadOnly _app As Application
        Friend ReadOnly Lista As New System.Collections.Generic.List(Of Workbook)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                ' A name that matches no workbook makes First throw InvalidOperationException
                ' here, where Excel raises a COMException.
                If TypeOf Index Is String Then Return Lista.First(Function(l) String.Equals(l.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return Lista(CInt(Index) - 1)
            End Get
        End Property

        ' A new workbook, blank or a copy of the template; the template file is left as it is.
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim l As Workbook
            If Template Is Nothing OrElse TypeOf Template IsNot String Then
                Dim libro As New ClosedXML.Excel.XLWorkbook()
                libro.Worksheets.Add("Hoja1")
                l = New Workbook(_app, libro, Nothing, "Libro" & (Lista.Count + 1))
            Else
                Dim ruta = Application.RutaLocal(Template)
                l = New Workbook(_app, Workbook.Leer(ruta), Nothing, System.IO.Path.GetFileNameWithoutExtension(ruta) & (Lista.Count + 1))
            End If
            Lista.Add(l)
            Return l
        End Function

        Public Function Open(Filename As Object, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Format As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing, Optional IgnoreReadOnlyRecommended As Object = Nothing, Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing, Optional Editable As Object = Nothing, Optional Notify As Object = Nothing, Optional Converter As Object = Nothing, Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            ' Only Filename is used in this stub; ReadOnly, Password, Format and the other
            ' arguments are ignored, while Excel acts on them.
            Dim ruta = Application.RutaLocal(Filename)
            Dim l As New Workbook(_app, Workbook.Leer(ruta), ruta, System.IO.Path.GetFileName(ruta))
            Lista.Add(l)
            Return l
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Lista.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _app As Application
        Friend ReadOnly Libro As ClosedXML.Excel.XLWorkbook
        Private _ruta As String
        Friend Cambiado As Boolean
        Friend Activa As Worksheet
        Private ReadOnly _hojas As Sheets

        Friend Sub New(app As Application, libro As ClosedXML.Excel.XLWorkbook, ruta As String, nombre As String)
            _app = app
            Me.Libro = libro
            _ruta = ruta
            Name = nombre
            _hojas = New Sheets(Me)
        End Sub

        ' Read through a stream, so a workbook whose name ends in .xls (but holds .xlsx) opens too.
        Friend Shared Function Leer(ruta As String) As ClosedXML.Excel.XLWorkbook
            Return New ClosedXML.Excel.XLWorkbook(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(ruta)))
        End Function

        Public Property Name As String

        Public ReadOnly Property FullName As String
            Get
                Return If(_ruta, Name)
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Saved As Boolean
            Get
                Return Not Cambiado
            End Get
        End Property

        Public ReadOnly Property Worksheets(Optional Index As Object = Nothing) As Object
            Get
                If Index Is Nothing Then Return _hojas
                Return _hojas.Item(Index)
            End Get
        End Property

        Public ReadOnly Property Sheets(Optional Index As Object = Nothing) As Object
            Get
                Return Worksheets(Index)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                If Activa Is Nothing Then Activa = _hojas.Item(1)
                Return Activa
            End Get
        End Property

        Private Sub Escribir(ruta As String)
            Dim carpeta = System.IO.Path.GetDirectoryName(ruta)
            If carpeta <> "" AndAlso Not System.IO.Directory.Exists(carpeta) Then System.IO.Directory.CreateDirectory(carpeta)
            Using flujo As New System.IO.FileStream(ruta, System.IO.FileMode.Create)
                Libro.SaveAs(flujo)
            End Using
            Cambiado = False
        End Sub

        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing, Optional CreateBackup As Object = Nothing, Optional AccessMode As Object = Nothing, Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing, Optional TextCodepage As Object = Nothing, Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
            If Filename Is Nothing OrElse System.Convert.ToString(Filename) = "" Then
                Save()
                Return
            End If
            ' FileFormat and every other argument but Filename are ignored: ClosedXML writes the
            ' .xlsx format whatever the name's extension, whereas Excel writes the format asked
            ' for.
            _ruta = Application.RutaLocal(Filename)
            Name = System.IO.Path.GetFileName(_ruta)
            Escribir(_ruta)
        End Sub

        Public Sub Save()
            If _ruta Is Nothing Then
                Mostrar()
            Else
                Escribir(_ruta)
            End If
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            ' With SaveChanges omitted, the workbook closes unsaved and without a prompt here;
            ' Excel asks the user when the workbook has changes.
            If SaveChanges IsNot Nothing AndAlso System.Convert.ToBoolean(SaveChanges) Then
                If Filename IsNot Nothing Then SaveAs(Filename) Else Save()
            End If
            _app.Workbooks.Lista.Remove(Me)
        End Sub

        ''' <summary>
        ''' Activate does nothing in this stub, unlike Excel, where it makes this workbook the
        ''' active one. Here ActiveWorkbook is always the last workbook added or opened that is
        ''' still in the list.
        ''' </summary>
        Public Sub Activate()
        End Sub

        ' Printing: the workbook is saved where a person can open and print it.
        Public Sub PrintOut(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = Nothing, Optional Preview As Object = Nothing)
            Cambiado = True
            Mostrar()
        End Sub

        ' Excel showing the workbook: if it has unsaved changes it is saved into CarpetaSalida.
        Friend Sub Mostrar()
            If Not Cambiado AndAlso _ruta IsNot Nothing Then Return
            System.IO.Directory.CreateDirectory(Application.CarpetaSalida)
            Dim baseNombre = System.IO.Path.GetFileNameWithoutExtension(Name)
            Dim ruta As String
            Dim n = 0
            Do
                ruta = System.IO.Path.Combine(Application.CarpetaSalida, baseNombre & "_" & Date.Now.ToString("yyyyMMdd_HHmmss") & If(n = 0, "", "_" & n) & ".xlsx")
                n += 1
            Loop While System.IO.File.Exists(ruta)
            Using flujo As New System.IO.FileStream(ruta, System.IO.FileMode.Create)
                Libro.SaveAs(flujo)
            End Using
            Cambiado = False
            System.Console.WriteLine("Excel: libro guardado en " & ruta)
        End Sub
    End Class

    Public Class Sheets
        Implements System.Collections.IEnumerable

        Private ReadOnly _libro As Workbook

        Friend Sub New(libro As Workbook)
            _libro = libro
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _libro.Libro.Worksheets.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return New Worksheet(_libro, _libro.Libro.Worksheet(CStr(Index)))
                Return New Worksheet(_libro, _libro.Libro.Worksheet(CInt(Index)))
            End Get
        End Property

        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            ' Count and Type are ignored, so exactly one sheet is added. With neither Before nor
            ' After the sheet goes at the end, whereas Excel puts a new sheet before the active
            ' sheet.
            Dim posicion = _libro.Libro.Worksheets.Count + 1
            If TypeOf Before Is Worksheet Then posicion = DirectCast(Before, Worksheet).Hoja.Position
            If TypeOf After Is Worksheet Then posicion = DirectCast(After, Worksheet).Hoja.Position + 1
            Dim n = _libro.Libro.Worksheets.Count + 1
            While _libro.Libro.Worksheets.Contains("Hoja" & n)
                n += 1
            End While
            Dim h As New Worksheet(_libro, _libro.Libro.Worksheets.Add("Hoja" & n, posicion))
            _libro.Activa = h
            _libro.Cambiado = True
            Return h
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return _libro.Libro.Worksheets.Select(Function(h) New Worksheet(_libro, h)).ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly LibroExcel As Workbook
        Friend ReadOnly Hoja As ClosedXML.Excel.IXLWorksheet

        Friend Sub New(libro As Workbook, hoja As ClosedXML.Excel.IXLWorksheet)
            LibroExcel = libro
            Me.Hoja = hoja
        End Sub

        Public Property Name As String
            Get
                Return Hoja.Name
            End Get
            Set(value As String)
                Hoja.Name = value
                LibroExcel.Cambiado = True
            End Set
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return LibroExcel.Application
            End Get
        End Property

        Public Sub Activate()
            LibroExcel.Activa = Me
        End Sub

        Public Sub [Select]()
            LibroExcel.Activa = Me
        End Sub

        ' Cells(row, column), Cells(row, "B"), or Cells on its own for the whole sheet.
        ' Cells(row, column) = value sets the value of the cell.
        Public Property Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If RowIndex Is Nothing Then Return New Range(Me, 1, 1, ClosedXML.Excel.XLHelper.MaxRowNumber, ClosedXML.Excel.XLHelper.MaxColumnNumber)
                Dim fila = System.Convert.ToInt32(RowIndex)
                Dim col = Excel.Range.Columna(ColumnIndex)
                Return New Range(Me, fila, col, fila, col)
            End Get
            Set(value As Object)
                DirectCast(Cells(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        ' Range("A1"), Range("A1:C3"), Range("A:C"), Range("3:5"), Range("A1", "C3"), Range(cell1, cell2).
        Public Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Object
            Get
                Dim a = Excel.Range.Zona(Me, Cell1)
                If Cell2 Is Nothing Then Return a
                Dim b = Excel.Range.Zona(Me, Cell2)
                Return New Range(Me, Math.Min(a.Fila1, b.Fila1), Math.Min(a.Col1, b.Col1), Math.Max(a.Fila2, b.Fila2), Math.Max(a.Col2, b.Col2))
            End Get
            Set(value As Object)
                DirectCast(Range(Cell1, Cell2), Range).Value = value
            End Set
        End Property

        ' Columns("A:C"), Columns("B"), Columns(2) or Columns on its own.
        Public ReadOnly Property Columns(Optional Index As Object = Nothing) As Range
            Get
                If Index Is Nothing Then Return New Range(Me, 1, 1, ClosedXML.Excel.XLHelper.MaxRowNumber, ClosedXML.Excel.XLHelper.MaxColumnNumber)
                Dim c1, c2 As Integer
                If TypeOf Index Is String AndAlso CStr(Index).Contains(":") Then
                    Dim p = CStr(Index).Split(":"c)
                    c1 = Excel.Range.Columna(p(0)) : c2 = Excel.Range.Columna(p(1))
                Else
                    c1 = Excel.Range.Columna(Index) : c2 = c1
                End If
                Return New Range(Me, 1, c1, ClosedXML.Excel.XLHelper.MaxRowNumber, c2)
            End Get
        End Property

        ' Rows("3:5"), Rows(3) or Rows on its own.
        Public ReadOnly Property Rows(Optional Index As Object = Nothing) As Range
            Get
                If Index Is Nothing Then Return New Range(Me, 1, 1, ClosedXML.Excel.XLHelper.MaxRowNumber, ClosedXML.Excel.XLHelper.MaxColumnNumber)
                Dim f1, f2 As Integer
                If TypeOf Index Is String AndAlso CStr(Index).Contains(":") Then
                    Dim p = CStr(Index).Split(":"c)
                    f1 = CInt(p(0)) : f2 = CInt(p(1))
                Else
                    f1 = System.Convert.ToInt32(Index) : f2 = f1
                End If
                Return New Range(Me, f1, 1, f2, ClosedXML.Excel.XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Me)
            End Get
        End Property
    End Class

    Public Class PageSetup
        Private ReadOnly _hoja As Worksheet

        Friend Sub New(hoja As Worksheet)
            _hoja = hoja
        End Sub

        Private Sub Poner(item As ClosedXML.Excel.IXLHFItem, texto As String)
            item.Clear()
            If texto <> "" Then item.AddText(texto)
            _hoja.LibroExcel.Cambiado = True
        End Sub

        Public WriteOnly Property LeftFooter As String
            Set(value As String)
                Poner(_hoja.Hoja.PageSetup.Footer.Left, value)
            End Set
        End Property

        Public WriteOnly Property CenterFooter As String
            Set(value As String)
                Poner(_hoja.Hoja.PageSetup.Footer.Center, value)
            End Set
        End Property

        Public WriteOnly Property RightFooter As String
            Set(value As String)
                Poner(_hoja.Hoja.PageSetup.Footer.Right, value)
            End Set
        End Property
    End Class

    Public Class Range
        Friend ReadOnly HojaExcel As Worksheet
        Friend ReadOnly Fila1, Col1, Fila2, Col2 As Integer

        Friend Sub New(hoja As Worksheet, f1 As Integer, c1 As Integer, f2 As Integer, c2 As Integer)
            HojaExcel = hoja
            Fila1 = f1 : Col1 = c1 : Fila2 = f2 : Col2 = c2
        End Sub

        ' A column as a number or as letters.
        Friend Shared Function Columna(c As Object) As Integer
            If TypeOf c Is String Then
                If IsNumeric(c) Then Return CInt(c)
                Return ClosedXML.Excel.XLHelper.GetColumnNumberFromLetter(CStr(c).Trim().Replace("$", ""))
            End If
            Return System.Convert.ToInt32(c)
        End Function

        Friend Shared Function Zona(hoja As Worksheet, celda As Object) As Range
            If TypeOf celda Is Range Then Return DirectCast(celda, Range)
            Dim s = System.Convert.ToString(celda).Replace("$", "").Trim()
            Dim partes = s.Split(":"c)
            Dim a = Punto(partes(0), True)
            Dim b = Punto(partes(partes.Length - 1), False)
            Return New Range(hoja, Math.Min(a.Item1, b.Item1), Math.Min(a.Item2, b.Item2), Math.Max(a.Item1, b.Item1), Math.Max(a.Item2, b.Item2))
        End Function

        ' "B3" gives (3, 2); "B" a whole column; "3" a whole row.
        Private Shared Function Punto(s As String, primero As Boolean) As System.Tuple(Of Integer, Integer)
            Dim letras = New String(s.TakeWhile(Function(ch) Char.IsLetter(ch)).ToArray())
            Dim numero = s.Substring(letras.Length)
            Dim fila = If(numero = "", If(primero, 1, ClosedXML.Excel.XLHelper.MaxRowNumber), CInt(numero))
            Dim col = If(letras = "", If(primero, 1, ClosedXML.Excel.XLHelper.MaxColumnNumber), ClosedXML.Excel.XLHelper.GetColumnNumberFromLetter(letras))
            Return System.Tuple.Create(fila, col)
        End Function

        Private ReadOnly Property ColumnasEnteras As Boolean
            Get
                Return Fila1 = 1 AndAlso Fila2 = ClosedXML.Excel.XLHelper.MaxRowNumber
            End Get
        End Property

        Private ReadOnly Property FilasEnteras As Boolean
            Get
                Return Col1 = 1 AndAlso Col2 = ClosedXML.Excel.XLHelper.MaxColumnNumber
            End Get
        End Property

        Private ReadOnly Property Hoja As ClosedXML.Excel.IXLWorksheet
            Get
                Return HojaExcel.Hoja
            End Get
        End Property

        Friend Sub Cambiado()
            HojaExcel.LibroExcel.Cambiado = True
        End Sub

        ' The style of the cells; for whole columns or rows, the style of the columns or rows.
        Friend ReadOnly Property Estilo As ClosedXML.Excel.IXLStyle
            Get
                Cambiado()
                If ColumnasEnteras AndAlso FilasEnteras Then Return Hoja.Style
                If ColumnasEnteras Then Return Hoja.Columns(Col1, Col2).Style
                If FilasEnteras Then Return Hoja.Rows(Fila1, Fila2).Style
                Return Hoja.Range(Fila1, Col1, Fila2, Col2).Style
            End Get
        End Property

        Private ReadOnly Property Usada As ClosedXML.Excel.IXLRange
            Get
                ' Whole columns or rows stop at the last cell in use.
                Dim f2 = Fila2, c2 = Col2
                If ColumnasEnteras Then
                    Dim u = Hoja.LastRowUsed()
                    f2 = If(u Is Nothing, Fila1, Math.Max(Fila1, u.RowNumber()))
                End If
                If FilasEnteras Then
                    Dim u = Hoja.LastColumnUsed()
                    c2 = If(u Is Nothing, Col1, Math.Max(Col1, u.ColumnNumber()))
                End If
                Return Hoja.Range(Fila1, Col1, f2, c2)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Fila1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return Col1
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return (Fila2 - Fila1 + 1) * (Col2 - Col1 + 1)
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return HojaExcel.Application
            End Get
        End Property

        ' The value of the first cell (Nothing when it is empty, as Excel gives Empty); setting it sets every cell.
        Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
            Get
                ' For a range of more than one cell Excel gives a two-dimensional array of values;
                ' this stub gives only the top-left cell's value.
                Dim c = Hoja.Cell(Fila1, Col1)
                If c.IsEmpty() Then Return Nothing
                Return c.Value
            End Get
            Set(v As Object)
                If TypeOf v Is System.DBNull Then v = Nothing
                ' Each cell gets v itself, so an array is not spread over the cells as Excel
                ' spreads it. For whole columns or rows, Usada stops at the last used cell, where
                ' Excel fills the whole column or row.
                For Each c In Usada.Cells(False)
                    If v Is Nothing Then
                        c.Clear(ClosedXML.Excel.XLClearOptions.Contents)
                    ElseIf TypeOf v Is String AndAlso CStr(v).StartsWith("=") AndAlso CStr(v).Length > 1 Then
                        c.FormulaA1 = CStr(v)
                    Else
                        c.Value = v
                    End If
                Next
                Cambiado()
            End Set
        End Property

        ''' <summary>
        ''' Value2 here is the same as Value, while in Excel Value2 gives dates and currency as
        ''' plain numbers.
        ''' </summary>
        Public Property Value2 As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                Value = v
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Return Hoja.Cell(Fila1, Col1).GetFormattedString()
            End Get
        End Property

        Public Property Formula As Object
            Get
                Dim c = Hoja.Cell(Fila1, Col1)
                If c.HasFormula Then Return "=" & c.FormulaA1
                Return If(c.IsEmpty(), "", c.GetString())
            End Get
            Set(v As Object)
                Value = v
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return Hoja.Cell(Fila1, Col1).Style.NumberFormat.Format
            End Get
            Set(v As Object)
                Estilo.NumberFormat.Format = System.Convert.ToString(v)
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders(Optional Index As Object = Nothing) As Borders
            Get
                Return New Borders(Me, Index)
            End Get
        End Property

        Public Property HorizontalAlignment As Object
            Get
                ' The getter always answers xlHAlignGeneral, whatever alignment was set; Excel
                ' gives the range's actual alignment.
                Return XlHAlign.xlHAlignGeneral
            End Get
            Set(v As Object)
                Dim a As ClosedXML.Excel.XLAlignmentHorizontalValues
                Select Case System.Convert.ToInt32(v)
                    Case 2, XlHAlign.xlHAlignLeft : a = ClosedXML.Excel.XLAlignmentHorizontalValues.Left
                    Case 3, XlHAlign.xlHAlignCenter : a = ClosedXML.Excel.XLAlignmentHorizontalValues.Center
                    Case 4, XlHAlign.xlHAlignRight : a = ClosedXML.Excel.XLAlignmentHorizontalValues.Right
                    Case XlHAlign.xlHAlignFill : a = ClosedXML.Excel.XLAlignmentHorizontalValues.Fill
                    Case 6, XlHAlign.xlHAlignJustify : a = ClosedXML.Excel.XLAlignmentHorizontalValues.Justify
                    Case XlHAlign.xlHAlignCenterAcrossSelection : a = ClosedXML.Excel.XLAlignmentHorizontalValues.CenterContinuous
                    Case XlHAlign.xlHAlignDistributed : a = ClosedXML.Excel.XLAlignmentHorizontalValues.Distributed
                    Case Else : a = ClosedXML.Excel.XLAlignmentHorizontalValues.General
                End Select
                Estilo.Alignment.Horizontal = a
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                Return Hoja.Cell(Fila1, Col1).Style.Alignment.WrapText
            End Get
            Set(v As Boolean)
                Estilo.Alignment.WrapText = v
            End Set
        End Property

        Public Property ColumnWidth As Double
            Get
                Return Hoja.Column(Col1).Width
            End Get
            Set(v As Double)
                Hoja.Columns(Col1, Col2).Width = v
                If v = 0 Then Hoja.Columns(Col1, Col2).Hide()
                Cambiado()
            End Set
        End Property

        Public Property RowHeight As Double
            Get
                Return Hoja.Row(Fila1).Height
            End Get
            Set(v As Double)
                Hoja.Rows(Fila1, Fila2).Height = v
                Cambiado()
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(HojaExcel, 1, Col1, ClosedXML.Excel.XLHelper.MaxRowNumber, Col2)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(HojaExcel, Fila1, 1, Fila2, ClosedXML.Excel.XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Range
            Get
                If RowIndex Is Nothing Then Return Me
                Dim f = Fila1 + System.Convert.ToInt32(RowIndex) - 1
                Dim c = Col1 + Columna(ColumnIndex) - 1
                Return New Range(HojaExcel, f, c, f, c)
            End Get
        End Property

        ' Column widths (or row heights) to fit what the cells hold.
        Public Sub AutoFit()
            Try
                If FilasEnteras AndAlso Not ColumnasEnteras Then
                    Hoja.Rows(Fila1, Fila2).AdjustToContents()
                ElseIf ColumnasEnteras AndAlso FilasEnteras Then
                    Hoja.Columns().AdjustToContents()
                Else
                    Hoja.Columns(Col1, Col2).AdjustToContents()
                End If
            Catch ex As Exception
                ' Measuring text needs fonts from the system; without them the widths stay as they are.
            End Try
            Cambiado()
        End Sub

        Public Sub Merge(Optional Across As Object = Nothing)
            If Across IsNot Nothing AndAlso System.Convert.ToBoolean(Across) Then
                For f = Fila1 To Fila2
                    Hoja.Range(f, Col1, f, Col2).Merge()
                Next
            Else
                Hoja.Range(Fila1, Col1, Fila2, Col2).Merge()
            End If
            Cambiado()
        End Sub

        Public Sub ClearFormats()
            Usada.Clear(ClosedXML.Excel.XLClearOptions.AllFormats)
            Cambiado()
        End Sub

        Public Sub ClearContents()
            Usada.Clear(ClosedXML.Excel.XLClearOptions.Contents)
            Cambiado()
        End Sub

        ''' <summary>
        ''' Selecting a range does nothing in this stub; in Excel it changes the selection.
        ''' </summary>
        Public Sub [Select]()
        End Sub

        ''' <summary>
        ''' ColorIndex is ignored here; in Excel it colours the border from the palette.
        ''' </summary>
        Public Sub BorderAround(Optional LineStyle As Object = Nothing, Optional Weight As Object = Nothing, Optional ColorIndex As Object = Nothing, Optional Color As Object = Nothing)
            Dim b = Hoja.Range(Fila1, Col1, Fila2, Col2).Style.Border
            b.OutsideBorder = Excel.Borders.Linea(If(LineStyle, XlLineStyle.xlContinuous), Weight)
            If Color IsNot Nothing Then b.OutsideBorderColor = Application.Color(Color)
            Cambiado()
        End Sub
    End Class

    Public Class Font
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Public Property Bold As Boolean
            Get
                Return _r.HojaExcel.Hoja.Cell(_r.Fila1, _r.Col1).Style.Font.Bold
            End Get
            Set(v As Boolean)
                _r.Estilo.Font.Bold = v
            End Set
        End Property

        Public Property Italic As Boolean
            Get
                Return _r.HojaExcel.Hoja.Cell(_r.Fila1, _r.Col1).Style.Font.Italic
            End Get
            Set(v As Boolean)
                _r.Estilo.Font.Italic = v
            End Set
        End Property

        Public Property Size As Double
            Get
                Return _r.HojaExcel.Hoja.Cell(_r.Fila1, _r.Col1).Style.Font.FontSize
            End Get
            Set(v As Double)
                _r.Estilo.Font.FontSize = v
            End Set
        End Property

        Public Property Name As String
            Get
                Return _r.HojaExcel.Hoja.Cell(_r.Fila1, _r.Col1).Style.Font.FontName
            End Get
            Set(v As String)
                _r.Estilo.Font.FontName = v
            End Set
        End Property

        Public WriteOnly Property Color As Object
            Set(v As Object)
                _r.Estilo.Font.FontColor = Application.Color(v)
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Public WriteOnly Property Color As Object
            Set(v As Object)
                _r.Estilo.Fill.BackgroundColor = Application.Color(v)
            End Set
        End Property

        ' Excel's palette: ColorIndex n is the indexed colour n + 7; xlNone (-4142) takes the fill away.
        Public WriteOnly Property ColorIndex As Object
            Set(v As Object)
                Dim n = System.Convert.ToInt32(v)
                If n < 1 OrElse n > 56 Then
                    _r.Estilo.Fill.PatternType = ClosedXML.Excel.XLFillPatternValues.None
                Else
                    _r.Estilo.Fill.BackgroundColor = ClosedXML.Excel.XLColor.FromIndex(n + 7)
                End If
            End Set
        End Property
    End Class

    ' Borders of a range: all of them (Borders) or one edge (Borders(i): 1 left, 2 right, 3 top, 4 bottom,
    ' 7 to 10 the outside edges left, top, bottom, right).
    Public Class Borders
        Private ReadOnly _r As Range
        Private ReadOnly _borde As Integer

        Friend Sub New(r As Range, indice As Object)
            _r = r
            _borde = If(indice Is Nothing, 0, System.Convert.ToInt32(indice))
        End Sub

        Friend Shared Function Linea(estilo As Object, Optional grosor As Object = Nothing) As ClosedXML.Excel.XLBorderStyleValues
            Select Case System.Convert.ToInt32(estilo)
                Case XlLineStyle.xlLineStyleNone, 0 : Return ClosedXML.Excel.XLBorderStyleValues.None
                Case XlLineStyle.xlDash : Return ClosedXML.Excel.XLBorderStyleValues.Dashed
                Case XlLineStyle.xlDot : Return ClosedXML.Excel.XLBorderStyleValues.Dotted
                Case XlLineStyle.xlDouble : Return ClosedXML.Excel.XLBorderStyleValues.Double
                Case XlLineStyle.xlDashDot : Return ClosedXML.Excel.XLBorderStyleValues.DashDot
                Case XlLineStyle.xlDashDotDot : Return ClosedXML.Excel.XLBorderStyleValues.DashDotDot
            End Select
            If grosor IsNot Nothing Then
                Select Case System.Convert.ToInt32(grosor)
                    Case XlBorderWeight.xlHairline : Return ClosedXML.Excel.XLBorderStyleValues.Hair
                    Case XlBorderWeight.xlMedium : Return ClosedXML.Excel.XLBorderStyleValues.Medium
                    Case XlBorderWeight.xlThick : Return ClosedXML.Excel.XLBorderStyleValues.Thick
                End Select
            End If
            Return ClosedXML.Excel.XLBorderStyleValues.Thin
        End Function

        Private Sub Aplicar(estilo As ClosedXML.Excel.XLBorderStyleValues?, color As ClosedXML.Excel.XLColor)
            Dim b = _r.Estilo.Border
            ' Indexes 5, 6, 11 and 12, which are the diagonal and inside borders in Excel, match
            ' no branch and change nothing in this stub.
            Dim todos = _borde = 0
            If todos OrElse _borde = 1 OrElse _borde = 7 Then
                If estilo.HasValue Then b.LeftBorder = estilo.Value
                If color IsNot Nothing Then b.LeftBorderColor = color
            End If
            If todos OrElse _borde = 2 OrElse _borde = 10 Then
                If estilo.HasValue Then b.RightBorder = estilo.Value
                If color IsNot Nothing Then b.RightBorderColor = color
            End If
            If todos OrElse _borde = 3 OrElse _borde = 8 Then
                If estilo.HasValue Then b.TopBorder = estilo.Value
                If color IsNot Nothing Then b.TopBorderColor = color
            End If
            If todos OrElse _borde = 4 OrElse _borde = 9 Then
                If estilo.HasValue Then b.BottomBorder = estilo.Value
                If color IsNot Nothing Then b.BottomBorderColor = color
            End If
        End Sub

        Public WriteOnly Property LineStyle As Object
            Set(v As Object)
                Aplicar(Linea(v), Nothing)
            End Set
        End Property

        Public WriteOnly Property Weight As Object
            Set(v As Object)
                Aplicar(Linea(XlLineStyle.xlContinuous, v), Nothing)
            End Set
        End Property

        Public WriteOnly Property Color As Object
            Set(v As Object)
                Aplicar(Nothing, Application.Color(v))
            End Set
        End Property
    End Class

End Namespace
