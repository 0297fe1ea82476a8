Imports InovarMais.Core.Web
Imports PAAServices.PlanosAnuais

Public Class JEscolheConfigPAA
    Inherits FormBase
    ''' <summary>
    ''' Set only by Populate, and both click handlers read it, so Populate must run before either
    ''' label is clicked.
    ''' </summary>
    Dim myPlano As PlanoAnual

#Region " CLASS PROCEDURES "

#Region " PUBLIC INSTANCE PROCEDURES "

    ' <summary>
    ' Carrega a instância da classe
    ' </summary>
    ' <param name="plano"></param>
    ' <remarks></remarks>
    Public Sub Populate(plano As PlanoAnual)
        myPlano = plano
    End Sub

#End Region ' PUBLIC INSTANCE PROCEDURES

#End Region ' CLASS PROCEDURES


    ' <summary>
    ' Evento click que exibe a tela de redação do PAA
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lblPAA_Click(sender As Object, e As EventArgs) Handles lblPAA.Click
        ' Plans from before school year 2019 open the older editor; 2019 and later open
        ' JRedacaoPAA2019. Both take only the plan Id.
        If myPlano.AnoLetivo < 2019 Then
            Using oRedacao As New JRedacaoPAA
                oRedacao.Populate(myPlano.Id)
                oRedacao.ShowDialog()
            End Using
        Else
            Using oRedacao As New JRedacaoPAA2019
                oRedacao.Populate(myPlano.Id)
                oRedacao.ShowDialog()
            End Using
        End If
    End Sub

    ' <summary>
    ' Evento click que exibe a tela de redação da avaliação do PAA
    ' </summary>
    ' <param name="sender"></param>
    ' <param name="e"></param>
    ' <remarks></remarks>
    Private Sub lblAvaliacao_Click(sender As Object, e As EventArgs) Handles lblAvaliacao.Click
        ' The evaluation editor is the same screen for every school year.
        Dim oRedacao As New JRedacaoAvaliacaoPAA
        oRedacao.Populate(myPlano.Id)
        oRedacao.ShowDialog()
    End Sub
End Class
