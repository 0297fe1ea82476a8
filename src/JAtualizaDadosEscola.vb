Imports Gizmox.WebGUI.Forms
Imports PAAServices.DadosEscola
Imports PAAServices.Licenca

''' <summary>
''' Shown at login to a Gestor when the application is not licensed: corrects the school's name and
''' NIF, asks the licence service again, and raises DadosAlterados so the login checks the licence anew.
''' </summary>
Public Class JAtualizaDadosEscola
    Inherits InovarMais.Core.Web.FormBase

    Public Event DadosAlterados()

    Private WithEvents btGravar As New Button With {.Text = "Gravar", .CustomTemplate = "btFuncionalidade", .Location = New Point(12, 110), .Size = New Size(120, 30)}
    Private ReadOnly txtNome As New TextBox With {.Location = New Point(110, 20), .Size = New Size(300, 20)}
    Private ReadOnly txtNif As New TextBox With {.Location = New Point(110, 60), .Size = New Size(120, 20)}

    Public Sub New()
        Me.Text = "Dados da escola"
        Me.CustomTemplate = "PopUp"
        Me.Size = New Size(440, 190)
        Me.Controls.Add(New Label With {.Text = "Nome", .Location = New Point(12, 20), .Size = New Size(90, 20)})
        Me.Controls.Add(New Label With {.Text = "NIF", .Location = New Point(12, 60), .Size = New Size(90, 20)})
        Me.Controls.Add(txtNome)
        Me.Controls.Add(txtNif)
        Me.Controls.Add(btGravar)
        Dim dados = DadosEscolaService.Get()
        txtNome.Text = dados.Nome
        txtNif.Text = dados.Nif
    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        Dim dados = DadosEscolaService.Get()
        dados.Nome = txtNome.Text
        dados.Nif = txtNif.Text
        DadosEscolaService.Save(dados)
        Dim servicoLicenca As New LicenseWebService
        servicoLicenca.SetLicenseToBDByWebService(My.Application.Info.Version.Major)
        Me.Close()
        RaiseEvent DadosAlterados()
    End Sub

End Class
