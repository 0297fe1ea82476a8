Namespace PAA.PAA02

    ''' <summary>A question of the participants' evaluation and the count of each of its answers.</summary>
    Public Class Questao
        Public Property Titulo As String
        Public Property Opcoes As New List(Of Resposta)

        Public Class Resposta
            Public Property Designacao As String
            Public Property Valor As String
        End Class
    End Class

    Public Class PAA02_DataSource
        Public Property Itens As New List(Of Questao)
    End Class

    ''' <summary>The body of the participants' evaluation: each question and its answers' counts.</summary>
    Public Class AdicionarItemCaraterizacao
        Inherits Report

        Private fontes As New List(Of PAA02_DataSource)
        Private percentagens As Boolean

        ''' <summary>
        ''' Sets the questions to print and returns this report. With comPercentagens, each count is
        ''' followed by its share of the question's answers.
        ''' </summary>
        Public Function AdicionarItemCaraterizacao(l As List(Of PAA02_DataSource), comPercentagens As Boolean) As Report
            fontes = l
            percentagens = comPercentagens
            Return Me
        End Function

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String())
            For Each q In fontes.SelectMany(Function(x) x.Itens)
                l.Add({q.Titulo})
                Dim total = q.Opcoes.Sum(Function(o) Val(o.Valor))
                For Each o In q.Opcoes
                    If percentagens AndAlso total > 0 Then
                        l.Add({o.Designacao, o.Valor, Math.Round(100 * Val(o.Valor) / total) & "%"})
                    Else
                        l.Add({o.Designacao, o.Valor})
                    End If
                Next
            Next
            Return l
        End Function

    End Class

    ''' <summary>The page around a report body: its name, title and the school's contacts.</summary>
    Public Class LayoutReport
        Inherits Report

        Public Property NomeRelatorio As String
        Public Property Contatos As New List(Of TodosContatos)
        Public Property DadosTitulo As titulo
        Public Property ImagemCabecalho As Byte()

        Private documento As Report

        Public Class TodosContatos
            Public Property email As String
            Public Property fax As String
            Public Property telefone As String
        End Class

        Public Class titulo
            Public Property Titulo As String
        End Class

        ''' <summary>The body doc inside the page of layout, as a PDF.</summary>
        Public Function LayoutRepor(doc As Report, layout As LayoutReport) As Byte()
            layout.documento = doc
            Return layout.ToPDF()
        End Function

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String())
            l.Add({NomeRelatorio})
            l.Add({DadosTitulo.Titulo})
            For Each c In Contatos
                l.Add({Rotulo("Telefone", c.telefone), Rotulo("Fax", c.fax), Rotulo("Email", c.email)})
            Next
            l.AddRange(documento.Linhas())
            Return l
        End Function

    End Class

End Namespace
