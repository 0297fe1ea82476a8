' Tests that drive the proposals dossier (MenuPropostas and the dialogs it opens) through a hosted
' session, one profile at a time. Every test except the permissions one calls Prepara first,
' stores activities straight through AtividadeService, logs in with Entra, opens the screen with
' AbreMenu, then clicks buttons and grid action cells and reads the stored activity back.
' ShowDialog returns at once here, so dialogs are picked from the host's open forms. Grid clicks
' and label clicks are raised by reflection on protected On* methods. Mail is checked with
' CaixaCorreio, a local SMTP receiver, and printed PDFs are read back with PdfSharp.
Imports Gizmox.WebGUI.Hosting
Imports PAAServices.Atividades
Imports PAAServices.Estruturas
Imports PAAServices.PlanosAnuais
Imports PAAServices.Questionarios
Imports PAAServices.Utilizadores
Imports SWF = System.Windows.Forms
Imports G = Gizmox.WebGUI.Forms

''' <summary>The Dossier de Propostas (MenuPropostas and its dialogs), as each profile uses it.</summary>
Public Class PropostasTests

    ''' <summary>
    ''' School year shared by the plan, the structures, the stored activities and the session, so
    ''' all of them meet in the same plan.
    ''' </summary>
    Private Const Ano As Integer = 2024
    ''' <summary>
    ''' Every test user is created with, and logs in with, this one password.
    ''' </summary>
    Private Const Senha As String = "Segredo#1"
    ''' <summary>The proposal's designation question (the activity's name).</summary>
    Private Const Designacao As String = "157e3939-9b1e-4b0f-95da-97903133d5f3"

    ''' <summary>
    ''' Filled by Prepara and read by the tests to build activities, pick users in dialogs and
    ''' switch the session's user.
    ''' </summary>
    Private idProponente, idAprovador, idValidador, idGestor As Integer
    Private plano As PlanoAnual
    Private estrutura As Estrutura

#Region "Helpers"

    ''' <summary>A fresh program with a proponent, an approver, the validator of a structure and a Gestor; the year's plan open to proposals and evaluations.</summary>
    Private Sub Prepara()
        ' The proponent's id also goes into every activity NovaAtividade builds, so the proponent
        ' owns them.
        idProponente = FreshProgramWithUser("proponente", Senha, Perfil.Proponente)
        idAprovador = CreateUser("aprovador", Senha, Perfil.Aprovador)
        ' This user's stored profile is Proponente. It acts as validator only because the
        ' structure saved below names it in IDUtilizador, and tests log it in with
        ' Perfil.Validador.
        idValidador = CreateUser("validador", Senha, Perfil.Proponente)
        idGestor = CreateUser("gestora", Senha, Perfil.Gestor)
        ' Both flags are on so submission and evaluation are allowed. One test later closes
        ' proposals on the session's copy of this plan.
        plano = PlanoAnualService.Save(New PlanoAnual With {.AnoLetivo = Ano, .Nome = "PAA 2024/2025", .AceitaPropostas = True, .AceitaAvaliacoes = True})
        ' The structure's IDUtilizador is the validator, which is how submitted proposals of this
        ' structure reach that user.
        estrutura = EstruturaService.Save(New Estrutura With {.AnoLetivo = Ano, .Nome = "Ciências", .IDUtilizador = idValidador})
    End Sub

    ''' <summary>Logs in and picks the profile and the year, as the header does.</summary>
    Private Shared Function Entra(login As String, perfil As Perfil) As DesktopHost
        ' Each test logs in anew, so session state never carries over from a previous login.
        Dim host = TestApp.Login(login, Senha)
        Assert.True(host.Session.IsLoggedOn)
        Dim s = UserSession.Get()
        ' Profile, year and plan are set on the session the way the header would set them.
        ' MenuPropostas and Lida depend on these values.
        s.currentProfile = perfil
        s.AnoLetivo = Ano
        ' The plan is read back from the service, so currentPlano carries the stored Id that Lida
        ' filters on.
        s.currentPlano = PlanoAnualService.GetByAnoLetivo(Ano)
        Return host
    End Function

    ''' <summary>The dossier, opened as Inicial opens it.</summary>
    Private Shared Function AbreMenu(host As DesktopHost) As MenuPropostas
        ' The size gives the docked menu room to lay out its grid columns and buttons.
        Dim janela As New G.Form With {.Size = New System.Drawing.Size(1300, 700)}
        Dim menu As New MenuPropostas With {.Dock = G.DockStyle.Fill}
        janela.Controls.Add(menu)
        janela.Show()
        ' Populate loads the grid. DoEvents then runs the queued UI work, so the rows exist before
        ' the test looks for them.
        menu.Populate()
        host.DoEvents()
        Return menu
    End Function

    ''' <summary>A stored proposal of the proponent: name, structure and one date.</summary>
    Private Function NovaAtividade(nome As String, estado As EstadoAtivade, Optional data As String = "15-01-2025") As Atividade
        ' The state is set directly, so a test can start from any point of the workflow without
        ' clicking through the earlier steps.
        Dim a As New Atividade With {.AnoLetivo = Ano, .IDPlanoAnual = plano.Id, .IDUtilizador = idProponente, .NomeUtilizador = "proponente", .EstadoAtivade = estado}
        ' Only the three answers a listing needs are given: designation, structure and date.
        ' Completa adds the rest before a submission.
        a.Questionario(Designacao) = Resposta(nome, nome)
        ' The answer's ID is the structure's Id as text, and its text is the structure's name,
        ' which is what the PDF test finds printed.
        a.Questionario(Proposta.Estrutura) = Resposta(CStr(estrutura.Id), estrutura.Nome)
        ' Stored in the same "<date> das 10:00 às 12:00" form the date widget produces, so
        ' activities on the same date can be compared.
        a.Questionario(Proposta.Datas) = Resposta(data & " das 10:00 às 12:00", data & " das 10:00 às 12:00")
        ' The saved activity comes back with its Id, which ClicaAcao and Lida match on.
        Return AtividadeService.Save(a)
    End Function

    ''' <summary>
    ''' Each answer is a list. This builds a single entry whose ID and ValorText can differ, as for
    ''' a structure (Id, name).
    ''' </summary>
    Private Shared Function Resposta(id As String, texto As String) As List(Of PerguntaComRespostas.Resposta)
        Return New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = id, .ValorText = texto}}
    End Function

    Private Shared Function Lida(id As Integer) As Atividade
        ' Reads from the session's plan, so Entra must have run first. Single throws when the
        ' activity is missing from the list, as after a deletion.
        Return AtividadeService.Get(UserSession.Get().currentPlano.Id).Single(Function(a) a.Id = id)
    End Function

    Private Shared Function Grelha(menu As MenuPropostas) As G.DataGridView
        Return Find(Of G.DataGridView)(menu, "DG")
    End Function

    ''' <summary>Clicks the cell of an action column in the row of the activity.</summary>
    Private Shared Sub ClicaAcao(menu As MenuPropostas, coluna As String, atv As Atividade)
        Dim dg = Grelha(menu)
        ' The row is found by the Atividade in its Tag, not by position. Rows whose Tag is not an
        ' Atividade are skipped, and Single fails if the activity is listed twice or not at all.
        Dim linha = dg.Rows.Cast(Of SWF.DataGridViewRow).Single(Function(r) TypeOf r.Tag Is Atividade AndAlso DirectCast(r.Tag, Atividade).Id = atv.Id).Index
        ' The column is looked up by name, so the click lands on the action cell whatever the
        ' column order.
        Evento(dg, "OnCellClick", dg.Columns(coluna).Index, linha)
    End Sub

    ''' <summary>Raises a grid event as the user's action would.</summary>
    Private Shared Sub Evento(grid As G.DataGridView, metodo As String, coluna As Integer, linha As Integer)
        ' OnCellClick is not public, so it is called by reflection on the base DataGridView, with
        ' a Gizmox event argument carrying column and row.
        GetType(SWF.DataGridView).GetMethod(metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(grid, {New G.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    ''' <summary>A dialog shown without Using (ShowDialog returns at once).</summary>
    Private Shared Function Aberto(Of T As G.Form)(host As DesktopHost) As T
        ' LastOrDefault takes the most recently opened form of the type, which matters when a
        ' question box is opened a second time.
        Dim f = host.OpenForms.OfType(Of T)().LastOrDefault()
        Assert.True(f IsNot Nothing, "no open " & GetType(T).Name)
        Return f
    End Function

    Private Shared Sub Clica(parent As SWF.Control, name As String)
        ' PerformClick runs the button's Click handlers directly, without any user input.
        Find(Of G.Button)(parent, name).PerformClick()
    End Sub

    Private Shared Sub ResponderSim(host As DesktopHost)
        ' Answers yes to the latest yes/no box, then lets the action it triggers finish.
        Clica(Aberto(Of MyYesOrNoMessageBox)(host), "BtSim")
        host.DoEvents()
    End Sub

    ''' <summary>The answer widget of a question in a questionnaire form.</summary>
    Private Shared Function Pergunta(Of T As Class)(form As G.Form, idPergunta As String) As T
        ' Each question widget reports its question id through Reposta().Pergunta. First throws if
        ' the form lacks the question, and TryCast yields Nothing when the widget is of another
        ' type.
        Dim w = Find(Of G.FlowLayoutPanel)(form, "pnlWrap").Controls.OfType(Of EuSouUmaPergunta)().First(Function(p) p.Reposta().Pergunta = idPergunta)
        Return TryCast(w, T)
    End Function

    ''' <summary>A complete draft: besides name, structure and date, the other mandatory answers.</summary>
    Private Function Completa(a As Atividade) As Atividade
        ' These three answers, together with the ones NovaAtividade gives, let a draft pass the
        ' submission checks that SubmissionNeedsTheMandatoryAnswersAndAnOpenPlan exercises.
        a.Questionario(Proposta.PublicoAlvo) = Resposta("1", "Alunos")
        a.Questionario(Proposta.CategoriaModalidade) = Resposta("Visita de estudo", "Visita de estudo")
        ' The self-evaluation test expects the calendar answer "Ao longo do ano", the same text
        ' given here.
        a.Questionario(Proposta.Calendarizacao) = Resposta("0", "Ao longo do ano")
        Return AtividadeService.Save(a)
    End Function

    ''' <summary>Gives the users e-mail addresses and points the school's SMTP at a local receiver; the plan sends notifications.</summary>
    Private Function CorreioLocal() As CaixaCorreio
        ' The notices go to each user's Membership e-mail, so all four users get one before
        ' anything is sent.
        For Each nome In {"proponente", "aprovador", "validador", "gestora"}
            Dim u = System.Web.Security.Membership.GetUser(nome)
            u.Email = nome & "@escola.pt"
            System.Web.Security.Membership.UpdateUser(u)
        Next
        ' The plan's EnviarNotificacoes flag decides whether its workflow steps send mail; the
        ' daily reminder test shows it off means nothing is sent.
        plano.EnviarNotificacoes = True
        PlanoAnualService.Save(plano)
        Dim caixa As New CaixaCorreio()
        Dim escola = PAAServices.DadosEscola.DadosEscolaService.Get()
        ' SMTP points at the loopback, on the port the local receiver got, so mail never leaves
        ' the machine.
        escola.SMTP = "127.0.0.1"
        escola.PortaSMTP = CStr(caixa.Porta)
        escola.LoginSMTP = "paa@escola.pt"
        escola.PasswSMTP = ""
        PAAServices.DadosEscola.DadosEscolaService.Save(escola)
        Return caixa
    End Function

    ''' <summary>A local SMTP receiver: it keeps the recipients of each message it is given.</summary>
    Private Class CaixaCorreio
        ''' <summary>
        ''' Port 0 lets the system pick a free port, which Porta reads back after Start.
        ''' </summary>
        Private ReadOnly escuta As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ''' <summary>
        ''' A concurrent queue, since the receiving thread adds recipients while the test thread
        ''' reads them.
        ''' </summary>
        Public ReadOnly Destinatarios As New Concurrent.ConcurrentQueue(Of String)

        Public Sub New()
            ' Start must run before the thread accepts connections and before Porta is read, or
            ' LocalEndpoint has no port yet.
            escuta.Start()
            ' A background thread, so the endless accept loop does not keep the test process
            ' alive.
            Dim t As New Threading.Thread(AddressOf Atende) With {.IsBackground = True}
            t.Start()
        End Sub

        Public ReadOnly Property Porta As Integer
            Get
                Return DirectCast(escuta.LocalEndpoint, Net.IPEndPoint).Port
            End Get
        End Property

        ''' <summary>
        ''' A minimal SMTP exchange: greet with 220, answer 250 to every command, and record each
        ''' RCPT TO. Clients are served one at a time, for as long as the process lives.
        ''' </summary>
        Private Sub Atende()
            Do
                Using cliente = escuta.AcceptTcpClient(), fluxo = cliente.GetStream(),
                      leitor As New IO.StreamReader(fluxo), escritor As New IO.StreamWriter(fluxo) With {.AutoFlush = True, .NewLine = vbCrLf}
                    escritor.WriteLine("220 local")
                    Dim dados = False
                    Do
                        Dim linha = leitor.ReadLine()
                        ' A null line means the client closed the connection, which ends this
                        ' session without a QUIT.
                        If linha Is Nothing Then Exit Do
                        ' While in DATA mode every line is message body, so a body line that
                        ' starts like a command is never taken as one; a lone "." ends the body.
                        If dados Then
                            If linha = "." Then dados = False : escritor.WriteLine("250 ok")
                        ElseIf linha.StartsWith("RCPT TO:", StringComparison.OrdinalIgnoreCase) Then
                            ' "RCPT TO:" is eight characters. For the line "RCPT TO:<u>",
                            ' Substring(8) gives "<u>" and the trim leaves u.
                            Destinatarios.Enqueue(linha.Substring(8).Trim("<"c, ">"c, " "c))
                            escritor.WriteLine("250 ok")
                        ElseIf linha.StartsWith("DATA", StringComparison.OrdinalIgnoreCase) Then
                            ' 354 tells the client to send the body, which the branch above then
                            ' skips until its final dot.
                            dados = True : escritor.WriteLine("354 go")
                        ElseIf linha.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase) Then
                            ' After 221 the inner loop ends, the Using closes the connection, and
                            ' the outer loop waits for the next client.
                            escritor.WriteLine("221 bye") : Exit Do
                        Else
                            ' Commands such as EHLO, MAIL FROM or RSET are all accepted without
                            ' checks.
                            escritor.WriteLine("250 ok")
                        End If
                    Loop
                End Using
            Loop
        End Sub
    End Class

    ''' <summary>The file the screen sent to the browser: the path the download notice shows.</summary>
    Private Shared Function Descarregado(host As DesktopHost) As String
        ' The download notice is the last form whose txtMsg starts with "Ficheiro descarregado".
        ' Last throws if no such notice opened.
        Dim aviso = host.OpenForms.Last(Function(f) f.Controls.Find("txtMsg", True).Length > 0 AndAlso Find(Of G.TextBox)(f, "txtMsg").Text.StartsWith("Ficheiro descarregado"))
        ' The notice's second line holds the path of the file written for the browser.
        Dim caminho = Find(Of G.TextBox)(aviso, "txtMsg").Text.Split({Environment.NewLine}, StringSplitOptions.None)(1)
        ' The notice is closed so later Aberto calls do not find it.
        Clica(aviso, "btnOK")
        host.DoEvents()
        Return caminho
    End Function

    ''' <summary>The text of a PDF, read back from its pages' content streams.</summary>
    Private Shared Function TextoDoPdf(pdf As Byte()) As String
        Dim sb As New Text.StringBuilder()
        ' Opened read-only from memory, so the file on disk is not locked or changed.
        Using doc = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(pdf), PdfSharp.Pdf.IO.PdfDocumentOpenMode.ReadOnly)
            For Each p As PdfSharp.Pdf.PdfPage In doc.Pages
                ' Each page's content stream is parsed into operators, and Recolhe collects the
                ' strings they show.
                Recolhe(PdfSharp.Pdf.Content.ContentReader.ReadContent(p), sb)
            Next
        End Using
        Return sb.ToString()
    End Function

    Private Shared Sub Recolhe(o As PdfSharp.Pdf.Content.Objects.CObject, sb As Text.StringBuilder)
        ' Only the text-showing operators Tj and TJ add text, and each adds a line break after its
        ' strings. All other operators are ignored.
        If TypeOf o Is PdfSharp.Pdf.Content.Objects.COperator Then
            Dim op = DirectCast(o, PdfSharp.Pdf.Content.Objects.COperator)
            If op.OpCode.Name = "Tj" OrElse op.OpCode.Name = "TJ" Then
                For Each x In op.Operands
                    Recolhe(x, sb)
                Next
                sb.AppendLine()
            End If
        ElseIf TypeOf o Is PdfSharp.Pdf.Content.Objects.CString Then
            ' A string operand adds its Value exactly as stored in the stream.
            sb.Append(DirectCast(o, PdfSharp.Pdf.Content.Objects.CString).Value)
        ElseIf TypeOf o Is PdfSharp.Pdf.Content.Objects.CSequence Then
            ' TJ keeps its strings inside an array, which arrives as a sequence and is walked
            ' recursively; numbers inside it are dropped.
            For Each x In DirectCast(o, PdfSharp.Pdf.Content.Objects.CSequence)
                Recolhe(x, sb)
            Next
        End If
    End Sub

    Private Shared Function Textos(g As G.DataGridView) As List(Of String)
        ' Names of the rows that hold an Atividade, in grid order. Tests compare these lists in
        ' order.
        Return g.Rows.Cast(Of SWF.DataGridViewRow).Where(Function(r) TypeOf r.Tag Is Atividade).Select(Function(r) DirectCast(r.Tag, Atividade).Nome()).ToList()
    End Function

#End Region

    <Fact>
    Public Sub ProponenteProposesAndSaves()
        Prepara()
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ' Adding opens an empty questionnaire in JPreencherQuestionario.
        Clica(menu, "btnAdicionar")
        Dim form = Aberto(Of JPreencherQuestionario)(host)
        ' The designation question's StringTextBox holds its text in txtValor, and the saved name
        ' comes from this answer.
        Find(Of G.TextBox)(Pergunta(Of StringTextBox)(form, Designacao), "txtValor").Text = "Visita ao museu"
        ' The first two options of Público-alvo ticked: their answers keep the options' texts.
        Dim publico = Find(Of G.ListView)(Pergunta(Of ListCheckBoxs)(form, Proposta.PublicoAlvo), "cbxlDados")
        ' Ticking the first two items of the target audience list.
        publico.Items(0).Checked = True
        publico.Items(1).Checked = True
        ' Saving keeps the proposal as a draft, so its state stays Nova. The grid is refreshed and
        ' shows one row.
        Clica(form, "btnGuardar")
        host.DoEvents()

        Dim guardadas = AtividadeService.Get(plano.Id)
        Assert.Single(guardadas)
        Assert.Equal("Visita ao museu", guardadas(0).Nome())
        ' The stored answers keep the ticked items' texts, in list order.
        Assert.Equal({"Alunos", "Pessoal docente"}, guardadas(0).Questionario(Proposta.PublicoAlvo).Select(Function(r) r.ValorText))
        Assert.Equal(EstadoAtivade.Nova, guardadas(0).EstadoAtivade)
        Assert.Equal(1, Grelha(menu).Rows.Count)
    End Sub

    <Fact>
    Public Sub TickingATeamTicksItsMembersAsDinamizadores()
        Prepara()
        ' An active team of the year whose members are the validator and the Gestor.
        PAAServices.Equipas.EquipasService.Save(New PAAServices.Equipas.Equipa With {.AnoLetivo = Ano, .Nome = "Equipa de Ciências", .Ativo = True,
                                                                                      .lUtilizadores = {idValidador, idGestor}.ToList()})
        ' The dinamizadores offered are the users with a name and a profile.
        UtilizadorService.InsertUserName("Vera Validadora", idValidador, "gestora")
        UtilizadorService.InsertUserName("Graça Gestora", idGestor, "gestora")
        ' The name cache is cleared so the form reads the names just stored.
        UserNameCache.ClearHashUtilizadores()
        Dim host = Entra("proponente", Perfil.Proponente)
        Clica(AbreMenu(host), "btnAdicionar")
        Dim form = Aberto(Of JPreencherQuestionario)(host)

        ' Ticking the only team makes the form tick that team's members in the dinamizadores
        ' question.
        Find(Of G.ListView)(Pergunta(Of ListCheckBoxsWithSearch)(form, Proposta.Equipas), "cbxlDados").Items(0).Checked = True
        Dim dinamizadores = Pergunta(Of ListCheckBoxsWithSearch)(form, Proposta.Dinamizadores).Reposta().Respostas
        ' Both sides are sorted, so only which users were ticked is compared, not their order.
        Assert.Equal({idValidador, idGestor}.OrderBy(Function(i) i), dinamizadores.Select(Function(r) CInt(r.ID)).OrderBy(Function(i) i))
    End Sub

    <Fact>
    Public Sub ProponenteSubmitsAndTheApproversAreNotified()
        Prepara()
        Dim caixa = CorreioLocal()
        ' Completa supplies the mandatory answers, so the submission below passes its checks.
        Dim atv = Completa(NovaAtividade("Feira da ciência", EstadoAtivade.Nova))
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ' Editing opens the stored draft in the questionnaire, where BtnSubmeter lives.
        ClicaAcao(menu, "funcEditar", atv)
        Clica(Aberto(Of JPreencherQuestionario)(host), "BtnSubmeter")
        host.DoEvents()

        Dim guardada = Lida(atv.Id)
        Assert.Equal(EstadoAtivade.Submetida, guardada.EstadoAtivade)
        ' The first proposal submitted in this fresh plan gets number 1.
        Assert.Equal(1, guardada.Numero)
        ' Recipients are read from the local receiver: the approver and the structure's validator
        ' get the notice, and the proponent does not.
        Assert.Contains("aprovador@escola.pt", caixa.Destinatarios)
        Assert.Contains("validador@escola.pt", caixa.Destinatarios)
        Assert.DoesNotContain("proponente@escola.pt", caixa.Destinatarios)
    End Sub

    <Fact>
    Public Sub ValidadorValidatesASubmittedProposal()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Submetida)
        Dim host = Entra("validador", Perfil.Validador)
        Dim menu = AbreMenu(host)

        ' For a validator, funcAprovar on a submitted proposal validates it after a yes.
        ClicaAcao(menu, "funcAprovar", atv)
        ResponderSim(host)

        Assert.Equal(EstadoAtivade.Validada, Lida(atv.Id).EstadoAtivade)
    End Sub

    <Fact>
    Public Sub AprovadorApprovesAsPlurianualAndTheProponentIsNotified()
        Prepara()
        Dim caixa = CorreioLocal()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Validada)
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = AbreMenu(host)
        ' Listed under its state, which it leaves once approved.
        Find(Of G.ComboBox)(menu, "cmbEstado").SelectedValue = InovarMais.Core.Extensions.Enums.GetDescription(EstadoAtivade.Validada)

        ClicaAcao(menu, "funcAprovar", atv)
        ' An approver answers a yes/no box with an option, and ckOp is the plurianual choice.
        Dim pergunta = Aberto(Of MyYesOrNoMessageBoxWithOp)(host)
        Find(Of G.CheckBox)(pergunta, "ckOp").Checked = True
        Clica(pergunta, "BtSim")
        host.DoEvents()

        Dim guardada = Lida(atv.Id)
        Assert.Equal(EstadoAtivade.Aprovada, guardada.EstadoAtivade)
        Assert.True(guardada.Plurianual)
        ' Only the proponent is told of the approval, and the receiver got exactly one recipient.
        Assert.Equal({"proponente@escola.pt"}, caixa.Destinatarios.ToArray())
        Assert.Equal(0, Find(Of G.DataGridView)(menu, "DG").Rows.Count)
    End Sub

    <Fact>
    Public Sub AprovadorSeesTheActivitiesOnTheSameDayBeforeApproving()
        Prepara()
        ' An approved activity on the same date as the one to approve.
        NovaAtividade("Corta-mato", EstadoAtivade.Aprovada, "20-02-2025")
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Submetida, "20-02-2025")
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = AbreMenu(host)

        ClicaAcao(menu, "funcAprovar", atv)
        ' With another activity on the same day, the warning opens instead of the usual yes/no
        ' box, and approving goes through its btAprovar.
        Dim aviso = Aberto(Of JWarningPropostaAprovador)(host)
        Assert.Empty(host.OpenForms.OfType(Of MyYesOrNoMessageBoxWithOp)())
        Clica(aviso, "btAprovar")
        host.DoEvents()

        Assert.Equal(EstadoAtivade.Aprovada, Lida(atv.Id).EstadoAtivade)
    End Sub

    <Fact>
    Public Sub AprovadorReturnsAProposalWithAReason()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Submetida)
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = AbreMenu(host)

        ' Returning asks for confirmation first, then for the reason in JMotivo.
        ClicaAcao(menu, "funcDevolver", atv)
        ResponderSim(host)
        Dim motivo = Aberto(Of JMotivo)(host)
        ' Saving with an empty reason is refused with a message and leaves the dialog open for the
        ' second try.
        Clica(motivo, "btnGuardar")
        Assert.Contains("Não escreveu um motivo.", Messages(host))
        Find(Of G.TextBox)(motivo, "txtMotivo").Text = "Falta o orçamento."
        Clica(motivo, "btnGuardar")
        host.DoEvents()

        Dim guardada = Lida(atv.Id)
        Assert.Equal(EstadoAtivade.Devolvida, guardada.EstadoAtivade)
        ' The typed reason is stored with the return.
        Assert.Equal("Falta o orçamento.", guardada.MotivoDevolucaoText)
    End Sub

    <Fact>
    Public Sub ProponenteCancelsWithTheOtherReasonWritten()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Aprovada)
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ClicaAcao(menu, "funcCancelar", atv)
        ResponderSim(host)
        ' Cancelling asks for a reason from a list in JMotivoCancelamento.
        Dim motivo = Aberto(Of JMotivoCancelamento)(host)
        Dim texto = Find(Of G.TextBox)(motivo, "txtMotivo")
        ' The free text stays disabled until the motive with value 1 is chosen.
        Assert.False(texto.Enabled)
        Find(Of G.ComboBox)(motivo, "cmbMotivo").SelectedValue = 1
        Assert.True(texto.Enabled)
        texto.Text = "Chuva"
        Clica(motivo, "btnGuardar")
        host.DoEvents()

        Dim guardada = Lida(atv.Id)
        Assert.Equal(EstadoAtivade.Cancelada, guardada.EstadoAtivade)
        ' Both the chosen motive and the typed text are stored.
        Assert.Equal(1, guardada.IDMotivoCancelamento)
        Assert.Equal("Chuva", guardada.MotivoCacelamentoText)
    End Sub

    <Fact>
    Public Sub ProponenteEvaluatesAnApprovedActivity()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Aprovada)
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ClicaAcao(menu, "funcAvaliar", atv)
        Dim form = Aberto(Of JPreencherQuestionario)(host)
        ' Picks the second option of every enabled combo that has a choice, so all the
        ' self-evaluation's choice questions get an answer.
        For Each c In Find(Of G.FlowLayoutPanel)(form, "pnlWrap").Controls.OfType(Of Combo)()
            Dim cb = Find(Of G.ComboBox)(c, "cbxDados")
            If cb.Enabled AndAlso cb.Items.Count > 1 Then cb.SelectedIndex = 1
        Next
        Clica(form, "BtnAvaliar")
        ' Evaluating asks for confirmation before it saves.
        ResponderSim(host)

        Dim guardada = Lida(atv.Id)
        Assert.Equal(EstadoAtivade.Avaliada, guardada.EstadoAtivade)
        ' The stored answer is the text of the option picked for this question.
        Assert.Equal("Ao longo do ano", guardada.GetAnswer(AutoAvaliacao.CalendarizacaoDaAtividade))
    End Sub

    <Fact>
    Public Sub AprovadorPublishesAndUnpublishes()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Aprovada)
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = AbreMenu(host)

        ' A first click publishes after a yes. The same column on a published activity offers to
        ' undo it.
        ClicaAcao(menu, "funcPublicar", atv)
        ResponderSim(host)
        Assert.True(Lida(atv.Id).Publicado)

        ClicaAcao(menu, "funcPublicar", atv)
        ' The second click asks about reverting, a different question from the first.
        Assert.Contains("Deseja reverter a publicação desta proposta/atividade?", host.OpenForms.OfType(Of MyYesOrNoMessageBox).Select(Function(f) Find(Of G.TextBox)(f, "txtMsg").Text))
        ResponderSim(host)
        Assert.False(Lida(atv.Id).Publicado)
    End Sub

    <Fact>
    Public Sub ProponenteClosesTheParticipantsEvaluation()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Aprovada)
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ' Closing the participants' evaluation first says how many participants evaluated; with
        ' none, the count is 0.
        ClicaAcao(menu, "funcLock", atv)
        Dim pergunta = Aberto(Of MyYesOrNoMessageBox)(host)
        Assert.StartsWith("Esta atividade foi avaliada por 0 participante(s).", Find(Of G.TextBox)(pergunta, "txtMsg").Text)
        ResponderSim(host)

        Assert.True(Lida(atv.Id).Locked)
    End Sub

    <Fact>
    Public Sub ProponenteDeletesADraft()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Nova)
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ' Deleting a draft asks for a yes first.
        ClicaAcao(menu, "funcApagar", atv)
        ResponderSim(host)

        Assert.Empty(Textos(Grelha(menu)))
        ' The deletion only marks the row: its Deleted flag is set in the table, and the service
        ' then leaves it out.
        Assert.True(CBool(InovarMais.Core.SQL.S(InovarMais.Core.Shared.BdItem.Basico, "SELECT Deleted FROM Atividade WHERE Id = @id", New SqlClient.SqlParameter("@id", atv.Id))))
        Assert.Empty(AtividadeService.Get(plano.Id))
    End Sub

    <Fact>
    Public Sub HistoryListsTheStateChanges()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Nova)
        ' Two state changes are applied to the activity and then saved, so its history holds two
        ' entries, each with its user.
        atv.Apply(New ChangeStateCommand("proponente", Now, EstadoAtivade.Submetida))
        atv.Apply(New ChangeStateCommand("aprovador", Now, EstadoAtivade.Aprovada))
        AtividadeService.Save(atv)
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ClicaAcao(menu, "funcHistorico", atv)
        ' Each history row's first cell holds one entry's text.
        Dim linhas = Find(Of G.DataGridView)(Aberto(Of JHistorico)(host), "DG").Rows.Cast(Of SWF.DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()

        Assert.Contains(linhas, Function(l) l.Contains("proponente - Estado alterado de ""Nova"" para ""Submetida"""))
        Assert.Contains(linhas, Function(l) l.Contains("aprovador - Estado alterado de ""Submetida"" para ""Aprovada"""))
    End Sub

    <Fact>
    Public Sub ProponenteAttachesAFileThatTheRowThenShows()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Nova)
        ' A real file in the temp folder, since the upload reads it from disk.
        Dim ficheiro = IO.Path.Combine(IO.Path.GetTempPath(), "programa.txt")
        IO.File.WriteAllText(ficheiro, "Programa da visita")
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ClicaAcao(menu, "funcEditar", atv)
        Dim form = Aberto(Of JPreencherQuestionario)(host)
        Clica(form, "btnAnexos")
        Dim upload = Aberto(Of JUpload)(host)
        Clica(upload, "btnAdicionar")
        ' The file chooser is whichever open form has a txtFiles box. Typing the path there stands
        ' in for browsing.
        Dim escolha = host.OpenForms.Last(Function(f) f.Controls.Find("txtFiles", True).Length > 0)
        Find(Of G.TextBox)(escolha, "txtFiles").Text = ficheiro
        Clica(escolha, "btnOK")
        ' The upload is kept first and the questionnaire is saved after it, so the attachment is
        ' stored with the activity.
        Clica(upload, "btnGuardar")
        Clica(form, "btnGuardar")
        host.DoEvents()

        Assert.Single(Lida(atv.Id).Anexos)
        ' Clicking the attachment column opens the same upload dialog, but with adding hidden, so
        ' it only shows files.
        ClicaAcao(menu, "dgtTemAnexo", atv)
        Dim vista = Aberto(Of JUpload)(host)
        Assert.False(Find(Of G.Button)(vista, "btnAdicionar").Visible)
        Assert.Equal("programa.txt", CStr(Find(Of G.DataGridView)(vista, "DGVFicheiros").Rows(0).Cells(0).Value))
    End Sub

    <Fact>
    Public Sub AprovadorApprovesSeveralAtOnce()
        Prepara()
        Dim a1 = NovaAtividade("Feira da ciência", EstadoAtivade.Submetida)
        Dim a2 = NovaAtividade("Corta-mato", EstadoAtivade.Validada)
        Dim a3 = NovaAtividade("Teatro", EstadoAtivade.Aprovada)
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = AbreMenu(host)

        ' The bulk window lists only what this profile may approve.
        Clica(menu, "btMultitask")
        Dim massa = Aberto(Of JMultiTask)(host)
        ' Only rows with a Tag are activities. The submitted and validated ones are listed and the
        ' approved one is not, so there are two.
        Assert.Equal(2, Find(Of G.DataGridView)(massa, "DG").Rows.Cast(Of SWF.DataGridViewRow).Count(Function(r) r.Tag IsNot Nothing))
        ' Ticking all and applying approves every listed activity.
        Find(Of G.CheckBox)(massa, "ckbAll").Checked = True
        Clica(massa, "btAplicar")
        host.DoEvents()

        Assert.Equal(EstadoAtivade.Aprovada, Lida(a1.Id).EstadoAtivade)
        Assert.Equal(EstadoAtivade.Aprovada, Lida(a2.Id).EstadoAtivade)
        ' Bulk approval leaves an approved activity unpublished.
        Assert.False(Lida(a3.Id).Publicado)
    End Sub

    <Fact>
    Public Sub GestorChangesTheProponent()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Submetida)
        Dim host = Entra("gestora", Perfil.Gestor)
        Dim menu = AbreMenu(host)

        Dim dg = Grelha(menu)
        ' The grid's current row picks the activity whose proponent changes. Its only row is set
        ' current through the first visible column.
        dg.CurrentCell = dg.Rows(0).Cells(dg.Columns.Cast(Of SWF.DataGridViewColumn).First(Function(c) c.Visible).Index)
        Clica(menu, "btTrocarProponente")
        Dim janela = Aberto(Of JProponente)(host)
        ' The new proponent is chosen by user id.
        Find(Of G.ComboBox)(janela, "cmbUtilizador").SelectedValue = idAprovador
        Clica(janela, "btnGuardar")
        host.DoEvents()

        Dim guardada = Lida(atv.Id)
        Assert.Equal(idAprovador, guardada.IDUtilizador)
        ' The change leaves a history entry.
        Assert.Contains(guardada.ListaHistorico, Function(h) h.Descricao.StartsWith("Proponente alterado"))
    End Sub

    <Fact>
    Public Sub DinamizadorEvaluatesAnActivityOnce()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Aprovada)
        ' Names the validator as a dinamizador of an approved activity, so that user gets it in
        ' the lower grid.
        atv.Questionario(Proposta.Dinamizadores) = Resposta(CStr(idValidador), "validador")
        AtividadeService.Save(atv)
        ' Logged in as a proponent, this user sees the activity only because it is a dinamizador.
        Dim host = Entra("validador", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        Dim baixo = Find(Of G.DataGridView)(menu, "DGDinamizador")
        Assert.Equal(1, baixo.Rows.Count)
        ' The lower grid's evaluation column opens the dinamizador's own questionnaire.
        Evento(baixo, "OnCellClick", baixo.Columns("dgtAvalDino").Index, 0)
        Dim form = Aberto(Of JPreencherQuestionarioDinamizador)(host)
        ' The same answering loop as for the proponent's evaluation.
        For Each c In Find(Of G.FlowLayoutPanel)(form, "pnlWrap").Controls.OfType(Of Combo)()
            Dim cb = Find(Of G.ComboBox)(c, "cbxDados")
            If cb.Enabled AndAlso cb.Items.Count > 1 Then cb.SelectedIndex = 1
        Next
        Clica(form, "BtnAvaliar")
        host.DoEvents()

        ' The stored evaluation is found among this dinamizador's evaluations.
        Assert.NotNull(AvaliacaoDinamizadorService.Get(idValidador).SingleOrDefault(Function(a) a.IdAtividade = atv.Id))
        ' After evaluating, the row loses its Tag, so a second click has no activity to evaluate
        ' again.
        Assert.Null(baixo.Rows(0).Tag)
    End Sub

    <Fact>
    Public Sub ProposalPrintsToPdfWithItsAnswers()
        Prepara()
        ' Completa gives answers for the PDF to print, among them the category.
        Dim atv = Completa(NovaAtividade("Feira da ciência", EstadoAtivade.Submetida))
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ClicaAcao(menu, "funcImprimir", atv)
        ' The PDF is sent to the browser, and Descarregado gets the written file's path from the
        ' notice.
        Clica(Aberto(Of JImpressoes)(host), "btPdfProposta")
        Dim texto = TextoDoPdf(IO.File.ReadAllBytes(Descarregado(host)))

        Assert.Contains("Feira da ciência", texto)
        ' The structure's name is printed, not its Id.
        Assert.Contains("Ciências", texto)
        Assert.Contains("Visita de estudo", texto)
    End Sub

    <Fact>
    Public Sub EachProfileSeesItsActivities()
        Prepara()
        ' A second structure whose validator is the Gestor. The activity moved there must not
        ' reach this structure's validator.
        Dim outraEstrutura = EstruturaService.Save(New Estrutura With {.AnoLetivo = Ano, .Nome = "Línguas", .IDUtilizador = idGestor})
        NovaAtividade("Rascunho", EstadoAtivade.Nova)
        NovaAtividade("Submetida", EstadoAtivade.Submetida)
        Dim alheia = NovaAtividade("Noutra estrutura", EstadoAtivade.Submetida)
        ' The third activity moves to the Gestor and to the other structure, so it is no longer
        ' the proponent's.
        alheia.IDUtilizador = idGestor
        alheia.Questionario(Proposta.Estrutura) = Resposta(CStr(outraEstrutura.Id), outraEstrutura.Nome)
        AtividadeService.Save(alheia)

        Dim host = Entra("proponente", Perfil.Proponente)
        ' The proponent sees its own two, draft included, in the reverse of their creation order.
        Assert.Equal({"Submetida", "Rascunho"}, Textos(Grelha(AbreMenu(host))))
        UserSession.Get().currentProfile = Perfil.Aprovador
        ' The approver sees submitted proposals of every structure but not the draft. A new menu
        ' is opened, so it reads the changed profile.
        Assert.Equal({"Noutra estrutura", "Submetida"}, Textos(Grelha(AbreMenu(host))))
        ' Switching the session's user, not logging in again, makes the screen act as the
        ' validator.
        UserSession.Get().IDUtilizador = idValidador
        UserSession.Get().currentProfile = Perfil.Validador
        ' The validator sees only its own structure's submitted proposals.
        Assert.Equal({"Submetida"}, Textos(Grelha(AbreMenu(host))))
    End Sub

    <Fact>
    Public Sub RightsFollowTheProfileAndTheState()
        ' Reads only the rights table for a profile and a state, so it needs no Prepara.
        Dim p As New Permissoes()
        ' Proponente: edits and deletes its drafts, evaluates and closes approved activities.
        Assert.True(p.GetPermissions(Perfil.Proponente.ID, EstadoAtivade.Nova)("funcEditar"))
        Assert.True(p.GetPermissions(Perfil.Proponente.ID, EstadoAtivade.Nova)("funcApagar"))
        Assert.False(p.GetPermissions(Perfil.Proponente.ID, EstadoAtivade.Nova)("funcAvaliar"))
        Assert.True(p.GetPermissions(Perfil.Proponente.ID, EstadoAtivade.Aprovada)("funcAvaliar"))
        Assert.False(p.GetPermissions(Perfil.Proponente.ID, EstadoAtivade.Aprovada)("funcApagar"))
        Assert.False(p.GetPermissions(Perfil.Proponente.ID, EstadoAtivade.Avaliada)("funcEditar"))
        Assert.False(p.GetPermissions(Perfil.Proponente.ID, EstadoAtivade.Submetida)("funcAprovar"))
        ' Aprovador: decides pending proposals, publishes approved ones.
        Assert.True(p.GetPermissions(Perfil.Aprovador.ID, EstadoAtivade.Validada)("funcAprovar"))
        Assert.False(p.GetPermissions(Perfil.Aprovador.ID, EstadoAtivade.Aprovada)("funcAprovar"))
        Assert.True(p.GetPermissions(Perfil.Aprovador.ID, EstadoAtivade.Aprovada)("funcPublicar"))
        Assert.False(p.GetPermissions(Perfil.Aprovador.ID, EstadoAtivade.Submetida)("funcPublicar"))
        ' Validador: validates submitted ones only; Gestor deletes in any state; everyone sees history.
        Assert.True(p.GetPermissions(Perfil.Validador.ID, EstadoAtivade.Submetida)("funcAprovar"))
        Assert.False(p.GetPermissions(Perfil.Validador.ID, EstadoAtivade.Validada)("funcAprovar"))
        Assert.True(p.GetPermissions(Perfil.Gestor.ID, EstadoAtivade.Avaliada)("funcApagar"))
        ' A Gestor can delete in every state but cannot edit a submitted proposal.
        Assert.False(p.GetPermissions(Perfil.Gestor.ID, EstadoAtivade.Submetida)("funcEditar"))
        Assert.True(p.GetPermissions(Perfil.Consulta.ID, EstadoAtivade.Cancelada)("funcHistorico"))
    End Sub

    <Fact>
    Public Sub ANotAllowedActionDoesNothing()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Submetida)
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = AbreMenu(host)

        ' Publishing a submitted proposal is not allowed for an approver.
        ClicaAcao(menu, "funcPublicar", atv)

        ' The click has no effect: no question opens and nothing is stored.
        Assert.Empty(host.OpenForms.OfType(Of MyYesOrNoMessageBox)())
        Assert.False(Lida(atv.Id).Publicado)
    End Sub

    <Fact>
    Public Sub SubmissionNeedsTheMandatoryAnswersAndAnOpenPlan()
        Prepara()
        Dim atv = NovaAtividade("Feira da ciência", EstadoAtivade.Nova)
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        ClicaAcao(menu, "funcEditar", atv)
        ' The draft lacks the mandatory answers that Completa would add.
        Clica(Aberto(Of JPreencherQuestionario)(host), "BtnSubmeter")
        ' Every missing answer is named in one message; the designation is given, so it is not
        ' named.
        Dim aviso = Messages(host).Single()
        Assert.Contains("Público-alvo", aviso)
        Assert.Contains("Categoria/Modalidade", aviso)
        Assert.DoesNotContain("Designação da atividade", aviso)
        Assert.Equal(EstadoAtivade.Nova, Lida(atv.Id).EstadoAtivade)

        ' Only the session's copy of the plan is closed, which is enough for the check and leaves
        ' the database unchanged.
        UserSession.Get().currentPlano.AceitaPropostas = False
        ' The questionnaire is still open, since a failed submission does not close it.
        Clica(Aberto(Of JPreencherQuestionario)(host), "BtnSubmeter")
        Assert.Contains(Messages(host), Function(m) m.StartsWith("O período de aceitação de propostas está encerrado."))
        Assert.Equal(EstadoAtivade.Nova, Lida(atv.Id).EstadoAtivade)
    End Sub

    <Fact>
    Public Sub AlertsLeadToTheActivitiesStillToEvaluate()
        Prepara()
        NovaAtividade("Feira da ciência", EstadoAtivade.Submetida)
        NovaAtividade("Corta-mato", EstadoAtivade.Aprovada)
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = AbreMenu(host)

        ' The alert panel is shown because there is something to act on.
        Dim alerta = Find(Of G.Panel)(menu, "btWarnings")
        Assert.True(alerta.Visible)
        ' A panel has no PerformClick, so its click is raised through Clique.
        Clique(alerta)
        Dim avisos = Aberto(Of JValidacoes)(host)
        ' One submitted proposal waits for a decision and one approved activity waits for
        ' evaluation.
        Assert.Equal("1", Find(Of G.Label)(avisos, "lblAprovarCount").Text)
        Assert.Equal("1", Find(Of G.Label)(avisos, "lblAvaliarCount").Text)
        ' The evaluation link filters the grid to the activities still to evaluate.
        Clique(Find(Of G.Label)(avisos, "lblAvaliar"))
        host.DoEvents()

        Assert.Equal({"Corta-mato"}, Textos(Grelha(menu)))
    End Sub

    <Fact>
    Public Sub DailyReminderGoesToTheApproversAndTheValidatorsOfAPlanThatSendsNotices()
        Prepara()
        Dim caixa = CorreioLocal()
        ' School years start in September: months 9 to 12 belong to the year that began this year,
        ' earlier months to the one that began the year before. For month 3 of year Y it gives
        ' Y-1.
        Dim anoCorrente = If(Now.Month >= 9, Now.Year, Now.Year - 1)
        ' A plan for the current year, with notices off at first.
        Dim planoCorrente = PlanoAnualService.Save(New PlanoAnual With {.AnoLetivo = anoCorrente, .Nome = "PAA corrente", .AceitaPropostas = True})
        Dim estruturaCorrente = EstruturaService.Save(New Estrutura With {.AnoLetivo = anoCorrente, .Nome = "Ciências", .IDUtilizador = idValidador})
        Dim a As New Atividade With {.AnoLetivo = anoCorrente, .IDPlanoAnual = planoCorrente.Id, .IDUtilizador = idProponente, .EstadoAtivade = EstadoAtivade.Submetida}
        a.Questionario(Proposta.Estrutura) = Resposta(CStr(estruturaCorrente.Id), estruturaCorrente.Nome)
        ' One submitted proposal in the current plan gives the reminder something to report.
        AtividadeService.Save(a)

        ' With the plan not sending notices, the reminder sends nothing.
        EmailNotifications.Run()
        Assert.Empty(caixa.Destinatarios)

        planoCorrente.EnviarNotificacoes = True
        PlanoAnualService.Save(planoCorrente)
        EmailNotifications.Run()
        ' Once the plan sends notices, the approver and the structure's validator receive the
        ' reminder. The recipients are sorted because the order of sending is not part of the
        ' check.
        Assert.Equal({"aprovador@escola.pt", "validador@escola.pt"}, caixa.Destinatarios.OrderBy(Function(d) d).ToArray())
    End Sub

    <Fact>
    Public Sub ADateWithOtherActivitiesIsAddedAfterTheWarning()
        Prepara()
        ' Another activity on the date typed below, so adding the date raises the warning.
        NovaAtividade("Corta-mato", EstadoAtivade.Aprovada, "20-02-2025")
        Dim host = Entra("proponente", Perfil.Proponente)
        Dim menu = AbreMenu(host)

        Clica(menu, "btnAdicionar")
        Dim form = Aberto(Of JPreencherQuestionario)(host)
        Find(Of G.TextBox)(Pergunta(Of StringTextBox)(form, Designacao), "txtValor").Text = "Feira da ciência"
        Dim datas = Pergunta(Of DataList)(form, Proposta.Datas)
        ' The date and its start and end times are typed into the date widget's masked boxes.
        Find(Of G.MaskedTextBox)(datas, "mskData").Text = "20-02-2025"
        Find(Of G.MaskedTextBox)(datas, "mskInicio").Text = "10:00"
        Find(Of G.MaskedTextBox)(datas, "mskTermo").Text = "12:00"
        ' The dates are typed and read in the school's culture (the machine's locale).
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is switched only around the click that parses the date and restored in
        ' Finally, so other tests keep the machine's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-PT")
        Try
            Clica(datas, "btAddData")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
        ' The warning lists the other activity on that day.
        Dim aviso = Aberto(Of JWarningProposta)(host)
        Assert.Equal("Corta-mato", CStr(Find(Of G.DataGridView)(aviso, "DG").Rows(0).Cells(0).Value))
        ' The warning's add parses the date again, so it also runs under the school's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-PT")
        Try
            Clica(aviso, "btAdd")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
        ' Saving after the warning keeps the date the warning let through.
        Clica(form, "btnGuardar")
        host.DoEvents()

        ' The saved date is in the same format NovaAtividade stores.
        Assert.Equal({"20-02-2025 das 10:00 às 12:00"}, AtividadeService.Get(plano.Id).Single(Function(a) a.Nome() = "Feira da ciência").Datas())
    End Sub

    ''' <summary>A click on a control that is not a button (a label, a panel).</summary>
    Private Shared Sub Clique(c As SWF.Control)
        ' Control.OnClick is not public, so it is invoked by reflection to raise Click on labels
        ' and panels.
        GetType(SWF.Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

End Class
