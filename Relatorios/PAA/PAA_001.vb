Namespace PAA.PAA_001

    ''' <summary>The header of a proposal or evaluation: the title, the state and the school's contacts.</summary>
    Public Class Construtor
        Public Property EstadoProposta As String
        Public Property TItuloRelatorio As String
        Public Property EmailEscola As String
        Public Property FaxEscola As String
        Public Property MoradaEscola As String
        Public Property TelfEscola As String
        ''' <summary>The report's code, printed at its foot ("PAA01", "PAA02", "PAA03").</summary>
        Public Property IDRelatorio As String
        ''' <summary>Adds a line where the approval date is written.</summary>
        Public Property ComDataAprovacao As Boolean
        Public Property LogotipoCabecalho As Image
    End Class

    ''' <summary>One question (Proposta) and its answers (LinhaProposta).</summary>
    Public Class Formula
        Public Property LinhaProposta As String
        Public Property Proposta As String
    End Class

    ''' <summary>A proposal or evaluation of an activity: the header, then a row per question.</summary>
    Public Class relatorio
        Inherits Report

        Private ReadOnly cabecalho As Construtor
        Private formulas As New List(Of Formula)

        Public Sub New(c As Construtor)
            cabecalho = c
        End Sub

        Public Sub SetToReport(l As List(Of Formula))
            formulas = l
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String())
            l.Add({cabecalho.TItuloRelatorio})
            l.Add({cabecalho.EstadoProposta})
            l.Add({cabecalho.MoradaEscola})
            l.Add({Rotulo("Telefone", cabecalho.TelfEscola), Rotulo("Fax", cabecalho.FaxEscola), Rotulo("Email", cabecalho.EmailEscola)})
            For Each f In formulas
                l.Add({f.Proposta, f.LinhaProposta})
            Next
            If cabecalho.ComDataAprovacao Then l.Add({"Data de aprovação: ____/____/______"})
            l.Add({cabecalho.IDRelatorio})
            Return l
        End Function

    End Class

End Namespace
