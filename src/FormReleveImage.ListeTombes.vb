Imports System.Xml


Partial Public Class FormReleveImage
    Inherits System.Windows.Forms.Form

#Region "Variables"

    Dim m_StrVersionCata As String = ""
    Dim m_StrCheminConfig As String = ""

    Dim m_StrCatalogue As String = ""
    Dim m_StrRepSauvegarde As String = ""
    Dim m_StrRepImage As String = ""
    Dim m_StrAuteur As String = ""
    Dim m_StrMailAuteur As String = ""

    Dim m_BolParamRenseigne As Boolean = True

    Dim m_StrConflit As String = ""

    Dim m_StrFichier As String = ""

    Dim m_BolModeAjout As Boolean = True
    Dim m_BolTombeModif As Boolean = False

    Dim m_StrTitre As String = "Sans Titre"

    Dim m_BolChangesReleve As Boolean = True

#End Region

#Region "Variables Divers"

    Dim m_BolChargeDonnees As Boolean = False
    Dim m_BolAnnuleLv As Boolean = False

#End Region

#Region "Variables Individu"

    Dim m_StrIdDept As String = ""
    Dim m_StrDept As String = ""
    Dim m_StrDeptReleve As String = ""
    Dim m_StrCommuneReleve As String = ""
    Dim m_BolCompleteCbx As Boolean = True

#End Region

#Region "Variables Individu"

    Dim m_BolInitForm As Boolean = True

#End Region

