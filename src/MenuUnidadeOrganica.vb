' Loads the school's details and its two logo images from DadosEscolaService, lets the user edit
' and save them, and hosts a highlights editor. Populate must run first, because it fills the
' shared escola and logo fields that the save, upload and delete handlers later change and send
' back. Both images live in one logo object, so every SaveLogo call receives the whole object.
' PictureBox1 and OpenFileDialog1 work on Conteudo, while PictureBox2 and OpenFileDialog2 work on
' LogoCapaPAA.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports InovarMais.Core.Web
Imports InovarDestaques

Public Class MenuUnidadeOrganica
    Implements ImMenu
    ' # VARIAVEIS GLOBAIS
    Dim escola As PAAServices.DadosEscola.DadosEscola
    ''' <summary>
    ''' Holds both images; each upload and delete handler changes this one instance before passing
    ''' it to SaveLogo.
    ''' </summary>
    Dim logo As PAAServices.DadosEscola.Logo

    ' # PROCEDIMENTOS DE LEITURA
    Sub Populate() Implements ImMenu.Populate

        escola = PAAServices.DadosEscola.DadosEscolaService.Get()
        logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo
        ' Each picture box shows one byte array of the same logo object.
        PictureBox1.Image = New InovarMais.Core.Web.ImageResourceHandle(logo.Conteudo, "")
        PictureBox2.Image = New InovarMais.Core.Web.ImageResourceHandle(logo.LogoCapaPAA, "")
        txtNome.Text = escola.Nome
        txtEmail.Text = escola.Email
        txtFax.Text = escola.Fax
        txtMorada.Text = escola.Morada
        txtTelefone.Text = escola.Telefone
        txtNIF.Text = escola.Nif

        '===============================================
        '              DESTAQUES
        '===============================================
        'CARREGA MENU DE DESTAQUES
        Dim mDestaques As New InovarDestaques.EditorDestaques()
        ' Fill docking makes the editor take the whole PADestaques panel once it is added.
        mDestaques.Dock = DockStyle.Fill

        'CARREGA DEFINIÇÕES DE ESTILO
        Dim st As New Destaques.Styler()
        ' Styler properties take control names as strings, one each for the editor's save, new
        ' logo, delete logo and preview buttons.
        st.BtGravar = "btGuardar"
        st.BtNovoLogotipo = "btFoto"
        st.BtApagarLogotipo = "btApagar"
        st.BtPrevisualizar = "btPreView"

        'INICIALIZA MENU DESTAQUES
        mDestaques.PopulateForm(2000, "CalneVex", Drawing.ColorTranslator.FromHtml("#4B987F"), Drawing.ColorTranslator.FromHtml("#346A59"), st, InovarMais.Core.SQL.GetConnectionString(InovarMais.Core.Shared.BdItem.Destaques), InovarMais.Core.SQL.GetConnectionString(InovarMais.Core.Shared.BdItem.Inovar), UserSession.Get.Nome, Nothing)

        'ADICIONA PAINEL DE DESTAQUES
        PADestaques.Controls.Add(mDestaques)

    End Sub

    ' # PROCEDIMENTOS DE ESCRITA
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        'ATRIBUI VALOR AO OBJECTO
        escola.Nome = txtNome.Text
        escola.Email = txtEmail.Text
        escola.Fax = txtFax.Text
        escola.Morada = txtMorada.Text
        escola.Telefone = txtTelefone.Text
        escola.Nif = txtNIF.Text

        ' Any year of 1900 or earlier is replaced by 1 January 1900 before saving, including the
        ' default Date, whose year is 1.
        If escola.HorarioNotificacao.Year <= 1900 Then
            escola.HorarioNotificacao = New Date(1900, 1, 1)
        End If

        'GRAVA OBJECTO
        PAAServices.DadosEscola.DadosEscolaService.Save(escola)

    End Sub
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Choosing a file raises OpenFileDialog1_FileOk, which replaces the header image.
        OpenFileDialog1.ShowDialog()
    End Sub
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

        'OBTEM O FICHEIRO A ENVIAR E LE BYTES
        For Each f In OpenFileDialog1.Files
            ' The posted file name is used only to check the extension.
            Dim fName As String = IO.Path.GetFileName(CType(OpenFileDialog1.Files(f), Gizmox.WebGUI.Common.Resources.HttpPostedFileHandle).PostedFileName)
            ' The check ignores case: "Logo.JPG" gives ".jpg" and passes, while "logo.gif" gives
            ' -1, shows the warning and leaves before anything is saved.
            If Array.IndexOf(New String() {".png", ".jpg", ".jpeg"}, IO.Path.GetExtension(fName).ToLowerInvariant()) < 0 Then
                MyMsg.W("Formato inválido, os formatos suportados são '.png', '.jpg' e '.jpeg'")
                Exit Sub
            End If
            ' When several files are chosen, each one overwrites Conteudo in turn, so only the
            ' last file is kept.
            Dim bytes As Byte() = IO.File.ReadAllBytes(f)
            logo.Conteudo = bytes
        Next

        ' Display and save happen once, after the loop.
        PictureBox1.Image = New InovarMais.Core.Web.ImageResourceHandle(logo.Conteudo, "")

        ' The return value is not used, so logo stays the same local instance.
        PAAServices.DadosEscola.DadosEscolaService.SaveLogo(logo)

    End Sub
    Private Sub btnEscolherImg_Click(sender As Object, e As EventArgs) Handles btnEscolherImg.Click
        OpenFileDialog1.ShowDialog()
    End Sub
    Private Sub btApagarImagem_Click(sender As Object, e As EventArgs) Handles btApagarImagem.Click
        ' ApagaLogo is passed as a delegate, so the clearing code sits in its own method.
        MyMsg.YN("Deseja apagar a imagem de cabeçalho?", AddressOf ApagaLogo)
    End Sub
    Private Sub ApagaLogo()

        logo.Conteudo = Nothing
        ' logo is replaced by the object SaveLogo returns, so the picture box and later saves use
        ' that object.
        logo = PAAServices.DadosEscola.DadosEscolaService.SaveLogo(logo)
        PictureBox1.Image = New InovarMais.Core.Web.ImageResourceHandle(logo.Conteudo, "")

    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        OpenFileDialog2.ShowDialog()
    End Sub
    ''' <summary>
    ''' Same flow as OpenFileDialog1_FileOk, but for LogoCapaPAA and PictureBox2.
    ''' </summary>
    Private Sub OpenFileDialog2_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog2.FileOk

        'OBTEM O FICHEIRO A ENVIAR E LE BYTES
        For Each f In OpenFileDialog2.Files
            Dim fName As String = IO.Path.GetFileName(CType(OpenFileDialog2.Files(f), Gizmox.WebGUI.Common.Resources.HttpPostedFileHandle).PostedFileName)
            If Array.IndexOf(New String() {".png", ".jpg", ".jpeg"}, IO.Path.GetExtension(fName).ToLowerInvariant()) < 0 Then
                MyMsg.W("Formato inválido, os formatos suportados são '.png', '.jpg' e '.jpeg'")
                Exit Sub
            End If
            Dim bytes As Byte() = IO.File.ReadAllBytes(f)
            logo.LogoCapaPAA = bytes
        Next

        PictureBox2.Image = New InovarMais.Core.Web.ImageResourceHandle(logo.LogoCapaPAA, "")

        PAAServices.DadosEscola.DadosEscolaService.SaveLogo(logo)

    End Sub
    Private Sub btCarregarLogo_Click(sender As Object, e As EventArgs) Handles btCarregarLogo.Click
        OpenFileDialog2.ShowDialog()
    End Sub
    Private Sub btApagarLogo_Click(sender As Object, e As EventArgs) Handles btApagarLogo.Click
        ' Unlike the header image, the cover logo is cleared at once, without a confirmation
        ' prompt.
        logo.LogoCapaPAA = Nothing
        logo = PAAServices.DadosEscola.DadosEscolaService.SaveLogo(logo)
        PictureBox2.Image = New InovarMais.Core.Web.ImageResourceHandle(logo.LogoCapaPAA, "")
    End Sub
End Class
