' Stand-in for the maker's library i9.endpoint: the screen where the school sets up the keys with which
' other apps reach this app's web API (i9.endpoint.api.LigacoesAutoService).
Imports Gizmox.WebGUI.Forms
Imports i9.endpoint.api
Imports InovarMais.Core.Shared

Namespace i9.endpoint

    Public Class Menu
        Inherits UserControl

        Private ReadOnly lblEndereco As New Label With {.Dock = DockStyle.Top, .Height = 40}
        Private ReadOnly dgChaves As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect}
        Private ReadOnly cmbApp As New ComboBox With {.Width = 160, .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList}
        Private ReadOnly txtDescricao As New TextBox With {.Width = 220}
        Private ReadOnly btCriar As New Button With {.Text = "Gerar chave", .Width = 110}
        Private ReadOnly btApagar As New Button With {.Text = "Apagar chave", .Width = 110}

        Public Sub New()
            Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34}
            barra.Controls.AddRange({New Label With {.Text = "Aplicação", .Width = 70}, cmbApp,
                                     New Label With {.Text = "Descrição", .Width = 70}, txtDescricao, btCriar, btApagar})
            Controls.Add(dgChaves)
            Controls.Add(lblEndereco)
            Controls.Add(barra)
            dgChaves.Columns.Add("App", "Aplicação")
            dgChaves.Columns.Add("Chave", "Chave (cabeçalho RequestAppKey)")
            ' The school hands the whole key to the other app: the column shows it whole.
            dgChaves.Columns("Chave").AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
            dgChaves.Columns.Add("Descricao", "Descrição")
            dgChaves.Columns.Add("CriadaEm", "Criada em")
            cmbApp.Items.AddRange([Enum].GetValues(GetType(AppItem)).Cast(Of Object)().ToArray())
            AddHandler btCriar.Click, AddressOf Criar
            AddHandler btApagar.Click, AddressOf Apagar
        End Sub

        ''' <summary>Shows the address of the app's web API and the keys set up.</summary>
        Public Sub Populate(app As AppItem, url As String)
            lblEndereco.Text = "Endereço da API de " & app.ToString() & ": " & url.TrimEnd("/"c) & "/api/" & Environment.NewLine &
                               "Cada aplicação que a usa envia a sua chave no cabeçalho RequestAppKey."
            cmbApp.SelectedItem = AppItem.APPPAA
            Preencher()
        End Sub

        Private Sub Preencher()
            dgChaves.Rows.Clear()
            For Each l In LigacoesAutoService.Get()
                Dim i = dgChaves.Rows.Add(l.App.ToString(), l.Chave, l.Descricao, l.CriadaEm.ToString("dd/MM/yyyy HH:mm"))
                dgChaves.Rows(i).Tag = l
            Next
            ' Mono does not size the column again when the first row comes in.
            dgChaves.AutoResizeColumn(dgChaves.Columns("Chave").Index, System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells)
        End Sub

        Private Sub Criar(sender As Object, e As EventArgs)
            If cmbApp.SelectedItem Is Nothing Then Return
            LigacoesAutoService.Criar(CType(cmbApp.SelectedItem, AppItem), txtDescricao.Text.Trim())
            txtDescricao.Text = ""
            Preencher()
        End Sub

        Private Sub Apagar(sender As Object, e As EventArgs)
            For Each r As System.Windows.Forms.DataGridViewRow In dgChaves.SelectedRows
                LigacoesAutoService.Apagar(CType(r.Tag, Ligacao).Id)
            Next
            Preencher()
        End Sub

    End Class

End Namespace