#Region "Sub Lv_Tombes"

    'Création de la ligne Sub qui permet de définir la procédure traitant l'événement lié au ListView
    Private Sub Lv_Tombes_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lv_Tombes.Enter

        Dim Rep As MsgBoxResult

        Dim StrErreur As String = ""
        Try

            m_BolAnnuleLv = False

            'Si une tombe a été modifiée et qu'on clique sur un autre Lv_Tombes
            If m_BolTombeModif = True Then

                'La variable m_BolAnnuleLv, qui est envoyé par défaut lors de la création du Lv_Tombes, annule la procédure SelectIndexChange que crééra le clique sur le Lv_Tombes
                m_BolAnnuleLv = True
                Rep = MsgBox("Vous avez modifié la tombe courante." & ControlChars.NewLine & _
                                      "Si vous continuez, vous allez perdre les modifications en cours." & ControlChars.NewLine & _
                                      ControlChars.NewLine & _
                                      "Voulez-vous continuer ?", _
                                      MsgBoxStyle.Question + MsgBoxStyle.YesNo)


                'Si le message box est répondu par Oui
                If Rep = MsgBoxResult.Yes Then

                    'La procédure SelectIndexChange est activée au clique du Lv_Tombes
                    m_BolAnnuleLv = False

                    ' The flag stays set here. mLectureInfoTombe clears it once a row is actually
                    ' selected and loaded.
                    m_BolTombeModif = True

                Else 'Si le message box est répondu par Non
                    'On retourne dans le control que l'on cliquait à la base, soit le premier element du Tpl_Indiv, donc Cbx_Nom
                    Me.Cbx_Nom.Focus()

                End If

            End If

        Catch ex As Exception

            ' Every handler collects its error in StrErreur and shows it once in Finally, so a
            ' failure inside a called procedure and an exception are reported the same way.
            StrErreur = "Procedure FormReleveImage(Lv_Tombes_Enter); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Lv_Tombes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lv_Tombes.KeyDown

        Dim StrErreur As String = ""

        Try

            'Si le bouton Suppr du clavier est activé
            If e.KeyCode = Keys.Delete Then

                'Alors on supprime la ligne de la tombe dans le Lv_Tombes ainsi que dans le fichier XML correspondant
                Me.mSuppTombe(StrErreur)

            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Lv_Tombes_KeyDown); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub mMajInfoTombe(ByRef XmlDoc_Cata As XmlDocument, ByRef XmlElt_Tombe As XmlElement, ByRef Ctrl As Control, ByRef Str_Erreur As String)

        Dim StrValue As String, i As Integer
        Dim StrArrayReleve As String()
        Dim StrArrayTlp As String()
        Try

            ' Index i pairs an XML field name with the control holding its value, so both lists
            ' must keep the same length and order; for example, i = 2 pairs "nom" with Cbx_Nom.
            ' The same two lists appear in mLectureInfoTombe and must change together.
            StrArrayReleve = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe".Split(";"c)

            StrArrayTlp = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe".Split(";"c)

            For i = 0 To (StrArrayReleve.Length - 1)
                ' A control name absent from Ctrl gives Nothing, and reading .Text then throws.
                ' The error lands in Str_Erreur and the remaining fields are not written.
                StrValue = Ctrl.Controls.Item(StrArrayTlp(i)).Text
                M_XmlDocObvorio.MajInfoTombe(XmlElt_Tombe, StrArrayReleve(i), StrValue)
            Next

        Catch ex As Exception

            Str_Erreur = "Procedure FormReleveImage(mMajInfoTombe); Erreur : " + ex.Message

        End Try

    End Sub

    Private Sub Tbx_Tombe_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_Tombe.Validating

        Dim StrErreur As String = ""

        Try

            'Verification si l'utilisateur ne rentre pas de point-virgule
            If sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Tbx_Tombe_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Tbx_DateDeces_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_DateDeces.Validating

        Dim StrErreur As String = ""

        Try

            'Vérification si l'utilisateur ne rentre pas de point-virgule
            If sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If


        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Tbx_DateDeces_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Tbx_DateNais_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_DateNais.Validating

        Dim StrErreur As String = ""

        Try

            'Vérification si l'utilisateur ne rentre pas de point-virgule
            If sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Tbx_DateNais_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Cbx_Nom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Nom.Validating

        Dim StrErreur As String = ""

        Try
            ' The length check comes first, so a text that is too long and also contains a
            ' semicolon is only reported as too long.
            If sender.text.Length > 70 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez saisir plus de 70 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True

                'Verification si l'utilisateur ne rentre pas de point-virgule
            ElseIf sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Cbx_Nom_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Cbx_Prenoms_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Prenoms.Validating

        Dim StrErreur As String = ""

        Try

            'Vérification que l'utilisateur ne rentre pas plus de 100 caractères dans le champ Prenoms
            If sender.Text.Length > 100 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez saisir plus de 100 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True

                'Verification si l'utilisateur ne rentre pas de point-virgule
            ElseIf sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Cbx_Prenoms_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Cbx_Famille_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Famille.Validating

        Dim StrErreur As String = ""

        Try

            'Vérification que l'utilisateur ne rentre pas plus de 60 caractères dans le champ Famille
            If sender.Text.Length > 60 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez saisir plus de 60 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True

                'Verification si l'utilisateur ne rentre pas de point-virgule
            ElseIf sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If


        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Cbx_Famille_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Cbx_Com_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Com.Validating

        Dim StrErreur As String = ""

        Try

            'Vérification que l'utilisateur ne rentre pas plus de 250 caractères dans le champ Commune
            If sender.Text.Length > 250 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez saisir plus de 250 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True

                'Verification si l'utilisateur ne rentre pas de point-virgule
            ElseIf sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Cbx_Com_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Cbx_DeptNais_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Dept.Validating

        Dim StrErreur As String = ""

        Try

            'Verification si l'utilisateur ne rentre pas de point-virgule
            If sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Cbx_DeptNais_Validating); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    Private Sub Btn_NouveauIndiv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_NouvelleTombe.Click

        Dim StrErreur As String = ""

        Try

            'Rendre tous les controls actifs de l'individu
            Me.mCtrlActif(True, StrErreur)
            If StrErreur.Length = 0 Then
                Me.mInitCtrl(StrErreur)
                If StrErreur.Length = 0 Then
                    Me.Btn_AjtModif.Visible = True
                    Me.Btd_AnnulerSupp.Visible = True
                    ' In add mode the cancel/delete button is shown but disabled until there is
                    ' something to undo.
                    Me.Btd_AnnulerSupp.Enabled = False
                    Me.Cbx_Nom.Focus()
                    Me.Btn_NouvelleTombe.Visible = False
                    Me.SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Nouveau relevé d'une tombe"

                    ' The modified flag and add mode are set after the fields are reset, so values
                    ' cleared by mInitCtrl are not treated as pending user edits.
                    m_BolTombeModif = False
                    m_BolModeAjout = True
                End If
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Btn_NouveauIndiv_Click); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    'Création de la ligne Sub qui permet de définir la procédure traitant l'événement lié au ListView
    Private Sub Lv_Tombes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lv_Tombes.SelectedIndexChanged

        Dim StrErreur As String = ""

        Try

            'Si la valeur de la variable m_BolAnnuleLv, définie lorsqu'on clique sur un autre Lv_Tombes après avoir modifié la tombe en cours est à faux
            If m_BolAnnuleLv = False Then

                'Ceci permet de récupérer les infos relatif à la ligne en cours et de les charger dans la zone de l'Indiv
                Me.mLectureInfoTombe(StrErreur)

            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Lv_Tombes_SelectedIndexChanged); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    'La procédure qui lit les infos de la tombe sélectionnée et les charge dans les controls de l'individu
    Private Sub mLectureInfoTombe(ByRef Str_Erreur As String)

        Dim Item As ListViewItem
        Dim XmlElt_Tombe As XmlElement
        Dim i As Integer
        Dim Str_Valeur As String = ""
        Dim StrArrayReleve As String()
        Dim StrArrayTlp As String()
        Dim Ctrl_Tlp As Control
        Try

            ' The department id is reset before any row check, so it is "0" even when nothing is
            ' selected.
            m_StrIdDept = "0"

            'Si un ListView est cliqué dans le Lv_Tombes
            If (Me.Lv_Tombes.SelectedItems.Count > 0) Then

                'Appeler la procédure qui désactives les controls une fois sortie de la LandVEvent
                Me.mCtrlActif(False, Str_Erreur)

                If Str_Erreur.Length = 0 Then

                    'Alors il y charge les valeurs du Lv_Tombes
                    Item = Me.Lv_Tombes.SelectedItems.Item(0)

                    'Ceci permet de d'avoir la même m_IntInx par rapport au Lv_Item et au Lv_Tombe donc on a les mêmes valeurs pour l'affichage
                    m_IntInxEditTombe = CInt(Item.Tag)

                    XmlElt_Tombe = m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='" & m_IntInxEditTombe & "']")
                    If XmlElt_Tombe IsNot Nothing Then

                        'Variable qui nous signifie si on charge la tombe du Lv_Tombes ou pas pour ne pas déclencher le ctrl_changed
                        m_BolChargeDonnees = True
                        StrArrayReleve = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe".Split(";"c)

                        StrArrayTlp = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe".Split(";"c)

                        For i = 0 To (StrArrayReleve.Length - 1)
                            ' Each level is looked up by name. Renaming Tpl_Releve, Gb_Individu or
                            ' Tlp_Individu makes this Nothing and the loop fails.
                            Ctrl_Tlp = Me.SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")

                            M_XmlDocObvorio.LectureInfo(XmlElt_Tombe, StrArrayReleve(i), Str_Valeur)
                            If Str_Valeur.Length = 0 Then
                                Ctrl_Tlp.Controls.Item(StrArrayTlp(i)).Text = " "
                            Else
                                'Alors, on remet à vide tous les Cbx de l'Indiv pour ne pas avoir le problème d'affichage d'un autre indiv ancien
                                Ctrl_Tlp.Controls.Item(StrArrayTlp(i)).Text = ""
                            End If

                            'Si StrArrayReleve(i) <> deptdeces ou deptnais alors on ne rentre pas dans le mCompleteCbx
                            If Not (StrArrayReleve(i) = "deptdeces") And Not (StrArrayReleve(i) = "deptnais") Then
                                m_BolCompleteCbx = False
                            End If

                            ' Whatever the branch above wrote, the control ends with the text
                            ' returned through Str_Valeur.
                            Ctrl_Tlp.Controls.Item(StrArrayTlp(i)).Text = Str_Valeur

                            If Not (StrArrayReleve(i) = "deptdeces") And Not (StrArrayReleve(i) = "deptnais") Then
                                m_BolCompleteCbx = True
                            End If

                        Next

                        m_BolModeAjout = True

                        Me.Btd_AnnulerSupp.Text = "Supprimer"
                        Me.Btd_AnnulerSupp.Visible = True
                        Me.Btd_AnnulerSupp.Enabled = True

                        Me.Btn_AjtModif.Visible = False
                        Me.Btn_NouvelleTombe.Visible = True


                        'Pour empécher le déclenchement du control changed lorsqu'on charge les info du Lv_Tombes, car on a déjà cet event au click du Lv_Tombes
                        m_BolChargeDonnees = False

                        'On remet le titre de gb_Individu à "Visualisation d'une tombe"
                        Me.SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Visualisation d'une tombe"

                    End If

                End If

                ' This runs whenever a row is selected, even if loading failed or no tombe element
                ' matched, so a pending edit is always forgotten here.
                m_BolTombeModif = False

            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mLectureInfoTombe); Erreur : " + ex.Message

        End Try

    End Sub

    'Procedure qui permet de renseigner le catalocal par rapport aux infos du Lv_Tombes à l'ajout/modification d'une tombe
    Private Sub mRenseigneCataLocal(ByRef XmlDoc As XmlDocument, ByRef Ctrl As Control)

        Dim j As Integer, XmlElt_Tombe As XmlElement, BolRslt As Boolean

        Dim StrValue As String

        Dim StrArrayLv() As String
        Dim StrArrayStruct() As String
        Dim StrArrayControl() As String

        Try

            ' The four lists are parallel by index. "noms"/"nom" appears twice, so Cbx_Nom and
            ' Cbx_NomConjoint feed the same catalogue list. For example, j = 3 adds the spouse
            ' name under //catalocal/noms/nom.
            StrArrayLv = "familles;noms;prenoms;noms".Split(";"c)
            StrArrayStruct = "famille;nom;prenom;nom".Split(";"c)

            StrArrayControl = "Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint".Split(";"c)

            XmlElt_Tombe = XmlDoc.SelectSingleNode("//catalocal")

            If XmlElt_Tombe IsNot Nothing Then

                For j = 0 To (StrArrayLv.Length - 1)
                    'On récupère la valeur du control en cours
                    StrValue = Ctrl.Controls.Item(StrArrayControl(j)).Text
                    'Si StrValue est défini, alors on l'ajoute au Catalocal
                    If StrValue.Length > 0 Then
                        BolRslt = M_CataLocal.AjtElement(XmlElt_Tombe, StrArrayLv(j), StrArrayStruct(j), StrValue)
                        ' The combo box is refilled only when AjtElement reports True. The refill
                        ' reads m_XmlDocCataLocal, not the XmlDoc passed in.
                        If BolRslt Then
                            M_Divers.RemplitCbx(m_XmlDocCataLocal, CType(Ctrl.Controls.Item(StrArrayControl(j)), ComboBox), "//catalocal/" & StrArrayLv(j) & "/" & StrArrayStruct(j), "")
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub Tbx_Info_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_NotesTombe.Validating, Tbx_NotesIndiv.Validating, Cbx_NomConjoint.Validating
        Try

            'Verification si l'utilisateur ne rentre pas de point-virgule
            If sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Sub Tbx_Age"

    'Création de la ligne Sub qui permet de définir la procédure traitant l'événement lié au TextBox
    Private Sub Tbx_Age_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Age.GotFocus
        Try

            ' The value on entry is kept so that Escape in Tbx_Age_KeyPress can restore it.
            m_StrOldValue = sender.Text

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Tbx_Age_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tbx_Age.KeyDown

        Dim StrErreur As String = ""

        Try

            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
            ElseIf e.KeyCode = Keys.Enter Then
                ' KeyDown fires before KeyPress, so Enter saves the tomb here, and KeyPress then
                ' swallows the same key.
                Me.mAjoutModifTombe(StrErreur)
            End If

        Catch ex As Exception

            StrErreur = "Procedure FormReleveImage(Tbx_Age_KeyDown); Erreur : " + ex.Message

        Finally
            If StrErreur.Length > 0 Then
                MsgBox(StrErreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    'Création de la ligne Sub qui permet de définir la procédure traitant l'événement lié au TextBox
    Private Sub Tbx_Age_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tbx_Age.KeyPress

        ' Setting Handled keeps the Enter character from reaching the TextBox.
        If Asc(e.KeyChar) = Keys.Escape Then
            sender.Text = m_StrOldValue
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
        End If

    End Sub

    'Activation du bouton enregistrer dès qu'il y a un changemenent au niveau du Txt
    Private Sub Tbx_Age_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Age.TextChanged

        Try
            ' The tomb only counts as modified for user typing, not while mLectureInfoTombe fills
            ' the fields.
            If m_BolChargeDonnees = False Then
                'm_BolTombeModif est effectif lorsqu'une tombe est ajoutée/modifiée, /supprimée. Ici pour tranquilliser le user quand on fait appel à closingMeReleve
                m_BolTombeModif = True
                Me.Btn_AjtModif.Enabled = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Tbx_Age_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_Age.Validating

        Try

            'Verification si l'utilisateur ne rentre pas de point-virgule
            If sender.Text.ToString.IndexOf(";") > -1 Then
                'On envoie le message d'erreur
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                'On bloque le message
                e.Cancel = True
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    Public Sub New()


        ' Dans FormReleveImage.Designer.vb cet appel est obligatoire
        InitializeComponent()
        'indique que le formulaire est initialisé
        m_BolInitForm = False

    End Sub


    Private Sub Btn_ParcourirImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_ParcourirImage.Click
        Try
            Fbd_Repertoire.Description = "Choisissez votre répertoire"

            ' The image list is refreshed only when the user confirms a folder. Cancel leaves the
            ' path and list unchanged.
            If Fbd_Repertoire.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then


                Tbx_CheminImage.Text = Fbd_Repertoire.SelectedPath

                mRefreshListImage(Lv_Image, Tbx_CheminImage.Text)

            End If

        Catch ex As Exception

        End Try


    End Sub


End Class
