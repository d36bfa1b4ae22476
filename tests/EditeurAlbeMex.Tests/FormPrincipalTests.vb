''' <summary>
''' Drives the main MDI window on the UI thread that SurFilUI provides, checking its menus, the
''' toolbar and status bar toggles, the settings dialog, clipboard editing and the help entry. Each
''' test builds a FormPrincipal, shows it and pumps messages before acting, so layout and focus are
''' settled before any menu click. Modal dialogs are answered by arming QuandOuvert or
''' RepondreMessages before the click that opens them, because PerformClick does not return until
''' the dialog closes. The settings test seeds Config.xml before the window exists and reads it back
''' afterwards, the same file ConfigNeuve rewrites for other tests.
''' </summary>
Public Class FormPrincipalTests

    <Fact>
    Public Sub LaFenetrePrincipaleOuvreSesMenusEtLaBoiteAPropos()
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     ' The six top-level entries are compared in order and with their mnemonic
                     ' ampersands, so renaming, reordering or adding a top-level menu breaks this
                     ' assertion.
                     Assert.Equal({"&Fichier", "&Édition", "&Affichage", "&Outils", "Fe&nêtres", "&Aide"},
                                  Principal.MenuStrip.Items.Cast(Of ToolStripItem)().Select(Function(I) I.Text).ToArray())
                     ' The survey-properties toolbar button is expected to be disabled right after
                     ' startup, before any survey window exists.
                     Assert.False(Principal.TSB_PropReleve.Enabled)

                     Dim Titre As String = Nothing
                     ' This is armed before the click because the About box is modal. The labels
                     ' are read from inside its own message loop, and QuandOuvert then closes it
                     ' so that PerformClick can return.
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
                     ' Each item toggles its bar. Two clicks on each item hide and then restore
                     ' both bars, so this checks a real toggle rather than a one-way hide.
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

    <Fact>
    Public Sub ParametresAfficheEnregistreEtServentAuxRelevesSuivants()
        ' This is the same path ConfigNeuve writes. It is seeded here with SauveParam directly so
        ' that the save folder is non-empty, which ConfigNeuve always leaves empty.
        Dim Config As String = My.Application.Info.DirectoryPath & "\Config.xml"
        Dim Sauvegarde As String = DossierTemp(), Photos As String = DossierTemp()
        ' The arguments are path, save folder, image folder, height, author and mail, the same
        ' order ChargeParam reads them below.
        SauveParam(Config, Sauvegarde, "", 0, "Jean Dupont", "jean@example.org")
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Dim Lus() As String = Nothing
                     ' The first dialog records the four values it loaded, then edits the author
                     ' and cancels.
                     QuandOuvert(Of FormPropApp)(Sub(D)
                                                     Lus = {D.Tbx_RepSave.Text, D.Tbx_RepImage.Text, D.Tbx_Auteur.Text, D.Tbx_Mail.Text}
                                                     D.Tbx_Auteur.Text = "Personne"
                                                     D.Btn_Annuler.PerformClick()
                                                 End Sub)
                     Principal.ParamToolStripMenuItem.PerformClick()
                     Assert.Equal({Sauvegarde, "", "Jean Dupont", "jean@example.org"}, Lus)

                     ' The folder buttons take the folder picked in the dialog.
                     QuandOuvert(Of FormPropApp)(Sub(D)
                                                     D.Fbd_Repertoire.SelectedPath = Photos
                                                     ' This nested arm targets the folder browser, which
                                                     ' is modal inside the settings dialog. It is matched
                                                     ' by type name because Form alone would also match
                                                     ' the settings dialog, and OK makes the button take
                                                     ' the SelectedPath preset just before.
                                                     QuandOuvert(Of Form)(Sub(Choix) Choix.DialogResult = DialogResult.OK, "DialogForm")
                                                     D.Btn_RepImage.PerformClick()
                                                     D.Tbx_Auteur.Text = "Marie Arnaud"
                                                     D.Tbx_Mail.Text = "marie@example.org"
                                                     D.Btn_Valider.PerformClick()
                                                 End Sub)
                     Principal.ParamToolStripMenuItem.PerformClick()
                     Dim Rep As String = "", Image As String = "", Auteur As String = "", Mail As String = "", Hauteur As Long
                     ' The values are read from disk rather than from the form, proving Valider
                     ' wrote all four. Hauteur is required by the signature but not checked.
                     ChargeParam(Config, Rep, Image, Hauteur, Auteur, Mail)
                     Assert.Equal({Sauvegarde, Photos, "Marie Arnaud", "marie@example.org"}, {Rep, Image, Auteur, Mail})

                     ' A new survey window takes its image folder and save folder from the saved
                     ' settings.
                     Dim Releve As FormReleveImage = NouveauReleve(Principal, "Marie Arnaud", "marie@example.org")
                     Assert.Equal(Photos, Releve.Tbx_CheminImage.Text)
                     Assert.Equal(Sauvegarde, Releve.RepSauvegarde)
                 End Sub)
    End Sub

    <Fact>
    Public Sub EditionCoupeCopieEtColleLeChampQuiALeFocus()
        ' A fresh Config.xml with empty folders keeps a photo folder left by another test out of
        ' this survey window.
        ConfigNeuve("Jean Dupont", "jean@example.org")
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Dim Releve As FormReleveImage = NouveauReleve(Principal)
                     ' Saisir gives the field focus first, since the Edition items work on the
                     ' control that holds focus.
                     Saisir(Releve.Cbx_Prenoms, "Pierre")
                     Releve.Cbx_Prenoms.SelectAll()
                     Principal.CopyToolStripMenuItem.PerformClick()
                     Assert.Equal("Pierre", Clipboard.GetText())

                     Saisir(Releve.Tbx_NotesTombe, "Croix ")
                     ' The caret is placed after the six characters of "Croix " with nothing
                     ' selected, so paste inserts rather than replaces.
                     Releve.Tbx_NotesTombe.Select(6, 0)
                     Principal.PasteToolStripMenuItem.PerformClick()
                     Assert.Equal("Croix Pierre", Releve.Tbx_NotesTombe.Text)

                     ' Selecting the first six characters cuts exactly "Croix ", which leaves only
                     ' the pasted text.
                     Releve.Tbx_NotesTombe.Select(0, 6)
                     Principal.CutToolStripMenuItem.PerformClick()
                     Assert.Equal("Pierre", Releve.Tbx_NotesTombe.Text)
                     Assert.Equal("Croix ", Clipboard.GetText())
                 End Sub)
    End Sub

    <Fact>
    Public Sub AideIndexDemarreLeGuideLivreAvecLeProgramme()
        ' This is checked before any UI: the guide must sit in the program's folder, where the
        ' Index item is expected to find it.
        Assert.True(File.Exists(Path.Combine(My.Application.Info.DirectoryPath, "Doc utilisation editeur CGW.pdf")))
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     ' Here Mono hands the guide to no viewer and says so; what must not be said
                     ' is that the file it was asked to start does not exist.
                     Dim Messages As List(Of String) = RepondreMessages(DialogResult.OK)
                     Principal.IndexToolStripMenuItem.PerformClick()
                     Pomper()
                     ' Only the missing-file text fails the test. Any other message is accepted
                     ' and answered OK.
                     Assert.DoesNotContain(Messages, Function(M) M.Contains("Cannot find"))
                 End Sub)
    End Sub
End Class
