' Shows the application's settings (backup folder, image folder, author and mail) from an XML
' config file, lets the user edit them and writes them back. CheminConfig must be set before the
' form loads. Load passes that path to ChargeParam to fill the text boxes, and Valider passes the
' boxes back to SauveParam, with the image height carried through unchanged.
Option Explicit On
Option Strict On

Public Class FormPropApp
    Private Const Cst_Defaut_Pays As String = "FRANCE"

    Private m_StrCheminConfig As String = ""
    ''' <summary>
    ''' Filled by ChargeParam at load; no box shows it, so Valider writes back the same value that
    ''' was read.
    ''' </summary>
    Private m_LngHauteurImage As Long

    ''' <summary>
    ''' A path with no matching file is ignored and the previous path, which starts empty, is kept.
    ''' </summary>
    Public Property CheminConfig() As String
        Get
            Return m_StrCheminConfig
        End Get
        Set(ByVal value As String)
            ' Pour tester si le fichier passe en parametres existent 
            If Dir(value, FileAttribute.Archive).Length > 0 Then m_StrCheminConfig = value
        End Set
    End Property

    Private Sub FormPropApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrPays As String = ""
        Dim StrVille As String = ""
        Dim StrRepSauveg As String = ""
        Dim StrRepImage As String = ""
        Dim StrAuteur As String = ""
        Dim StrMail As String = ""

        Try

            ' ChargeParam writes into these locals and the height field by reference; any value it
            ' cannot read keeps its initial empty string here.
            ChargeParam(m_StrCheminConfig, StrRepSauveg, StrRepImage, m_LngHauteurImage, StrAuteur, StrMail)
            Tbx_RepSave.Text = StrRepSauveg
            Tbx_RepImage.Text = StrRepImage
            Tbx_Auteur.Text = StrAuteur
            Tbx_Mail.Text = StrMail

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Btn_Annuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Annuler.Click
        Me.Close()
    End Sub

    Private Sub Btn_Valider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Valider.Click
        Dim StrRepSauveg As String = ""
        Dim StrRepImage As String = ""
        Dim StrAuteur As String = ""
        Dim StrMail As String = ""

        Try

            StrRepSauveg = Tbx_RepSave.Text
            StrRepImage = Tbx_RepImage.Text
            StrAuteur = Tbx_Auteur.Text
            StrMail = Tbx_Mail.Text

            ' SauveParam rethrows. On failure Close is skipped, the error is shown and the dialog
            ' stays open with the entered values.
            SauveParam(m_StrCheminConfig, StrRepSauveg, StrRepImage, m_LngHauteurImage, StrAuteur, StrMail)

            ' Fermeture de la fenêtre
            Me.Close()
        Catch ex As Exception
            MsgBox("Procedure FormPropApp(Btn_Valider_Click); Erreur : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Btn_RepSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_RepSave.Click
        Try
            Fbd_Repertoire.Description = "Choisissez votre répertoire"

            ' Only OK changes the box. Both browse buttons use this one dialog instance, so it
            ' opens on the folder picked last.
            If Fbd_Repertoire.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Tbx_RepSave.Text = Fbd_Repertoire.SelectedPath
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Btn_RepImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_RepImage.Click
        Try
            Fbd_Repertoire.Description = "Choisissez votre répertoire"

            If Fbd_Repertoire.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Tbx_RepImage.Text = Fbd_Repertoire.SelectedPath
        Catch ex As Exception

        End Try
    End Sub
End Class
