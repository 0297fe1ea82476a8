' Builds and shows modal dialogs: a chooser between two options (Op), a plain message box (W) and
' a yes/no box (YN). Each family sends its shortcut overloads to one full overload. The shortcuts
' fill in "AVISO" as the default title, False for the close button and Nothing for any callback
' left out. The full overload creates a new form for each call, attaches the supplied callbacks to
' that form's events and only then calls ShowDialog, so calls share no state. Callbacks that take
' an argument are wrapped in lambdas that capture the parameter passed with them.
Imports InovarMais.Core.Extensions

Public Class MyMsg

#Region "Operations"
    ''' <summary>
    ''' Shortcut that supplies "AVISO" as the dialog title and hands everything else to the full
    ''' overload.
    ''' </summary>
    Friend Shared Sub Op(body As String, opOne As String, opTwo As String, one As Action, two As Action)
        Op(body, "AVISO", opOne, opTwo, one, two)
    End Sub
    Friend Shared Sub Op(body As String, subject As String, opOne As String, opTwo As String, one As Action, two As Action)
        ' A new chooser form is created on every call, so handlers attached by earlier calls never
        ' carry over to this one.
        Dim oj As New JEscolheUmaDeDuasOpcoes()
        ' AddressOf one.Invoke attaches the caller's own delegate. When an action is Nothing, that
        ' option gets no handler and choosing it runs no caller code.
        If one IsNot Nothing Then AddHandler oj.OpcaoUm, AddressOf one.Invoke
        If two IsNot Nothing Then AddHandler oj.OpcaoDois, AddressOf two.Invoke
        ' Handlers are attached before the form is filled and shown, so a choice made in the
        ' dialog reaches them.
        oj.PopulateForm(subject, body, opOne, opTwo)
        oj.ShowDialog()
    End Sub

    ''' <summary>
    ''' Variant for callbacks that need an argument: each option's action is paired with the object
    ''' it will be given.
    ''' </summary>
    Friend Shared Sub Op(body As String, opOne As String, opTwo As String, one As Action(Of Object), one_param As Object, two As Action(Of Object), two_param As Object)
        Op(body, "AVISO", opOne, opTwo, one, one_param, two, two_param)
    End Sub
    Friend Shared Sub Op(body As String, subject As String, opOne As String, opTwo As String, one As Action(Of Object), one_param As Object, two As Action(Of Object), two_param As Object)
        Dim oj As New JEscolheUmaDeDuasOpcoes()
        ' The handlers take no argument, so each lambda binds this call's action and parameter.
        If one IsNot Nothing Then AddHandler oj.OpcaoUm, Sub() one.Invoke(one_param)
        If two IsNot Nothing Then AddHandler oj.OpcaoDois, Sub() two.Invoke(two_param)
        oj.PopulateForm(subject, body, opOne, opTwo)
        oj.ShowDialog()
    End Sub

#End Region


