Public Class FormPrincipalTests

    <Fact>
    Public Sub LaFenetrePrincipaleOuvreSesMenusEtLaBoiteAPropos()
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Assert.Equal({"&Fichier", "&Édition", "&Affichage", "&Outils", "Fe&nêtres", "&Aide"},
                                  Principal.MenuStrip.Items.Cast(Of ToolStripItem)().Select(Function(I) I.Text).ToArray())
                     Assert.False(Principal.TSB_PropReleve.Enabled)

                     Dim Titre As String = Nothing
                     QuandOuvert(Of FormAPropos)(Sub(F) Titre = F.Lbl_Titre.Text & " " & F.Lbl_Version.Text)
                     Principal.AboutToolStripMenuItem.PerformClick()
                     Assert.Equal("Editeur AlbeMex Version 1.0.0.0", Titre)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AffichageMasqueEtRemontreLaBarreDOutilsEtLaBarreDEtat()
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Principal.ToolBarToolStripMenuItem.PerformClick()
                     Principal.StatusBarToolStripMenuItem.PerformClick()
                     Assert.False(Principal.ToolStrip.Visible)
                     Assert.False(Principal.StatusStrip.Visible)
                     Principal.ToolBarToolStripMenuItem.PerformClick()
                     Principal.StatusBarToolStripMenuItem.PerformClick()
                     Assert.True(Principal.ToolStrip.Visible)
                     Assert.True(Principal.StatusStrip.Visible)
                 End Sub)
    End Sub
End Class
