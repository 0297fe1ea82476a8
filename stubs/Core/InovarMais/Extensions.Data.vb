' Stand-in for the maker's library InovarMais.Core (InovarMais.Core.Extensions.Data): DataRow and
' DataTable helpers, including the Excel exports (EPPlus for .xlsx, NPOI for the .xls template).
Imports System.IO
Imports System.Runtime.CompilerServices
Imports NPOI.HSSF.UserModel
Imports OfficeOpenXml

Namespace InovarMais.Core.Extensions.Data

    Public Module DataRows

        ''' <summary>The column's value as text; "" when the column is absent or holds DBNull.</summary>
        <Extension>
        Public Function [Try](row As DataRow, coluna As String) As String
            Return [Try](Of String)(row, coluna, "")
        End Function

        ''' <summary>The column's value converted to T; the default when the column is absent, holds DBNull or does not convert.</summary>
        <Extension>
        Public Function [Try](Of T)(row As DataRow, coluna As String, [default] As T) As T
            If Not row.Table.Columns.Contains(coluna) OrElse row.IsNull(coluna) Then Return [default]
            Try
                Return CType(Convert.ChangeType(row(coluna), GetType(T)), T)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return [default]
            End Try
        End Function

    End Module

    Public Module DataTables

        ''' <summary>The first column of the first row, or the default when the table has no rows or it holds DBNull.</summary>
        <Extension>
        Public Function FirstCell(Of T)(dt As DataTable, [default] As T) As T
            If dt.Rows.Count = 0 OrElse dt.Columns.Count = 0 OrElse dt.Rows(0).IsNull(0) Then Return [default]
            Return CType(Convert.ChangeType(dt.Rows(0)(0), GetType(T)), T)
        End Function

        ''' <summary>The distinct values of the column (DBNull left out), in the order they first appear.</summary>
        <Extension>
        Public Function Distinct(Of T)(dt As DataTable, coluna As String) As IEnumerable(Of T)
            Return dt.AsEnumerable().Where(Function(r) Not r.IsNull(coluna)).
                Select(Function(r) CType(Convert.ChangeType(r(coluna), GetType(T)), T)).Distinct().ToList()
        End Function

        ''' <summary>Adds the columns Key (Integer) and Value (String) of a key/value list.</summary>
        <Extension>
        Public Sub SetStructure(dt As DataTable)
            SetStructure(Of Integer, String)(dt)
        End Sub

        ''' <summary>Adds the columns Key and Value of a key/value list, of the given types.</summary>
        <Extension>
        Public Sub SetStructure(Of TKey, TValue)(dt As DataTable)
            dt.Columns.Add("Key", GetType(TKey))
            dt.Columns.Add("Value", GetType(TValue))
        End Sub

        ''' <summary>Writes the table (header row of the column names, then its rows) to a new .xls file and returns its path.</summary>
        <Extension>
        Public Function ExportToExcel(dt As DataTable) As String
            Dim livro As New HSSFWorkbook()
            Dim folha = livro.CreateSheet(If(String.IsNullOrEmpty(dt.TableName), "Folha1", dt.TableName))
            Dim cabecalho = folha.CreateRow(0)
            For c = 0 To dt.Columns.Count - 1
                cabecalho.CreateCell(c).SetCellValue(dt.Columns(c).ColumnName)
            Next
            For r = 0 To dt.Rows.Count - 1
                Dim linha = folha.CreateRow(r + 1)
                For c = 0 To dt.Columns.Count - 1
                    If Not dt.Rows(r).IsNull(c) Then linha.CreateCell(c).SetCellValue(CStr(dt.Rows(r)(c)))
                Next
            Next
            Dim caminho = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
            Using fs = File.Create(caminho)
                livro.Write(fs)
            End Using
            Return caminho
        End Function

        ''' <summary>The table as an .xlsx workbook: one sheet, a header row of the column names, then its rows.</summary>
        <Extension>
        Public Function ExportToNewByteArrayExcel(dt As DataTable) As Byte()
            Using pacote As New ExcelPackage()
                Dim folha = pacote.Workbook.Worksheets.Add(If(String.IsNullOrEmpty(dt.TableName), "Folha1", dt.TableName))
                folha.Cells("A1").LoadFromDataTable(dt, True)
                Return pacote.GetAsByteArray()
            End Using
        End Function

    End Module

End Namespace