#Region "Warnings"
    ''' <summary>
    ''' Each member carries its prompt text in a Description attribute, and the MyWarnings overloads
    ''' pass that text as the message through GetDescription.
    ''' </summary>
    Friend Enum MyWarnings
        <ComponentModel.Description("Dados gravados com sucesso.")>
        DadosGravadosComSucesso
        <ComponentModel.Description("Deseja apagar o registo selecionado?")>
        ConfirmaApagaRegisto
        ''' <summary>
        ''' vbNewLine puts the closing question on its own line, below the notice.
        ''' </summary>
        <ComponentModel.Description("Este procedimento só deve ser usado em circunstâncias extraordinárias. O autor desta ação, e data, ficarão registados no sistema." & vbNewLine & "Pretende prosseguir com a eliminação?")>
        ConfirmaApagaRegistoGestor
        <ComponentModel.Description("Deseja apagar os resgistos selecionados?")>
        ConfirmaApagaRegistos
        <ComponentModel.Description("Deseja aprovar a atividade?")>
        ConfirmaAprovacaoAtividade
        <ComponentModel.Description("Deseja validar a atividade?")>
        ConfirmaValidacaoAtividade
        <ComponentModel.Description("Deseja devolver a atividade?")>
        ConfirmaDevolveAtividade
        <ComponentModel.Description("Deseja reverter o estado da atividade para aprovada?")>
        ConfirmaReversaoDeAvalidadoParaAprovado
        <ComponentModel.Description("Deseja publicar a atividade?")>
        ConfirmaPublicaAtividade
        <ComponentModel.Description("Deseja reverter a publicação desta proposta/atividade?")>
        ConfirmaDespublicaAtividade
        <ComponentModel.Description("Deseja cancelar a atividade?")>
        ConfirmaCancelarAtividade
        <ComponentModel.Description("Depois de avaliar uma atividade, o relatório de avaliação deixa de estar disponível para edição. Se pretender guardar a avaliação feita até ao momento, sem submetê-la, escolha 'Guardar' em vez de 'Avaliar'. Pretende submeter a avaliação desta atividade?")>
        ConfirmaAvaliacaoAtividade
    End Enum
#End Region

    ''' <summary>
    ''' Every W overload ends in the three-argument W, with "AVISO" as the default title and Nothing
    ''' as the default closed callback.
    ''' </summary>
    Friend Shared Sub W(body As String, subject As String)
        W(body, subject, Nothing)
    End Sub
    Friend Shared Sub W(body As String, closed As Action)
        W(body, "AVISO", closed)
    End Sub
    Friend Shared Sub W(body As String)
        W(body, "AVISO", Nothing)
    End Sub
    Friend Shared Sub W(body As MyWarnings)
        W(body.GetDescription, "AVISO", Nothing)
    End Sub
    ''' <summary>
    ''' The args fill the numbered placeholders of the description through String.Format. For
    ''' example, a description "Total {0}" with args ("5") shows "Total 5".
    ''' </summary>
    Friend Shared Sub W(body As MyWarnings, ParamArray args As String())
        W(String.Format(body.GetDescription, args), "AVISO", Nothing)
    End Sub
    ''' <summary>
    ''' The lines are joined into one message. For example, ("a", "b") with the default separator
    ''' shows a on one line and b on the next, and an empty sequence shows an empty message.
    ''' </summary>
    Friend Shared Sub W(body As IEnumerable(Of String), Optional separator As String = vbNewLine)
        W(String.Join(separator, body))
    End Sub
    Friend Shared Sub W(body As String, subject As String, closed As Action)
        Dim mymsg As New MyOwnMessageBox

        mymsg.SetMessage(body)
        mymsg.SetTitle(subject)
        ' The lambda drops FormClosed's sender and arguments, so closed runs when the form closes
        ' whichever way it was dismissed.
        If closed IsNot Nothing Then AddHandler mymsg.FormClosed, Sub() closed.Invoke()
        mymsg.ShowDialog()
    End Sub


    ''' <summary>
    ''' The YN shortcuts default the title to "AVISO", showCloseButton to False and no to Nothing,
    ''' then call the five-argument YN.
    ''' </summary>
    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action, no As Action)
        YN(body, "AVISO", showCloseButton, yes, no)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action)
        YN(body, subject, showCloseButton, yes, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action)
        YN(body, "AVISO", showCloseButton, yes, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, yes As Action)
        YN(body, subject, False, yes, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, yes As Action, no As Action)
        YN(body, subject, False, yes, no)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action, no As Action)
        YN(body, "AVISO", False, yes, no)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action)
        YN(body, "AVISO", False, yes, Nothing)
    End Sub
    Friend Shared Sub YN(body As MyWarnings, yes As Action)
        YN(body.GetDescription, "AVISO", False, yes, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action, no As Action)

        Dim mymsg As New MyYesOrNoMessageBox

        ' The settings are written straight into the form's fields before ShowDialog, so they are
        ' in place when the form displays.
        mymsg._ConteudoMensagem = body
        mymsg._TituloMensagem = subject
        mymsg._MostraBotaoFechar = showCloseButton
        ' A Nothing callback leaves its button without a handler from this code.
        If yes IsNot Nothing Then AddHandler mymsg.BotaoSimClicked, AddressOf yes.Invoke
        If no IsNot Nothing Then AddHandler mymsg.BotaoNaoClicked, AddressOf no.Invoke
        mymsg.ShowDialog()
    End Sub

    ''' <summary>
    ''' This family mirrors the one above, but each callback receives the object passed alongside
    ''' it.
    ''' </summary>
    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object, no As Action(Of Object), no_param As Object)
        YN(body, "AVISO", showCloseButton, yes, yes_param, no, no_param)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object)
        YN(body, subject, showCloseButton, yes, yes_param, Nothing, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object)
        YN(body, "AVISO", showCloseButton, yes, yes_param, Nothing, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, yes As Action(Of Object), yes_param As Object)
        YN(body, subject, False, yes, yes_param, Nothing, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action(Of Object), yes_param As Object, no As Action(Of Object), no_param As Object)
        YN(body, "AVISO", False, yes, yes_param, no, no_param)
    End Sub
    ''' <summary>
    ''' Here no is kept but no_param becomes Nothing, so no is invoked with Nothing.
    ''' </summary>
    Friend Shared Sub YN(body As String, yes As Action(Of Object), yes_param As Object, no As Action(Of Object))
        YN(body, "AVISO", False, yes, yes_param, no, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, yes As Action(Of Object), yes_param As Object)
        YN(body, "AVISO", False, yes, yes_param, Nothing, Nothing)
    End Sub
    Friend Shared Sub YN(body As String, subject As String, showCloseButton As Boolean, yes As Action(Of Object), yes_param As Object, no As Action(Of Object), no_param As Object)

        Dim mymsg As New MyYesOrNoMessageBox

        mymsg._ConteudoMensagem = body
        mymsg._TituloMensagem = subject
        mymsg._MostraBotaoFechar = showCloseButton
        ' Each lambda captures this call's action and parameter. For example, YN("Apagar?", act,
        ' 42) invokes act(42) when BotaoSimClicked is raised.
        If yes IsNot Nothing Then AddHandler mymsg.BotaoSimClicked, Sub() yes.Invoke(yes_param)
        If no IsNot Nothing Then AddHandler mymsg.BotaoNaoClicked, Sub() no.Invoke(no_param)
        mymsg.ShowDialog()
    End Sub
End Class
