' Handles editing of the tomb fields on the survey form. The date, notes and tomb text boxes mark
' the current tomb as modified and enable Btn_AjtModif, but only while m_BolChargeDonnees is
' False. The two date boxes colour their labels from the result of CoherenceDate, Escape puts back
' the text recorded on focus, and Enter hands the record to mAjoutModifTombe. The add/delete
' button either deletes the selected tomb from m_XmlDocMwg (in add mode) or clears the thirteen
' named fields and switches to add mode. Every event handler collects failures in a local
' Str_Erreur, including messages that helpers write back through their ByRef parameter, and shows
' them in a critical message box from its Finally block.
Partial Public Class FormReleveImage
    Inherits System.Windows.Forms.Form

#Region " Evènements composants "
    ''' <summary>
    ''' Enter in the death-date box submits the tomb through mAjoutModifTombe. It receives
    ''' Str_Erreur so that the Finally block can show any message left there.
    ''' </summary>
    Private Sub Tbx_DateDeces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tbx_DateDeces.KeyDown
        Dim Str_Erreur As String = ""
        Try
            If e.KeyCode = Keys.Enter Then mAjoutModifTombe(Str_Erreur)
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateDeces_KeyDown); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' KeyPress arrives after KeyDown. Asc of the character is compared with Keys values because
    ''' Keys.Escape (27) and Keys.Enter (13) equal the character codes of Esc and carriage return.
    ''' Marking Enter as handled keeps the box from taking the character that KeyDown has already
    ''' acted on.
    ''' </summary>
    Private Sub Tbx_DateDeces_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tbx_DateDeces.KeyPress
        Dim Str_Erreur As String = ""
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                ' Assigning Text raises TextChanged, so restoring the old value still marks the
                ' tomb as modified unless m_BolChargeDonnees is True.
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateDeces_KeyPress); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the date again when the box loses focus, using the TextChanged rule. Empty text
    ''' leaves the label black. Otherwise the label is black only when CoherenceDate returns 1, and
    ''' red for any other value.
    ''' </summary>
    Private Sub Tbx_DateDeces_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_DateDeces.LostFocus
        Dim Int_Val As Integer
        Dim Str_Erreur As String = ""
        Try
            ' sender is typed Object, so Text and length are resolved at run time; a failure there
            ' ends in the Catch block.
            If sender.Text.length = 0 Then
                Lbl_DateDeces.ForeColor = Color.Black
            Else
                Int_Val = CoherenceDate(sender.Text)
                Select Case Int_Val
                    Case 1
                        Lbl_DateDeces.ForeColor = Color.Black
                    Case Else
                        Lbl_DateDeces.ForeColor = Color.Red
                End Select
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateDeces_LostFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every change, so the label colour follows each intermediate text while typing, not
    ''' only the finished date.
    ''' </summary>
    Private Sub Tbx_DateDeces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_DateDeces.TextChanged
        Dim Int_Val As Integer
        Dim Str_Erreur As String
        Dim Str_TextSender As String = ""
        Str_Erreur = ""
        Try
            Str_TextSender = sender.Text
            If Str_TextSender.Length = 0 Then
                Lbl_DateDeces.ForeColor = Color.Black
            Else
                Int_Val = CoherenceDate(Str_TextSender)
                Select Case Int_Val
                    Case 1
                        Lbl_DateDeces.ForeColor = Color.Black
                    Case Else
                        Lbl_DateDeces.ForeColor = Color.Red
                End Select
            End If
            ' While m_BolChargeDonnees is True, loading values into the form does not count as a
            ' user edit. Clearing the field counts as one.
            If m_BolChargeDonnees = False Then
                m_BolTombeModif = True
                Btn_AjtModif.Enabled = True
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateDeces_TextChanged); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the text on entry so that Escape in KeyPress can put it back. m_StrOldValue is shared
    ''' by every box that records into it, so it holds the value of the last such box to gain focus.
    ''' </summary>
    Private Sub Tbx_DateNais_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_DateNais.GotFocus
        Dim Str_Erreur As String = ""
        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateNais_GotFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the birth-date box submits the tomb, the same as in the death-date box.
    ''' </summary>
    Private Sub Tbx_DateNais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tbx_DateNais.KeyDown
        Dim Str_Erreur As String = ""
        Try
            If e.KeyCode = Keys.Enter Then mAjoutModifTombe(Str_Erreur)
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateNais_KeyDown); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Tbx_DateNais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tbx_DateNais.KeyPress
        Dim Str_Erreur As String = ""
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateNais_KeyPress); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Same colour rule as for the death date, applied to Lbl_DateNais when the box is left.
    ''' </summary>
    Private Sub Tbx_DateNais_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_DateNais.LostFocus
        Dim Int_Val As Integer
        Dim Str_Erreur As String = ""
        Try
            If sender.Text.length = 0 Then
                Lbl_DateNais.ForeColor = Color.Black
            Else
                Int_Val = CoherenceDate(sender.Text)
                Select Case Int_Val
                    Case 1
                        Lbl_DateNais.ForeColor = Color.Black
                    Case Else
                        Lbl_DateNais.ForeColor = Color.Red
                End Select
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateNais_LostFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates each change of the birth date and, outside loading, marks the tomb as modified,
    ''' the same as for the death date.
    ''' </summary>
    Private Sub Tbx_DateNais_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_DateNais.TextChanged
        Dim Int_Val As Integer
        Dim Str_Erreur As String
        Dim Str_TextSender As String = ""
        Str_Erreur = ""
        Try
            Str_TextSender = sender.Text
            If Str_TextSender.Length = 0 Then
                Lbl_DateNais.ForeColor = Color.Black
            Else
                Lbl_DateNais.ForeColor = Color.Black
                Int_Val = CoherenceDate(Str_TextSender)
                Select Case Int_Val
                    Case 1
                        Lbl_DateNais.ForeColor = Color.Black
                    Case Else
                        Lbl_DateNais.ForeColor = Color.Red
                End Select
            End If
            If m_BolChargeDonnees = False Then
                m_BolTombeModif = True
                Btn_AjtModif.Enabled = True
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_DateNais_TextChanged); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The tomb notes also record their text on entry, for Escape.
    ''' </summary>
    Private Sub Tbx_NotesTombe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_NotesTombe.GotFocus
        Dim Str_Erreur As String = ""
        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_NotesTombe_GotFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Bound to Tbx_NotesTombe.KeyDown. Enter submits the tomb here as in the date boxes, instead
    ''' of starting a new line.
    ''' </summary>
    Private Sub Tbx_Info_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tbx_NotesTombe.KeyDown
        Dim Str_Erreur As String = ""
        Try
            If e.KeyCode = Keys.Enter Then mAjoutModifTombe(Str_Erreur)
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_Info_KeyDown); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Marking Enter as handled keeps line breaks out of the notes as they are typed. Any CRLF that
    ''' still arrives in the text is turned into "-" by the TextChanged handler.
    ''' </summary>
    Private Sub Tbx_NotesTombe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tbx_NotesTombe.KeyPress
        Dim Str_Erreur As String = ""
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_NotesTombe_KeyPress); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the notes when they lose focus. CRLF becomes "-" and the first character is
    ''' upper-cased; for example "vieille" + CRLF + "stèle" becomes "Vieille-stèle". Substring(1,
    ''' Length - 1) keeps the rest, which is empty for a one-character text.
    ''' </summary>
    Private Sub Tbx_Info_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_NotesTombe.LostFocus
        Dim Str_Chaine As String = ""
        Dim Str_Erreur As String = ""
        Try
            If sender.Text.Length > 0 Then
                Str_Chaine = sender.Text.Replace(vbCrLf, "-")
                Str_Chaine = Char.ToUpper(Str_Chaine(0)) & Str_Chaine.Substring(1, Str_Chaine.Length - 1)
                ' Writing only when the text differs avoids raising TextChanged, which would mark
                ' the tomb as modified even though nothing changed.
                If Str_Chaine <> sender.Text Then sender.Text = Str_Chaine
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_Info_LostFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Replacing the text assigns Text again, which runs this handler once more. The second pass
    ''' finds no CRLF, so the nesting stops after one level.
    ''' </summary>
    Private Sub Tbx_Info_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_NotesTombe.TextChanged
        Dim Str_Erreur As String = ""
        Try
            If sender.Text.Contains(vbCrLf) = True Then sender.Text = sender.Text.Replace(vbCrLf, "-")
            If m_BolChargeDonnees = False Then
                m_BolTombeModif = True
                Btn_AjtModif.Enabled = True
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_Info_TextChanged); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Tbx_Tombe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Tombe.GotFocus
        Dim Str_Erreur As String = ""
        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_Tombe_GotFocus); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' m_BolSupp is cleared on each key-down and set only for Delete or Backspace. Those keys then
    ''' leave before the Enter check, so a deletion key never submits the tomb.
    ''' </summary>
    Private Sub Tbx_Tombe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tbx_Tombe.KeyDown
        Dim Str_Erreur As String = ""
        Try
            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter Then mAjoutModifTombe(Str_Erreur)
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_Tombe_KeyDown); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Tbx_Tombe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tbx_Tombe.KeyPress
        Dim Str_Erreur As String = ""
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_Tombe_KeyPress); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three boxes: Tbx_Tombe, Tbx_NumAnnee and Tbx_NotesIndiv. It does no
    ''' validation and only marks the tomb as modified outside loading.
    ''' </summary>
    Private Sub Tbx_Tombe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Tombe.TextChanged, Tbx_NumAnnee.TextChanged, Tbx_NotesIndiv.TextChanged
        Dim Str_Erreur As String = ""
        Try
            If m_BolChargeDonnees = False Then
                m_BolTombeModif = True
                Btn_AjtModif.Enabled = True
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Tbx_Tombe_TextChanged); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' In add mode this deletes the selected tomb after confirmation. Otherwise it clears the
    ''' fields and switches the form to add mode. That switch happens only if mInitCtrl reported no
    ''' error, so a failed reset leaves the buttons and the mode as they were.
    ''' </summary>
    Private Sub Btd_AnnulerSupp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btd_AnnulerSupp.Click
        Dim Str_Erreur As String = ""
        Try
            If m_BolModeAjout = True Then
                mSuppTombe(Str_Erreur)
            Else
                mInitCtrl(Str_Erreur)
                If Str_Erreur.Length = 0 Then
                    Btn_AjtModif.Text = "Ajouter"
                    Btn_AjtModif.Visible = True
                    Btn_AjtModif.Enabled = True
                    ' Clearing the fields may have raised TextChanged in the edited boxes and set
                    ' m_BolTombeModif, so resetting it here makes the emptied form count as
                    ' unchanged.
                    m_BolTombeModif = False
                    Btd_AnnulerSupp.Text = "Supprimer"
                    Btd_AnnulerSupp.Visible = True
                    Btd_AnnulerSupp.Enabled = False
                    ' The group box is reached by name through Tpl_Releve. If a name is not found,
                    ' the lookup gives Nothing and the assignment throws into the Catch block.
                    Me.SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Nouveau relevé d'un tombe"
                    m_BolModeAjout = True
                    m_BolTombeModif = False
                End If
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(Btd_AnnulerSupp_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then MsgBox(Str_Erreur, MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region "Procédures et Fonctions privées"
    ''' <summary>
    ''' Acts only on Yes; answering No returns with Str_Erreur unchanged. The Tag of the first
    ''' selected item is the index given to SuppTombe. The list is then rebuilt from m_XmlDocMwg and
    ''' the whole survey is marked changed: a star is added to the title and m_BolChangesReleve is
    ''' set. If nothing is selected, SelectedItems(0) throws and the message goes to Str_Erreur.
    ''' </summary>
    Private Sub mSuppTombe(ByRef Str_Erreur As String)
        Try
            If MsgBox("Êtes-vous sûr de vouloir supprimer la tombe en cours ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim Lvi_Item As ListViewItem = Lv_Tombes.SelectedItems(0)
                ' Tag is an Object and is converted to Integer here; a Tag that cannot be
                ' converted throws.
                Dim Int_Index As Integer = Lvi_Item.Tag
                Lvi_Item = Nothing
                SuppTombe(m_XmlDocMwg, Int_Index)
                RefreshList(Lv_Tombes, m_XmlDocMwg)
                Lv_Tombes.Focus()
                Lbl_NbTombes.Text = "Liste des tombes (" & Lv_Tombes.Items.Count & ")"
                Text = "Feuille du relevé - " & m_StrTitre & "*"
                m_BolChangesReleve = True
                ' Reselects near the deleted row. For example, with 5 items, deleting index 4
                ' leaves 4 items; since 4 >= 4, the last item (index 3) is selected. Deleting
                ' index 1 selects the item now at index 1. If the list is now empty, nothing is
                ' selected.
                If Lv_Tombes.Items.Count > 0 Then
                    If Int_Index >= Lv_Tombes.Items.Count Then
                        Lvi_Item = Lv_Tombes.Items(Lv_Tombes.Items.Count - 1)
                        Lvi_Item.Selected = True
                        Lvi_Item.EnsureVisible()
                        Lvi_Item = Nothing
                    Else
                        Lvi_Item = Lv_Tombes.Items(Int_Index)
                        Lvi_Item.Selected = True
                        Lvi_Item.EnsureVisible()
                        Lvi_Item = Nothing
                    End If
                End If
                Exit Sub
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mSuppTombe); Erreur : " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for a new tomb. It sets m_StrIdDept to "0", empties the Text of thirteen
    ''' named controls in Tlp_Individu, and then clears the list of Cbx_Com. An unknown name makes
    ''' Controls return Nothing and the Text assignment throw. The loop then stops with the message
    ''' in Str_Erreur, and the controls before it stay cleared.
    ''' </summary>
    Private Sub mInitCtrl(ByRef Str_Erreur As String)
        Try
            m_StrIdDept = "0"
            Dim Tbl_Str_NomCtrl() As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe".Split(";")
            Dim Ctrl As Control
            For Int_Cpt As Integer = 0 To Tbl_Str_NomCtrl.Length - 1
                Ctrl = SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
                Ctrl.Controls(Tbl_Str_NomCtrl(Int_Cpt)).Text = ""
            Next
            Cbx_Com.Items.Clear()
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mInitCtrl); Erreur : " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the same thirteen controls as mInitCtrl, looked up by name the same way.
    ''' A failure stops the loop, and the controls already handled keep their new state.
    ''' </summary>
    Private Sub mCtrlActif(ByVal Bol_Actif As Boolean, ByRef Str_Erreur As String)
        Try
            Dim Tbl_Str_NomCtrl() As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe".Split(";")
            Dim Ctrl As Control
            For Int_Cpt As Integer = 0 To Tbl_Str_NomCtrl.Length - 1
                Ctrl = SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
                Ctrl.Controls(Tbl_Str_NomCtrl(Int_Cpt)).Enabled = Bol_Actif
            Next
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mCtrlActif); Erreur : " & ex.Message
        End Try
    End Sub
#End Region

End Class
