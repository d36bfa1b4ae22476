' Shows a folder's pictures beside an entry panel for the graves of a survey kept as XML. On the
' picture side, mRefreshListImage lists the picture files. Selecting one loads it into m_Image and
' puts a copy in Pb_Image. The rotate buttons turn that copy a quarter turn, keep
' m_IntRotateFlipImage between 0 and 3 and remap the scroll bars. The bars and rotations then call
' mDeplacePhoto to paint the visible part, and zoom hands m_Image to mAffichePhoto. On the grave
' side, the Ajouter button or Enter in several fields calls mAjoutModifTombe, which appends a new
' tombe element or updates the edited one, then marks the survey changed. m_BolInitForm, set while
' TimerMaximise restores the layout, keeps that restore from being written back to the settings.
Imports System.Xml

Partial Public Class FormReleveImage
    Inherits System.Windows.Forms.Form

#Region "Corps du programme : gestion des images"

    ''' <summary>
    ''' Fills Lv with the folder's JPG, JPEG, BMP and GIF files. Each item shows the bare file name
    ''' and keeps the full path in Tag, which Lv_Image_SelectedIndexChanged reads back to load the
    ''' picture.
    ''' </summary>
    Private Sub mRefreshListImage(ByRef Lv As ListView, ByVal Str_Repertoire As String)
        Dim lvitem As ListViewItem
        Dim str_Fichier As String = ""
        Dim LstFich() As String
        Try
            ' The list is cleared before the folder is read, so a missing or unreadable folder
            ' leaves it empty; that is reported unless no folder is set.
            Lv.Items.Clear()
            LstFich = IO.Directory.GetFiles(Str_Repertoire)
            If LstFich.Length > 0 Then
                For Each str_Fichier In LstFich
                    ' The extension test is made on the upper-cased path, so "Photo.Jpeg" matches
                    ' as well as "PHOTO.JPG". Any other file is skipped.
                    If str_Fichier.ToUpper.EndsWith(".JPG") Or str_Fichier.ToUpper.EndsWith(".JPEG") Or str_Fichier.ToUpper.EndsWith(".BMP") Or str_Fichier.ToUpper.EndsWith(".GIF") Then
                        lvitem = New ListViewItem
                        ' Dir given a full path returns only the file name part, which is what the
                        ' list shows.
                        lvitem.Text = Dir(str_Fichier, FileAttribute.Archive)
                        lvitem.Tag = str_Fichier
                        Lv.Items.Add(lvitem)
                        lvitem = Nothing
                    End If
                Next
                ' Columns are sized to their content whenever the folder holds files, even if none
                ' of them passed the extension test. An empty folder sizes them to the headers
                ' instead.
                Lv_Image.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            Else
                Lv_Image.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            End If
        Catch ex As Exception
            ' An empty folder string makes GetFiles throw, and that case is deliberately silent,
            ' so an unset picture folder gives an empty list with no message.
            If Str_Repertoire.Length > 0 Then MsgBox("Procedure FormReleveImage(mRefreshListImage); Erreur : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    'Apres redimensionnement de l'écran
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved

        Dim str_Erreur As String = ""
        Try
            ' m_BolInitForm is set by TimerMaximise_Tick around its own change of
            ' SplitterDistance, so the restored height is not saved straight back. No save happens
            ' either while the form is closing.
            If Not m_BolInitForm And Not m_BolCloseForm Then
                ' Settings are read back first, into local copies so the survey keeps its own
                ' author, mail and folders, then written again with only the image height
                ' replaced by the new splitter position.
                Dim Str_RepSauvegarde As String = "", Str_RepImage As String = "", Str_Auteur As String = "", Str_MailAuteur As String = ""
                M_XmlParam.ChargeParam(m_StrCheminConfig, Str_RepSauvegarde, Str_RepImage, m_LngHauteurImage, Str_Auteur, Str_MailAuteur)
                m_LngHauteurImage = SplitContainer1.SplitterDistance
                M_XmlParam.SauveParam(m_StrCheminConfig, Str_RepSauvegarde, Str_RepImage, m_LngHauteurImage, Str_Auteur, Str_MailAuteur)
            End If
        Catch ex As Exception
            str_Erreur = "Procedure FormReleveImage(SplitContainer1_SplitterMoved); Erreur : " & ex.Message
        Finally
            ' The message is shown in Finally, once, whatever step failed.
            If str_Erreur.Length > 0 Then MsgBox(str_Erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Lv_Image_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lv_Image.SelectedIndexChanged

        Dim str_Fichier As String = ""
        Dim str_erreur As String = ""

        Try
            ' Zoom, scroll positions and the quarter-turn count restart for each picture. Changing
            ' Nud_Zoom raises Nud_Zoom_ValueChanged at once, while m_Image still holds the
            ' previous picture, so this reset runs before that picture is disposed below.
            Nud_Zoom.Value = 100
            Vsb_1.Value = 0
            Hsb_1.Value = 0
            m_IntRotateFlipImage = 0

            ' Both the shown copy and the kept original are released. m_Image is only disposed
            ' when the box holds a picture, since the two are always set together.
            If Not Pb_Image.Image Is Nothing Then
                Pb_Image.Image.Dispose()
                Pb_Image.Image = Nothing
                m_Image.Dispose()
                m_Image = Nothing
            End If

            If Lv_Image.SelectedItems.Count > 0 Then
                str_Fichier = CType(Lv_Image.SelectedItems(0).Tag, String)
                ' Read into memory, so the file is not kept open while the picture is shown, and
                ' the stream the picture reads from lives as long as it does.
                m_Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(str_Fichier)))
                ' The box gets a clone, because rotations replace and dispose the box's picture
                ' while m_Image stays untouched as the source that zoom works from.
                Pb_Image.Image = m_Image.Clone

                ' Both bars are given a maximum of 100; mDeplacePhoto and mRotationPhoto scale
                ' their Value against this range.
                Hsb_1.Maximum = 100
                Vsb_1.Maximum = 100
                Vsb_1.Visible = True
                Hsb_1.Visible = True
                ' A bar is hidden when the picture already fits the box in that direction.
                ' mDeplacePhoto then uses an offset of 0 for that axis.
                If Pb_Image.Height > Pb_Image.Image.Height Then
                    Vsb_1.Visible = False
                End If
                If Pb_Image.Width > Pb_Image.Image.Width Then
                    Hsb_1.Visible = False
                End If

            End If

        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Lv_Image_SelectedIndexChanged); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Btn_ImageFlipGauche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_ImageFlipGauche.Click

        Dim str_erreur As String = ""

        Try
            ' The count is changed before mRotationPhoto runs, because its Select Case reads the
            ' count after the turn. One step left from 0 wraps to 3.
            m_IntRotateFlipImage -= 1
            If m_IntRotateFlipImage = -1 Then m_IntRotateFlipImage = 3

            ' The count moves even with no picture loaded; selecting a picture resets it to 0.
            If Not m_Image Is Nothing Then
                mRotationPhoto(False, str_erreur)
            End If

        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Btn_ImageFlipGauche_Click); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Btn_ImageFlipDroit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_ImageFlipDroit.Click

        Dim str_erreur As String = ""

        Try
            ' One step right from 3 wraps to 0, so the count always stays between 0 and 3.
            m_IntRotateFlipImage += 1
            If m_IntRotateFlipImage = 4 Then m_IntRotateFlipImage = 0

            If Not m_Image Is Nothing Then
                mRotationPhoto(True, str_erreur)
            End If

        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Btn_ImageFlipDroit_Click); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Vsb_1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Vsb_1.Scroll

        Dim str_erreur As String = ""

        Try
            If Not m_Image Is Nothing Then
                ' Scrolling only repaints; the bar's new Value is read inside mDeplacePhoto, and
                ' its error text comes back through str_erreur.
                mDeplacePhoto(str_erreur)
            End If

        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Vsb_1_Scroll); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub Hsb_1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Hsb_1.Scroll

        Dim str_erreur As String = ""

        Try
            If Not m_Image Is Nothing Then
                mDeplacePhoto(str_erreur)
            End If

        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Hsb_1_Scroll); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

#End Region

#Region "Corps du programme : gestion des tombes"

    Private Sub Btn_AjtModif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_AjtModif.Click

        Dim str_erreur As String = ""

        Try
            mAjoutModifTombe(str_erreur)
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Btn_AjtModif_Click); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Saves the entry fields as a grave. In add mode it appends a new tombe element; otherwise it
    ''' updates the one whose inx is m_IntInxEditTombe. Errors are returned in Str_Erreur for the
    ''' caller to show, and each later step runs only while Str_Erreur is still empty.
    ''' </summary>
    Private Sub mAjoutModifTombe(ByRef Str_Erreur As String)

        Dim Ctrl As Control
        Dim str_Xpath As String = ""
        Dim xmlel_Node As XmlElement
        Dim Int_DernierItem As Integer
        Dim str_DeptAvantAjout As String = ""
        Dim TombeElement As XmlElement
        Dim TombesElement As XmlElement

        Try

            ' Moving focus to the button makes the field being edited lose focus, raising its
            ' Leave and Validating events, before the values are checked and read.
            If Not Btn_AjtModif.Focused Then Btn_AjtModif.Focus()
            ' The field container is found by control names nested three deep. If any of these
            ' names changes, a lookup yields Nothing and the next .Controls call throws, which the
            ' Catch turns into an error message.
            Ctrl = SplitContainer1.Panel2.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
            ' Nothing is saved unless mSaisieValide accepts the entry; it may fill Str_Erreur
            ' itself.
            If mSaisieValide(Str_Erreur) Then
                str_DeptAvantAjout = Cbx_Dept.Text
                If Cbx_Dept.Text.Length > 0 Then
                    ' m_BolCompleteCbx is cleared while code rewrites Cbx_Dept.Text and set back
                    ' afterwards, here and again at the restore below.
                    m_BolCompleteCbx = False
                    ' The department is looked up in the catalogue by m_StrIdDept, and its "num"
                    ' attribute, padded to two digits, replaces the shown text for the save: "1"
                    ' becomes "01", while "75" stays as it is. The text typed by the user is
                    ' restored once the save succeeds.
                    str_Xpath = "//catalogue/depts/dept[@iddept='" & m_StrIdDept & "']"
                    xmlel_Node = CType(m_XmlDocCata.SelectSingleNode(str_Xpath), XmlElement)
                    If Not xmlel_Node Is Nothing Then
                        If xmlel_Node.HasAttribute("num") Then Cbx_Dept.Text = xmlel_Node.GetAttribute("num").PadLeft(2, "0"c)
                        xmlel_Node = Nothing
                    End If
                    m_BolCompleteCbx = True
                End If
                If m_BolModeAjout Then

                    ' The new element is only filled and appended when the document has a
                    ' releve/tombes node. Without that node nothing is added, yet no error is set.
                    TombeElement = M_XmlDocObvorio.InitTombe(m_XmlDocMwg)
                    TombesElement = CType(m_XmlDocMwg.SelectSingleNode("//releve/tombes"), XmlElement)
                    If Not TombesElement Is Nothing Then
                        mMajInfoTombe(m_XmlDocCata, TombeElement, Ctrl, Str_Erreur)
                        If Str_Erreur.Length = 0 Then
                            ' inx takes the child count before the append, so it is 0-based and
                            ' equal to the new grave's position. With 3 graves, the new one gets
                            ' inx 3 and nb becomes 4. Edit mode finds a grave by this inx.
                            TombeElement.SetAttribute("inx", TombesElement.ChildNodes.Count)
                            TombesElement.AppendChild(TombeElement)
                            TombesElement.SetAttribute("nb", TombesElement.ChildNodes.Count)
                            TombesElement = Nothing
                        End If
                    End If
                    If Str_Erreur.Length = 0 Then

                        ' The list is rebuilt from the document, then the last row is scrolled
                        ' into view. With 4 rows the label reads "Liste des tombes (4)" and row 3
                        ' is shown. An empty list skips EnsureVisible.
                        M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)

                        Int_DernierItem = Lv_Tombes.Items.Count - 1
                        Lbl_NbTombes.Text = "Liste des tombes (" & CStr(Int_DernierItem + 1) & ")"
                        If Int_DernierItem > -1 Then Lv_Tombes.EnsureVisible(Int_DernierItem)

                    End If
                Else
                    'ici, en mode modif
                    'on doit enlever le mode MODIF dans la liste
                    Btn_AjtModif.Text = "Ajouter"
                    ' Leaving edit mode puts both buttons back to their add-mode labels and
                    ' disables Supprimer.
                    Btd_AnnulerSupp.Text = "Supprimer"
                    Btd_AnnulerSupp.Enabled = False
                    ' The edited grave is found by its inx attribute, and mMajInfoTombe overwrites
                    ' that element with the field values.
                    TombeElement = CType(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='" & m_IntInxEditTombe & "']"), _
                                                                XmlElement)
                    mMajInfoTombe(m_XmlDocCata, TombeElement, Ctrl, Str_Erreur)
                    If Str_Erreur.Length = 0 Then
                        TombeElement = Nothing

                        M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)
                        ' The inx is used directly as the list row to scroll to.
                        If m_IntInxEditTombe > -1 Then Lv_Tombes.EnsureVisible(m_IntInxEditTombe)
                        ' After a successful update the form returns to add mode, so the next save
                        ' appends again.
                        m_BolTombeModif = False
                        m_BolModeAjout = True
                    End If
                End If
                If Str_Erreur.Length = 0 Then

                    ' The department text is only rewritten if the catalogue lookup above changed
                    ' it.
                    If str_DeptAvantAjout <> Cbx_Dept.Text Then
                        m_BolCompleteCbx = False
                        Cbx_Dept.Text = str_DeptAvantAjout
                        m_BolCompleteCbx = True
                    End If
                    ' The trailing "*" in the title and m_BolChangesReleve both mark the survey as
                    ' having unsaved changes.
                    Text = "Feuille du relevé - " & m_StrTitre & "*"
                    m_BolChangesReleve = True

                    ' mRenseigneCataLocal is passed the field container before mInitCtrl runs,
                    ' while the fields still hold this entry.
                    mRenseigneCataLocal(m_XmlDocCataLocal, Ctrl)
                    mInitCtrl(Str_Erreur)
                    If Str_Erreur.Length = 0 Then
                        m_BolTombeModif = False

                        If m_BolModeAjout Then
                            ' Focus goes back to the name field, ready for the next grave.
                            Cbx_Nom.Focus()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mAjoutModifIndiv); Erreur : " & ex.Message
        End Try

    End Sub
    ''' <summary>
    ''' Runs once: the timer disables itself, maximises the form and applies the saved image height
    ''' to the splitter. m_BolInitForm stays True only during these steps, so
    ''' SplitContainer1_SplitterMoved ignores the change.
    ''' </summary>
    Private Sub TimerMaximise_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerMaximise.Tick
        m_BolInitForm = True
        TimerMaximise.Enabled = False
        Me.WindowState = FormWindowState.Maximized
        SplitContainer1.SplitterDistance = m_LngHauteurImage
        m_BolInitForm = False
    End Sub

    Private Sub Tbx_NumAnnee_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_NumAnnee.GotFocus

        Dim str_erreur As String = ""

        Try
            ' m_StrOldValue is shared by the year, notes and spouse fields and holds the text of
            ' whichever one last got focus. Escape in that field puts this text back.
            m_StrOldValue = sender.Text
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Tbx_NumAnnee_GotFocus); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Tbx_NumAnnee_KeyDown(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tbx_NumAnnee.KeyDown

        Dim str_erreur As String = ""

        Try
            ' m_BolSupp is reset on every key and set only for Delete or Backspace. KeyPress,
            ' which follows KeyDown for the same key, reads it to let that key through the digit
            ' filter.
            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
            ElseIf e.KeyCode = Keys.Return Then
                ' Enter saves the grave straight from this field.
                mAjoutModifTombe(str_erreur)
            End If
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Tbx_NumAnnee_KeyDown); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Tbx_NumAnnee_KeyPress(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tbx_NumAnnee.KeyPress

        Dim str_erreur As String = ""

        Try
            ' Asc(e.KeyChar) is compared with Keys values because Keys.Escape is 27 and Keys.Enter
            ' is 13, the same codes as the Escape and carriage-return characters.
            If Not m_BolSupp And Asc(e.KeyChar) <> Keys.Escape Then
                ' Only digits are accepted, so the Enter character is also kept out once KeyDown
                ' has saved. Escape goes on to restore the old value.
                If Char.IsDigit(e.KeyChar) = False Then e.Handled = True
            Else
                ' Backspace also reaches this branch and is left to the text box, so it still
                ' deletes.
                If Asc(e.KeyChar) = Keys.Escape Then
                    sender.Text = m_StrOldValue
                ElseIf Asc(e.KeyChar) = Keys.Enter Then
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Tbx_NumAnnee_KeyPress); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Tbx_NotesIndiv_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_NotesIndiv.GotFocus

        Dim str_erreur As String = ""

        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Tbx_NotesIndiv_GotFocus); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Tbx_NotesIndiv_KeyDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tbx_NotesIndiv.KeyDown

        Dim str_erreur As String = ""

        Try
            ' Enter saves the grave from the notes field too; unlike the year field, the notes
            ' accept any character.
            If e.KeyCode = Keys.Return Then
                mAjoutModifTombe(str_erreur)
            End If
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Tbx_NotesIndiv_KeyDown); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Tbx_NotesIndiv_KeyPress(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tbx_NotesIndiv.KeyPress
        Dim str_erreur As String = ""

        Try
            If Asc(e.KeyChar) = Keys.Escape Then

                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                ' Marking Enter as handled keeps its character out of the notes once KeyDown has
                ' already saved.
                e.Handled = True
            End If
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Tbx_NotesIndiv_KeyPress); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cbx_NomConjoint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_NomConjoint.GotFocus

        Dim str_erreur As String = ""

        Try
            m_StrOldValue = sender.Text
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Cbx_NomConjoint_GotFocus); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Cbx_NomConjoint_KeyDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_NomConjoint.KeyDown

        Dim str_erreur As String = ""

        Try
            ' Same key handling as the year field: m_BolSupp records Delete or Backspace, and
            ' Enter saves.
            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
            ElseIf e.KeyCode = Keys.Return Then
                mAjoutModifTombe(str_erreur)
            End If
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Cbx_NomConjoint_KeyDown); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub Cbx_NomConjoint_KeyPress(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_NomConjoint.KeyPress
        Dim str_erreur As String = ""

        Try
            ' Escape restores the text the spouse field had on focus; Enter's character is dropped
            ' because KeyDown has already saved.
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
            End If
        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Cbx_NomConjoint_KeyPress); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Turns the shown picture a quarter turn each call, so turns build up on the box's picture
    ''' while m_Image keeps the original. Rotate270FlipNone is the anticlockwise quarter turn. The
    ''' scroll bars are then remapped so the same region stays in view, and the result is repainted.
    ''' </summary>
    Private Sub mRotationPhoto(ByVal Bol_RotationDroite As Boolean, ByRef Str_Erreur As String)

        Dim bm As Bitmap
        Dim valTemp As Integer

        Try
            ' The turn is made on a new Bitmap copied from the box's picture, which is then
            ' swapped in.
            bm = New Bitmap(Pb_Image.Image)

            If Bol_RotationDroite Then
                bm.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Else
                bm.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End If
            ' The picture replaced is released once the box no longer shows it.
            Dim Img_Remplacee As Image = Pb_Image.Image
            Pb_Image.Image = bm
            Img_Remplacee.Dispose()
            Pb_Image.Refresh()

            If Bol_RotationDroite Then
                'dans le sens des aiguilles
                Select Case m_IntRotateFlipImage
                    Case 0
                        'rotation de 90° dans le sens des aiguilles
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = Vsb_1.Maximum - ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = Hsb_1.Maximum - valTemp

                    Case 1
                        'rotation de 180°
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = valTemp

                    Case 2
                        'rotation de 270°
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = Vsb_1.Maximum - ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = Hsb_1.Maximum - valTemp
                    Case 3
                        'image non modifiée
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = valTemp
                End Select
            Else
                'dans le sens contraire des aiguilles
                Select Case m_IntRotateFlipImage
                    Case 0
                        'rotation de 90° dans le sens contraire des aiguilles
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = valTemp
                    Case 1
                        'rotation de 180°
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = Vsb_1.Maximum - ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = Hsb_1.Maximum - valTemp
                    Case 2
                        'rotation de 270°
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = valTemp
                    Case 3
                        'image non modifiée
                        valTemp = ((Hsb_1.Maximum - Hsb_1.Minimum) * Vsb_1.Value) / (Vsb_1.Maximum - Vsb_1.Minimum)
                        Vsb_1.Value = Vsb_1.Maximum - ((Vsb_1.Maximum - Vsb_1.Minimum) * Hsb_1.Value) / (Hsb_1.Maximum - Hsb_1.Minimum)
                        Hsb_1.Value = Hsb_1.Maximum - valTemp
                End Select
            End If
            ' Repaints with the remapped positions; any error from it is left in Str_Erreur.
            mDeplacePhoto(Str_Erreur)

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mRotationPhoto); Erreur : " & ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Paints a box-sized window of the picture, taken at the scroll offsets, straight onto
    ''' Pb_Image through CreateGraphics. This painting is not stored in the box, so the box's next
    ''' own repaint draws its picture normally again.
    ''' </summary>
    Private Sub mDeplacePhoto(ByRef Str_Erreur As String)
        Dim r1 As Rectangle 'partie affichée
        Dim r2 As Rectangle 'Image brute
        Dim x As Integer
        Dim y As Integer
        Dim w As Integer
        Dim h As Integer

        Dim newGraph As Graphics
        Try
            If Not Pb_Image.Image Is Nothing Then

                r1 = New Rectangle(0, 0, Pb_Image.Width, Pb_Image.Height)

                'calcul du deplacement
                If Pb_Image.Image.Width > Pb_Image.Width Then
                    ' Example: H=50, picture 1000 wide, box 600 wide, bar range 100. That gives
                    ' 50*400/91+4, about 223.8, which is stored as 224 in the Integer.
                    x = ((Hsb_1.Value) * (Pb_Image.Image.Width - Pb_Image.Width)) / (Hsb_1.Maximum - Hsb_1.Minimum - 9) + 4
                Else
                    ' When the picture fits the box this axis is not scrolled.
                    x = 0
                End If

                If Pb_Image.Image.Height > Pb_Image.Height Then
                    y = ((Vsb_1.Value) * (Pb_Image.Image.Height - Pb_Image.Height)) / (Vsb_1.Maximum - Vsb_1.Minimum - 9) + 4
                Else
                    y = 0
                End If
                w = Pb_Image.Width
                h = Pb_Image.Height
                ' Source and target rectangles are the same size, so the part is drawn at one
                ' pixel per pixel.
                r2 = New Rectangle(x, y, w, h)

                newGraph = Pb_Image.CreateGraphics
                newGraph.DrawImage(Pb_Image.Image, r1, r2, GraphicsUnit.Pixel)
                ' The Graphics from CreateGraphics is released right after the single draw.
                newGraph.Dispose()
            End If


        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mDeplacePhoto); Erreur : " & ex.Message
        End Try
    End Sub
    Private Sub Nud_Zoom_ValueChanged(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) Handles Nud_Zoom.ValueChanged
        Dim str_erreur As String = ""

        Try
            If Not m_Image Is Nothing Then
                ' Zoom always starts from m_Image, the unrotated original, and passes the previous
                ' zoom, the new value and the quarter-turn count to mAffichePhoto.
                mAffichePhoto(m_Image, m_ZoomCourant, Nud_Zoom.Value, m_IntRotateFlipImage, str_erreur)
            End If


        Catch ex As Exception
            str_erreur = "Procedure FormReleveImage(Nud_Zoom_ValueChanged); Erreur : " & ex.Message
        Finally
            If str_erreur.Length > 0 Then MsgBox(str_erreur, MsgBoxStyle.Critical)
        End Try

    End Sub

#End Region

End Class
