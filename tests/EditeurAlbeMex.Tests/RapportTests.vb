''' <summary>Fichier > Aperçu avant impression.</summary>
Public Class RapportTests

    <Fact>
    Public Sub LApercuMontreLesTombesDuReleveEtLeurValeurs()
        ' The author and mail given here are what the survey created below gets as its header.
        ConfigNeuve("Jean Dupont", "jean@example.org")
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Dim Releve As FormReleveImage = NouveauReleve(Principal)
                     SaisirTombe(Releve, "12", "Dupont", "DUPONT", "Pierre", "Martin", "12/03/1900", "05/06/1970")
                     SaisirTombe(Releve, "13", Nothing, "ARNAUD", "Marie")
                     Releve.Cbx_Nom.Focus()
                     Pomper()

                     ' The menu item and the toolbar button run through the same steps, so each
                     ' must open a preview that shows the same two rows.
                     For Each Commande As ToolStripItem In {Principal.PrintPreviewToolStripMenuItem, Principal.PrintPreviewToolStripButton}
                         Dim Lignes As String()() = Nothing, Definition As String = Nothing
                         ' The handler is set before PerformClick because the preview opens during
                         ' that click. It fills Lignes and Definition while the window is up, and
                         ' the asserts after the click read them.
                         QuandOuvert(Of FormRapport)(Sub(Apercu)
                                                         Definition = Apercu.ReportViewer1.LocalReport.ReportEmbeddedResource
                                                         Dim Grille As DataGridView = Apercu.ReportViewer1.Controls.OfType(Of DataGridView)().Single()
                                                         Lignes = Grille.Rows.Cast(Of DataGridViewRow)().Select(Function(R) R.Cells.Cast(Of DataGridViewCell)().Select(Function(C) CStr(C.Value)).ToArray()).ToArray()
                                                     End Sub)
                         Commande.PerformClick()
                         ' The first row has 13 cells: the seven typed values, then six empty
                         ' strings for the fields that were left blank. The Nothing given as the
                         ' family of grave 13 shows as "" in row 1.
                         Assert.Equal({"12", "Dupont", "DUPONT", "Pierre", "Martin", "12/03/1900", "05/06/1970", "", "", "", "", "", ""}, Lignes(0))
                         Assert.Equal({"13", "", "ARNAUD", "Marie"}, Lignes(1).Take(4).ToArray())
                         Assert.Equal(2, Lignes.Length)
                         ' Definition is the embedded resource name the viewer was given. That
                         ' resource is read back from FormRapport's own assembly, and it must
                         ' declare the data set named Editeur_AlbeMex_FormReleve.
                         Using Rdlc As New StreamReader(GetType(FormRapport).Assembly.GetManifestResourceStream(Definition))
                             Assert.Contains("<DataSet Name=""Editeur_AlbeMex_FormReleve"">", Rdlc.ReadToEnd())
                         End Using
                     Next
                 End Sub)
    End Sub
End Class
