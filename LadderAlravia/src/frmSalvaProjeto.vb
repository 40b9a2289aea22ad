''' <summary>
''' Collects a project name and a target folder through a modal form and returns them in a
''' serializable project record. SalvarPorjeto blocks on ShowDialog. The Save button checks both
''' boxes and stores the name and the combined path in private fields before closing, while Cancel
''' blanks those fields. Only after the dialog closes are the fields copied into the record.
''' </summary>
<Serializable()> Public Class clsProjeto
    Public Nome As String
    Public Local As String
    Public ArqConf As String
    Public ArqVar As String
    Public Rotinas As New Collection
    Public ArqRotinas As New Collection
End Class

Public Class frmSalvaProjeto

    Private Nome As String
    Private Local As String

    Public Function SalvarPorjeto() As clsProjeto
        ' Modal call, so the fields read below hold whatever the button handlers left when the
        ' form closed; only Nome and Local are filled, and the other members keep their defaults.
        ShowDialog()
        Dim proj As New clsProjeto
        With proj
            .Nome = Nome
            .Local = Local
        End With
        SalvarPorjeto = proj
    End Function

    Private Sub btnLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocal.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtLocal.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub txtNomeProjeto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNomeProjeto.TextChanged
        If IsLetterOrDigit_(txtNomeProjeto.Text) = False Then
            MsgBox("O nome do projeto não pode conter os caracteres: '@#$%¨&*-+=|\/´`^~?;:.><,", MsgBoxStyle.Information, "Aviso")
            ' Drops every rejected character, wherever it is in the text;
            ' assigning Text raises this handler again.
            Dim texto As String = ""
            For Each c As Char In txtNomeProjeto.Text
                If IsLetterOrDigit_(c.ToString) Then texto &= c
            Next
            txtNomeProjeto.Text = texto
            ' Rewriting Text resets the caret, so it is moved back to the end.
            txtNomeProjeto.SelectionStart = txtNomeProjeto.TextLength
        End If
    End Sub

    Private Sub btnCalcelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcelar.Click
        Nome = ""
        Local = ""
        Close()
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click

        If txtNomeProjeto.Text <> "" Then
            If txtLocal.Text <> "" Then
                Nome = txtNomeProjeto.Text
                ' The project gets its own subfolder: folder C:\Proj and name Motor give
                ' C:\Proj\Motor.
                Local = txtLocal.Text & "\" & txtNomeProjeto.Text
                Close()
            Else
                MsgBox("Seleciona a pasta onde deseja salvar o projeto.", MsgBoxStyle.Information, "Aviso")
                btnLocal.Focus()
            End If
        Else
            MsgBox("Informe o nome do projeto.", MsgBoxStyle.Information, "Aviso")
            txtNomeProjeto.Focus()
        End If
    End Sub
End Class
