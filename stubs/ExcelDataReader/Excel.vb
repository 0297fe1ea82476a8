' Stand-in for ExcelDataReader 2.x (namespace Excel): its reader factory and reader, handing on to the
' served ExcelDataReader 3.x.
Imports System.IO

Namespace Excel

    Public Interface IExcelDataReader
        ''' <summary>When set, AsDataSet takes each sheet's first row as the column names.</summary>
        Property IsFirstRowAsColumnNames As Boolean
        ''' <summary>Every sheet as a DataTable (named after the sheet) of Object columns.</summary>
        Function AsDataSet() As DataSet
        Sub Close()
    End Interface

    Public NotInheritable Class ExcelReaderFactory

        Private Sub New()
        End Sub

        ''' <summary>A reader of a binary (.xls) workbook.</summary>
        Public Shared Function CreateBinaryReader(fileStream As Stream) As IExcelDataReader
            Return New Leitor(Global.ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(fileStream))
        End Function

        ''' <summary>A reader of an OpenXML (.xlsx) workbook.</summary>
        Public Shared Function CreateOpenXmlReader(fileStream As Stream) As IExcelDataReader
            Return New Leitor(Global.ExcelDataReader.ExcelReaderFactory.CreateOpenXmlReader(fileStream))
        End Function

        Private Class Leitor
            Implements IExcelDataReader

            Private ReadOnly leitor As Global.ExcelDataReader.IExcelDataReader

            Public Sub New(leitor As Global.ExcelDataReader.IExcelDataReader)
                Me.leitor = leitor
            End Sub

            Public Property IsFirstRowAsColumnNames As Boolean Implements IExcelDataReader.IsFirstRowAsColumnNames

            Public Function AsDataSet() As DataSet Implements IExcelDataReader.AsDataSet
                Dim ds As New DataSet()
                Do
                    Dim dt As New DataTable(leitor.Name)
                    Dim primeira = True
                    While leitor.Read()
                        If primeira Then
                            For i = 0 To leitor.FieldCount - 1
                                Dim nome = If(IsFirstRowAsColumnNames, Convert.ToString(leitor.GetValue(i)), Nothing)
                                ' Without a name the column gets DataTable's own (Column1, Column2, ...).
                                dt.Columns.Add(If(String.IsNullOrEmpty(nome), Nothing, nome), GetType(Object))
                            Next
                            primeira = False
                            If IsFirstRowAsColumnNames Then Continue While
                        End If
                        Dim valores(leitor.FieldCount - 1) As Object
                        For i = 0 To leitor.FieldCount - 1
                            valores(i) = If(leitor.GetValue(i), DBNull.Value)
                        Next
                        dt.Rows.Add(valores)
                    End While
                    ds.Tables.Add(dt)
                Loop While leitor.NextResult()
                Return ds
            End Function

            Public Sub Close() Implements IExcelDataReader.Close
                leitor.Close()
            End Sub
        End Class

    End Class

End Namespace
