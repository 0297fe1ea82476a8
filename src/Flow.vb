' Renders a question whose answer options are school classes, grouping them by year into one
' ctrlTurma child per year inside PATurmas, and reads the selected classes back as answers.
' PopulateForm builds the layout from the question's own options and the stored answers.
' RePopulate rebuilds the layout from the classes of a given list of year IDs, reusing the current
' Valor and p, so PopulateForm must run first. Reposta and RespostaInvalida both gather each
' ctrlTurma's GetAnswers. The filled flag keeps the checkbox handler from raising SelecionouCoisa
' until population has finished.
Imports Gizmox.WebGUI.Forms
Imports PAAServices.Questionarios
Imports System.Collections.Generic
Imports PAAServices.Turmas
Imports System.Web
Imports PAAServices

Partial Public Class Flow
    Inherits InovarMais.Core.Web.UserControlBase
    Implements EuSouUmaPergunta

    ''' <summary>
    ''' Cleared at the start of PopulateForm and set at its end; cbxlDados_ItemCheck does nothing
    ''' while it is False.
    ''' </summary>
    Dim filled As Boolean = False

    ''' <summary>
    ''' Carries one Resposta per checked CheckBox in PAContent, with ID taken from the box's Tag and
    ''' ValorText from its Text.
    ''' </summary>
    Public Event SelecionouCoisa(ByVal l As List(Of PerguntaComRespostas.Resposta))

    Dim p As Pergunta

    ''' <summary>
    ''' Replaced by PopulateForm; RePopulate filters it per year to preselect classes in the rebuilt
    ''' controls.
    ''' </summary>
    Public Valor As New List(Of PerguntaComRespostas.Resposta)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub PopulateForm(ByVal p As Pergunta, ByVal valor As List(Of PerguntaComRespostas.Resposta))

        filled = False
        Me.p = p
        Me.Valor = valor

        lblLegenda.Text = p.Texto()
        If p.RespostaObrigatoria Then
            lblLegenda.Text &= " *"
        End If

        ' The height grows 14 per extra wrapped line of caption, e.g. 3 lines add 28.
        Dim numLinhas = Utils.BuildNumLinhas(lblLegenda.Text, lblLegenda.Font, Me.Width - 50)

        If numLinhas > 1 Then
            Me.Height += (14 * (numLinhas - 1))
        End If

        btTooltip.Visible = False
        ' When there is no help text the button stays hidden and the caption is widened by 15
        ' instead.
        If p.ToolTip <> "" Then
            btTooltip.Visible = True
            btTooltip.CustomTemplate = "pnlHelp"
            ExtendedToolTip1.SetToolTip(lblLegenda, p.ToolTip & "")
            ExtendedToolTip1.SetToolTip(btTooltip, p.ToolTip)
            btTooltip.Margin = New Padding(0, 5, 5, 0)
        Else
            lblLegenda.Width += 15
        End If

        ' Option IDs are class IDs, converted with CInt before lookup.
        Dim lTurmas = TurmaService.GetByIds(p.OpcoesDeResposta.Select(Function(a) CInt(a.ID)))

        ' Key fields make the anonymous type compare by value, so Distinct yields one entry per
        ' year even when many classes share it.
        Dim anos = lTurmas.Select(Function(l)
                                      Return New With {Key l.Ano.ID, Key l.Ano.NomeReduzido, Key l.Ano.OrdemDeVisualizacao}
                                  End Function).Distinct

        Me.PATurmas.Controls.Clear()
        ' Each year column is 123 wide, e.g. 4 years give a width of 492.
        Me.PATurmas.Width = anos.Count * 123

        For Each a In anos.OrderByDescending(Function(x) x.OrdemDeVisualizacao)

            ' Copied to a local so the lambdas below capture this year's value.
            Dim oldA = a
            Dim turmas = lTurmas.FindAll(Function(x) x.Ano.ID = oldA.ID)
            Dim lIdTurmas = turmas.Select(Function(x) x.Id).Distinct()

            ' Only stored answers whose ID is one of this year's classes are passed on, so each
            ' child preselects its own classes.
            Dim lRespostas = valor.FindAll(Function(x) lIdTurmas.Contains(CInt(x.ID)))
            Dim lOpcoes = p.OpcoesDeResposta.FindAll(Function(x) lIdTurmas.Contains(CInt(x.ID)))

            'note que addControl aqui é para ctrlTurma. Para cada ano, entra um botão de cada turma
            Dim c As New ctrlTurma
            c.Tag = oldA.ID
            c.Populate(oldA.NomeReduzido, lOpcoes, lRespostas)
            Me.PATurmas.Controls.Add(c)
            c.Dock = DockStyle.Left
            ' In VB a Nothing IDAssociacao also compares equal to "", so the child is enabled
            ' unless the question has a non-empty association, matching SouSoDeLeitura.
            c.Enabled = p.IDAssociacao = ""

        Next

        filled = True

    End Sub

    Public Sub RePopulate(ByVal lIdAnos As List(Of Integer))


        Dim lOpcoes = Utils.GetTurmasComoResposta(lIdAnos)
        Dim lTurmas = TurmaService.GetByIds(lOpcoes.Select(Function(a) CInt(a.ID)))

        ' Keeps only classes whose year is in the requested list.
        Dim anos = lTurmas.Where(Function(l) (lIdAnos.Contains(l.Ano.ID))).Select(Function(l)
                                                                                      Return New With {Key l.Ano.ID, Key l.Ano.NomeReduzido, Key l.Ano.OrdemDeVisualizacao}
                                                                                  End Function).Distinct

        ' If no class falls in the requested years, every year of the returned classes is shown
        ' instead.
        If anos.Count = 0 Then
            anos = lTurmas.Select(Function(l)
                                      Return New With {Key l.Ano.ID, Key l.Ano.NomeReduzido, Key l.Ano.OrdemDeVisualizacao}
                                  End Function).Distinct
        End If

        Me.PATurmas.Controls.Clear()
        Me.PATurmas.Width = anos.Count * 123

        For Each a In anos.OrderByDescending(Function(x) x.OrdemDeVisualizacao)

            Dim oldA = a
            Dim turmas = lTurmas.FindAll(Function(x) x.Ano.ID = oldA.ID)
            Dim lIdTurmas = turmas.Select(Function(x) x.Id).Distinct()

            Dim lRespostas = Valor.FindAll(Function(x) lIdTurmas.Contains(CInt(x.ID)))
            Dim lOpcoes2 = lOpcoes.FindAll(Function(x) lIdTurmas.Contains(CInt(x.ID)))

            'note que addControl aqui é para ctrlTurma. Para cada ano, entra um botão de cada turma
            Dim c As New ctrlTurma
            c.Tag = oldA.ID
            c.Populate(oldA.NomeReduzido, lOpcoes2, lRespostas)
            Me.PATurmas.Controls.Add(c)
            c.Dock = DockStyle.Left
            c.Enabled = p.IDAssociacao = ""

        Next
    End Sub

    Public Function Reposta() As PerguntaComRespostas Implements EuSouUmaPergunta.Reposta

        Dim res As New List(Of PerguntaComRespostas.Resposta)
        ' A hidden question reports an empty answer list, whatever its children hold.
        If Visible = False Then
            Return New PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = res}
        End If

        ' Answers are concatenated in the order the children sit in PATurmas.
        For Each o In Me.PATurmas.Controls
            Dim c = TryCast(o, ctrlTurma)
            If c IsNot Nothing Then
                Dim resTelerik = c.GetAnswers
                If resTelerik.Count <> 0 Then
                    res.AddRange(resTelerik)
                End If

            End If
        Next

        Return New PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = res}
    End Function

    Public Function RespostaInvalida() As Boolean Implements EuSouUmaPergunta.RespostaInvalida

        Dim afterCaught = 0

        For Each o In Me.PATurmas.Controls
            Dim c = TryCast(o, ctrlTurma)
            If c IsNot Nothing Then
                Dim resC = c.GetAnswers
                If resC.Count <> 0 Then
                    afterCaught += 1
                End If
            End If
        Next

        ' Only a mandatory question with no selection in any year is invalid; an optional one is
        ' always valid, and visibility is not checked here.
        If p.RespostaObrigatoria AndAlso afterCaught = 0 Then Return True
        Return False

    End Function

    Public Function Pergunta() As String Implements EuSouUmaPergunta.Pergunta
        Return p.Texto()
    End Function

    Private Sub cbxlDados_ItemCheck(ByVal sender As Object, ByVal e As EventArgs)

        If Not filled Then Exit Sub

        Dim newRes As New List(Of PerguntaComRespostas.Resposta)
        For Each o In PAContent.Controls
            Dim c = TryCast(o, CheckBox)
            If c IsNot Nothing Then
                If c.Checked Then
                    newRes.Add(New PerguntaComRespostas.Resposta With {.ID = c.Tag, .ValorText = c.Text})
                End If
            End If
        Next

        RaiseEvent SelecionouCoisa(newRes)
    End Sub

    Public Function SouSoDeLeitura() As Boolean Implements EuSouUmaPergunta.SouSoDeLeitura
        ' Read-only exactly when the association ID is neither Nothing nor empty.
        Return p.IDAssociacao IsNot Nothing AndAlso p.IDAssociacao <> ""
    End Function

    Public Function RespostaNula() As Boolean Implements EuSouUmaPergunta.RespostaNula

        ' Always False for this question type.
        Return False
    End Function

End Class
