''' <summary>The grave form and list of the survey window, and the rules they rest on.</summary>
Public Class SaisieTombeTests

    ''' <summary>Runs Corps on a new survey window of a shown main window.</summary>
    Private Shared Sub SurNouveauReleve(ByVal Corps As Action(Of FormReleveImage))
        ConfigNeuve("Jean Dupont", "jean@example.org")
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     ' Corps gets the survey window that NouveauReleve returns and runs before the
                     ' SurFilUI block ends.
                     Corps(NouveauReleve(Principal))
                 End Sub)
    End Sub

    <Fact>
    Public Sub AjouterParLeBoutonOuEntreeRemplitLaListeEtLesCombos()
        SurNouveauReleve(Sub(Releve)
                             ' The name is typed in lower case on purpose: the row must show
                             ' "DUPONT", while the family "Dupont" keeps its case.
                             SaisirTombe(Releve, "12", "Dupont", "dupont", "Pierre", "Martin", "12/03/1900", "05/06/1970", "70", "1970", "05", "Gap", "Maire", "Croix")
                             Assert.Equal("Liste des tombes (1)", Releve.Lbl_NbTombes.Text)
                             ' The row is the running index "1" followed by the 13 fields in entry
                             ' order.
                             Assert.Equal({"1", "12", "Dupont", "DUPONT", "Pierre", "Martin", "12/03/1900", "05/06/1970", "70", "1970", "05", "Gap", "Maire", "Croix"}, Ligne(Releve, 0))
                             ' The form fields are emptied after the add; the concatenation is ""
                             ' only if all four are empty.
                             Assert.Equal("", Releve.Cbx_Nom.Text & Releve.Tbx_Tombe.Text & Releve.Cbx_Dept.Text & Releve.Tbx_NotesTombe.Text)
                             ' The typed values become combo entries for later graves. "Martin"
                             ' sits at index 1 of the spouse list, not index 0.
                             Assert.Equal({"Dupont", "DUPONT", "Pierre", "Martin"},
                                          {Releve.Cbx_Famille.Items(0), Releve.Cbx_Nom.Items(0), Releve.Cbx_Prenoms.Items(0), Releve.Cbx_NomConjoint.Items(1)})
                             ' The title gets "*" once the survey holds an unsaved change.
                             Assert.EndsWith("*", Releve.Text)

                             ' Enter in a field adds the grave as the button does.
                             Saisir(Releve.Cbx_Nom, "ARNAUD")
                             ' Enter in the name combo adds a grave that holds only the name, as
                             ' the button does. The list and the XML then both count two graves.
                             Declencher(Releve.Cbx_Nom, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                             Assert.Equal("Liste des tombes (2)", Releve.Lbl_NbTombes.Text)
                             Assert.Equal("ARNAUD", Ligne(Releve, 1)(3))
                             Assert.Equal(2, Releve.DocMwgXml.SelectNodes("//releve/tombes/tombe").Count)
                         End Sub)
    End Sub

    <Fact>
    Public Sub VoirModifierSupprimerEtNouvelleTombe()
        SurNouveauReleve(Sub(Releve)
                             SaisirTombe(Releve, "1", "Dupont", "DUPONT", "Pierre", Nothing, "12/03/1900", "05/06/1970")
                             SaisirTombe(Releve, "2", "Arnaud", "ARNAUD", "Marie")

                             ' Simple click: the grave is shown, read-only.
                             Releve.Lv_Tombes.Items(0).Selected = True
                             Pomper()
                             Assert.Equal({"DUPONT", "Pierre"}, {Releve.Cbx_Nom.Text, Releve.Cbx_Prenoms.Text})
                             Assert.False(Releve.Cbx_Nom.Enabled)
                             Assert.Equal("Visualisation d'une tombe", Releve.Gb_Individu.Text)

                             ' Double click then a change of a single field, each of the fields
                             ' that had no change handler and a date cleared, enables Valider and
                             ' is written.
                             For Each Champ_Valeur As Tuple(Of Control, String, Integer) In {Tuple.Create(CType(Releve.Tbx_NumAnnee, Control), "1970", 9),
                                                                                          Tuple.Create(CType(Releve.Tbx_NotesIndiv, Control), "Maire", 12),
                                                                                          Tuple.Create(CType(Releve.Cbx_NomConjoint, Control), "Martin", 5),
                                                                                          Tuple.Create(CType(Releve.Tbx_DateNais, Control), "", 6),
                                                                                          Tuple.Create(CType(Releve.Tbx_DateDeces, Control), "", 7)}
                                 Releve.Lv_Tombes.Items(0).Selected = True
                                 ' A double click enters edit mode: the button reads Valider and
                                 ' stays disabled until a field changes.
                                 Declencher(Releve.Lv_Tombes, "OnDoubleClick", EventArgs.Empty)
                                 Assert.Equal("Valider", Releve.Btn_AjtModif.Text)
                                 Assert.False(Releve.Btn_AjtModif.Enabled)
                                 ' Clearing a date to "" counts as a change. The spouse was
                                 ' Nothing for grave 1, so "Martin" is one too.
                                 Saisir(Champ_Valeur.Item1, Champ_Valeur.Item2)
                                 Assert.True(Releve.Btn_AjtModif.Enabled)
                                 Releve.Btn_AjtModif.PerformClick()
                                 Pomper()
                                 ' After Valider the row must show the new value, so each field is
                                 ' written back to the grave.
                                 Assert.Equal(Champ_Valeur.Item2, Ligne(Releve, 0)(Champ_Valeur.Item3))
                             Next

                             ' Supprimer, then the Delete key, each after the question.
                             Releve.Lv_Tombes.Items(1).Selected = True
                             Pomper()
                             ' There are two Yes answers, one for each deletion question.
                             ' Questions(1) is the text asked for the Delete key.
                             Dim Questions As List(Of String) = RepondreMessages(DialogResult.Yes, DialogResult.Yes)
                             ' Btd_AnnulerSupp deletes the selected grave once the question is
                             ' answered Yes.
                             Releve.Btd_AnnulerSupp.PerformClick()
                             Pomper()
                             ' Only DUPONT is left in the name column.
                             Assert.Equal({"DUPONT"}, Releve.Lv_Tombes.Items.Cast(Of ListViewItem)().Select(Function(I) I.SubItems(3).Text).ToArray())
                             Releve.Lv_Tombes.Items(0).Selected = True
                             ' The Delete key on the list removes the grave too, from both the
                             ' list and the XML.
                             Declencher(Releve.Lv_Tombes, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                             Assert.Equal(0, Releve.Lv_Tombes.Items.Count)
                             Assert.Equal(0, Releve.DocMwgXml.SelectNodes("//releve/tombes/tombe").Count)
                             Assert.Equal("Êtes-vous sûr de vouloir supprimer la tombe en cours ?", Questions(1))

                             ' Btn_NouvelleTombe returns the form to entry mode with the name
                             ' field enabled again.
                             Releve.Btn_NouvelleTombe.PerformClick()
                             Pomper()
                             Assert.True(Releve.Cbx_Nom.Enabled)
                             Assert.Equal("Nouveau relevé d'une tombe", Releve.Gb_Individu.Text)
                         End Sub)
    End Sub

    <Fact>
    Public Sub UnClicSurUnEnTeteTrieLaListeSurCetteColonne()
        SurNouveauReleve(Sub(Releve)
                             ' The graves are added in the order 3, 1, 2 with names MARTIN,
                             ' ARNAUD, DUPONT, so neither column is sorted before the clicks.
                             SaisirTombe(Releve, "3", Nothing, "MARTIN")
                             SaisirTombe(Releve, "1", Nothing, "ARNAUD")
                             SaisirTombe(Releve, "2", Nothing, "DUPONT")
                             ' A click on column 3 sorts by name. A click on column 1 must then
                             ' re-sort by grave number, giving 1, 2, 3.
                             Declencher(Releve.Lv_Tombes, "OnColumnClick", New ColumnClickEventArgs(3))
                             Assert.Equal({"ARNAUD", "DUPONT", "MARTIN"}, Releve.Lv_Tombes.Items.Cast(Of ListViewItem)().Select(Function(I) I.SubItems(3).Text).ToArray())
                             Declencher(Releve.Lv_Tombes, "OnColumnClick", New ColumnClickEventArgs(1))
                             Assert.Equal({"1", "2", "3"}, Releve.Lv_Tombes.Items.Cast(Of ListViewItem)().Select(Function(I) I.SubItems(1).Text).ToArray())
                         End Sub)
    End Sub

    <Fact>
    Public Sub DepartementCommuneEtNomsSeCompletent()
        SurNouveauReleve(Sub(Releve)
                             ' Typing "38" is completed to the catalogue entry "38 - Isère".
                             Saisir(Releve.Cbx_Dept, "38")
                             Assert.Equal("38 - Isère", Releve.Cbx_Dept.Text)
                             ' The commune list is filled when the combo takes focus, from the
                             ' chosen department.
                             Releve.Cbx_Com.Focus()
                             Pomper()
                             Assert.Equal({"Grenoble", "Vienne", "Voiron"}, Releve.Cbx_Com.Items.Cast(Of String)().ToArray())
                             ' "Vi" is completed to "Vienne", the only commune in the list that
                             ' starts with it.
                             Releve.Cbx_Com.Text = "Vi"
                             Assert.Equal("Vienne", Releve.Cbx_Com.Text)

                             ' Once a grave exists, each combo completes a prefix to that grave's
                             ' value: "Du" to "Dupont", "DU" to "DUPONT", "Pi" to "Pierre", "MA"
                             ' to "MARTIN".
                             SaisirTombe(Releve, "1", "Dupont", "DUPONT", "Pierre", "MARTIN")
                             Saisir(Releve.Cbx_Famille, "Du")
                             Saisir(Releve.Cbx_Nom, "DU")
                             Saisir(Releve.Cbx_Prenoms, "Pi")
                             Saisir(Releve.Cbx_NomConjoint, "MA")
                             Assert.Equal({"Dupont", "DUPONT", "Pierre", "MARTIN"}, {Releve.Cbx_Famille.Text, Releve.Cbx_Nom.Text, Releve.Cbx_Prenoms.Text, Releve.Cbx_NomConjoint.Text})
                         End Sub)
    End Sub

    <Fact>
    Public Sub UnReleveOuvertProposeSesFamillesNomsEtPrenoms()
        ConfigNeuve("Jean Dupont", "jean@example.org")
        Dim Fichier As String = Path.Combine(DossierTemp(), "releve.Cgw")
        ' Each grave line has the family at its seventh field, the name at its eighth and the
        ' first names at its ninth. DUPONT comes before ARNAUD in the file.
        File.WriteAllLines(Fichier, {"Jean Dupont;jean@example.org",
                                     "05;Gap;05061;05000;Cimetière;1;Dupont;DUPONT;Pierre;MARTIN;;;;;05;Gap;;",
                                     "05;Gap;05061;05000;Cimetière;2;Arnaud;ARNAUD;Marie;;;;;;05;Gap;;"})
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     ' The file is opened by hand in the same order as in ReleveTests: parent,
                     ' config path, file, LoadCgw, then Show.
                     Dim Releve As New FormReleveImage()
                     Releve.MdiParent = Principal
                     Releve.CheminConfig = My.Application.Info.DirectoryPath & "\Config.xml"
                     Releve.Fichier = Fichier
                     Assert.True(Releve.LoadCgw(Fichier, ""))
                     Releve.Show()
                     Pomper()
                     ' The family order is not checked, so it is sorted here. The name and
                     ' first-name lists must already come out sorted, ARNAUD before DUPONT,
                     ' although the file has DUPONT first.
                     Assert.Equal({"Arnaud", "Dupont"}, Releve.Cbx_Famille.Items.Cast(Of String)().OrderBy(Function(S) S).ToArray())
                     Assert.Equal({"ARNAUD", "DUPONT"}, Releve.Cbx_Nom.Items.Cast(Of String)().ToArray())
                     Assert.Equal({"Marie", "Pierre"}, Releve.Cbx_Prenoms.Items.Cast(Of String)().ToArray())

                     ' A place of death met twice is listed once.
                     For Each Tombe As XmlElement In Releve.DocMwgXml.SelectNodes("//releve/tombes/tombe")
                         ' Both graves are given the same place of death, "Gap".
                         MajInfoTombe(Tombe, "lddeces", "Gap")
                     Next
                     Dim CataLocal As XmlDocument = Nothing
                     ' IniLocalX builds CataLocal from the survey XML. The two graves that share
                     ' "Gap" must give a single ld node.
                     IniLocalX(CataLocal, Releve.DocMwgXml)
                     Assert.Equal(1, CataLocal.SelectNodes("//catalocal/lds/ld").Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LesDatesSontControleesAlaSaisieEtAvantLAjout()
        SurNouveauReleve(Sub(Releve)
                             ' Month 13 does not exist, so the label turns red; a valid date turns
                             ' it black again.
                             Saisir(Releve.Tbx_DateNais, "13/1900")
                             Assert.Equal(Color.Red, Releve.Lbl_DateNais.ForeColor)
                             Saisir(Releve.Tbx_DateNais, "12/1900")
                             Assert.Equal(Color.Black, Releve.Lbl_DateNais.ForeColor)

                             ' There are two OK answers, one for each refused add.
                             Dim Messages As List(Of String) = RepondreMessages(DialogResult.OK, DialogResult.OK)
                             ' The first add is refused for the invalid birth date. The second is
                             ' refused because birth (1950) comes after death (1900). Neither
                             ' grave reaches the list.
                             SaisirTombe(Releve, "1", Nothing, "DUPONT", Nothing, Nothing, "13/1900")
                             SaisirTombe(Releve, "1", Nothing, "DUPONT", Nothing, Nothing, "1950", "1900")
                             Assert.Equal({"La date de naissance saisie n'est pas correcte.", "La date de naissance doit être antérieure à la date de décès."}, Messages)
                             Assert.Equal(0, Releve.Lv_Tombes.Items.Count)

                             ' Uncertain dates on both sides are compared without their prefix.
                             SaisirTombe(Releve, "1", Nothing, "DUPONT", Nothing, Nothing, "?1880", "ca 1950")
                             Assert.Equal(1, Releve.Lv_Tombes.Items.Count)
                         End Sub)
    End Sub

    <Fact>
    Public Sub CoherenceDateAccepteLesFormesPrevuesEtLesNormalise()
        ' Each case is an input, the code CoherenceDate must return and the value it must leave in
        ' Valeur. "5/3/1900" becomes "05/03/1900", and "CA 3/1900" becomes "ca03/1900". Some
        ' refused inputs are still rewritten: "x/1900" becomes "0x/1900" and "850" becomes "?850".
        ' 28-30/02/2000 is refused although 2000 is a leap year, because 30 February never exists.
        ' The last case follows the current year.
        For Each Cas As Tuple(Of String, Integer, String) In {
                Tuple.Create("12/03/1900", 1, "12/03/1900"), Tuple.Create("5/3/1900", 1, "05/03/1900"),
                Tuple.Create("3/1900", 1, "03/1900"), Tuple.Create("1900", 1, "1900"),
                Tuple.Create("?1900", 1, "?1900"), Tuple.Create("CA 3/1900", 1, "ca03/1900"),
                Tuple.Create("10-12/05/1900", 1, "10-12/05/1900"), Tuple.Create("13/1900", -4, "13/1900"),
                Tuple.Create("31/04/1900", -4, "31/04/1900"), Tuple.Create("28-30/02/2000", -4, "28-30/02/2000"),
                Tuple.Create("x/1900", -1, "0x/1900"), Tuple.Create("1/2/3/1900", -1, "1/2/3/1900"),
                Tuple.Create("850", -2, "?850"), Tuple.Create("12/03/19000", -2, "12/03/19000"),
                Tuple.Create(CStr(Year(Now) + 1), -3, CStr(Year(Now) + 1))}
            Dim Valeur As String = Cas.Item1
            ' Valeur is passed by reference; CoherenceDate both returns a code and rewrites the
            ' string.
            Assert.Equal(Cas.Item2, CoherenceDate(Valeur))
            Assert.Equal(Cas.Item3, Valeur)
        Next
    End Sub

    <Fact>
    Public Sub Date1InfDate2ElargitLesDatesPartiellesEtIgnoreLIncertitude()
        Dim Erreur As String = ""
        ' Equal dates count as in order, so the comparison allows equality.
        Assert.True(Date1InfDate2("1900", "1900", Erreur))
        ' A partial date is widened to the end of its span: "1900" reaches 31 December, so
        ' "12/1900" is not later than it.
        Assert.True(Date1InfDate2("12/1900", "1900", Erreur))
        ' "02/2000" reaches 29 February because 2000 is a leap year; "04/1900" reaches 30 April.
        Assert.True(Date1InfDate2("29/02/2000", "02/2000", Erreur))
        Assert.True(Date1InfDate2("30/04/1900", "04/1900", Erreur))
        Assert.True(Date1InfDate2("?1880", "ca1950", Erreur))
        ' A day range "10-12" covers day 11 from both sides, so each order gives True.
        Assert.True(Date1InfDate2("10-12/05/1900", "11/05/1900", Erreur))
        Assert.True(Date1InfDate2("11/05/1900", "10-12/05/1900", Erreur))
        ' "1901" starts after the whole of December 1900 and "02/03" is after "01/03", so both
        ' give False.
        Assert.False(Date1InfDate2("1901", "12/1900", Erreur))
        Assert.False(Date1InfDate2("02/03/1900", "01/03/1900", Erreur))
        ' False results that come from the dates themselves leave Erreur empty.
        Assert.Equal("", Erreur)
        ' An invalid month makes the comparison fail with a message in Erreur rather than just
        ' False.
        Assert.False(Date1InfDate2("1900", "13/1900", Erreur))
        Assert.StartsWith("Procedure M_Date(Date1InfDate2)", Erreur)
    End Sub

    <Fact>
    Public Sub PointVirguleRefuseEchapRestaureEtAnneeEnChiffres()
        SurNouveauReleve(Sub(Releve)
                             ' ";" is the files' separator: each field refuses it when left, and a
                             ' grave holding one is not added.
                             For Each Champ As Control In {Releve.Tbx_NotesIndiv, Releve.Cbx_NomConjoint, Releve.Tbx_NotesTombe}
                                 Champ.Text = "a;b"
                                 Dim Messages As List(Of String) = RepondreMessages(DialogResult.OK)
                                 Dim Validation As New System.ComponentModel.CancelEventArgs()
                                 Declencher(Champ, "OnValidating", Validation)
                                 Assert.True(Validation.Cancel)
                                 Assert.Equal("Vous ne devez pas saisir de point-virgule.", Messages.Single())
                                 Champ.Text = ""
                             Next
                             ' Text set without going through validation still blocks the add: no
                             ' grave is created.
                             Releve.Tbx_NotesIndiv.Text = "a;b"
                             Releve.Cbx_Nom.Text = "DUPONT"
                             Releve.Btn_AjtModif.PerformClick()
                             Pomper()
                             Assert.Equal(0, Releve.Lv_Tombes.Items.Count)
                             Releve.Tbx_NotesIndiv.Text = ""

                             ' Leaving and re-entering the field makes "Jean" the value that
                             ' Escape restores. "Jeanne" is typed afterwards, and character 27
                             ' (Escape) brings back "Jean".
                             Saisir(Releve.Cbx_Prenoms, "Jean")
                             Releve.Tbx_Age.Focus()
                             Pomper()
                             Releve.Cbx_Prenoms.Focus()
                             Pomper()
                             Releve.Cbx_Prenoms.Text = "Jeanne"
                             Declencher(Releve.Cbx_Prenoms, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
                             Assert.Equal("Jean", Releve.Cbx_Prenoms.Text)

                             ' Escape in the year, a field that takes digits only, restores it too.
                             Saisir(Releve.Tbx_NumAnnee, "1970")
                             Releve.Tbx_Age.Focus()
                             Pomper()
                             Releve.Tbx_NumAnnee.Focus()
                             Pomper()
                             Releve.Tbx_NumAnnee.Text = "19"
                             ' Both KeyDown Escape and KeyPress character 27 are raised, as a real
                             ' key press would give both. The year must come back as "1970".
                             Declencher(Releve.Tbx_NumAnnee, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                             Declencher(Releve.Tbx_NumAnnee, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
                             Assert.Equal("1970", Releve.Tbx_NumAnnee.Text)

                             ' The year field takes digits only: the letter is marked Handled and
                             ' dropped, while the digit passes through.
                             Dim Lettre As New KeyPressEventArgs("a"c), Chiffre As New KeyPressEventArgs("5"c)
                             Declencher(Releve.Tbx_NumAnnee, "OnKeyPress", Lettre)
                             Declencher(Releve.Tbx_NumAnnee, "OnKeyPress", Chiffre)
                             Assert.Equal({True, False}, {Lettre.Handled, Chiffre.Handled})
                         End Sub)
    End Sub
End Class
