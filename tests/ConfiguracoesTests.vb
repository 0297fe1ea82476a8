Imports System.IO
Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets
Imports System.Web.Security
Imports Gizmox.WebGUI.Hosting
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports PAAServices.Utilizadores
Imports SWF = System.Windows.Forms
Imports G = Gizmox.WebGUI.Forms

''' <summary>Configurações › Utilizadores, Universo escolar, Unidade orgânica and Conectividade, as a Gestor uses them.</summary>
Public Class ConfiguracoesTests

    ''' <summary>
    ''' School year the helpers put on the session before a menu is built, and the year the class,
    ''' moment and school-data services are queried with. The template import test instead writes
    ''' rows for a later year and reads that year back.
    ''' </summary>
    Private Const AnoLetivo As Integer = 2024

#Region "Helpers"

    ''' <summary>A Gestor logged in on a fresh program, with a school year chosen, and the menu screen opened as Inicial opens it.</summary>
    Private Shared Function AbrirComoGestor(Of T As {G.UserControl, ImMenu, New})(ByRef host As DesktopHost) As T
        ' Builds a fresh program with a Gestor account and logs in with the same credentials. The
        ' host goes back to the caller through ByRef so the test can later find dialogs and read
        ' messages. The login assertion runs before any screen is opened, so a failed login stops
        ' the test at this point.
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        host = Login("gestora", "Segredo#1")
        Assert.True(host.Session.IsLoggedOn)
        Return Abrir(Of T)(host)
    End Function

    ''' <summary>
    ''' The year is set on the current session before the menu is created and populated, so anything
    ''' they read from the session sees the test year.
    ''' </summary>
    Private Shared Function Abrir(Of T As {G.UserControl, ImMenu, New})(host As DesktopHost) As T
        UserSession.Get().AnoLetivo = AnoLetivo
        ' The window is shown before Populate, with the menu docked to fill it. Controls therefore
        ' lay out in a window of this size before data is loaded. DoEvents then lets queued work
        ' finish before the test inspects the menu.
        Dim janela As New G.Form With {.Size = New Size(1100, 700)}
        Dim menu As New T With {.Dock = G.DockStyle.Fill}
        janela.Controls.Add(menu)
        janela.Show()
        menu.Populate()
        host.DoEvents()
        Return menu
    End Function

    ''' <summary>
    ''' LastOrDefault picks the newest open form of the type, which is the one just shown when an
    ''' earlier one is still open. When none is open, the message names the missing type.
    ''' </summary>
    Private Shared Function Aberto(Of T As G.Form)(host As DesktopHost) As T
        Dim f = host.OpenForms.OfType(Of T)().LastOrDefault()
        Assert.True(f IsNot Nothing, "no open " & GetType(T).Name)
        Return f
    End Function

    Private Shared Sub Clicar(parent As SWF.Control, name As String)
        ' Find looks the button up by name under parent, and PerformClick runs its click handler
        ' before returning. Several callers follow with DoEvents so that work the handler left
        ' queued also runs.
        Find(Of G.Button)(parent, name).PerformClick()
    End Sub

    ''' <summary>Answers the last yes/no question with Sim.</summary>
    Private Shared Sub ResponderSim(host As DesktopHost)
        ' The most recently opened yes/no box gets the answer. DoEvents then lets whatever the
        ' confirmation triggers finish before the caller checks the data.
        Clicar(Aberto(Of MyYesOrNoMessageBox)(host), "BtSim")
        host.DoEvents()
    End Sub

    ''' <summary>Raises a grid event (OnCellClick, OnCellEndEdit ...) as the user's action would.</summary>
    Private Shared Sub Evento(grid As G.DataGridView, metodo As String, coluna As Integer, linha As Integer)
        ' The grid's On... event raisers are protected, so they are looked up by reflection on the
        ' Windows Forms DataGridView type with Instance and NonPublic. Each is invoked with cell
        ' event args built as column first, then row. A misspelt name makes GetMethod return
        ' Nothing, and the call on it then throws.
        GetType(SWF.DataGridView).GetMethod(metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(grid, {New G.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    ''' <summary>Types a value into a cell and ends the edit.</summary>
    Private Shared Sub Editar(grid As G.DataGridView, coluna As String, linha As Integer, valor As Object)
        ' The column name is turned into an index because the event args take positions. The value
        ' is written first and the end-of-edit event raised after it, so the screen's end-of-edit
        ' handling sees the new value, as if it had been typed.
        Dim c = grid.Columns(coluna).Index
        grid.Rows(linha).Cells(c).Value = valor
        Evento(grid, "OnCellEndEdit", c, linha)
    End Sub

    ''' <summary>Uploads files through the upload window that an OpenFileDialog shows.</summary>
    Private Shared Sub Carregar(host As DesktopHost, ParamArray caminhos As String())
        ' The upload window is the last open form that holds a txtFiles control at any depth,
        ' because Find is told to search all children. Each path becomes one line of that box. OK
        ' submits them, and DoEvents lets the upload handling run.
        Dim janela = host.OpenForms.Last(Function(f) f.Controls.Find("txtFiles", True).Length > 0)
        Find(Of G.TextBox)(janela, "txtFiles").Lines = caminhos
        Clicar(janela, "btnOK")
        host.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks a button whose handler shows a dialog and waits until it is closed (Using ... ShowDialog ... End Using):
    ''' the dialog is answered by acao while the handler waits.
    ''' </summary>
    Private Shared Sub ClicarEResponder(Of T As G.Form)(parent As SWF.Control, botao As String, acao As Action(Of T))
        ' The flag makes only the first dialog of type T get answered, and it records whether such
        ' a dialog appeared at all. Dialogs of other types pass through the handler untouched.
        Dim feito = False
        Dim resposta As DesktopHost.WaitingForCloseEventHandler =
            Sub(f)
                If feito OrElse Not TypeOf f Is T Then Return
                feito = True
                acao(DirectCast(f, T))
            End Sub
        ' The handler is attached before the click because the click handler blocks in ShowDialog
        ' until the dialog closes. It is removed in Finally because the event is Shared, so a
        ' handler left attached after a failed click would also answer dialogs in later tests.
        AddHandler DesktopHost.WaitingForClose, resposta
        Try
            Clicar(parent, botao)
        Finally
            RemoveHandler DesktopHost.WaitingForClose, resposta
        End Try
        ' Checked only after the handler is detached. It fails when the click never showed a
        ' dialog of type T.
        Assert.True(feito, "no dialog " & GetType(T).Name)
    End Sub

    ''' <summary>
    ''' First throws when no row has the text in that column. Calling this helper and ignoring the
    ''' result therefore works as an assertion that the row is listed, and several tests use it that
    ''' way.
    ''' </summary>
    Private Shared Function Linha(grid As G.DataGridView, coluna As String, texto As String) As SWF.DataGridViewRow
        Return grid.Rows.Cast(Of SWF.DataGridViewRow)().First(Function(r) CStr(r.Cells(coluna).Value) = texto)
    End Function

    ''' <summary>
    ''' Returns the user's profile ids in ascending order, or an empty list when no profile entry
    ''' exists for that user id.
    ''' </summary>
    Private Shared Function Perfis(id As Integer) As List(Of Integer)
        Dim p = PerfisUtilizadores.Get().FirstOrDefault(Function(x) CInt(x.IDUtilizador) = id)
        Return If(p Is Nothing, New List(Of Integer), p.Perfis.Select(Function(x) x.ID).OrderBy(Function(x) x).ToList())
    End Function

    ''' <summary>
    ''' Sorted the same way as Perfis, so the order the profiles are written in does not matter. For
    ''' example, Ids(Proponente, Consulta) equals Ids(Consulta, Proponente).
    ''' </summary>
    Private Shared Function Ids(ParamArray perfis As Perfil()) As List(Of Integer)
        Return perfis.Select(Function(x) x.ID).OrderBy(Function(x) x).ToList()
    End Function

    ''' <summary>
    ''' Returns a path in a shared subfolder of the temp folder; CreateDirectory does nothing when
    ''' the folder already exists. The same name always gives the same path, so a later run
    ''' overwrites the earlier file.
    ''' </summary>
    Private Shared Function Temporario(nome As String) As String
        Dim pasta = Path.Combine(Path.GetTempPath(), "calnevex-testes")
        Directory.CreateDirectory(pasta)
        Return Path.Combine(pasta, nome)
    End Function

    ''' <summary>A small PNG image.</summary>
    Private Shared Function Imagem(nome As String, cor As Color) As String
        ' Produces a 4x4 bitmap in one colour, saved as PNG. The Graphics object is disposed
        ' before Save. Different colours give different file bytes, which lets the two logos be
        ' told apart by byte comparison.
        Dim caminho = Temporario(nome)
        Using b As New Bitmap(4, 4)
            Using g = Graphics.FromImage(b)
                g.Clear(cor)
            End Using
            b.Save(caminho, Imaging.ImageFormat.Png)
        End Using
        Return caminho
    End Function

