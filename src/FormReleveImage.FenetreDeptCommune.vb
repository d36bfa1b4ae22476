Option Explicit On

Imports System.Object
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.XPath

Partial Public Class FormReleveImage
    Inherits System.Windows.Forms.Form

#Region "Activation et desactivation du formulaire"

    ''' <summary>
    ''' Active et désactive les menus et boutons
    ''' </summary>
    Private Sub FormReleveImage_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' A missing MDI parent or menu item raises an exception, which is caught and shown. The
        ' item names must match those in Deactivate, which disables the same items.
        Dim Str_Erreur As String = ""
        Try

            'Active les boutons et menus
            Dim MnuPrincipal As ToolStripMenuItem = CType(Me.MdiParent.MainMenuStrip.Items("FileMenu"), ToolStripMenuItem)
            Dim TSMI As ToolStripItem

            TSMI = MnuPrincipal.DropDown.Items("TSMI_PropReleve")
            TSMI.Enabled = True

            TSMI = MnuPrincipal.DropDown.Items("TSMI_FermerReleve")
            TSMI.Enabled = True


            MnuPrincipal = Nothing


            Dim TB As ToolStrip = CType(Me.MdiParent.Controls("ToolStrip"), ToolStrip)
            Dim TSB As ToolStripButton

            TSB = CType(TB.Items("TSB_PropReleve"), ToolStripButton)
            TSB.Enabled = True


            TSB = Nothing
            TB = Nothing


        Catch ex As Exception

            Str_Erreur = "Procedure FormReleveImage(FormReleveImage_Activated); Erreur : " & ex.Message

        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Active et désactive les menus et boutons
    ''' </summary>
    Private Sub FormReleveImage_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        ' Disables the items enabled in Activated, so they are usable only while this form is
        ' active.
        Dim Str_Erreur As String = ""

        Try

            'Désactive les boutons et menus
            Dim MnuPrincipal As ToolStripMenuItem = CType(Me.MdiParent.MainMenuStrip.Items("FileMenu"), ToolStripMenuItem)
            Dim TSMI As ToolStripItem

            TSMI = MnuPrincipal.DropDown.Items("TSMI_PropReleve")
            TSMI.Enabled = False

            TSMI = MnuPrincipal.DropDown.Items("TSMI_FermerReleve")
            TSMI.Enabled = False


            Dim TB As ToolStrip = CType(Me.MdiParent.Controls("ToolStrip"), ToolStrip)
            Dim TSB As ToolStripButton

            TSB = CType(TB.Items("TSB_PropReleve"), ToolStripButton)
            TSB.Enabled = False

            TSB = Nothing
            TB = Nothing

        Catch ex As Exception

            Str_Erreur = "Procedure FormReleveImage(FormReleveImage_Deactivate); Erreur : " & ex.Message

        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Sauvegarde du relevé si autorisé
    ''' </summary>
    Private Sub FormReleveImage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim OFD As New SaveFileDialog
        Dim Str_Erreur As String = ""
        Dim Rep As MsgBoxResult
        Dim Bol_Result As Boolean

        Try

            'Passe le formulaire en mode fermeture
            m_BolCloseForm = True


            'Verifie si le relevé a été modifié
            If Not m_BolQuitterSansSauvegarder And m_BolChangesReleve Then

                'Si modif, demande si l'utilisateur veut sauvegarder le fichier alimenté
                Rep = MsgBox("Voulez-vous enregistrer ce relevé ?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)

                ' No falls through and the form closes without saving.
                If Rep = MsgBoxResult.Cancel Then

                    ' Setting e.Cancel keeps the form open, so the user returns to the unsaved
                    ' survey.
                    e.Cancel = True
                    Exit Sub


                ElseIf Rep = MsgBoxResult.Yes Then


                    ' With no file attached yet, a save path must be chosen before Save can run.
                    If m_StrFichier.Length = 0 Then

                        'Affiche une fenetre de sauvegarde
                        If m_StrRepSauvegarde.Length = 0 Then
                            OFD.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                        Else
                            OFD.InitialDirectory = m_StrRepSauvegarde
                        End If

                        OFD.Filter = Cst_Extension

                        If OFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                            m_StrFichier = OFD.FileName
                            ' FilterIndex is 1-based and counts the entries of Cst_Extension, so
                            ' the chosen filter decides the survey type written by Save.
                            m_TypeReleve = OFD.FilterIndex

                            Bol_Result = Save(Str_Erreur)

                            ' A failed save keeps the form open so the entered data is not lost.
                            If Not Bol_Result Then e.Cancel = True


                        Else
                            ' Closing the save dialog without a file also cancels the close.
                            e.Cancel = True
                        End If

                    Else

                        'Sauvegarde le relevé
                        Bol_Result = Save(Str_Erreur)
                        If Not Bol_Result Then e.Cancel = True

                    End If

                End If

            End If

        Catch ex As Exception

            Str_Erreur = "Procedure FormReleveImage(FormReleveImage_FormClosing); Erreur : " & ex.Message

        Finally
            ' Str_Erreur may come from Save as well as from an exception, and is shown after
            ' e.Cancel has been decided.
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Initialisation des données à l'ouverture du formulaire
    ''' </summary>
    Private Sub FormReleveImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Str_Erreur As String = ""

        Try

            ' With no document loaded this is a new survey. Otherwise the local catalogue is built
            ' from the loaded document.
            If m_XmlDocMwg Is Nothing Then
                'Initialise l'interface pour un nouveau relevé
                mInitXml(Str_Erreur)
            Else
                'Initialise les données de l'interface
                mInitCataLocal(Str_Erreur)
            End If

            If Str_Erreur.Length = 0 Then
                'Rafraichir la liste des têtes de lignes du formulaire
                mRefreshHeadersList(Me.Lv_Tombes, Str_Erreur)
            End If

            ' Each step runs only if every earlier step left Str_Erreur empty.
            If Str_Erreur.Length = 0 Then

                'Dés-active le bouton d'annulation de la suppression
                Btd_AnnulerSupp.Enabled = False

                'Active le bouton d'ajoute SQL1
                Btn_AjtModif.Enabled = True

                'Active le chargement des donnes
                m_BolChargeDonnees = True

                'Récupère le dept de l'entete
                m_StrDeptReleve = mLectureEntete(m_XmlDocMwg, "dept", Str_Erreur)

                If Str_Erreur.Length = 0 Then

                    'Récupère la commune de l'entete
                    m_StrCommuneReleve = mLectureEntete(m_XmlDocMwg, "commune", Str_Erreur)

                    ' m_BolChargeDonnees is cleared only when both header reads succeed. On error
                    ' it stays True, and TextChanged then never marks entries as modified.
                    If Str_Erreur.Length = 0 Then

                        'Désactive le chargement de données
                        m_BolChargeDonnees = False
                        Lv_Image.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

                    End If

                End If

            End If


        Catch ex As Exception

            Str_Erreur = "Procedure FormReleveImage(FormReleveImage_Load); Erreur : " & ex.Message

        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Initialisation des comboboxs, on passe par le cataLocal car l'utilisateur peut modifier les données insérées dans le cataLocal, il faut lire le fichier temporaire
    ''' </summary>
    ''' <param name="Str_Erreur">Message d'erreur</param>
    Private Sub mInitCataLocal(ByRef Str_Erreur As String)

        Try

            'Initialise le cataLocal
            IniLocalX(m_XmlDocCataLocal, m_XmlDocMwg)

            'Renseigne les auteurs si pas de fichier associé
            If m_StrFichier.Length = 0 Then
                ' Author and mail are written only for a survey with no file yet, so an opened
                ' survey keeps the author stored in its header.
                mMajEntete(m_XmlDocMwg, "auteur", m_StrAuteur, Str_Erreur)
                If Str_Erreur.Length = 0 Then mMajEntete(m_XmlDocMwg, "mail", m_StrMailAuteur, Str_Erreur)
            End If

            If Str_Erreur.Length = 0 Then

                'Remplit les combobox 'Familles'
                RemplitCbx(m_XmlDocCataLocal, Me.Cbx_Famille, "//catalocal/familles/famille", "")

                'Remplit les combobox 'Noms'
                RemplitCbx(m_XmlDocCataLocal, Me.Cbx_Nom, "//catalocal/noms/nom", "")

                'Remplit les combobox 'Prenoms'
                RemplitCbx(m_XmlDocCataLocal, Me.Cbx_Prenoms, "//catalocal/prenoms/prenom", "")

                'Remplit la combobox 'NomConjoint'
                RemplitCbx(m_XmlDocCataLocal, Me.Cbx_NomConjoint, "//catalocal/noms/nom", "")


            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mInitCataLocal); Erreur : " & ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Verifie les saisies avant enregistrement
    ''' </summary>
    ''' <param name="Str_Erreur">Message d'erreur</param>
    ''' <returns>Retourne False en cas d'erreur dans la saisie</returns>
    Private Function mSaisieValide(ByRef Str_Erreur As String) As Boolean

        Dim Str_Date1 As String = ""
        Dim Str_Date2 As String = ""
        Dim Ctrl_Saisie As Control = Tlp_Individu

        Try

            Str_Date1 = Tbx_DateNais.Text
            Str_Date2 = Tbx_DateDeces.Text

            If Cbx_Nom.Text.Length = 0 And Cbx_Com.Text.Length = 0 And Cbx_Dept.Text.Length = 0 And Cbx_Famille.Text.Length = 0 And _
                Cbx_NomConjoint.Text.Length = 0 And Cbx_Prenoms.Text.Length = 0 And Tbx_Age.Text.Length = 0 And Tbx_DateDeces.Text.Length = 0 And _
                Tbx_DateNais.Text.Length = 0 And Tbx_NotesIndiv.Text.Length = 0 And Tbx_NotesTombe.Text.Length = 0 And Tbx_NumAnnee.Text.Length = 0 And Tbx_Tombe.Text.Length = 0 Then

                MsgBox("Vous devez renseigner au moins un champ.", MsgBoxStyle.Exclamation)
                ' Exit Try reaches End Function without a Return, so the function returns the
                ' Boolean default False.
                Exit Try

            End If

            'Refuse le point-virgule, séparateur des fichiers Cgw et Csv, dans tous les champs, et place le focus sur le champ qui le contient
            If Not mTestPointVirgule(Ctrl_Saisie, Str_Erreur) Then
                Ctrl_Saisie.Focus()
                Exit Try
            End If

            'Verifie que les dates soient saisies conformément
            If Str_Date1.Length > 0 And CoherenceDate(Str_Date1) <> 1 Then
                MsgBox("La date de naissance saisie n'est pas correcte.", MsgBoxStyle.Exclamation)
                Exit Try
            End If

            ' VB's And evaluates both sides, so CoherenceDate runs even on an empty field; only
            ' the length test decides. A date counts as valid only when CoherenceDate returns 1.
            If Str_Date2.Length > 0 And CoherenceDate(Str_Date2) <> 1 Then
                MsgBox("La date de décès saisie n'est pas correcte.", MsgBoxStyle.Exclamation)
                Exit Try
            End If

            'Vérifie que si les 2 dates sont renseignées, que la date de naissance soit inférieure à la date de décès
            If Tbx_DateNais.Text.Length > 0 And Tbx_DateDeces.Text.Length > 0 Then
                ' Date1InfDate2 may also set Str_Erreur, which the caller receives.
                If Not Date1InfDate2(Tbx_DateNais.Text, Tbx_DateDeces.Text, Str_Erreur) Then
                    MsgBox("La date de naissance doit être antérieure à la date de décès.", MsgBoxStyle.Exclamation)
                    Exit Try
                Else
                    Return True
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mSaisieValide); Erreur : " & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Vérifie que la saisie ne contienne pas le caractère de séparation du CSV ; cad ';'.
    ''' </summary>
    ''' <param name="Ctrl">Renvoie le contrôle contenant l'erreur</param>
    ''' <param name="Str_Erreur">Message d'erreur</param>
    Private Function mTestPointVirgule(ByRef Ctrl As Control, ByRef Str_Erreur As String) As Boolean

        Dim Bol_Result As Boolean
        Dim Inx As Integer
        Dim Tbl_Ctrl() As String
        Dim Str_Value As String

        Try

            Bol_Result = True

            'Liste des controles susceptibles de contenir le caractère ;
            Tbl_Ctrl = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe".Split(";"c)

            ' Inx starts at 0. The loop stops at the first control whose text holds ';', because
            ' that character is the CSV field separator.
            While Inx < Tbl_Ctrl.Length And Bol_Result

                ' Controls(name) searches direct children only. A name that is not found gives
                ' Nothing, the access throws, and the function returns False with Str_Erreur set.
                Str_Value = Ctrl.Controls(Tbl_Ctrl(Inx)).Text

                If Str_Value.IndexOf(";") > -1 Then
                    Bol_Result = False
                    Ctrl = Ctrl.Controls(Tbl_Ctrl(Inx))
                Else
                    Inx = Inx + 1
                End If

            End While

            Return Bol_Result

        Catch ex As Exception

            Str_Erreur = "Procedure FormReleveImage(mTestPointVirgule); Erreur : " & ex.Message

        End Try

    End Function

