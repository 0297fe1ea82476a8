' Stand-in for the maker's library InovarDestaques: the editor of the login page's footer (its two
' highlights and the school's logo), which the school's settings screen shows. Named EditorDestaques so
' that it does not clash with the app's own MenuDestaques screen.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources

Namespace InovarDestaques

    Public Class EditorDestaques
        Inherits UserControl

        Private Class CamposDestaque
            Public Ativo As New CheckBox With {.Text = "Ativo", .Dock = DockStyle.Top}
            Public Titulo As New TextBox With {.Dock = DockStyle.Top}
            Public Texto As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill}

            Public Function Caixa(nome As String) As GroupBox
                Dim g As New GroupBox With {.Text = nome, .Dock = DockStyle.Fill}
                Dim p As New Panel With {.Dock = DockStyle.Fill}
                p.Controls.Add(Texto)
                p.Controls.Add(New Label With {.Text = "Texto", .Dock = DockStyle.Top, .Height = 18})
                p.Controls.Add(Titulo)
                p.Controls.Add(New Label With {.Text = "Título", .Dock = DockStyle.Top, .Height = 18})
                p.Controls.Add(Ativo)
                g.Controls.Add(p)
                Return g
            End Function

            Public Property Valor As MenuDestaquesVM.Destaque
                Get
                    Return New MenuDestaquesVM.Destaque With {.Ativo = Ativo.Checked, .Titulo = Titulo.Text.Trim(), .Texto = Texto.Text.Trim()}
                End Get
                Set(d As MenuDestaquesVM.Destaque)
                    Ativo.Checked = d.Ativo
                    Titulo.Text = d.Titulo
                    Texto.Text = d.Texto
                End Set
            End Property
        End Class

        Private ReadOnly destaque1 As New CamposDestaque
        Private ReadOnly destaque2 As New CamposDestaque
        Private ReadOnly picLogotipo As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom}
        Private ReadOnly btGravar As New Button With {.Text = "Gravar", .Width = 110}
        Private ReadOnly btNovoLogotipo As New Button With {.Text = "Novo logotipo", .Width = 110}
        Private ReadOnly btApagarLogotipo As New Button With {.Text = "Apagar logotipo", .Width = 110}
        Private ReadOnly btPrevisualizar As New Button With {.Text = "Pré-visualizar", .Width = 110}
        Private WithEvents dlgLogotipo As New OpenFileDialog With {.Filter = "Imagens|*.png;*.jpg;*.jpeg;*.gif;*.bmp"}

        Private appId As Integer
        Private appName As String
        Private cor1 As Color
        Private cor2 As Color
        Private cs As String
        Private utilizador As String
        Private aoGravar As Action

        Public Sub New()
            Dim tabela As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 3, .RowCount = 1}
            For i = 1 To 3
                tabela.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3F))
            Next
            tabela.Controls.Add(destaque1.Caixa("Destaque 1"), 0, 0)
            tabela.Controls.Add(destaque2.Caixa("Destaque 2"), 1, 0)
            Dim gLogotipo As New GroupBox With {.Text = "Logotipo da escola", .Dock = DockStyle.Fill}
            gLogotipo.Controls.Add(picLogotipo)
            tabela.Controls.Add(gLogotipo, 2, 0)
            Dim botoes As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34}
            botoes.Controls.AddRange({btGravar, btPrevisualizar, btNovoLogotipo, btApagarLogotipo})
            Controls.Add(tabela)
            Controls.Add(botoes)
            AddHandler btGravar.Click, AddressOf Gravar
            AddHandler btPrevisualizar.Click, AddressOf Previsualizar
            AddHandler btNovoLogotipo.Click, Sub() dlgLogotipo.ShowDialog()
            AddHandler btApagarLogotipo.Click, AddressOf ApagarLogotipo
        End Sub

        ''' <summary>
        ''' Shows the app's highlights and logo, read from the database of csDestaques (its tables are created there on
        ''' first use); saving records userName as the author and then runs aoGravar (when given). csInovar named the
        ''' maker's own database, which this installation does not have.
        ''' </summary>
        Public Sub PopulateForm(appId As Integer, appName As String, cor1 As Color, cor2 As Color, st As Destaques.Styler,
                                csDestaques As String, csInovar As String, userName As String, aoGravar As Action)
            Me.appId = appId
            Me.appName = appName
            Me.cor1 = cor1
            Me.cor2 = cor2
            cs = csDestaques
            utilizador = userName
            Me.aoGravar = aoGravar
            btGravar.CustomTemplate = st.BtGravar
            btNovoLogotipo.CustomTemplate = st.BtNovoLogotipo
            btApagarLogotipo.CustomTemplate = st.BtApagarLogotipo
            btPrevisualizar.CustomTemplate = st.BtPrevisualizar
            Dim destaques = MenuDestaquesVM.Ler(appId, cs)
            destaque1.Valor = destaques(0)
            destaque2.Valor = destaques(1)
            MostrarLogotipo()
        End Sub

        Private ReadOnly Property ChaveLogotipo As String
            Get
                Return MenuDestaquesVM.ChaveLogotipo(appId, appName)
            End Get
        End Property

        Private Sub MostrarLogotipo()
            Dim bytes = DBFileResourceHandler.Ficheiro(cs, ChaveLogotipo)
            picLogotipo.Image = If(bytes Is Nothing, Nothing, New DBFileResourceHandler(ChaveLogotipo, cs).ToImage())
        End Sub

        Private Sub Gravar(sender As Object, e As EventArgs)
            MenuDestaquesVM.Gravar(appId, cs, {destaque1.Valor, destaque2.Valor}, utilizador)
            If aoGravar IsNot Nothing Then aoGravar()
        End Sub

        ''' <summary>Shows the footer as the login page would, with the values being edited.</summary>
        Private Sub Previsualizar(sender As Object, e As EventArgs)
            Dim footer As New MenuDestaquesVM.LoginFooter With {.destaque1 = destaque1.Valor, .destaque2 = destaque2.Valor, .Key = ChaveLogotipo,
                                                               .NomeApp = appName, .Cor1 = cor1, .Cor2 = cor2}
            Dim janela As New Form With {.Text = "Pré-visualização", .Size = New Size(800, 240)}
            If footer.destaque1.Ativo OrElse footer.destaque2.Ativo Then
                Dim v As New VisualizarDestaqueLogin With {.Dock = DockStyle.Fill}
                v.PopulateForm(footer)
                janela.Controls.Add(v)
            Else
                Dim v As New VisualizarLoginDefault With {.Dock = DockStyle.Fill}
                v.PopulateForm(footer)
                janela.Controls.Add(v)
            End If
            janela.ShowDialog()
        End Sub

        ''' <summary>Stores the chosen image as the school's logo.</summary>
        Private Sub dlgLogotipo_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dlgLogotipo.FileOk
            For Each caminho In dlgLogotipo.Files
                BaseDados.CriarTabelas(cs)
                BaseDados.Executar(cs, "INSERT INTO Ficheiros (Nome, Ficheiro, AlteradoPor, AlteradoEm) VALUES (@p0, @p1, @p2, NOW()) " &
                                       "ON DUPLICATE KEY UPDATE Ficheiro = VALUES(Ficheiro), AlteradoPor = VALUES(AlteradoPor), AlteradoEm = VALUES(AlteradoEm)",
                                   ChaveLogotipo, IO.File.ReadAllBytes(CStr(caminho)), If(utilizador, ""))
            Next
            MostrarLogotipo()
        End Sub

        Private Sub ApagarLogotipo(sender As Object, e As EventArgs)
            BaseDados.Executar(cs, "DELETE FROM Ficheiros WHERE Nome = @p0", ChaveLogotipo)
            MostrarLogotipo()
        End Sub

    End Class

End Namespace