#End Region

#Region "Utilizadores"

    <Fact>
    Public Sub ProfilesAreGrantedAndRemovedAndTeachersGetProponenteAndConsulta()
        Dim host As DesktopHost = Nothing
        ' Creates three accounts: the Gestor, a user holding only Consulta, and a user with no
        ' profiles. The last one is then tied to a teacher record through its login.
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        Dim ana = CreateUser("ana", "Segredo#1", Perfil.Consulta)
        Dim rui = CreateUser("rui", "Segredo#1")
        ' A teacher's login without profiles.
        ImpDocentes.GravaDocente("Rui Professor", "Rui", "123456789", "", "", "", 1, False, 0, False, "gestora")
        ImpDocentes.UpsertUser("rui", "Segredo#1", "123456789", "rui@escola.pt", "gestora", "Rui Professor")
        host = Login("gestora", "Segredo#1")
        Dim menu = Abrir(Of MenuUtilizadores)(host)

        ' The profile-less login is expected to hold Proponente and Consulta once the menu has
        ' been opened, even though CreateUser gave it none. The grid's Propor cell for that
        ' teacher must agree.
        Assert.Equal(Ids(Perfil.Proponente, Perfil.Consulta), Perfis(rui))
        Dim dg = Find(Of G.DataGridView)(menu, "DG")
        Dim linhaRui = Linha(dg, "dgtUtilizador", "Rui Professor")
        Assert.True(CBool(linhaRui.Cells("dgtPropor").Value))

        ' Ana gets Aprovador, then loses Consulta.
        Dim linhaAna = Linha(dg, "dgtUtilizador", "ana")
        ' Only the cell's Value is set, with no edit event raised. The assertion right after reads
        ' the profile store, so changing the check cell alone must save the profile. The result is
        ' Consulta plus Aprovador, and afterwards only Aprovador once Consulta is cleared.
        linhaAna.Cells("dgtAprovar").Value = True
        Assert.Equal(Ids(Perfil.Consulta, Perfil.Aprovador), Perfis(ana))
        linhaAna.Cells("dgtConsultar").Value = False
        Assert.Equal(Ids(Perfil.Aprovador), Perfis(ana))
    End Sub

    <Fact>
    Public Sub CreatingAUserChecksTheLoginAndThePasswords()
        Dim host As DesktopHost = Nothing
        Dim menu = AbrirComoGestor(Of MenuUtilizadores)(host)
        Clicar(menu, "btAdicionar")
        Dim j = Aberto(Of JCriarEditarUtilizador)(host)
        Find(Of G.TextBox)(j, "txtNomeUtilizador").Text = "Maria Silva"
        ' One save attempt carries three faults: a login already taken by the Gestor, two
        ' passwords that differ, and a password equal to the login. All three texts are expected
        ' in the same last message, so the form reports every fault together instead of stopping
        ' at the first.
        Find(Of G.TextBox)(j, "txtLogin").Text = "gestora"
        Find(Of G.TextBox)(j, "txtPassword").Text = "gestora"
        Find(Of G.TextBox)(j, "txtPassword1").Text = "outra"
        Clicar(j, "btGravar")
        Dim aviso = Messages(host).Last()
        Assert.Contains("Login já em uso.", aviso)
        Assert.Contains("As passwords não podem ser diferentes.", aviso)
        Assert.Contains("A password não pode ser igual ao login.", aviso)

        Find(Of G.TextBox)(j, "txtLogin").Text = "maria"
        Find(Of G.TextBox)(j, "txtPassword").Text = "Segredo#2"
        Find(Of G.TextBox)(j, "txtPassword1").Text = "Segredo#2"
        Find(Of G.TextBox)(j, "txtEmail").Text = "maria@escola.pt"
        Clicar(j, "btGravar")
        host.DoEvents()

        ' After a valid save the account validates with the chosen password. It holds Proponente
        ' and Consulta even though no profile was picked in the form, and its full name is
        ' readable through the name cache.
        Assert.True(Membership.ValidateUser("maria", "Segredo#2"))
        Dim id = CInt(Membership.GetUser("maria").ProviderUserKey)
        Assert.Equal(Ids(Perfil.Proponente, Perfil.Consulta), Perfis(id))
        Assert.Equal("Maria Silva", UserNameCache.GetUserFullName(id))
        ' The list was read again: the new user is in it.
        Linha(Find(Of G.DataGridView)(menu, "DG"), "dgtUtilizador", "Maria Silva")
    End Sub

    <Fact>
    Public Sub AUserIsEditedAndAUserWithoutProfilesDeleted()
        Dim host As DesktopHost = Nothing
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        CreateUser("ana", "Segredo#1", Perfil.Consulta)
        CreateUser("velho", "Segredo#1")
        host = Login("gestora", "Segredo#1")
        Dim menu = Abrir(Of MenuUtilizadores)(host)
        Dim dg = Find(Of G.DataGridView)(menu, "DG")

        ' Only the e-mail changed: the password stays.
        Evento(dg, "OnCellClick", dg.Columns("dgtEdit").Index, Linha(dg, "dgtUtilizador", "ana").Index)
        Dim j = Aberto(Of JCriarEditarUtilizador)(host)
        Find(Of G.TextBox)(j, "txtEmail").Text = "ana.s@escola.pt"
        Clicar(j, "btGravar")
        host.DoEvents()
        Assert.Equal("ana.s@escola.pt", Membership.GetUser("ana").Email)
        Assert.True(Membership.ValidateUser("ana", "Segredo#1"))

        Evento(dg, "OnCellClick", dg.Columns("dgtEdit").Index, Linha(dg, "dgtUtilizador", "ana").Index)
        j = Aberto(Of JCriarEditarUtilizador)(host)
        Assert.Equal("ana", Find(Of G.TextBox)(j, "txtLogin").Text)
        ' The login is changed together with the password. Afterwards the old login no longer
        ' exists and the new one validates, so the account is renamed rather than copied.
        Find(Of G.TextBox)(j, "txtLogin").Text = "ana.sousa"
        Find(Of G.TextBox)(j, "txtPassword").Text = "Nova#123"
        Find(Of G.TextBox)(j, "txtPassword1").Text = "Nova#123"
        Find(Of G.TextBox)(j, "txtEmail").Text = "ana@escola.pt"
        Clicar(j, "btGravar")
        host.DoEvents()
        Assert.True(Membership.ValidateUser("ana.sousa", "Nova#123"))
        Assert.Null(Membership.GetUser("ana"))
        Assert.Equal("ana@escola.pt", Membership.GetUser("ana.sousa").Email)

        ' Users without profiles are shown with "Mostrar todos" and may be deleted.
        Find(Of G.CheckBox)(menu, "ckbMostraTodos").Checked = True
        Dim velho = Linha(dg, "dgtUtilizador", "velho")
        ' The row is made current as well as passed in the event args, as a real click on the
        ' delete cell would leave it.
        dg.CurrentCell = velho.Cells("dgtUtilizador")
        Evento(dg, "OnCellClick", dg.Columns("dgtApagar").Index, velho.Index)
        ResponderSim(host)
        Assert.Null(Membership.GetUser("velho"))
        Assert.DoesNotContain(dg.Rows.Cast(Of SWF.DataGridViewRow)(), Function(r) CStr(r.Cells("dgtUtilizador").Value) = "velho")
        ' Listed again, the deleted user stays gone.
        Find(Of G.CheckBox)(menu, "ckbMostraTodos").Checked = False
        Find(Of G.CheckBox)(menu, "ckbMostraTodos").Checked = True
        Assert.DoesNotContain(dg.Rows.Cast(Of SWF.DataGridViewRow)(), Function(r) CStr(r.Cells("dgtUtilizador").Value) = "velho")
    End Sub

    <Fact>
    Public Sub TeachersAreImportedFromAnXlsxFile()
        Dim host As DesktopHost = Nothing
        Dim menu = AbrirComoGestor(Of MenuUtilizadores)(host)
        ' The Madeira programme imports teachers from an xlsx file: BI, name; the BI is the login.
        UserSession.Get().ProgramaMadeira = True
        ' The sheet holds a header row, two valid teachers, a repeated BI and a row with an empty
        ' name. The count expected is 2: five rows, minus the header, the repeat and the row
        ' without a name.
        Dim ficheiro = Temporario("docentes.xlsx")
        Dim livro As New NPOI.XSSF.UserModel.XSSFWorkbook()
        ' The If True block only limits the scope of the sheet and the data to this setup.
        If True Then
            Dim folha = livro.CreateSheet("Professores")
            Dim dados = {({"BI", "Nome"}), ({"11111111", "Ana Docente"}), ({"22222222", "Bruno Docente"}), ({"11111111", "Repetido"}), ({"33333333", ""})}
            For i = 0 To dados.Length - 1
                Dim r = folha.CreateRow(i)
                r.CreateCell(0).SetCellValue(dados(i)(0))
                r.CreateCell(1).SetCellValue(dados(i)(1))
            Next
            Using fs = File.Create(ficheiro)
                livro.Write(fs)
            End Using
        End If

        Clicar(menu, "btImp")
        Dim j = Aberto(Of JImportarDocenteMadeira)(host)
        Clicar(j, "btnImportar")
        Carregar(host, ficheiro)
        Assert.Contains("Foram importados 2 docentes.", Messages(host))

        ' The BI serves as both the login and the password of an imported teacher.
        Assert.True(Membership.ValidateUser("11111111", "11111111"))
        Dim bruno = CInt(Membership.GetUser("22222222").ProviderUserKey)
        Assert.Equal("Bruno Docente", UserNameCache.GetUserFullName(bruno))
        ' Closing the dialog lists the users again: the teachers get Proponente and Consulta.
        j.Close()
        host.DoEvents()
        Assert.Equal(Ids(Perfil.Proponente, Perfil.Consulta), Perfis(bruno))
        Linha(Find(Of G.DataGridView)(menu, "DG"), "dgtUtilizador", "Bruno Docente")
    End Sub

