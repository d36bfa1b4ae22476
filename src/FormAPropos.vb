''' <summary>
''' The About dialog: program title and version from My.Application.Info.
''' </summary>
Public Class FormAPropos

    Private Sub FormAPropos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "À propos de " & My.Application.Info.Title
        Lbl_Titre.Text = My.Application.Info.Title
        Lbl_Version.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OK.Click
        Me.Close()
    End Sub
End Class
