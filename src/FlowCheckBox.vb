' Shows a question as one checkbox per answer option and reports which ones are checked.
' PopulateForm must run first: it stores the question, sizes the label, builds the boxes with
' their initial checks, and only then sets filled. Reposta, RespostaInvalida and the change
' handler each rebuild the selection by scanning PAContent, taking the ID from Tag and the text
' from Text. SetReadOnlyAndSelectChoosenMonths sets checks from dates without raising events.
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports PAAServices.Questionarios
Imports Gizmox.WebGUI.Common.Resources
Imports InovarDiretorApi

Public Class FlowCheckBox
    Inherits UserControlBase
    Implements EuSouUmaPergunta

    ''' <summary>
    ''' Stays False until PopulateForm has built every checkbox; while False the change handler
    ''' exits without raising events.
    ''' </summary>
    Private filled As Boolean = False
    Private p As Pergunta
    Public Event SelecionouCoisa(l As List(Of PerguntaComRespostas.Resposta))
    Public Event EscolheuOpcao(temOps As Boolean)
    Public Valor As New List(Of PerguntaComRespostas.Resposta)

    Public Sub PopulateForm(p As Pergunta, valor As List(Of PerguntaComRespostas.Resposta))
        filled = False
        Me.p = p
        ' Nothing here writes later changes back into Valor, so the live selection is only known
        ' by scanning the checkboxes.
        Me.Valor = valor
        Me.lblLegenda.Text = p.Texto
        If p.RespostaObrigatoria Then Me.lblLegenda.Text &= " *"

        Dim NumLinhas As Integer = Utils.BuildNumLinhas(Me.lblLegenda.Text, Me.lblLegenda.Font, Me.Width - 50)
        ' Each extra label line adds 14 pixels, so a three-line caption adds 28.
        If NumLinhas > 1 Then
            Me.Height += 14 * (NumLinhas - 1)
        End If
        Me.btTooltip.Visible = False
        If p.ToolTip <> "" Then
            Me.btTooltip.Visible = True
            Me.btTooltip.CustomTemplate = "pnlHelp"
            ExtendedToolTip1.SetToolTip(Me.lblLegenda, p.ToolTip)
            ExtendedToolTip1.SetToolTip(btTooltip, p.ToolTip)
            Me.btTooltip.Margin = New Padding(0, 5, 5, 0)
        Else
            Me.lblLegenda.Width += 15
        End If

        For Each op In Me.p.OpcoesDeResposta
            Dim cb As New CheckBox()
            cb.Text = op.Valor
            cb.Tag = op.ID
            cb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            cb.Padding = New Padding(5, 4, 0, 0)
            cb.AutoSize = True
            Me.PAContent.Controls.Add(cb)
            ' A box starts checked when any entry in valor has the same ID as its option.
            cb.Checked = valor.Where(Function(x) x.ID = op.ID).Count > 0
            ' In VB, comparing a Nothing string with "" is True, so boxes stay editable for both
            ' Nothing and empty IDAssociacao, the reverse of SouSoDeLeitura.
            cb.Enabled = p.IDAssociacao = ""
            AddHandler cb.CheckedChanged, AddressOf cbxlDados_ItemCheck
        Next
        filled = True
    End Sub

    Public Function Reposta() As PerguntaComRespostas Implements EuSouUmaPergunta.Reposta
        Dim l As New List(Of PerguntaComRespostas.Resposta)
        ' A hidden control always reports an empty answer list, whatever boxes are checked.
        If Me.Visible = False Then
            Return New PerguntaComRespostas() With {.Pergunta = p.ID, .Respostas = l}
        End If
        For Each c In Me.PAContent.Controls
            Dim cb As CheckBox = TryCast(c, CheckBox)
            If cb IsNot Nothing AndAlso cb.Checked = True Then
                l.Add(New PerguntaComRespostas.Resposta() With {.ID = CStr(cb.Tag), .ValorText = cb.Text})
            End If
        Next
        Return New PerguntaComRespostas() With {.Pergunta = p.ID, .Respostas = l}
    End Function

    Public Function RespostaInvalida() As Boolean Implements EuSouUmaPergunta.RespostaInvalida
        Dim c As Integer = 0
        For Each d In Me.PAContent.Controls
            Dim cb As CheckBox = TryCast(d, CheckBox)
            If cb IsNot Nothing AndAlso cb.Checked = True Then
                c += 1
            End If
        Next
        ' A response is invalid only when the question is mandatory and no box is checked.
        Return p.RespostaObrigatoria AndAlso c = 0
    End Function

    Public Function Pergunta() As String Implements EuSouUmaPergunta.Pergunta
        Return p.Texto
    End Function
    Private Sub cbxlDados_ItemCheck(sender As Object, e As EventArgs)
        If Me.filled = False Then Exit Sub
        Dim l As New List(Of PerguntaComRespostas.Resposta)
        For Each c In Me.PAContent.Controls
            Dim cb As CheckBox = TryCast(c, CheckBox)
            If cb IsNot Nothing AndAlso cb.Checked = True Then
                Dim r As New PerguntaComRespostas.Resposta() With {.ID = CStr(cb.Tag), .ValorText = cb.Text}
                l.Add(r)
            End If
        Next
        RaiseEvent SelecionouCoisa(l)
        ' Raised after SelecionouCoisa, with True when at least one box is checked.
        RaiseEvent EscolheuOpcao(l.Count > 0)
    End Sub

    Public Function SouSoDeLeitura() As Boolean Implements EuSouUmaPergunta.SouSoDeLeitura
        Return p.IDAssociacao IsNot Nothing AndAlso p.IDAssociacao <> ""
    End Function

    Public Function RespostaNula() As Boolean Implements EuSouUmaPergunta.RespostaNula
        Return False
    End Function

    Public Sub SetReadOnlyAndSelectChoosenMonths(lDatas As List(Of String))
        ' This is a deferred query, so each Contains call below re-parses the strings. A string
        ' that parses to a March date yields 3 and checks the box whose Tag converts to 3; every
        ' Tag must convert to an Integer.
        Dim l = (From x In lDatas Where IsDate(x) Select CDate(x).Month)
        For Each c In Me.PAContent.Controls
            Dim cb As CheckBox = TryCast(c, CheckBox)
            If cb IsNot Nothing Then

                ' Detaching the handler keeps these programmatic check changes from raising
                ' SelecionouCoisa and EscolheuOpcao.
                RemoveHandler cb.CheckedChanged, AddressOf cbxlDados_ItemCheck
                cb.Checked = l.Contains(CInt(cb.Tag))
                AddHandler cb.CheckedChanged, AddressOf cbxlDados_ItemCheck
            End If
        Next
        ' Any supplied date, even one that does not parse, disables the whole control; an empty
        ' list enables it.
        Me.Enabled = lDatas.Count = 0

    End Sub
End Class
