' Stand-in for Microsoft Excel automation ("Excel.Application" through CreateObject), which cannot
' be had here. It is compiled into the program: CreateObject("Excel.Application") finds this class
' by its ProgId, so the call sites stay as they are.
' It declares only what the code calls: Workbooks.Open, Worksheets(1), Activate, Cells(r, c).Value,
' Close and Quit. Real .xls/.xlsx workbooks are read through NPOI. Any other file is read as the
' tab-separated text that the program writes itself with an .xls name, the way Excel opens such a
' file through automation: numbers in the US form become Double, dates in the US form M/d/yyyy
' become Date, everything else stays text as written. As in Excel, an empty cell's Value is
' Nothing, a number is a Double and a date cell is a Date.
Namespace Global.Microsoft.Office.Interop.Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(ByVal Filename As String) As Workbook
            Dim Inizio(3) As Byte
            Using Flusso As New System.IO.FileStream(Filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Flusso.Read(Inizio, 0, 4)
                Flusso.Position = 0
                ' OLE2 (.xls) and zip (.xlsx) files are real workbooks; anything else is text.
                If (Inizio(0) = &HD0 AndAlso Inizio(1) = &HCF) OrElse (Inizio(0) = &H50 AndAlso Inizio(1) = &H4B) Then
                    Return New Workbook(NPOI.SS.UserModel.WorkbookFactory.Create(Flusso))
                End If
            End Using
            Return New Workbook(System.IO.File.ReadAllLines(Filename))
        End Function
    End Class

    Public Class Workbook
        Private Libro As NPOI.SS.UserModel.IWorkbook
        Private Righe As String()

        Friend Sub New(ByVal LibroExcel As NPOI.SS.UserModel.IWorkbook)
            Libro = LibroExcel
        End Sub

        Friend Sub New(ByVal RigheTesto As String())
            Righe = RigheTesto
        End Sub

        Public ReadOnly Property Worksheets(ByVal Index As Integer) As Worksheet
            Get
                If Libro Is Nothing Then
                    If Index <> 1 Then Throw New ArgumentOutOfRangeException("Index")
                    Return New Worksheet(Righe)
                End If
                Return New Worksheet(Libro.GetSheetAt(Index - 1))
            End Get
        End Property

        Public Sub Close()
            Libro = Nothing
            Righe = Nothing
        End Sub
    End Class

    Public Class Worksheet
        Private Foglio As NPOI.SS.UserModel.ISheet
        Private Righe As String()

        Friend Sub New(ByVal FoglioExcel As NPOI.SS.UserModel.ISheet)
            Foglio = FoglioExcel
        End Sub

        Friend Sub New(ByVal RigheTesto As String())
            Righe = RigheTesto
        End Sub

        Public Sub Activate()
        End Sub

        Public ReadOnly Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                If RowIndex < 1 OrElse ColumnIndex < 1 Then Throw New ArgumentOutOfRangeException("Cells")
                If Foglio Is Nothing Then
                    Dim Testo As String = Nothing
                    If RowIndex <= Righe.Length Then
                        Dim Campi As String() = Righe(RowIndex - 1).Split(ControlChars.Tab)
                        If ColumnIndex <= Campi.Length Then Testo = Campi(ColumnIndex - 1)
                    End If
                    Return New Range(ValoreDaTesto(Testo))
                End If
                Dim Riga As NPOI.SS.UserModel.IRow = Foglio.GetRow(RowIndex - 1)
                If Riga Is Nothing Then Return New Range(Nothing)
                Return New Range(ValoreDaCella(Riga.GetCell(ColumnIndex - 1)))
            End Get
        End Property

        Private Shared Function ValoreDaTesto(ByVal Testo As String) As Object
            If String.IsNullOrEmpty(Testo) Then Return Nothing
            Dim Stati As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("en-US")
            Dim Numero As Double
            If Double.TryParse(Testo, System.Globalization.NumberStyles.Float, Stati, Numero) Then Return Numero
            Dim Data As Date
            If Date.TryParseExact(Testo.Trim(), {"M/d/yyyy", "M/d/yy", "M/d/yyyy H:mm", "M/d/yyyy H:mm:ss"}, Stati, System.Globalization.DateTimeStyles.None, Data) Then Return Data
            Return Testo
        End Function

        Private Shared Function ValoreDaCella(ByVal Cella As NPOI.SS.UserModel.ICell) As Object
            If Cella Is Nothing Then Return Nothing
            Dim Tipo As NPOI.SS.UserModel.CellType = Cella.CellType
            If Tipo = NPOI.SS.UserModel.CellType.Formula Then Tipo = Cella.CachedFormulaResultType
            Select Case Tipo
                Case NPOI.SS.UserModel.CellType.Blank
                    Return Nothing
                Case NPOI.SS.UserModel.CellType.Numeric
                    If NPOI.SS.UserModel.DateUtil.IsCellDateFormatted(Cella) Then Return Cella.DateCellValue.Value
                    Return Cella.NumericCellValue
                Case NPOI.SS.UserModel.CellType.String
                    Return Cella.StringCellValue
                Case NPOI.SS.UserModel.CellType.Boolean
                    Return Cella.BooleanCellValue
            End Select
            Return Cella.ToString()
        End Function
    End Class

    Public Class Range
        Private Valore As Object

        Friend Sub New(ByVal ValoreCella As Object)
            Valore = ValoreCella
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return Valore
            End Get
        End Property
    End Class

End Namespace
