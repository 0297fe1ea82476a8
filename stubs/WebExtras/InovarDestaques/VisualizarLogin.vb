' Stand-in for the maker's library InovarDestaques: the two views of the login page's footer, the
' default one (no highlight active) and the one of the active highlights.
Imports Gizmox.WebGUI.Forms

Namespace InovarDestaques

    ''' <summary>The footer when no highlight is active: the app's name over a bar of its second colour.</summary>
    Public Class VisualizarLoginDefault
        Inherits UserControl

        Private ReadOnly lblApp As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                                   .Font = New Font("Trebuchet MS", 18.0F, FontStyle.Bold)}
        Private ReadOnly pnlBarra As New Panel With {.Dock = DockStyle.Bottom, .Height = 6}

        Public Sub New()
            Controls.Add(lblApp)
            Controls.Add(pnlBarra)
        End Sub

        Public Sub PopulateForm(footer As MenuDestaquesVM.LoginFooter)
            lblApp.Text = footer.NomeApp
            lblApp.ForeColor = footer.Cor1
            pnlBarra.BackColor = footer.Cor2
        End Sub

    End Class

    ''' <summary>The footer with the active highlights side by side: each its title (first colour) over its text (second colour).</summary>
    Public Class VisualizarDestaqueLogin
        Inherits UserControl

        Private ReadOnly tabela As New TableLayoutPanel With {.Dock = DockStyle.Fill, .RowCount = 1}

        Public Sub New()
            Controls.Add(tabela)
        End Sub

        Public Sub PopulateForm(footer As MenuDestaquesVM.LoginFooter)
            tabela.Controls.Clear()
            tabela.ColumnStyles.Clear()
            Dim ativos = {footer.destaque1, footer.destaque2}.Where(Function(d) d IsNot Nothing AndAlso d.Ativo).ToList()
            tabela.ColumnCount = Math.Max(1, ativos.Count)
            For i = 0 To ativos.Count - 1
                tabela.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0F / ativos.Count))
                Dim painel As New Panel With {.Dock = DockStyle.Fill, .Padding = New System.Windows.Forms.Padding(8)}
                Dim texto As New Label With {.Dock = DockStyle.Fill, .Text = ativos(i).Texto, .ForeColor = footer.Cor2}
                Dim titulo As New Label With {.Dock = DockStyle.Top, .Height = 28, .Text = ativos(i).Titulo, .ForeColor = footer.Cor1,
                                              .Font = New Font("Trebuchet MS", 11.0F, FontStyle.Bold)}
                painel.Controls.Add(texto)
                painel.Controls.Add(titulo)
                tabela.Controls.Add(painel, i, 0)
            Next
        End Sub

    End Class

End Namespace