#End Region

#Region "Combobox 'Commune' et 'Dept'"

    Private Sub Cbx_Com_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Com.GotFocus

        Dim Str_Erreur As String = ""

        Try

            m_StrOldValue = sender.Text

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_Com_GotFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_Com_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_Com.KeyDown

        Dim Str_Erreur As String = ""

        Try

            ' m_BolSupp is reset on every key, so only Delete or Backspace stops TextChanged from
            ' autocompleting the text being erased.
            m_BolSupp = False

            'Efface les données de la ligne associée
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True

                'Ajoute les données à la ligne associée
            ElseIf e.KeyCode = Keys.Enter Then
                mAjoutModifTombe(Str_Erreur)
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_Com_KeyDown); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_Com_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_Com.KeyPress

        Dim Str_Erreur As String = ""

        Try

            'Accepte la saisie
            If Asc(e.KeyChar) = Keys.Enter Then
                ' Enter is already handled in KeyDown. Marking the character handled stops the
                ' combo from processing it again.
                e.Handled = True
                'Annule la saisie
            ElseIf Asc(e.KeyChar) = Keys.Escape Then
                ' Escape restores the text saved at GotFocus. m_StrOldValue is shared with
                ' Cbx_Dept, and each GotFocus overwrites it.
                sender.Text = m_StrOldValue
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_Com_KeyPress); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_Com_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Com.LostFocus

        Dim Inx As Integer
        Dim Str_Erreur As String = ""
        Dim Result As String = ""
        Dim SearchString As String = ""

        Try

            If sender.Text.Length > 0 Then

                SearchString = sender.Text
                ' FindString is a case-insensitive prefix search, so the found item is compared
                ' exactly below. For example, "saint" finds "Saint-Malo", the texts differ, and
                ' Inx becomes -1.
                Inx = sender.FindString(SearchString)

                If Inx <> -1 Then

                    Result = sender.Items.Item(Inx)

                    If Result <> SearchString Then Inx = -1

                End If

                ' Only text that does not exactly match an item is rewritten. Exact list entries
                ' keep their spelling.
                If Inx = -1 Then

                    SearchString = SearchString.ToLower

                    SearchString = String2Maj(SearchString, " ")
                    SearchString = String2Maj(SearchString, "-")
                    SearchString = String2Maj(SearchString, "'")

                    If SearchString <> sender.Text Then sender.Text = SearchString

                End If

            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_Com_LostFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_Com_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Com.TextChanged

        Try

            'Vérifie s'il est autorisé à réaliser cette procedure
            If m_BolCompleteCbx Then

                'Vérifie l'autorisation de supression
                If Not m_BolSupp Then

                    ' The flag is cleared before CompleteCbx because changing the text there
                    ' raises TextChanged again. Without this the handler would re-enter itself.
                    m_BolCompleteCbx = False
                    CompleteCbx(sender)
                    m_BolCompleteCbx = True

                End If

                ' Text changes made while data is loading do not mark the grave as modified.
                If Not m_BolChargeDonnees Then

                    'Autorise le bouton de modification/ajout de données
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True

                End If
            End If

        Catch ex As Exception
            ' The flag is restored on failure; otherwise autocompletion would stay off for the
            ' rest of the session.
            m_BolCompleteCbx = True
        End Try

    End Sub

    Private Sub Cbx_DeptNais_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Dept.GotFocus

        Dim Str_Erreur As String = ""

        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_DeptNais_GotFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_DeptNais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_Dept.KeyDown

        Dim Str_Erreur As String = ""

        Try

            m_BolSupp = False

            'Efface les données de la ligne associée
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True

                'Ajoute les données à la ligne associée
            ElseIf e.KeyCode = Keys.Enter Then
                mAjoutModifTombe(Str_Erreur)
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_DeptNais_KeyDown); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_Dept_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_Dept.KeyPress

        Dim Str_Erreur As String = ""

        Try

            'Accepte la saisie
            If Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
                'Annule la saisie
            ElseIf Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_Dept_KeyPress); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_Dept_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Dept.LostFocus

        Dim Str_Erreur As String = ""

        Try

            ' m_StrIdDept and m_StrDept are passed ByRef, so mRefreshDeptCom updates the
            ' remembered department in place.
            mRefreshDeptCom(sender, Cbx_Com, m_StrIdDept, m_StrDept, Str_Erreur)

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Cbx_Dept_LostFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Rafraichi la combobox des communes en fonction du choix du dept
    ''' </summary>
    ''' <param name="sender">Ojet contenant le choix du dept</param>
    ''' <param name="CbxCom">Combobox des communes</param>
    ''' <param name="Str_IdDeptMem">Identificateur du dept memoire, il sera réactualisé si le choix courant n ' est pas le meme que celui en mémoire</param>
    ''' <param name="Str_Dept">Retourne la valeur du dept</param>
    ''' <param name="Str_Erreur">Message d'erreur</param>
    Private Sub mRefreshDeptCom(ByRef sender As Object, ByRef CbxCom As ComboBox, ByRef Str_IdDeptMem As String, _
                                ByRef Str_Dept As String, ByRef Str_Erreur As String)

        Dim Inx As Integer
        Dim InxB As Integer
        Dim InxC As Integer
        Dim Str_IdDept As String = ""
        Dim Str_Prec As String = ""
        Dim Str_Result As String = ""
        Dim Str_Com As String = "" 'Variable contenant la commune courante si le choix du dept = identifiant du dept courant

        Try

            'Déselectionne la commune et reset la commune et le dept en mémoire
            If sender.Text.Length = 0 Then

                ' "-1" is the marker for "no department". It is read back as a number further
                ' down.
                Str_IdDeptMem = "-1"

            Else

                'Recupère l'id du dept saisi
                InxB = sender.FindString(sender.Text)

                If InxB = -1 Then

                    Str_IdDeptMem = "-1"

                Else

                    ' The lookup relies on each dept's cbx attribute equalling that department's
                    ' position in the combo's item list. Because FindString matches prefixes, a
                    ' partial entry selects the first department starting with it.
                    Dim XmlEle As XmlElement = CType(m_XmlDocCata.SelectSingleNode("//catalogue/depts/dept[@cbx='" & InxB.ToString & "']"), XmlElement)

                    If XmlEle Is Nothing Then
                        Str_IdDeptMem = "-1"
                    Else
                        'Recupère l'ID du dept ou se situe la commune
                        Str_IdDept = XmlEle.GetAttribute("iddept")

                        'Supprimer les items de la commune si le choix du dept est différent de l ' ID du dept courant
                        If Str_IdDeptMem <> Str_IdDept Then

                            'Récupère  la commune courante
                            Str_Prec = CbxCom.Text

                            'Supprime les items de la commune
                            RemplitCbx(m_XmlDocCata, CbxCom, "//catalogue/communes/commune", "@iddept='" & Str_IdDept & "'")

                            If Str_Prec.Length > 0 Then

                                'Renseigne la commune initiale (si elle existe toujours dans la nouvelle combo)
                                CbxCom.Text = Str_Prec

                                'Cherche si le texte est recopé dans la combo
                                InxC = ChercheInxCbx(CbxCom)


                                'Déselectionne la commune si la commune initiale n ' est pas dans la nouvelle combo
                                If InxC = -1 Then CbxCom.Text = ""

                            End If

                            ' Remembering the department here prevents the next LostFocus from
                            ' reloading the town list for the same choice.
                            Str_IdDeptMem = Str_IdDept
                            Str_Dept = sender.Text

                        End If

                        XmlEle = Nothing

                    End If
                End If


            End If

            ' Converting to Double throws if an iddept attribute is not numeric. The error is then
            ' reported through Str_Erreur.
            If CType(Str_IdDeptMem, Double) = -1 Then

                'Vide texte de la commune
                If sender.Text.Length > 0 Then CbxCom.Text = ""

                'Réinitialise les items de la combobox des communes
                CbxCom.Items.Clear()

                If sender.Text.Length > 0 Then

                    'Recupère l'index du dept
                    Inx = ChercheInxCbx(sender)

                    If Inx = -1 Then

                        Str_Result = sender.Text

                        Str_Result = Str_Result.ToLower

                        Str_Result = String2Maj(Str_Result, " ")
                        Str_Result = String2Maj(Str_Result, "-")
                        Str_Result = String2Maj(Str_Result, "'")

                        If Str_Result <> sender.Text Then sender.Text = Str_Result

                    End If

                End If

            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mRefreshDeptCom); Erreur : " & ex.Message
        End Try

    End Sub

#End Region


End Class
