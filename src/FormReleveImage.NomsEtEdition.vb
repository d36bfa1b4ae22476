' Event handlers for a grave-survey entry form: combo boxes for family type, surname, first names,
' spouse name and department auto-complete as the user types, and any user edit marks the current
' grave record as changed. Escape restores the text saved on focus, and Enter commits the record
' through mAjoutModifTombe. Double-clicking the grave list reads the chosen tombe element from the
' XML document into the input controls and switches the buttons to edit mode. The handlers share
' form-level flags: m_BolCompleteCbx blocks nested completion while code rewrites a box, m_BolSupp
' records whether the last key was Delete or Backspace, m_BolChargeDonnees marks a load from XML
' so it is not counted as an edit, and m_BolModifSystem marks text written by the family handler
' itself.
Partial Public Class FormReleveImage
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"
#End Region

#Region "Déclaration des Controls"
#End Region

    '---------------------------------------------------------------- DETECTION DE FIN DE SAISIE -------------------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub Cbx_DeptNais_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Dept.TextChanged
        ' Although named for a birth department, this handler serves Cbx_Dept. Completion runs
        ' only when m_BolCompleteCbx is set and the last key was not Delete or Backspace. The flag
        ' is cleared around CompleteCbx, so the text change it causes re-enters this handler and
        ' skips the whole block.
        Try
            If m_BolCompleteCbx Then
                If Not m_BolSupp And sender.Text.Length > 0 Then
                    m_BolCompleteCbx = False
                    CompleteCbx(sender)
                    m_BolCompleteCbx = True
                End If
                ' A change made while a record is loaded from XML is not counted as a user edit;
                ' any other change marks the grave as modified and enables the add/modify button.
                If Not m_BolChargeDonnees Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As Exception
            ' If completion throws, the flag is restored so that later typing still completes.
            m_BolCompleteCbx = True
        End Try
    End Sub

    Private Sub Cbx_Nom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Nom.GotFocus
        Try
            ' The value on entry is kept so that Escape in KeyPress can put it back; all the boxes
            ' share this one field.
            m_StrOldValue = sender.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cbx_Nom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_Nom.KeyDown
        Dim msg As String = ""
        Try
            ' The flag is reset on every key, so only the most recent key decides whether
            ' TextChanged completes the text.
            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
            ElseIf e.KeyCode = Keys.Enter Then
                ' Enter commits the grave; a message left in msg by mAjoutModifTombe is shown in
                ' the Finally block.
                mAjoutModifTombe(msg)
            End If
        Catch ex As Exception
            msg = "Procedure FormReleveImage(Cbx_Nom_KeyDown); Erreur : " + ex.Message
        Finally
            If msg.Length > 0 Then
                MsgBox(msg, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub Cbx_Nom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_Nom.KeyPress
        Try
            ' Keys.Escape and Keys.Enter have the values 27 and 13, the same as the ESC and CR
            ' character codes, so the typed character can be compared with them directly.
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                ' The Enter character is marked handled so the box does nothing more with it; the
                ' commit already ran in KeyDown.
                e.Handled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cbx_Nom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Nom.LostFocus
        Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cbx_Nom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Nom.TextChanged
        Try
            If m_BolCompleteCbx Then
                If Not m_BolSupp And sender.Text.Length > 0 Then
                    Dim InxDebut As Integer
                    Dim InxFin As Integer
                    m_BolCompleteCbx = False
                    InxDebut = sender.Text.Length
                    ' Assigning Text moves the caret, so its position is saved before the text is
                    ' upper-cased and put back afterwards. For example, typing "dup" with the
                    ' caret at 3 gives "DUP" with the caret still at 3. The nested TextChanged
                    ' raised by this assignment does nothing, because m_BolCompleteCbx is already
                    ' cleared.
                    InxFin = sender.SelectionStart
                    sender.Text = sender.Text.ToUpper
                    sender.SelectionStart = InxFin

                    CompleteCbx(sender)
                    m_BolCompleteCbx = True
                End If
                If Not m_BolChargeDonnees Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As Exception
            m_BolCompleteCbx = True
        End Try
    End Sub

    Private Sub Cbx_Prenoms_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Prenoms.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cbx_Prenoms_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_Prenoms.KeyDown
        Dim msg As String = ""
        Try
            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
            ElseIf e.KeyCode = Keys.Enter Then
                mAjoutModifTombe(msg)
            End If
        Catch ex As Exception
            msg = "Procedure FormReleveImage(Cbx_Prenoms_KeyDown); Erreur : " + ex.Message
        Finally
            If msg.Length > 0 Then
                MsgBox(msg, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub Cbx_Prenoms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_Prenoms.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cbx_Prenoms_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Prenoms.LostFocus
        Try
            Dim strNewText As String
            Dim strCurrentText As String
            Try
                ' With the flag cleared, the text rewrite below does not trigger completion, and
                ' it is not flagged as a user edit in TextChanged.
                m_BolCompleteCbx = False
                strNewText = sender.Text.ToString()
                ' The text is trimmed and lower-cased before String2Maj is applied, first with a
                ' space and then with a hyphen as separator.
                strCurrentText = sender.Text.ToString.Trim.ToLower

                ' A loop is needed because one Replace pass leaves runs behind. For example, three
                ' spaces become two after the first pass and one after the second.
                Do While strCurrentText.IndexOf("  ") > -1
                    strCurrentText = strCurrentText.Replace("  ", " ")
                Loop
                strCurrentText = String2Maj(strCurrentText, " ")

                Do While strCurrentText.IndexOf("--") > -1
                    strCurrentText = strCurrentText.Replace("--", "-")
                Loop
                strCurrentText = String2Maj(strCurrentText, "-")

                ' The text is written back only when normalisation changed it, which avoids a
                ' needless TextChanged.
                If strNewText <> strCurrentText Then
                    sender.Text = strCurrentText
                End If
            Catch ex As Exception
            End Try
        Finally
            ' The outer Finally restores completion on every exit from this handler.
            m_BolCompleteCbx = True
        End Try
    End Sub

    ''' <summary>
    ''' Cbx_Prenoms and Cbx_NomConjoint share this handler.
    ''' </summary>
    Private Sub Cbx_Prenoms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Prenoms.TextChanged, Cbx_NomConjoint.TextChanged
        Try
            If m_BolCompleteCbx Then
                If Not m_BolSupp And sender.Text.Length > 0 Then
                    m_BolCompleteCbx = False
                    CompleteCbx(sender)
                    m_BolCompleteCbx = True
                End If
                If Not m_BolChargeDonnees Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As Exception
            m_BolCompleteCbx = True
        End Try
    End Sub

    Private Sub Cbx_Famille_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Famille.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cbx_Famille_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_Famille.KeyDown
        Dim msg As String = ""
        Try
            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
            ElseIf e.KeyCode = Keys.Enter Then
                mAjoutModifTombe(msg)
            End If
        Catch ex As Exception
            msg = "Procedure FormReleveImage(Cbx_Famille_KeyDown); Erreur : " + ex.Message
        Finally
            If msg.Length > 0 Then
                MsgBox(msg, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub Cbx_Famille_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_Famille.KeyPress
        Dim msg As String = ""
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
            End If
        Catch ex As Exception
            msg = "Procedure FormReleveImage(Cbx_Famille_KeyDown); Erreur : " + ex.Message
        Finally
            If msg.Length > 0 Then
                MsgBox(msg, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub Cbx_Famille_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Famille.LostFocus
        Dim ID As Integer
        Dim strNewText As String = ""
        Dim strCurrentText As String = ""
        Try
            ' FindString matches items that start with the text, ignoring case. The exact-text
            ' check below therefore rejects partial hits; for example, "Fam" finds an item
            ' "Famille", but ID is reset to -1.
            If sender.Text.Length > 0 Then
                strCurrentText = sender.Text
                ID = sender.FindString(strCurrentText)
                If ID <> -1 Then
                    strNewText = sender.Items.Item(ID)
                    If strNewText <> strCurrentText Then
                        ID = -1  'On ne conserve que les sélections avec correspondance entre le code et le libellé
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Cbx_Famille_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Famille.TextChanged
        Dim xmlElem As Xml.XmlElement
        Dim DOMnl As Xml.XmlNodeList
        Dim NewCode As String = ""
        Try
            ' m_BolModifSystem is set while this handler writes the code back. The nested
            ' TextChanged that this write raises then falls straight through.
            If Not m_BolModifSystem Then
                ' During a load, the stored value is looked up among the catalogue's traduction
                ' texts. When exactly one matches, the box shows the value that LectureCData reads
                ' from the enclosing typeunite element instead. If there are no matches, or more
                ' than one, the text is left as loaded.
                If m_BolChargeDonnees Then
                    If sender.Text.Length > 0 Then
                        ' The predicate selects traduction nodes whose text equals the box text,
                        ' and "/../." steps up to their typeunite parent. XPathLitteral quotes the
                        ' text so that apostrophes cannot break the expression.
                        DOMnl = m_XmlDocCata.SelectNodes("//catalogue/typesunite/typeunite/traduction[.=" & XPathLitteral(sender.Text) & "]/../.")
                        If DOMnl.Count = 1 Then
                            xmlElem = DOMnl.Item(0)
                            NewCode = LectureCData(xmlElem)
                            xmlElem = Nothing
                            If NewCode <> sender.Text Then
                                m_BolModifSystem = True
                                sender.Text = NewCode
                                m_BolModifSystem = False
                            End If
                        End If
                        DOMnl = Nothing
                    End If
                Else
                    If m_BolCompleteCbx Then
                        If Not m_BolSupp And sender.Text.Length > 0 Then
                            m_BolCompleteCbx = False
                            CompleteCbx(sender)
                            m_BolCompleteCbx = True
                        End If
                        If Not m_BolChargeDonnees Then
                            m_BolTombeModif = True
                            Btn_AjtModif.Enabled = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            m_BolCompleteCbx = True
        Finally
            ' The flag is cleared on every exit, including the nested call raised by the
            ' write-back. The outer call clears it again after that call returns.
            m_BolModifSystem = False
        End Try
    End Sub

    ''' <summary>
    ''' XPath 1.0 string literals have no escape character, so the quote type is chosen to suit the
    ''' value. A value with both kinds of quote, such as a'b"c, becomes concat('a', "'", 'b"c').
    ''' </summary>
    Private Function XPathLitteral(ByVal valeur As String) As String
        If valeur.IndexOf("'") = -1 Then
            Return "'" & valeur & "'"
        ElseIf valeur.IndexOf("""") = -1 Then
            Return """" & valeur & """"
        Else
            Return "concat('" & valeur.Replace("'", "', ""'"", '") & "')"
        End If
    End Function

    ''' <summary>
    ''' Errors are returned in Str_Erreur rather than thrown, so the caller must test that string.
    ''' </summary>
    Private Sub mRefreshHeadersList(ByRef Lv As Windows.Forms.ListView, ByRef Str_Erreur As String)
        Dim intBcl As Integer
        Dim Entetes() As String
        Try
            Lv.View = View.Details
            Lv.Columns.Clear()
            Lv.BeginUpdate()
            ' The headers are a leading number column followed by the 13 fields that the
            ' double-click handler loads, in the same order (14 columns in all).
            Entetes = ("Numéro;Numéro tombe;Famille;Nom;Prénom;Nom du conjoint;Date de naissance;" & _
                      "Date de Décès;Age;Année;Département;Commune;Notes individuelles;Notes tombe").Split(";")
            For intBcl = 0 To Entetes.Length - 1
                Lv.Columns.Add(Entetes(intBcl))
            Next
            ' Columns are sized to their header text, not to the cell contents.
            Lv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            Lv.EndUpdate()
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mRefreshHeadersList); Erreur : " + ex.Message
        End Try
    End Sub

    Private Sub Lv_Tombes_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Lv_Tombes.ColumnClick
        Dim msg As String = ""
        Try
            ' Assigning ListViewItemSorter makes the ListView sort at once, using a new comparer
            ' for the clicked column index.
            Lv_Tombes.ListViewItemSorter = New ListViewItemComparer(e.Column)
        Catch ex As Exception
            msg = "Procedure FormReleveImage(Lv_Tombes_ColumnClick); Erreur : " + ex.Message
        Finally
            If msg.Length > 0 Then
                MsgBox(msg, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub Lv_Tombes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lv_Tombes.DoubleClick
        Dim strErreur As String = ""
        Dim bolConfirmChangement As Boolean
        Dim rep As MsgBoxResult
        Dim Ctrl_Tlp As Windows.Forms.Control
        Dim IndexRecord As Integer
        Dim itm As ListViewItem
        Dim XmlElt_Tombe As Xml.XmlElement
        Dim Str_Infos() As String
        Dim Str_Fields() As String
        Dim strValue As String = ""
        '
        Try
            ' Unsaved edits to the current grave must be confirmed before another record replaces
            ' them. If the user answers No, focus returns to the surname box and nothing is
            ' loaded.
            If m_BolTombeModif Then
                rep = MsgBox("Vous avez modifié la tombe courante." & vbNewLine & _
                             "Si vous continuez, vous allez perdre les modifications en cours." & vbNewLine & vbNewLine & _
                             "Voulez-vous continuer ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If rep = MsgBoxResult.Yes Then
                    bolConfirmChangement = True
                Else
                    Cbx_Nom.Focus()
                End If
            Else
                bolConfirmChangement = True
            End If
            '
            If bolConfirmChangement Then
                ' The control-activation and reset steps run in turn, and each later step runs
                ' only if the previous one left no error text.
                Call mCtrlActif(True, strErreur)
                If strErreur.Length = 0 Then
                    Call mInitCtrl(strErreur)
                    If strErreur.Length = 0 Then
                        ' If nothing is selected, Item(0) throws, and the Catch block reports the
                        ' error.
                        itm = Lv_Tombes.SelectedItems.Item(0)
                        ' The item's Tag holds the inx attribute of its tombe element, which is
                        ' used in the XPath lookup below.
                        m_IntInxEditTombe = itm.Tag
                        XmlElt_Tombe = CType(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='" & m_IntInxEditTombe & "']"), Xml.XmlElement)
                        '
                        If Not XmlElt_Tombe Is Nothing Then
                            'Note booléenne Charge Données à TRUE
                            m_BolChargeDonnees = True
                            'Valorisation des Listes de champs fichier et écran
                            Str_Fields = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe".Split(";")
                            ' Str_Fields and Str_Infos are parallel arrays: entry i pairs an XML
                            ' field with the name of its control. They must keep the same length
                            ' and order, and dept must come before commune so the commune list is
                            ' refreshed before its value is set.
                            Str_Infos = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe".Split(";")
                            'Récupération des données du XML vers le Formulaire
                            For IndexRecord = 0 To Str_Fields.Length - 1
                                ' The table layout is found by control name through the nested
                                ' containers.
                                Ctrl_Tlp = Me.SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
                                Call M_XmlDocObvorio.LectureInfo(XmlElt_Tombe, Str_Fields(IndexRecord), strValue)
                                ' The control is first set to a value that always differs from
                                ' strValue: a space when the value is empty, an empty string
                                ' otherwise. This ensures the real assignment changes Text and
                                ' raises TextChanged for every field.
                                If strValue.Length = 0 Then
                                    Ctrl_Tlp.Controls(Str_Infos(IndexRecord)).Text = " "
                                Else
                                    Ctrl_Tlp.Controls(Str_Infos(IndexRecord)).Text = ""
                                End If
                                'Affectation des valeurs dans les champs
                                Ctrl_Tlp.Controls(Str_Infos(IndexRecord)).Focus()
                                ' Completion is suppressed for loaded values, except for the
                                ' department box, where the flag stays set and its handler
                                ' completes the text. m_BolChargeDonnees still keeps that change
                                ' from counting as an edit.
                                If Str_Fields(IndexRecord) <> "dept" Then
                                    m_BolCompleteCbx = False
                                End If
                                Ctrl_Tlp.Controls(Str_Infos(IndexRecord)).Text = strValue
                                If Str_Fields(IndexRecord) <> "dept" Then
                                    m_BolCompleteCbx = True
                                End If
                                'Si l'on traite le département, on met à jour la ComboBox des communes
                                If Str_Fields(IndexRecord) = "dept" Then
                                    ' The commune box is refilled for the loaded department. On
                                    ' error, the index is pushed to the end of the array so that
                                    ' Next ends the loop.
                                    mRefreshDeptCom(Ctrl_Tlp.Controls(Str_Infos(IndexRecord)), Me.Cbx_Com, m_StrIdDept, m_StrDept, strErreur)
                                    If strErreur.Length > 0 Then
                                        IndexRecord = Str_Fields.Length
                                    End If
                                End If
                            Next
                            'Si l'on est OK jusque-là, on peut afficher les boutons de "validation"
                            If strErreur.Length = 0 Then
                                ' The buttons switch to edit mode: Valider commits the loaded
                                ' grave, and Annuler takes the place of the new-grave button.
                                Me.Btn_AjtModif.Text = "Valider"
                                Me.Btn_AjtModif.Visible = True
                                Me.Btd_AnnulerSupp.Visible = True
                                Me.Btd_AnnulerSupp.Text = "Annuler"
                                Me.Btd_AnnulerSupp.Enabled = True
                                Me.Btn_NouvelleTombe.Visible = False
                                Me.SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Edition du relevé de la tombe"
                                ' On place le champ "CBX_Nom" dans le focus
                                Me.Cbx_Nom.Focus()
                                'On réinitialise le mode ajout à FALSE
                                m_BolModeAjout = False
                            End If
                        End If
                        ' After a successful load the record starts out unmodified, and Valider
                        ' stays disabled until a user edit enables it in a TextChanged handler.
                        If strErreur.Length = 0 Then
                            m_BolTombeModif = False
                            Me.Btn_AjtModif.Enabled = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            strErreur = "Procedure FormReleveImage(Lv_Tombes_DoubleClick); Erreur : " + ex.Message
        Finally
            'On réinitialise la note booléenne de Chargement des données, même après une erreur. On n'est plus dans une phase d'initialisation
            m_BolChargeDonnees = False
            ' The flag above is reset before the message box is shown, so loading mode never
            ' outlasts this handler, even after an error.
            If strErreur.Length > 0 Then
                MsgBox(strErreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub Tbx_DateDeces_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_DateDeces.GotFocus
        Dim msg As String = ""
        Try
            ' The value on entry is kept in the same shared m_StrOldValue that the combo boxes use
            ' for Escape.
            m_StrOldValue = sender.Text
        Catch ex As Exception
            msg = "Procedure FormReleveImage(Tbx_DateDeces_GotFocus); Erreur : " + ex.Message
        Finally
            If msg.Length > 0 Then
                MsgBox(msg, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub
End Class
