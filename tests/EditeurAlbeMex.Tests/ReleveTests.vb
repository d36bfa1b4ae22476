''' <summary>The survey window: new, properties, save in each type, open, save refused, close.</summary>
Public Class ReleveTests

    ''' <summary>
    ''' Returns the inner text of the first //releve/entete/info element whose libelle attribute
    ''' equals Libelle. SelectSingleNode gives Nothing when no element matches, so a missing header
    ''' entry makes InnerText throw and the test fails there.
    ''' </summary>
    Private Shared Function Entete(ByVal Releve As FormReleveImage, ByVal Libelle As String) As String
        Return Releve.DocMwgXml.SelectSingleNode("//releve/entete/info[@libelle='" & Libelle & "']").InnerText
    End Function

    <Fact>
    Public Sub NouveauOuvreSansTitreEtSesProprietesRempliesDuCatalogue()
        ' The config starts with no author and no mail, so the dialog handler below types both
        ' itself.
        ConfigNeuve("", "")
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Dim Communes() As String = Nothing, Cp As String = Nothing, Insee As String = Nothing, Titre As String = Nothing
                     ' The handler is registered before New is clicked because the properties
                     ' dialog opens inside that click. It records the title, the commune list and
                     ' the codes, then validates with Btn_Valider.
                     QuandOuvert(Of FormPropReleve)(Sub(D)
                                                        Titre = D.Text
                                                        Saisir(D.Cbx_Dept, "38")
                                                        Saisir(D.Cbx_Commune, "Grenoble")
                                                        ' The commune list is read after department 38 is
                                                        ' chosen. Its three entries come from the catalogue,
                                                        ' not from typing.
                                                        Communes = D.Cbx_Commune.Items.Cast(Of String)().ToArray()
                                                        Saisir(D.Tbx_Cimetiere, "Saint-Roch")
                                                        ' Cp and Insee are read after the commune is chosen:
                                                        ' Grenoble must fill in 38000 and 38185 without any
                                                        ' typing.
                                                        Cp = D.Tbx_Cp.Text
                                                        Insee = D.Tbx_CodeInsee.Text
                                                        D.Tbx_Auteur.Text = "Jean Dupont"
                                                        D.Tbx_Mail.Text = "jean@example.org"
                                                        D.Btn_Valider.PerformClick()
                                                    End Sub)
                     Principal.NewToolStripMenuItem.PerformClick()
                     ' The survey opened by New is expected to be the active MDI child once the
                     ' click returns.
                     Dim Releve As FormReleveImage = CType(Principal.ActiveMdiChild, FormReleveImage)

                     Assert.Equal("Propriété du relevé - Sans Titre 1", Titre)
                     Assert.Equal({"Grenoble", "Vienne", "Voiron"}, Communes)
                     Assert.Equal({"38000", "38185"}, {Cp, Insee})
                     ' The survey window is numbered like its dialog ("Sans Titre 1"), and its
                     ' title ends with "*" because it has not been saved yet.
                     Assert.Equal("Feuille du relevé - Sans Titre 1*", Releve.Text)
                     Assert.Equal({"38", "Grenoble", "38000", "38185", "Saint-Roch", "Jean Dupont", "jean@example.org"},
                                  {"dept", "commune", "cp", "insee", "cimetiere", "auteur", "mail"}.Select(Function(L) Entete(Releve, L)).ToArray())
                     ' The default file name joins department and commune with " - ": "38" and
                     ' "Grenoble" give "38 - Grenoble".
                     Assert.Equal("38 - Grenoble", Releve.NomFichierParDefaut)
                 End Sub)
    End Sub

    <Fact>
    Public Sub EnregistrerSousPuisOuvrirPuisEnregistrerGardentChaqueType()
        ConfigNeuve("", "")
        Dim Dossier As String = DossierTemp()
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Dim Releve As FormReleveImage = NouveauReleve(Principal)
                     ' The name is typed as "Dupont" but is expected back as "DUPONT", while the
                     ' family and the uncertain date "ca1970" must come back exactly as typed.
                     SaisirTombe(Releve, "12", "Dupont", "Dupont", "Pierre", "Martin", "12/03/1900", "ca1970", "70", "1970", "05", "Gap", "Maire", "Croix")
                     ' The Nothing fields (family, spouse) must come back as "", and "Arnaud" as
                     ' "ARNAUD".
                     SaisirTombe(Releve, "13", Nothing, "Arnaud", "Marie", Nothing, "?1880", "05/1950")

                     ' Each pair gives a type constant and its file extension. The Cgwx pass comes
                     ' last, and the save-failure check below relies on the file it leaves behind.
                     For Each Type_Ext As Tuple(Of Integer, String) In {Tuple.Create(Cst_TypeCgw, ".Cgw"), Tuple.Create(Cst_TypeCsv, ".Csv"), Tuple.Create(Cst_TypeCgwx, ".Cgwx")}
                         ' Enregistrer sous: the type comes from the dialog's filter, as mSave hands it on.
                         Dim Fichier As String = Path.Combine(Dossier, "05_-_Gap" & Type_Ext.Item2)
                         Dim Erreur As String = ""
                         ' TypeReleve and Fichier are set directly. Save returns False and puts
                         ' its reason in Erreur, which Assert.True shows if it fails.
                         Releve.TypeReleve = Type_Ext.Item1
                         Releve.Fichier = Fichier
                         Assert.True(Releve.Save(Erreur), Erreur)
                         ' Only the Cgwx output starts with an XML declaration; the Cgw and Csv
                         ' files are plain text.
                         Assert.Equal(Type_Ext.Item1 = Cst_TypeCgwx, File.ReadAllText(Fichier).StartsWith("<?xml"))

                         ' Ouvrir, as FormPrincipal.OpenFile does, then Enregistrer to the same file.
                         Dim Ouvert As New FormReleveImage()
                         Ouvert.MdiParent = Principal
                         Ouvert.CheminConfig = My.Application.Info.DirectoryPath & "\Config.xml"
                         Ouvert.Fichier = Fichier
                         ' Only Cgwx goes through LoadCgwx; Cgw and Csv files are both read with
                         ' LoadCgw.
                         If Type_Ext.Item1 = Cst_TypeCgwx Then Ouvert.LoadCgwx(Fichier, Erreur) Else Ouvert.LoadCgw(Fichier, Erreur)
                         Ouvert.Show()
                         Pomper()
                         Assert.Equal("", Erreur)
                         Assert.Equal("Liste des tombes (2)", Ouvert.Lbl_NbTombes.Text)
                         ' Ligne returns a running index ("1") followed by the 13 grave fields in
                         ' entry order. Here the name is now upper-cased.
                         Assert.Equal({"1", "12", "Dupont", "DUPONT", "Pierre", "Martin", "12/03/1900", "ca1970", "70", "1970", "05", "Gap", "Maire", "Croix"}, Ligne(Ouvert, 0))
                         Assert.Equal({"2", "13", "", "ARNAUD", "Marie", "", "?1880", "05/1950", "", "", "", "", "", ""}, Ligne(Ouvert, 1))
                         ' The header values must come through every save and reload unchanged,
                         ' whatever the file type.
                         Assert.Equal({"05", "Gap", "05000", "05061", "Cimetière communal", "Jean Dupont", "jean@example.org"},
                                      {"dept", "commune", "cp", "insee", "cimetiere", "auteur", "mail"}.Select(Function(L) Entete(Ouvert, L)).ToArray())
                         ' A second save goes to the file just loaded, and its first line is
                         ' checked on the next line.
                         Assert.True(Ouvert.Save(Erreur), Erreur)
                         Assert.Equal(If(Type_Ext.Item1 = Cst_TypeCgwx, "<?xml", "Jean Dupont;jean@example.org"), File.ReadAllLines(Fichier)(0).Substring(0, If(Type_Ext.Item1 = Cst_TypeCgwx, 5, 28)))
                         Ouvert.Close()
                     Next

                     ' A save that fails leaves the file as it was.
                     Dim Cgwx As String = Path.Combine(Dossier, "05_-_Gap.Cgwx"), Avant As String = File.ReadAllText(Cgwx)
                     ' The note is given "]]>", the XML sequence that closes a CDATA section. Save
                     ' must then return False and leave the earlier file's text unchanged.
                     MajInfoTombe(CType(Releve.DocMwgXml.SelectSingleNode("//releve/tombes/tombe"), XmlElement), "notestombe", "Croix ]]> brisée")
                     ' Releve still has TypeReleve set to Cgwx and Fichier set to the Cgwx path
                     ' from the last pass, so this save aims at that same file.
                     Assert.False(Releve.Save(""))
                     Assert.Equal(Avant, File.ReadAllText(Cgwx))
                 End Sub)
    End Sub

    <Fact>
    Public Sub EnregistrerSansAuteurNiMailEstRefuseEtFermerDemandeDEnregistrer()
        ConfigNeuve("", "")
        Dim Fichier As String = Path.Combine(DossierTemp(), "releve.Cgw")
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     ' The properties dialog itself refuses an empty author; it is then left as it is.
                     Dim Refus As List(Of String) = RepondreMessages(DialogResult.OK)
                     ' NouveauReleve is given a blank author and mail, so the dialog refuses once.
                     ' The survey is still created, with an empty author in its header.
                     Dim Releve As FormReleveImage = NouveauReleve(Principal, "", "")
                     Assert.Equal("Vous devez renseigner votre nom et votre adresse mail.", Refus.Single())
                     Assert.Equal("", Releve.DocMwgXml.SelectSingleNode("//releve/entete/info[@libelle='auteur']").InnerText)
                     Releve.Fichier = Fichier
                     Releve.TypeReleve = Cst_TypeCgw
                     Dim Messages As List(Of String) = RepondreMessages(DialogResult.OK)
                     ' Save checks the author and mail before writing anything: it returns False,
                     ' shows the message and creates no file.
                     Assert.False(Releve.Save(""))
                     Assert.Contains("Vous devez renseigner votre nom et votre adresse mail", Messages.Single())
                     Assert.False(File.Exists(Fichier))

                     ' Closing a changed survey asks to save: Annuler keeps it, Oui with a refused
                     ' save keeps it too, Non closes it.
                     Messages = RepondreMessages(DialogResult.Cancel, DialogResult.Yes, DialogResult.OK, DialogResult.No)
                     Releve.Close()
                     ' Cancel on the save question stops the close.
                     Assert.False(Releve.IsDisposed)
                     Releve.Close()
                     ' Yes leads to a save that is refused, so this close is abandoned as well.
                     Assert.False(Releve.IsDisposed)
                     Releve.Close()
                     ' No discards the changes and lets the form close and be disposed.
                     Assert.True(Releve.IsDisposed)
                     Assert.Equal("Voulez-vous enregistrer ce relevé ?", Messages(0))
                     Assert.Contains("La sauvegarde n'est pas possible", Messages(2))
                 End Sub)
    End Sub

    <Fact>
    Public Sub MenusFenetresEtFermerAgissentSurLesRelevesActifs()
        ConfigNeuve("Jean Dupont", "jean@example.org")
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     ' With no survey open, the properties and close entries are both disabled; Or
                     ' makes the assert fail if either one is enabled.
                     Assert.False(Principal.TSMI_PropReleve.Enabled Or Principal.TSMI_FermerReleve.Enabled)
                     Dim Premier As FormReleveImage = NouveauReleve(Principal)
                     Dim Second As FormReleveImage = NouveauReleve(Principal)
                     Assert.True(Principal.TSMI_PropReleve.Enabled And Principal.TSMI_FermerReleve.Enabled And Principal.TSB_PropReleve.Enabled)

                     For Each F As Form In Principal.MdiChildren
                         ' Both children are brought back to Normal before they are arranged, so
                         ' that their Top and Left reflect the layout.
                         F.WindowState = FormWindowState.Normal
                     Next
                     Principal.TileVerticalToolStripMenuItem.PerformClick()
                     Pomper()
                     ' Vertical tiling puts the two windows side by side: same Top, different
                     ' Left.
                     Assert.Equal(Premier.Top, Second.Top)
                     Assert.NotEqual(Premier.Left, Second.Left)
                     Principal.CascadeToolStripMenuItem.PerformClick()
                     Pomper()
                     ' Cascade offsets each window, so their Tops differ.
                     Assert.NotEqual(Premier.Top, Second.Top)

                     ' Fermer le relevé closes the active one, after the question on its changes.
                     Second.Activate()
                     Second.Tbx_Tombe.Focus()
                     Pomper()
                     ' No on the save question discards Second's changes without saving.
                     RepondreMessages(DialogResult.No)
                     Principal.TSMI_FermerReleve.PerformClick()
                     Pomper()
                     Assert.True(Second.IsDisposed)
                     Assert.False(Premier.IsDisposed)

                     NouveauReleve(Principal)
                     ' Two No answers, one for each survey still open: Premier and the one just
                     ' created.
                     RepondreMessages(DialogResult.No, DialogResult.No)
                     Principal.CloseAllToolStripMenuItem.PerformClick()
                     Pomper()
                     Assert.Empty(Principal.MdiChildren)
                     ' Once the last survey is closed, all three entries are disabled again.
                     Assert.False(Principal.TSMI_PropReleve.Enabled Or Principal.TSMI_FermerReleve.Enabled Or Principal.TSB_PropReleve.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LeProgrammeLanceAvecUnFichierLOuvre()
        ConfigNeuve("Jean Dupont", "jean@example.org")
        Dim Fichier As String = Path.Combine(DossierTemp(), "releve.Csv")
        ' The first line is the author;mail pair and the second is one ";"-separated grave. Its
        ' fourth field in the row (index 3) is the name "DUPONT".
        File.WriteAllLines(Fichier, {"Jean Dupont;jean@example.org", "05;Gap;05061;05000;Cimetière;1;Dupont;DUPONT;Pierre;;;;;;05;Gap;;"})
        SurFilUI(Sub()
                     ' The one argument the program is started with, as My.Application hands it
                     ' on (one instance a thread).
                     GetType(Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Global.Editeur_AlbeMex.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)({Fichier}))
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     ' Single() fails unless the argument opened exactly one survey window.
                     Dim Releve As FormReleveImage = CType(Principal.MdiChildren.Single(), FormReleveImage)
                     ' A survey opened from a file shows the file's full path in its title, with
                     ' no "*".
                     Assert.Equal("Feuille du relevé - " & Fichier, Releve.Text)
                     Assert.Equal("DUPONT", Ligne(Releve, 0)(3))
                 End Sub)
    End Sub
End Class
