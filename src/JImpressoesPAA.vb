' Lets the user print either the annual plan report or its evaluation report for the school year
' that Populate sets. Each click opens an options dialog, picking the older variant for years
' before 2019, and subscribes to the dialog's Imprime event. The handler builds the document in
' the chosen format and sends it as a download named after the year. Populate must run before any
' click, because the branches and the file names read _anoLetivo.
Imports InovarMais.Core.Web

Public Class JImpressoesPAA
    Inherits FormBase

    ''' <summary>
    ''' School year used for the dialog choice, document generation and file name; it stays 0 until
    ''' Populate runs.
    ''' </summary>
    Dim _anoLetivo As Int32

#Region " CLASS PROCEDURES "

#Region " PUBLIC INSTANCE PROCEDURES "

    ' <summary>
    ' Carrega a instância da classe
    ' </summary>
    ' <param name="anoLetivo"></param>
    ' <remarks></remarks>
    Public Sub Populate(anoLetivo As Int32)
        _anoLetivo = anoLetivo
    End Sub

#End Region ' PUBLIC INSTANCE PROCEDURES

#End Region ' CLASS PROCEDURES


    Private Sub lblPAA_Click(sender As Object, e As EventArgs) Handles lblPAA.Click
        ' 2018 takes the older dialog, which is not given the year, while 2019 takes the newer
        ' one, which receives it through Populate.
        If _anoLetivo < 2019 Then
            Using oPrint As New JOpcaoImpressaoRelatorioPAA
                ' The handler is attached before ShowDialog so that an Imprime raised while the
                ' dialog is open reaches ImprimeRelatorio.
                AddHandler oPrint.Imprime, AddressOf ImprimeRelatorio
                oPrint.ShowDialog()
            End Using
        Else
            Using oPrint As New JOpcaoImpressaoRelatorioPAA2019
                oPrint.Populate(_anoLetivo)
                AddHandler oPrint.Imprime, AddressOf ImprimeRelatorio
                oPrint.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub ImprimeRelatorio(op As TipoDadosRelatorioPAA, tipoDoc As ImpressoesHelper.TipoDoc, comTextos As Boolean, organizacao As OrganizacaoRelatorioPAA, periodo As Periodo)
        ' Any TipoDoc other than Pdf counts as Word, so the extension and the content type always
        ' match.
        Dim ext As String = If(tipoDoc = ImpressoesHelper.TipoDoc.Pdf, ".pdf", ".docx")
        Dim contentType = InovarMais.Core.[Shared].DownloadContentType.Pdf
        If tipoDoc <> ImpressoesHelper.TipoDoc.Pdf Then
            contentType = InovarMais.Core.[Shared].DownloadContentType.OpenXmlWord
        End If
        ' For example, year 2020 in Word becomes "PAA_2020.docx".
        SendFile(New GeneratePAA().Build(_anoLetivo, tipoDoc, op, comTextos, organizacao, periodo), "PAA_" & _anoLetivo & ext, contentType)
    End Sub


    Private Sub lblAvaliacao_Click(sender As Object, e As EventArgs) Handles lblAvaliacao.Click
        If _anoLetivo < 2019 Then
            Using oPrint As New JOpcaoImpressaoAvaliacaoPAA
                AddHandler oPrint.Imprime, AddressOf ImprimeRelatorioAvaliacao
                oPrint.ShowDialog()
            End Using
        Else
            Using oPrint As New JOpcaoImpressaoAvaliacaoPAA2019
                oPrint.Populate(_anoLetivo)
                AddHandler oPrint.Imprime, AddressOf ImprimeRelatorioAvaliacao
                oPrint.ShowDialog()
            End Using
        End If

    End Sub

    Private Sub ImprimeRelatorioAvaliacao(tipoDoc As ImpressoesHelper.TipoDoc, periodo As Periodo, incluirAtividades As Boolean)
        Dim ext As String = If(tipoDoc = ImpressoesHelper.TipoDoc.Pdf, ".pdf", ".docx")
        Dim contentType = InovarMais.Core.[Shared].DownloadContentType.Pdf
        If tipoDoc <> ImpressoesHelper.TipoDoc.Pdf Then
            contentType = InovarMais.Core.[Shared].DownloadContentType.OpenXmlWord
        End If
        ' For example, year 2018 in Pdf becomes "PAA_Avaliacao_2018.pdf".
        SendFile(New GeneratePAAAvaliacaoDoPlano().Build(_anoLetivo, tipoDoc, periodo, incluirAtividades), "PAA_Avaliacao_" & _anoLetivo & ext, contentType)
    End Sub
End Class
