''' <summary>
''' The lists are separated by ";" and read by position. Entry n of Cst_TombeBalises pairs with
''' entry n of Cst_TombeCtrl, 13 entries each, and Cst_TombeCgw holds the same tags in the same
''' order. The three catalogueLocal lists pair the same way. "noms" and "nom" appear twice, so
''' Cbx_Nom and Cbx_NomConjoint share one branch. Cst_EnteteCgw swaps cp and insee relative to
''' Cst_EnteteBalises and drops auteur and mail, so positions do not carry across those two lists.
''' Cst_LvHeaders has 14 entries: a leading "Numéro" before the 13 tomb fields.
''' </summary>
Module M_DeclareConst
    ' balises de la table cimetiere
    Public Const Cst_TombeBalises As String = "numtombe;" &
                                      "famille;" &
                                      "nom;" &
                                      "prenom;" &
                                      "nomconjoint;" &
                                      "datenais;" &
                                      "datedeces;" &
                                      "age;" &
                                      "numannee;" &
                                      "dept;" &
                                      "commune;" &
                                      "notesindiv;" &
                                      "notestombe"
    ' corrélation balises cimetiere avec déclaration des controles
    Public Const Cst_TombeCtrl As String = "Tbx_Tombe;" &
                                            "Cbx_Famille;" &
                                            "Cbx_Nom;" &
                                            "Cbx_Prenoms;" &
                                            "Cbx_NomConjoint;" &
                                            "Tbx_DateNais;" &
                                            "Tbx_DateDeces;" &
                                            "Tbx_Age;" &
                                            "Tbx_NumAnnee;" &
                                            "Cbx_Dept;" &
                                            "Cbx_Com;" &
                                            "Tbx_NotesIndiv;" &
                                            "Tbx_NotesTombe"
    ' définit balises du catalogue ayant une extension (ex . depts, communes,etc ...)
    Public Const Cst_CataBalises As String = ";;;;;;;;;;;;" &
                                             "depts;" &
                                             "communes;" &
                                             ";"
    ' declare le contenu balise d'une extension
    Public Const Cst_CataElement As String = ";;;;;;;;;;;;" &
                                             "dept;" &
                                             "commune;" &
                                             ";"
    ' balises de la table catalogueLocal
    Public Const Cst_CataLocalBalises As String = "familles;noms;prenoms;noms"

    ' contenu balise de la table catalogueLocal
    Public Const Cst_CataLocalElement As String = "famille;nom;prenom;nom"

    ' corrélation balises catalogue avec déclaration des controles
    Public Const Cst_CataLocalCtrl As String = "Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint"

    ' balises de la table renseigner (premier engistrement du fichier)
    Public Const Cst_EnteteBalises As String = "dept;commune;cp;insee;cimetiere;auteur;mail"

    ' version du fichier Cgw
    Public Const Cst_NumVersion As Integer = 1

    ' contenu de la branche entete
    Public Const Cst_EnteteCgw As String = "dept;commune;insee;cp;cimetiere"

    ' contenu de la branche tombe
    Public Const Cst_TombeCgw As String = "numtombe;famille;nom;prenom;nomconjoint;" &
                                            "datenais;datedeces;age;numannee;dept;" &
                                            "commune;notesindiv;notestombe"

    Public Const Cst_Entetes As String = "entete"

    ' liste des entêtes du data grid view et des colonnes paramétrées pour le CSV provenant du générateur Gespunet
    Public Const Cst_LvHeaders As String = "Numéro;" & "Numéro tombe;" & "Famille;" & "Nom;" &
                                             "Prénom;" & "Nom du conjoint;" & "Date de naissance;" & "Date de Décès;" &
                                             "Age;" & "Année;" & "Département;" & "Commune;" &
                                             "Notes individuelles;" & "Notes tombe"

    ' déclaration des extensions possibles
    Public Cst_Extension As String = "Fichiers AlbeMex de Base (*.Cgw)|*.Cgw|" &
                                     "Fichiers Csv (*.Csv)|*.Csv|" &
                                     "Fichiers AlbeMex évolués (*.Cgwx)|*.Cgwx"

    ''' <summary>
    ''' FileDialog.FilterIndex is 1-based, so these values follow the order of the three filters in
    ''' Cst_Extension. Reordering the filter string means changing these values too.
    ''' </summary>
    Public Cst_TypeCgw As Integer = 1
    Public Cst_TypeCsv As Integer = 2
    Public Cst_TypeCgwx As Integer = 3

End Module