#End Region

#Region "Universo escolar"

    <Fact>
    Public Sub ClassesAndTheirStudentsAreAddedAndChecked()
        Dim host As DesktopHost = Nothing
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        Dim escola = PAAServices.Escolas.EscolaService.Save(New PAAServices.Escolas.Escola With {.Nome = "Escola Sede", .Sigla = "ES"})
        host = Login("gestora", "Segredo#1")
        Dim menu = Abrir(Of MenuUniversoEscolar)(host)
        Dim dg = Find(Of G.DataGridView)(menu, "DG")
        Dim nivel = PAAServices.Anos.Level.All.OrderBy(Function(x) x.OrdemDeVisualizacao).First()

        Clicar(menu, "btnAdicionar")
        ' Both Adicionar clicks are followed by edits on row 0, so new class rows appear at the
        ' top. The first save lacks a class name and is refused. After the second add, row 0 is
        ' the new row and row 1 the first one. Both are named A, so the repeat is refused, and
        ' renaming row 0 to B lets both be saved.
        Editar(dg, "dgtAno", 0, nivel.ID)
        Clicar(menu, "btnGuardar")
        Assert.Contains("Existem turmas sem nome", Messages(host))
        Editar(dg, "dgtTurma", 0, "A")
        Editar(dg, "dgtEscola", 0, escola.Id)
        Clicar(menu, "btnAdicionar")
        Editar(dg, "dgtAno", 0, nivel.ID)
        Editar(dg, "dgtTurma", 0, "A")
        Editar(dg, "dgtEscola", 0, escola.Id)
        Clicar(menu, "btnGuardar")
        Assert.Contains("Existem turmas com nomes repetidos", Messages(host))
        Editar(dg, "dgtTurma", 0, "B")
        Clicar(menu, "btnGuardar")
        Dim turmas = PAAServices.Turmas.TurmaService.Get(AnoLetivo)
        Assert.Equal({"A", "B"}, turmas.Select(Function(t) t.Nome).OrderBy(Function(n) n).ToArray())

        ' The students of class A.
        Dim linhaA = Linha(dg, "dgtTurma", "A")
        Evento(dg, "OnCellClick", dg.Columns("dgtEditar").Index, linhaA.Index)
        Dim j = Aberto(Of JAdicionarAlunos)(host)
        Dim alunos = Find(Of G.DataGridView)(j, "DGVCorpoEducativo")
        ' Each new student row is edited at the last index, so btnNovoAluno appends at the bottom.
        ' The stored class is read only after both the dialog's save and the menu's save.
        For Each a In {({"101", "Ana Aluna"}), ({"102", "Rui Aluno"})}
            Clicar(j, "btnNovoAluno")
            Editar(alunos, "DGCProcesso", alunos.Rows.Count - 1, a(0))
            Editar(alunos, "DGCNome", alunos.Rows.Count - 1, a(1))
        Next
        Clicar(j, "btnGuardar")
        host.DoEvents()
        Clicar(menu, "btnGuardar")
        Dim turmaA = PAAServices.Turmas.TurmaService.Get(AnoLetivo).First(Function(t) t.Nome = "A")
        Assert.Equal({"101 Ana Aluna", "102 Rui Aluno"}, turmaA.Alunos.Select(Function(a) a.Processo & " " & a.Nome).OrderBy(Function(s) s).ToArray())
        Assert.Equal(escola.Id, turmaA.Escola.Id)

        ' Class B is deleted at once.
        Evento(dg, "OnCellClick", dg.Columns("dgtApagar").Index, Linha(dg, "dgtTurma", "B").Index)
        ResponderSim(host)
        Assert.Equal({"A"}, PAAServices.Turmas.TurmaService.Get(AnoLetivo).Select(Function(t) t.Nome).ToArray())

        ' A student deleted is stored at once; a student added and a name edited wait for Guardar.
        Evento(dg, "OnCellClick", dg.Columns("dgtEditar").Index, Linha(dg, "dgtTurma", "A").Index)
        j = Aberto(Of JAdicionarAlunos)(host)
        alunos = Find(Of G.DataGridView)(j, "DGVCorpoEducativo")
        Clicar(j, "btnNovoAluno")
        Editar(alunos, "DGCNome", Linha(alunos, "DGCProcesso", "101").Index, "Ana Maria")
        Evento(alunos, "OnCellClick", alunos.Columns("DGCApagar").Index, Linha(alunos, "DGCProcesso", "102").Index)
        ResponderSim(host)
        ' Read with the dialog still open and never saved. Single shows that one class remains.
        ' The remaining student keeps the name stored before the edit, and the blank added row is
        ' not stored.
        turmaA = PAAServices.Turmas.TurmaService.Get(AnoLetivo).Single()
        Assert.Equal({"101 Ana Aluna"}, turmaA.Alunos.Select(Function(a) a.Processo & " " & a.Nome).ToArray())
    End Sub

    <Fact>
    Public Sub ClassesAndStudentsAreSynchronisedFromTheStudentsDatabase()
        Dim host As DesktopHost = Nothing
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        PAAServices.Escolas.EscolaService.Save(New PAAServices.Escolas.Escola With {.Nome = "Escola Sede", .Sigla = "ES"})
        Dim nivel = PAAServices.Anos.Level.All.First()
        ' The other app's students database (here beside the program's tables), configured as PAAAlunos.
        SQL.X(BdItem.Basico, "CREATE TABLE M_Turma (Id INT, Nome VARCHAR(50), Ano INT, AnoLetivo INT)")
        ' The class and student tables are linked by the class id. Class C with its single
        ' student, plus one period, are written for the test year.
        SQL.X(BdItem.Basico, "CREATE TABLE M_AlunoTurma (IdTurma INT, Processo VARCHAR(20), Nome VARCHAR(100))")
        SQL.X(BdItem.Basico, "INSERT INTO M_Turma VALUES (7, 'C', @nivel, @ano)", New SqlClient.SqlParameter("@nivel", nivel.ID), New SqlClient.SqlParameter("@ano", AnoLetivo))
        SQL.X(BdItem.Basico, "INSERT INTO M_AlunoTurma VALUES (7, '301', 'Eva Aluna')")
        SQL.X(BdItem.Basico, "CREATE TABLE M_Periodo (AnoLetivo INT, Designacao VARCHAR(50), Inicio DATETIME, Fim DATETIME)")
        SQL.X(BdItem.Basico, "INSERT INTO M_Periodo VALUES (@ano, '1.º Período', '2024-09-12', '2024-12-17')", New SqlClient.SqlParameter("@ano", AnoLetivo))
        ' The students database is pointed at the same connection as the program's own tables, and
        ' StartProgram runs after that inside the Try so the setting is picked up. Finally clears
        ' the setting and restarts, so later tests run without a students database.
        SQL.SetConnectionString(BdItem.PAAAlunos, SQL.GetConnectionString(BdItem.Basico))
        Try
            StartProgram()
            host = Login("gestora", "Segredo#1")
            Dim menu = Abrir(Of MenuUniversoEscolar)(host)
            ' With the students database configured, the sync button is expected to be visible.
            Assert.True(Find(Of G.Button)(menu, "btSinc").Visible)
            Clicar(menu, "btSinc")
            Dim turma = PAAServices.Turmas.TurmaService.Get(AnoLetivo).Single()
            Assert.Equal("C", turma.Nome)
            ' Synchronising turns the source class into a stored class with its one student, lists
            ' it in the grid, and adds the period as a moment of the year.
            Assert.Equal({"301 Eva Aluna"}, turma.Alunos.Select(Function(a) a.Processo & " " & a.Nome).ToArray())
            Linha(Find(Of G.DataGridView)(menu, "DG"), "dgtTurma", "C")
            Assert.Contains(PAAServices.Momentos.MomentosService.Get(AnoLetivo), Function(m) m.Designacao = "1.º Período")
        Finally
            SQL.SetConnectionString(BdItem.PAAAlunos, Nothing)
            StartProgram()
        End Try
    End Sub

    <Fact>
    Public Sub SchoolsAreManagedAndASchoolInUseIsTransferred()
        Dim host As DesktopHost = Nothing
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        ' Its coordinator has no profile, so the grid shows none.
        Dim coordenador = CreateUser("coordenador", "Segredo#1")
        ' The coordinator id is stored with the school even though that user has no profile.
        Dim velha = PAAServices.Escolas.EscolaService.Save(New PAAServices.Escolas.Escola With {.Nome = "Escola Velha", .Sigla = "EV", .idCoordenador = coordenador})
        Dim nivel = PAAServices.Anos.Level.All.First()
        PAAServices.Turmas.TurmaService.Save(New PAAServices.Turmas.Turma With {.AnoLetivo = AnoLetivo, .Ano = nivel, .Nome = "A", .Escola = velha,
                                                                                 .Alunos = New List(Of PAAServices.Turmas.AlunoNaTurma)})
        host = Login("gestora", "Segredo#1")
        Dim menu = Abrir(Of MenuUniversoEscolar)(host)

        Clicar(menu, "btnEscolas")
        Dim j = Aberto(Of JGerirEscolas)(host)
        Dim dg = Find(Of G.DataGridView)(j, "DGVEscolas")
        Clicar(j, "btnAdicionar")
        ' The row added by btnAdicionar is edited at index 0, so new school rows also appear at
        ' the top. The existing school only gets a new Sigla.
        dg.Rows(0).Cells("DGCSigla").Value = "EN"
        dg.Rows(0).Cells("DGCNome").Value = "Escola Nova"
        Linha(dg, "DGCNome", "Escola Velha").Cells("DGCSigla").Value = "EVE"
        Clicar(j, "btnGuardar")
        host.DoEvents()
        Dim nova = PAAServices.Escolas.EscolaService.Get().Single(Function(e) e.Nome = "Escola Nova")
        Assert.Equal("EN", nova.Sigla)
        ' After saving, the renamed school still carries its coordinator id. Rewriting the row
        ' leaves the coordinator untouched.
        Assert.Equal(coordenador, PAAServices.Escolas.EscolaService.Get().Single(Function(e) e.Sigla = "EVE").idCoordenador)

        ' The old school holds a class: deleting it moves the class to the new school.
        Clicar(menu, "btnEscolas")
        j = Aberto(Of JGerirEscolas)(host)
        dg = Find(Of G.DataGridView)(j, "DGVEscolas")
        Dim linhaVelha = Linha(dg, "DGCNome", "Escola Velha")
        dg.CurrentCell = linhaVelha.Cells("DGCNome")
        Evento(dg, "OnCellClick", dg.Columns("dgtApagar").Index, linhaVelha.Index)
        ResponderSim(host)
        Dim t = Aberto(Of JEscolheEscolaParaTransferencia)(host)
        ' Saving with no school chosen is refused with a message. The same transfer dialog stays
        ' open, so it is used again once a school is selected in the combo.
        Clicar(t, "btnGuardar")
        Assert.Contains("Tem que selecionar uma escola para a transferência.", Messages(host))
        Find(Of G.ComboBox)(t, "cmbEscolas").SelectedValue = nova.Id
        Clicar(t, "btnGuardar")
        host.DoEvents()

        Assert.DoesNotContain(PAAServices.Escolas.EscolaService.Get(), Function(e) e.Nome = "Escola Velha")
        ' The class that belonged to the deleted school now points at the school chosen for the
        ' transfer.
        Assert.Equal(nova.Id, PAAServices.Turmas.TurmaService.Get(AnoLetivo).Single().Escola.Id)
    End Sub

    <Fact>
    Public Sub ClassesAreImportedFromTheTemplate()
        Dim host As DesktopHost = Nothing
        Dim menu = AbrirComoGestor(Of MenuUniversoEscolar)(host)
        Dim nivel = PAAServices.Anos.Level.All.First()
        Dim ficheiro = Temporario("turmas.xls")
        ' btImpExcel shows its import dialog modally, so the download, fill-in and import all
        ' happen inside the answer action while the click handler waits.
        ClicarEResponder(Of JImportacao)(menu, "btImpExcel",
            Sub(j)
                ' The template (imp.xls) is downloaded, filled in and imported.
                Clicar(j, "btExcel")
                ' The template's path is read from a message window's text. The text is split on
                ' CR and LF with empty pieces dropped, each line is trimmed, and the first line
                ' ending in imp.xls is taken.
                Dim aviso = host.OpenForms.Last(Function(f) f.Controls.Find("txtMsg", True).Length > 0)
                Dim modelo = Find(Of G.TextBox)(aviso, "txtMsg").Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).
                    Select(Function(l) l.Trim()).First(Function(l) l.EndsWith("imp.xls"))
                aviso.Close()
                Using fs = File.OpenRead(modelo)
                    Dim livro As New NPOI.HSSF.UserModel.HSSFWorkbook(fs)
                    Dim folha = livro.GetSheetAt(0)
                    ' The header row must start with AnoLetivo, so the data is written below it in
                    ' the template's column order. The columns are year, level id, class, school,
                    ' process number and student name.
                    Assert.Equal("AnoLetivo", folha.GetRow(0).GetCell(0).StringCellValue)
                    ' Two rows put two students into class A. The third row names a level id that
                    ' does not exist, and the fourth gives the level as a word. The message
                    ' expected for both names each class and its bad level, in a single message.
                    Dim dados = {({"2025", CStr(nivel.ID), "A", "Escola Importada", "501", "Ana Aluna"}),
                                 ({"2025", CStr(nivel.ID), "A", "Escola Importada", "502", "Rui Aluno"}),
                                 ({"2025", "999", "Z", "Escola Importada", "503", "Sem Ano"}),
                                 ({"2025", "sétimo", "S", "Escola Importada", "504", "Ano Escrito"})}
                    For i = 0 To dados.Length - 1
                        Dim r = folha.CreateRow(i + 1)
                        For c = 0 To 5
                            r.CreateCell(c).SetCellValue(dados(i)(c))
                        Next
                    Next
                    Using saida = File.Create(ficheiro)
                        livro.Write(saida)
                    End Using
                End Using
                Clicar(j, "btImportar")
                Carregar(host, ficheiro)
                ' Closing the import dialog inside the action lets the waiting ShowDialog return,
                ' so the click handler finishes.
                j.Close()
            End Sub)

        Assert.Contains(Messages(host), Function(m) m.Contains("A turma 'Z' tem um ano '999' inválido;") AndAlso m.Contains("A turma 'S' tem um ano 'sétimo' inválido;"))
        ' Importing creates the school year named in the rows and the school named in them. Only
        ' class A is stored, holding both of its students; the two rejected rows create no class.
        Assert.Contains(PAAServices.AnosLetivos.AnoLetivoService.Get(), Function(a) a.AnoLetivoInteiro = 2025)
        Dim turma = PAAServices.Turmas.TurmaService.Get(2025).Single()
        Assert.Equal("A", turma.Nome)
        Assert.Equal("Escola Importada", turma.Escola.Nome)
        Assert.Equal({"501", "502"}, turma.Alunos.Select(Function(a) a.Processo).OrderBy(Function(p) p).ToArray())
    End Sub

