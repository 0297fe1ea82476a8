' Creates a membership user or edits an existing one, depending on whether a user was assigned
' through _Utilizador before PopulateForm is called. When the active provider is named
' "LdapMembershipProvider", the form disables the credential fields, and saving skips validation
' and all membership work. Otherwise, saving a new user creates it, stores and caches its display
' name and assigns two default profiles. Saving an existing user may update its password, login,
' email and cached name. After saving, GravouDados is raised and the form closes and disposes
' itself.
Imports Gizmox.WebGUI.Forms
Imports System.Web.Security

Public Class JCriarEditarUtilizador

    Private Const DOCENTE As String = "Pessoal Docente"
    ''' <summary>
    ''' Shown in both password boxes when editing so no real password is loaded; eight spaces trim
    ''' to an empty string.
    ''' </summary>
    Private Const PasswordMask As String = "        "

    Public Event GravouDados()
    Private _docente As Boolean

    ''' <summary>
    ''' Nothing means create mode; it is replaced by the newly created or reloaded user during
    ''' saving.
    ''' </summary>
    Private cUser As MembershipUser


    <ComponentModel.Browsable(False)> _
    Public WriteOnly Property _Utilizador() As MembershipUser
        Set(ByVal value As MembershipUser)
            cUser = value
        End Set
    End Property

    Public Sub PopulateForm()

        ' With no user assigned, the fields stay empty and saving creates a user.
        If Not cUser Is Nothing Then PopulateFormToEdit()

    End Sub

    ''' <summary>
    ''' Popula o formulário com os dados a editar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateFormToEdit()

        Dim nome As String = PAAServices.Utilizadores.UserNameCache.GetUserFullName(cUser.ProviderUserKey)

        Me.txtLogin.Text = cUser.UserName
        Me.txtEmail.Text = cUser.Email

        'Se for LDAP não há possibilidade de editar mais nada
        If CanEditCredentials() Then
            ' Both boxes get the same mask, so the mismatch check in DataValid passes when neither
            ' is touched.
            Me.txtPassword.Text = PasswordMask
            Me.txtPassword1.Text = PasswordMask
        Else
            txtPassword.Enabled = False
            txtPassword1.Enabled = False
            txtLogin.Enabled = False
            txtEmail.Enabled = False
        End If

        Me.txtNomeUtilizador.Text = nome
        Me.txtLogin.Text = cUser.UserName
        Me.txtEmail.Text = cUser.Email

    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click

        If DataValid() Then

            Dim password As String

            If CanEditCredentials() Then

                Dim profs As List(Of PAAServices.Utilizadores.Perfil)
                ' Trimming turns an untouched mask into an empty string, which the change-password
                ' test below treats as no change.
                password = txtPassword.Text.Trim

                If cUser Is Nothing Then
                    'Criar o user
                    cUser = Membership.CreateUser(Trim(txtLogin.Text), Trim(txtPassword.Text), txtEmail.Text)

                    PAAServices.Utilizadores.UserNameCache.InsertItem(cUser.ProviderUserKey.ToString(), Trim(txtNomeUtilizador.Text))
                    ' The display name is cached twice, once keyed by the key's string form and
                    ' once by the raw key.
                    PAAServices.Utilizadores.UserNameCache.AddItem(cUser.ProviderUserKey, Trim(txtNomeUtilizador.Text))

                    'guardar o nome do utilizador
                    PAAServices.Utilizadores.UtilizadorService.InsertUserName(Trim(txtNomeUtilizador.Text), CInt(cUser.ProviderUserKey), UserSession.Get.Nome)

                    'Adicionar os perfis de proponente e de consulta
                    profs = New List(Of PAAServices.Utilizadores.Perfil)

                    profs.Add(PAAServices.Utilizadores.Perfil.Proponente)
                    profs.Add(PAAServices.Utilizadores.Perfil.Consulta)

                    ' Every newly created user starts with exactly these two profiles, stamped
                    ' with the current time.
                    PAAServices.Utilizadores.PerfisUtilizadores.Update(New PAAServices.Utilizadores.PerfilUtilizador() With {.IDUtilizador = CStr(cUser.ProviderUserKey),
                                                          .Perfis = profs,
                                                          .DataAlteracao = Now})

                Else
                    Dim MB As New MembershipRolesProfiles.UserAdministration(InovarMais.Core.SQL.GetConnectionString(InovarMais.Core.Shared.BdItem.MembershipRolesProfiles),
                                                                                 Membership.ApplicationName, 1)

                    ' The password changes only when it is non-empty and does not already validate
                    ' for the user; for example, an untouched mask trims to "" and is skipped.
                    If Not Membership.ValidateUser(cUser.UserName, password) AndAlso Not String.IsNullOrEmpty(password) Then
                        MB.ChangePassword(cUser.UserName, password)
                    End If

                    If cUser.UserName <> txtLogin.Text.Trim() Then
                        MB.ChangeLogin(cUser.UserName, txtLogin.Text.Trim())
                        ' The user is reloaded under the new login so the email update below
                        ' targets the renamed record.
                        cUser = Membership.GetUser(txtLogin.Text.Trim())
                    End If

                    cUser.Email = txtEmail.Text
                    Membership.UpdateUser(cUser)

                    ' The name is passed untrimmed here, unlike on creation.
                    PAAServices.Utilizadores.UserNameCache.UpdateItem(CStr(cUser.ProviderUserKey), txtNomeUtilizador.Text)

                End If
            End If

            ' This is also raised under LDAP, where nothing was saved.
            RaiseEvent GravouDados()
            Me.Close()
            Me.Dispose()

        End If

    End Sub

    Private Function DataValid() As Boolean

        ' Under LDAP the fields are disabled, so input is accepted unchecked.
        If Not CanEditCredentials() Then
            DataValid = True
            Exit Function
        End If

        Dim result As String = ""

        If Trim(Me.txtLogin.Text) = "" Then
            result &= "O login não pode ser vazio." & vbNewLine
        ElseIf cUser Is Nothing Then
            result &= ValidaUtilizador()
        ElseIf Trim(Me.txtLogin.Text) <> cUser.UserName Then
            result &= ValidaUtilizador()
        End If

        ' This compares the untrimmed text, so the masks must be equal character for character.
        If Me.txtPassword.Text <> Me.txtPassword1.Text Then
            result &= "As passwords não podem ser diferentes."
        End If

        If Trim(Me.txtPassword.Text) = "" AndAlso cUser Is Nothing Then
            result &= "A password não pode ser vazia."
        End If

        If Me.txtLogin.Text = Me.txtPassword.Text Then
            result &= "A password não pode ser igual ao login."
        End If

        If result = "" Then
            DataValid = True
        Else
            MyMsg.W(result, "ERRO")
            DataValid = False
        End If

    End Function

    ''' <summary>
    ''' Returns an empty string when the login is free or belongs to the user being edited,
    ''' otherwise an error line.
    ''' </summary>
    Private Function ValidaUtilizador() As String

        Dim utilizadorExistente As MembershipUser = Membership.GetUser(Trim(Me.txtLogin.Text))

        If utilizadorExistente Is Nothing Then
            ValidaUtilizador = ""
        ElseIf Not cUser Is Nothing AndAlso utilizadorExistente.ProviderUserKey = cUser.ProviderUserKey Then
            ValidaUtilizador = ""
        Else
            ValidaUtilizador = "Login já em uso." & vbNewLine
        End If

    End Function

    ''' <summary>
    ''' Closes without raising GravouDados, then detaches every subscriber.
    ''' </summary>
    Private Sub BtFechar_Click(sender As Object, e As EventArgs)
        Me.Close()
        Me.Dispose()

        DisposeHandlers()
    End Sub

    Private Function CanEditCredentials() As Boolean
        ' The provider is recognised only by its configured name.
        Return Membership.Provider.Name <> "LdapMembershipProvider"
    End Function

    Private Sub DisposeHandlers()

        ' This is the event's delegate; it is Nothing when no handler is attached.
        If (Me.GravouDadosEvent IsNot Nothing) Then
            For Each d As [Delegate] In Me.GravouDadosEvent.GetInvocationList()
                RemoveHandler Me.GravouDados, DirectCast(d, GravouDadosEventHandler)
            Next
        End If

    End Sub

End Class
