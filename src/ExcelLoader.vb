' Reads the first worksheet of a spreadsheet file into a DataTable, with one function for the
' older binary workbook format and one for the Open XML format. Both open the file read-only,
' treat the first row as column headers, copy the whole workbook into a DataSet, close the reader
' inside the stream's lifetime, and return only the first table.
Imports System.Data
Imports System.IO

Public Class ExcelLoader

    Public Shared Function GetDataTable(ByVal filePath As String) As DataTable
        Dim excelReader As Excel.IExcelDataReader
        Dim ds As System.Data.DataSet
        Using fs As FileStream = File.Open(filePath, FileMode.Open, FileAccess.Read)
            excelReader = Excel.ExcelReaderFactory.CreateBinaryReader(fs)
            Try
                ' This must be set before AsDataSet, or the header row would come back as an
                ' ordinary data row with generic column names.
                excelReader.IsFirstRowAsColumnNames = True
                ds = excelReader.AsDataSet()
            Finally
                excelReader.Close()
            End Try
        End Using
        Return ds.Tables(0)
    End Function
    Public Shared Function GetDataTableXLSX(ByVal filePath As String) As DataTable
        Dim excelReader As Excel.IExcelDataReader
        Dim ds As System.Data.DataSet
        Using fs As FileStream = File.Open(filePath, FileMode.Open, FileAccess.Read)
            excelReader = Excel.ExcelReaderFactory.CreateOpenXmlReader(fs)
            Try
                excelReader.IsFirstRowAsColumnNames = True
                ds = excelReader.AsDataSet()
            Finally
                excelReader.Close()
            End Try
        End Using
        Return ds.Tables(0)
    End Function
End Class