#End Region

#Region "Unidade orgânica"

    <Fact>
    Public Sub TheSchoolsDataAndItsTwoLogosAreSaved()
        Dim host As DesktopHost = Nothing
        Dim menu = AbrirComoGestor(Of MenuUnidadeOrganica)(host)
        Find(Of G.TextBox)(menu, "txtNome").Text = "Agrupamento de Escolas do Vale"
        Find(Of G.TextBox)(menu, "txtEmail").Text = "geral@vale.pt"
        Find(Of G.TextBox)(menu, "txtNIF").Text = "600000001"
        Find(Of G.TextBox)(menu, "txtTelefone").Text = "210000000"
        Clicar(menu, "btnGuardar")
        Dim dados = PAAServices.DadosEscola.DadosEscolaService.Get()
        Assert.Equal("Agrupamento de Escolas do Vale", dados.Nome)
        Assert.Equal("600000001", dados.Nif)
        Assert.Equal("geral@vale.pt", dados.Email)

        Dim cabecalho = Imagem("cabecalho.png", Color.Red)
        Dim capa = Imagem("capa.png", Color.Blue)
        File.WriteAllText(Temporario("texto.txt"), "texto")
        Clicar(menu, "btnEscolherImg")
        Carregar(host, Temporario("texto.txt"))
        ' A file without one of the accepted extensions is refused with the format message, and
        ' nothing is stored.
        Assert.Contains("Formato inválido, os formatos suportados são '.png', '.jpg' e '.jpeg'", Messages(host))
        Clicar(menu, "btnEscolherImg")
        Carregar(host, cabecalho)
        Clicar(menu, "btCarregarLogo")
        Carregar(host, capa)
        Dim logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo()
        ' The header image goes to Conteudo and the cover logo to LogoCapaPAA. Both are compared
        ' byte for byte with the files uploaded, so each image is stored as uploaded.
        Assert.Equal(File.ReadAllBytes(cabecalho), logo.Conteudo)
        Assert.Equal(File.ReadAllBytes(capa), logo.LogoCapaPAA)

        Clicar(menu, "btApagarImagem")
        ' Only the first deletion is answered with Sim. The check below accepts either Nothing or
        ' an empty array as a removed image.
        ResponderSim(host)
        Clicar(menu, "btApagarLogo")
        logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo()
        Assert.True(logo.Conteudo Is Nothing OrElse logo.Conteudo.Length = 0)
        Assert.True(logo.LogoCapaPAA Is Nothing OrElse logo.LogoCapaPAA.Length = 0)
    End Sub

    <Fact>
    Public Sub TheLoginPageHighlightsAreSavedAndReadBack()
        Dim host As DesktopHost = Nothing
        Dim menu = AbrirComoGestor(Of MenuUnidadeOrganica)(host)
        Dim editor = Find(Of G.Panel)(menu, "PADestaques").Controls.OfType(Of InovarDestaques.EditorDestaques)().Single()
        Dim caixas = Todos(Of G.TextBox)(editor)
        Dim ativos = Todos(Of G.CheckBox)(editor)
        ' Only the first highlight is checked, so the second is expected to read back as inactive.
        ativos(0).Checked = True
        ' Each highlight's box holds its text, then its title (docked from the bottom up).
        caixas(1).Text = "Visita de estudo"
        caixas(0).Text = "Inscrições até sexta."
        ' The save button wears the template the screen gives it (st.BtGravar).
        Todos(Of G.Button)(editor).Single(Function(b) b.CustomTemplate = "btGuardar").PerformClick()

        ' The saved highlights are read back through the login page's reader, using the highlights
        ' connection string directly rather than the editor.
        Dim rodape = InovarDestaques.MenuDestaquesVM.MostraMensagemLogin(2000, "CalneVex", Color.White, Color.Black,
                                                                        SQL.GetConnectionString(BdItem.Destaques), "")
        Assert.True(rodape.destaque1.Ativo)
        Assert.Equal("Visita de estudo", rodape.destaque1.Titulo)
        Assert.Equal("Inscrições até sexta.", rodape.destaque1.Texto)
        Assert.False(rodape.destaque2.Ativo)

        ' Opened again, the editor shows what was saved.
        Dim outro = Abrir(Of MenuUnidadeOrganica)(host)
        Dim editor2 = Find(Of G.Panel)(outro, "PADestaques").Controls.OfType(Of InovarDestaques.EditorDestaques)().Single()
        ' Box 1 holds the title, as when it was typed, so the reopened editor lists its boxes in
        ' the same order.
        Assert.Equal("Visita de estudo", Todos(Of G.TextBox)(editor2)(1).Text)
    End Sub

    ''' <summary>The controls of a type inside a control, in the order they are laid out (depth first).</summary>
    Private Shared Function Todos(Of T As SWF.Control)(c As SWF.Control) As List(Of T)
        ' Each matching child is added before its own descendants are searched. The list is
        ' therefore pre-order over each Controls collection, and a control's nested matches follow
        ' it.
        Dim l As New List(Of T)
        For Each filho As SWF.Control In c.Controls
            If TypeOf filho Is T Then l.Add(DirectCast(filho, T))
            l.AddRange(Todos(Of T)(filho))
        Next
        Return l
    End Function

#End Region

#Region "Conectividade"

    <Fact>
    Public Sub TheSmtpSettingsAreSavedAndATestEmailIsSent()
        ' Using stops the receiver's listener when the test ends, even if an assertion fails.
        Using recetor As New RecetorSmtp()
            Dim host As DesktopHost = Nothing
            Dim menu = AbrirComoGestor(Of MenuConfigTecnica)(host)
            ' The server is the loopback address, the port is the receiver's, the password is
            ' empty and SSL is off, so the program talks plain SMTP to the receiver in this
            ' process.
            Find(Of G.TextBox)(menu, "txtServidor").Text = "127.0.0.1"
            Find(Of G.TextBox)(menu, "txtLogin").Text = "paa@escola.pt"
            Find(Of G.TextBox)(menu, "txtPassword").Text = ""
            Find(Of G.TextBox)(menu, "txtPorta").Text = CStr(recetor.Porta)
            Find(Of G.CheckBox)(menu, "ckbSSL").Checked = False
            Clicar(menu, "btnGuardar")
            Dim dados = PAAServices.DadosEscola.DadosEscolaService.Get()
            Assert.Equal("127.0.0.1", dados.SMTP)
            ' The port is stored as text, so it is compared with the receiver's port as a string.
            Assert.Equal(CStr(recetor.Porta), dados.PortaSMTP)

            ' The test button shows its e-mail dialog modally. The recipient is typed and the send
            ' button pressed while the handler waits.
            ClicarEResponder(Of JEmail)(menu, "btTestar",
                Sub(j)
                    Find(Of G.TextBox)(j, "TextBox1").Text = "diretor@escola.pt"
                    Clicar(j, "Button1")
                End Sub)
            host.DoEvents()

            Assert.Contains("Enviado sem nenhum erro detetado.", Messages(host))
            ' Single requires exactly one delivered message. The DATA text holds the header lines
            ' as well as the body, so both the recipient and the text Teste PAA can be found in
            ' it.
            Dim mensagem = recetor.Mensagens.Single()
            Assert.Contains("diretor@escola.pt", mensagem)
            Assert.Contains("Teste PAA", mensagem)
        End Using
    End Sub

    <Fact>
    Public Sub TheNotificationScheduleIsSaved()
        Dim host As DesktopHost = Nothing
        Dim menu = AbrirComoGestor(Of MenuConfigTecnica)(host)
        Dim especifico = Find(Of G.RadioButton)(menu, "rbtHorarioEspecifico")
        Dim horas = Find(Of G.NumericUpDown)(menu, "dtpHoras")
        ' The hour box is disabled until the specific-time option is chosen. The screen starts
        ' with that option off.
        Assert.False(horas.Enabled)
        especifico.Checked = True
        Assert.True(horas.Enabled)
        horas.Value = 7
        Find(Of G.NumericUpDown)(menu, "dtpMinutos").Value = 30
        Clicar(menu, "btGuardar2")
        Dim dados = PAAServices.DadosEscola.DadosEscolaService.Get()
        Assert.True(dados.NotificacoesNumHorario)
        Assert.Equal(7, dados.HorarioNotificacao.Hour)
        Assert.Equal(30, dados.HorarioNotificacao.Minute)

        Find(Of G.RadioButton)(menu, "rbtPrimeiraHoraDisponivel").Checked = True
        ' The switch back to the first free hour is saved with btnGuardar, not btGuardar2. The
        ' flag still reads false afterwards.
        Clicar(menu, "btnGuardar")
        Assert.False(PAAServices.DadosEscola.DadosEscolaService.Get().NotificacoesNumHorario)
    End Sub

    <Fact>
    Public Sub TheEndpointsSwitchIsSavedAtOnce()
        Dim host As DesktopHost = Nothing
        Dim menu = AbrirComoGestor(Of MenuConfigTecnica)(host)
        Assert.False(PAAServices.DadosEscola.DadosEscolaService.Get().DisponibilizarEndPoints)
        ' The key another app sends to reach the web API is set up in the endpoints' menu.
        Dim ligacoes = Find(Of G.Panel)(menu, "PAEndPoint").Controls.OfType(Of i9.endpoint.Menu)().Single()
        Todos(Of G.Button)(ligacoes).Single(Function(b) b.Text = "Gerar chave").PerformClick()
        Dim chave = CStr(Todos(Of G.DataGridView)(ligacoes).Single().Rows(0).Cells("Chave").Value)
        Assert.True(i9.endpoint.api.LigacoesAutoService.ValidaKeyToMyApp(AppItem.APPPAA, chave))
        Assert.False(i9.endpoint.api.LigacoesAutoService.ValidaKeyToMyApp(AppItem.APPPAA, "outra"))
        ' Toggling the check box alone changes the stored setting both ways, with no save button
        ' pressed.
        Find(Of G.CheckBox)(menu, "ckbDispEndPoints").Checked = True
        Assert.True(PAAServices.DadosEscola.DadosEscolaService.Get().DisponibilizarEndPoints)
        Find(Of G.CheckBox)(menu, "ckbDispEndPoints").Checked = False
        Assert.False(PAAServices.DadosEscola.DadosEscolaService.Get().DisponibilizarEndPoints)
    End Sub

#End Region

End Class

''' <summary>A local SMTP receiver on 127.0.0.1 that accepts every message and keeps its text.</summary>
Public Class RecetorSmtp
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the operating system pick a free loopback port. Porta reads the port actually
    ''' bound, which exists once Start has run.
    ''' </summary>
    Private ReadOnly escuta As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly tarefa As Threading.Thread
    ''' <summary>
    ''' Written by the background thread under a SyncLock on the list, and read by the test after
    ''' the send has completed.
    ''' </summary>
    Public ReadOnly Property Mensagens As New List(Of String)

    Public ReadOnly Property Porta As Integer
        Get
            Return CType(escuta.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub New()
        ' The listener starts before the thread, so Porta is usable as soon as the constructor
        ' returns. The thread is a background thread, so a blocked accept cannot keep the process
        ' alive.
        escuta.Start()
        tarefa = New Threading.Thread(AddressOf Servir) With {.IsBackground = True}
        tarefa.Start()
    End Sub

    Private Sub Servir()
        ' Clients are served one at a time: each gets a greeting and then a reply to every command
        ' line. Stopping the listener makes a blocked AcceptTcpClient throw, and the exception
        ' types caught below end the loop and the thread quietly.
        Try
            Do
                Using cliente = escuta.AcceptTcpClient()
                    Dim rede = cliente.GetStream()
                    Dim leitor As New StreamReader(rede)
                    Dim escritor As New StreamWriter(rede) With {.AutoFlush = True, .NewLine = vbCrLf}
                    escritor.WriteLine("220 localhost")
                    Do
                        Dim linha = leitor.ReadLine()
                        ' A client that closes its connection ends its own command loop, and the
                        ' outer loop waits for the next client.
                        If linha Is Nothing Then Exit Do
                        Dim comando = linha.ToUpperInvariant()
                        ' After DATA, lines are collected up to a line holding only a dot, or the
                        ' end of the stream. The collected text is stored as one message and
                        ' acknowledged with 250. Every command other than DATA and QUIT is simply
                        ' acknowledged with 250.
                        If comando.StartsWith("DATA") Then
                            escritor.WriteLine("354 End with .")
                            Dim texto As New System.Text.StringBuilder()
                            Do
                                Dim l = leitor.ReadLine()
                                If l Is Nothing OrElse l = "." Then Exit Do
                                texto.AppendLine(l)
                            Loop
                            SyncLock Mensagens
                                Mensagens.Add(texto.ToString())
                            End SyncLock
                            escritor.WriteLine("250 OK")
                        ElseIf comando.StartsWith("QUIT") Then
                            escritor.WriteLine("221 Bye")
                            Exit Do
                        Else
                            escritor.WriteLine("250 OK")
                        End If
                    Loop
                End Using
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener is what ends the serving thread, through the exception its blocked
        ' accept then raises.
        escuta.Stop()
    End Sub

End Class
