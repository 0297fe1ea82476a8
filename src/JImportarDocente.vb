' Imports teachers from an Excel sheet as both teacher records and user accounts. Choosing a file
' in the open dialog reads each row into a DocenteData, which fills in defaults and checks the
' login when built. UpsertDocentes drops blank rows, keeps valid ones with distinct logins, saves
' each, and reports the count. The shared importou flag tells FormClosing whether to raise
' ImportouDocentes before it detaches every handler.
Imports PAAServices.Utilizadores

Public Class JImportarDocente
    Inherits InovarMais.Core.Web.FormBase

    Public Event ImportouDocentes()
    Private Const SHEET_NAME As String = "Professores"
    ''' <summary>
    ''' Set as soon as at least one candidate reaches the save loop, even if that save is then
    ''' skipped.
    ''' </summary>
    Private importou As Boolean

    ''' <summary>
    ''' Only sets the instruction text; the six columns it lists match the indexes read in
    ''' OpenFileDialogXLS_FileOk.
    ''' </summary>
    Public Sub PopulateForm()
        lbTexto.Text = "Para importar os docentes deverá criar um ficheiro Excel (formato ""Livro de Excel 97-2003""), de nome 'Docentes.xls' e com uma folha intitulada 'Professores'. Por defeito, estes utilizadores ficarão com os perfis de 'Proponente' e de 'Consulta'." & vbCrLf &
            "Preencha os dados seguintes, considerando que a 1.ª linha da folha corresponde ao cabeçalho das colunas, e que deverá ser respeitada a estrutura seguinte, com informação referente a cada docente:" & vbCrLf &
            vbCrLf &
            "1ª Coluna » Nome " & vbCrLf &
            "2ª Coluna » Número de identificação fiscal (NIF)" & vbCrLf &
            "3ª Coluna » Número de bilhete de identidade ou de cartão de cidadão (BI/CC)" & vbCrLf &
            "4ª Coluna » Endereço de correio eletrónico" & vbCrLf &
            "5ª Coluna » Login" & vbCrLf &
            "6ª Coluna » Senha (password)"


    End Sub

    ''' <summary>
    ''' One sheet row; OK is True only when the initial data is valid and the login check passes.
    ''' </summary>
    Private Class DocenteData
        Public Property Processo As String
        Public Property Nome As String
        Public Property BI As String
        Public Property NIF As String
        Public Property Login As String
        Public Property Senha As String
        Public Property Email As String
        Public Property Telefone As String
        Public Property OK As Boolean

        ''' <summary>
        ''' Nome and NIF are always kept, so later filters can test them; the other fields stay
        ''' Nothing when the initial check fails, leaving OK False.
        ''' </summary>
        Public Sub New(processo As String, nome As String, bi As String, nif As String, login As String, senha As String, email As String, telefone As String)
            Me.Nome = nome
            Me.NIF = nif

            If ValidInitialData(nome, nif) Then
                Me.Processo = processo
                Me.BI = bi
                Me.Login = login
                Me.Senha = senha
                Me.Email = email
                Me.Telefone = telefone

                ' Blank login and password both fall back to the NIF, e.g. NIF "123456789" with
                ' empty columns gives Login = Senha = "123456789".
                If Trim(login) = "" Then
                    Me.Login = nif
                End If
                If Trim(senha) = "" Then
                    Me.Senha = nif
                End If
                If Trim(email) = "" Then
                    Me.Email = "no.email@nowhere.com"
                End If

                ' Runs after the defaults, so the login checked is the one that will be saved.
                Me.OK = ValidLogin(Me.Login, nif) 'repetido


            End If
        End Sub

        ''' <summary>
        ''' Rejects a non-numeric NIF, a NIF of zero such as "000", and a blank name; IsNumeric runs
        ''' first so CInt only sees numeric text.
        ''' </summary>
        Private Function ValidInitialData(nome As String, nif As String) As Boolean
            If Not IsNumeric(nif) Then
                Return False
            End If
            If CInt(nif) = 0 Then
                Return False
            End If
            If Trim(nome) = "" Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' The NIF is passed along with the login, so the lookup can relate the login to that NIF.
        ''' </summary>
        Private Function ValidLogin(login As String, nif As String) As Boolean
            Return Not ImpDocentes.CheckIfLoginIsInUse(login, nif)
        End Function


    End Class

    Private Sub OpenFileDialogXLS_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialogXLS.FileOk
        Try
            Dim list As New List(Of DocenteData)()

            Dim fileExcel As String = OpenFileDialogXLS.File.FileName
            Dim dt As DataTable = ExcelLoader.GetDataTable(fileExcel)

            ' Column order is Nome, NIF, BI/CC, email, login, password; index 1 is the NIF and
            ' index 2 the BI.
            For Each row As DataRow In dt.Rows
                Dim nome As String = row(0).ToString()
                Dim bi As String = row(2).ToString()
                Dim nif As String = row(1).ToString()
                Dim email As String = row(3).ToString()
                Dim login As String = row(4).ToString()
                Dim senha As String = row(5).ToString()

                list.Add(New DocenteData("", nome, bi, nif, login, senha, email, ""))
            Next

            UpsertDocentes(list, fileExcel)

        Catch ex As Exception
            ' Any failure while loading or saving lands here, so rows already saved stay saved.
            MyMsg.W("Ocorreu um erro enquanto tentava ler o ficheiro." & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Function UpsertDocente(docente As DocenteData, fileName As String) As Boolean
        If docente.OK = False Then
            Return False
        End If

        'Verificar se docente exite, senao cria.
        ImpDocentes.GravaDocente(docente.Nome, docente.Nome, docente.NIF, docente.Email, docente.Telefone, docente.BI, 1, False, 0, False, UserSession.[Get].Nome)
        ' Runs after GravaDocente for the same person and uses the defaulted login and password.
        ImpDocentes.UpsertUser(docente.Login, docente.Senha, docente.NIF, docente.Email, UserSession.[Get].Nome, docente.Nome)

        Return True
    End Function

    Private Sub Me_FormClosing(sender As Object, e As EventArgs) Handles Me.FormClosing
        If importou Then
            RaiseEvent ImportouDocentes()
        End If
        ' Runs after the event so listeners are still attached when ImportouDocentes is raised.
        DisposeHandlers()
    End Sub

    Private Sub UpsertDocentes(docentes As List(Of DocenteData), fileName As String)

        ' Removes only rows where all four of name, NIF, login and password are blank; Trim is
        ' used for Login and Senha because they are Nothing on rows that failed the initial check.
        docentes.RemoveAll(Function(x) x.Nome.Trim() = "" AndAlso x.NIF.Trim() = "" AndAlso Trim(x.Login) = "" AndAlso Trim(x.Senha) = "")

        Dim count As Integer = 0
        For Each docente In ListarDocentesValidosERegistaOsInvalidos(docentes)
            importou = True
            If UpsertDocente(docente, fileName) Then
                count += 1
            End If
        Next

        MyMsg.W("Foram importados " & count & " docentes.")

    End Sub

    ''' <summary>
    ''' Keeps rows with a non-blank name and NIF and OK True. A login seen again is skipped, so the
    ''' first valid row with that login wins.
    ''' </summary>
    Private Function ListarDocentesValidosERegistaOsInvalidos(docentes As List(Of DocenteData)) As List(Of DocenteData)
        Dim validos As New List(Of DocenteData)

        For Each docente In docentes
            If Not validos.Exists(Function(x) x.Login = docente.Login) Then
                If Not docente.Nome.Trim() = "" AndAlso Not docente.NIF.Trim() = "" Then
                    If docente.OK OrElse docente.NIF.Trim() = "" Then
                        validos.Add(docente)
                    End If
                End If
            End If
        Next

        Return validos

    End Function

    Private Sub DisposeHandlers()
        If (Me.ImportouDocentesEvent IsNot Nothing) Then
            ' Detaches every subscriber so the closed form holds no references to listeners.
            For Each d As [Delegate] In Me.ImportouDocentesEvent.GetInvocationList()
                RemoveHandler ImportouDocentes, CType(d, ImportouDocentesEventHandler)
            Next
        End If
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        OpenFileDialogXLS.ShowDialog()
    End Sub
End Class
