' Edits the properties of a relevé: author, mail, département, commune and cemetery name, with
' postal code, Insee code and any attached commune looked up in an XML catalogue. The caller sets
' CatalogueXml first, because Dept and the combo handlers all query m_XmlDocCata, then Dept, which
' fills Cbx_Commune for that département, then the other properties. While a setter runs,
' m_BolChargeDonnees is True, so the TextChanged handlers do not count the change as a user edit.
' User edits set m_BolReleveModif and enable Btn_Valider. Every close passes through FormClosing,
' and Valider then tells the caller whether Btn_Valider closed the form.
Imports System.Xml

Public Class FormPropReleve
  ''' <summary>
  ''' Catalogue queried by XPath. Its dept and commune nodes carry a cbx attribute that the code
  ''' treats as the item's index in the matching combo box.
  ''' </summary>
  Dim m_XmlDocCata As XmlDocument
  Dim m_StrMailAuteur As String = ""
  Dim m_StrAuteur As String = ""
  Dim m_StrIdDept As String = ""
  Dim m_StrNumDept As String = ""
  Dim m_IntIdCommune As Integer = -1
  Dim m_StrCommune As String = ""
  ''' <summary>
  ''' Set to True only in Btn_Valider_Click, just before closing, once the checks have passed.
  ''' </summary>
  Dim m_BolValider As Boolean
  Dim m_StrDept As String = ""
  Dim m_StrCodePostal As String = ""
  Dim m_StrCodeInsee As String = ""
  Dim m_StrCodeInseeRattach As String = ""
  Dim m_StrCommuneRattach As String = ""
  Dim m_StrSource As String = ""
  Dim m_StrNomCimetiere As String = ""
  ''' <summary>
  ''' Set by KeyDown when the last key was Back, Shift or Delete, so TextChanged skips
  ''' autocompletion while the user is deleting.
  ''' </summary>
  Dim m_BolSupp As Boolean
  ''' <summary>
  ''' Re-entry guard: a TextChanged raised while CompleteCbx is running does not call CompleteCbx
  ''' again.
  ''' </summary>
  Dim m_BolCompleteCbx As Boolean
  ''' <summary>
  ''' Combo text saved when a combo gets focus, put back on Escape. Cbx_Dept and Cbx_Commune share
  ''' this field, and each GotFocus overwrites it.
  ''' </summary>
  Dim m_StrOldValue As String = ""
  ''' <summary>
  ''' When False, mProprietesInvalides always returns False, so an existing relevé can be closed
  ''' with an empty département or commune.
  ''' </summary>
  Dim m_BolNouveauReleve As Boolean
  ''' <summary>
  ''' Becomes True on the first user edit. It is never reset here, and it decides whether Annuler
  ''' asks for confirmation.
  ''' </summary>
  Dim m_BolReleveModif As Boolean
  ''' <summary>
  ''' True while a property setter fills controls, so the TextChanged handlers skip marking the
  ''' relevé as modified.
  ''' </summary>
  Dim m_BolChargeDonnees As Boolean

  'Variable indiquant que les données de la form ont été validées (et sauvegardées si changement)
  Public ReadOnly Property Valider() As String
    Get
      ' CStr turns the flag into the text "True" or "False", not a Boolean.
      Return CStr(m_BolValider)
    End Get
  End Property

  Public Property NouveauReleve() As Boolean
      Get
        Return m_BolNouveauReleve
      End Get
      Set(ByVal value As Boolean)
        m_BolNouveauReleve = value
      End Set
    End Property

  Public ReadOnly Property QuitterSansSauvegarder() As Boolean
    Get
      ' Same test as FormClosing: True only for a new relevé whose département or commune text is
      ' empty.
      Return mProprietesInvalides()
    End Get
  End Property

  'Titre de la form
  Public Property Titre() As String
    Get
      Return Me.Text
    End Get
    Set(ByVal Value As String)
      Me.Text = "Propriété du relevé - " & Value
    End Set
  End Property

  'Code postal en cours
  Public Property CodePostal() As String
    Get
      Return Me.Tbx_Cp.Text
    End Get
    Set(ByVal Value As String)
      m_StrCodePostal = Value
      Me.Tbx_Cp.Text = Value
    End Set
  End Property

  'Code Insee de la commune en cours 
  Public Property CodeInsee() As String
    Get
      Return Me.Tbx_CodeInsee.Text
    End Get
    Set(ByVal Value As String)
      ' The flag wraps the assignment, so a TextChanged on the box during it does not enable
      ' Btn_Valider.
      m_BolChargeDonnees = True
      m_StrCodeInsee = Value
      Me.Tbx_CodeInsee.Text = Value
      m_BolChargeDonnees = False
    End Set
  End Property

  'Auteur du relevé 
  Public Property Auteur() As String
    Get
      Return Me.Tbx_Auteur.Text
    End Get
    Set(ByVal Value As String)
      m_BolChargeDonnees = True
      m_StrAuteur = Value
      Me.Tbx_Auteur.Text = Value
      m_BolChargeDonnees = False
    End Set
  End Property

  'Mail de l'auteur du relevé
  Public Property MailAuteur() As String
    Get
      Return Me.Tbx_Mail.Text
    End Get
    Set(ByVal Value As String)
      m_BolChargeDonnees = True
      m_StrMailAuteur = Value
      Me.Tbx_Mail.Text = Value
      m_BolChargeDonnees = False
    End Set
  End Property

  'Numéro du département en cours 
  Public Property Dept() As String
    Get
      Return m_StrNumDept
    End Get
    Set(ByVal Value As String)
      Dim IntInxCbx As Integer
      Dim StrIdDept As String = "", NodeSel As XmlElement
      Try
        m_BolChargeDonnees = True
        ' Value is first taken as a département number. If a dept node has num equal to Value,
        ' Value is replaced by the text LectureCData reads from that node before it goes into the
        ' combo.
        NodeSel = CType(m_XmlDocCata.SelectSingleNode("//catalogue/depts/dept[@num='" & Value & "']"), XmlElement)
        If NodeSel IsNot Nothing Then
          Value = LectureCData(NodeSel)
          NodeSel = Nothing
        End If
        Cbx_Dept.Text = Value
        ' FindString is a prefix match that ignores case, so the first item starting with the text
        ' wins. With items "Ain", "Aisne" and text "Ai", index 0 is used.
        IntInxCbx = Cbx_Dept.FindString(Cbx_Dept.Text)
        If IntInxCbx = -1 Then
          m_StrIdDept = "-1"
        Else
          ' Maps the combo index back to its catalogue node through the cbx attribute. This relies
          ' on the catalogue's cbx values matching the item order in Cbx_Dept.
          NodeSel = CType(m_XmlDocCata.SelectSingleNode("//catalogue/depts/dept[@cbx='" & IntInxCbx.ToString & "']"), XmlElement)
          If NodeSel Is Nothing Then
            m_StrIdDept = "-1"
          Else
            StrIdDept = NodeSel.GetAttribute("iddept")
            ' The commune list is refilled only when the département id really changes. Setting
            ' the same département again keeps the communes, and also keeps m_StrNumDept
            ' unchanged.
            If m_StrIdDept <> StrIdDept Then
              RemplitCbx(m_XmlDocCata, Cbx_Commune, "//catalogue/communes/commune", "@iddept='" & StrIdDept & "'")
              m_StrIdDept = StrIdDept
              m_StrNumDept = NodeSel.GetAttribute("num")
            End If
            NodeSel = Nothing
          End If
        End If
        ' "-1" means no département could be matched, so everything that depends on a département
        ' is emptied.
        If m_StrIdDept = "-1" Then
          m_StrNumDept = ""
          Cbx_Commune.Text = ""
          Cbx_Commune.Items.Clear()
          Tbx_Cp.Text = ""
          Tbx_CodeInsee.Text = ""
          m_StrCodeInsee = ""
          m_StrCodePostal = ""
        End If
      Catch ex As Exception
      Finally
        ' Runs even after a swallowed exception, for example when CatalogueXml was never set and
        ' m_XmlDocCata is Nothing, so later edits are still tracked.
        m_BolChargeDonnees = False
      End Try
    End Set
  End Property

  'Nom de la commune en cours 
  Public Property Commune() As String
    Get
      Return Cbx_Commune.Text
    End Get
    Set(ByVal Value As String)
      m_BolChargeDonnees = True
      m_StrCommune = Value
      Me.Cbx_Commune.Text = Value
      m_BolChargeDonnees = False
    End Set
  End Property

  'Nom du cimetière
  Public Property NomCimetiere() As String
    Get
      Return Me.Tbx_Cimetiere.Text
    End Get
    Set(ByVal Value As String)
      m_BolChargeDonnees = True
      m_StrNomCimetiere = Value
      Me.Tbx_Cimetiere.Text = Value
      m_BolChargeDonnees = False
    End Set
  End Property

  'Catalogue chargé dans la form 
  Public Property CatalogueXml() As XmlDocument
    Get
      Return m_XmlDocCata
    End Get
    Set(ByVal Value As XmlDocument)
      ' An exception while filling Cbx_Dept is discarded, and the catalogue reference is kept even
      ' if the combo was left partly filled.
      Try
        m_BolChargeDonnees = True
        m_XmlDocCata = Value
        ' An empty filter lists every dept node.
        RemplitCbx(m_XmlDocCata, Cbx_Dept, "//catalogue/depts/dept", "")
      Catch ex As Exception
      Finally
        m_BolChargeDonnees = False
      End Try
    End Set
  End Property

  Private Sub Btn_Annuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Annuler.Click
    Dim result As MsgBoxResult
    Try
      ' Without user edits the form closes at once. Either way FormClosing still runs and may ask
      ' a second question for an incomplete new relevé.
      If m_BolReleveModif Then
        result = MsgBox("Vous devez modifié les propriétés du relevé." & vbCrLf & vbCrLf & _
                              "Si vous continuez les modifications seront perdues." & vbCrLf & vbCrLf & _
                              "Voulez vous continuer ?", MsgBoxStyle.Question Or _
                                                        MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
          Me.Close()
        End If
      Else
        Me.Close()
      End If
    Catch ex As Exception
    End Try
  End Sub

  'Controles avant de fermé la form 
  Private Sub FormPropReleve_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Dim result As MsgBoxResult
    Try
      ' FormClosing catches every close path, including Annuler and the window's close box.
      ' Btn_Valider only closes after this same test is False, so it is never asked about there.
      If mProprietesInvalides() Then
        result = MsgBox("Vous devez renseigner les informations du relevé." & vbCrLf & vbCrLf & _
                              "Si vous continuez le relevé sera fermé." & vbCrLf & vbCrLf & _
                              "Voulez vous continuer ?", MsgBoxStyle.Question Or _
                                                        MsgBoxStyle.YesNo)
        ' Answering No cancels the close and the form stays open. Answering Yes lets it close with
        ' m_BolValider still False.
        If result = MsgBoxResult.No Then
          e.Cancel = True
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub

  'Quand la form charge
  Private Sub FormPropReleve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    If m_StrDept.Length > 0 Then
      m_BolChargeDonnees = True
      Cbx_Commune.Text = m_StrCommune
      m_StrCommune = Cbx_Commune.Text
      m_BolChargeDonnees = False
    End If
    ' After loading, focus moves to the commune box when a département is already shown.
    If Cbx_Dept.Text.Length > 0 Then
      Cbx_Commune.Focus()
    End If
  End Sub

  Private Sub Cbx_Commune_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Commune.GotFocus
    Try
      ' sender is late-bound Object. Text is read at run time and is restored by KeyPress on
      ' Escape.
      m_StrOldValue = sender.Text
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Commune_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_Commune.KeyDown
    Try
      ' While Back, Shift or Delete is the last key pressed, autocompletion is skipped so deleted
      ' characters are not put back at once.
      If e.KeyValue = Keys.Back Or e.KeyValue = Keys.ShiftKey Or e.KeyValue = Keys.Delete Then
        m_BolSupp = True
      Else
        m_BolSupp = False
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Commune_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_Commune.KeyPress
    Try
      ' Asc of the Escape character is 27, which equals Keys.Escape, so pressing Escape restores
      ' the text saved at GotFocus.
      If Asc(e.KeyChar) = Keys.Escape Then sender.Text = m_StrOldValue
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Commune_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Commune.LostFocus
    Dim IntInxCbx As Integer
    Dim NodeSel As XmlElement, NodeSelRatt As XmlElement
    Try
      ' Red label means the field is empty. TextChanged keeps the same colour rule while typing.
      If sender.Text.Length = 0 Then
        Lbl_Commune.ForeColor = Color.Red
      Else
        Lbl_Commune.ForeColor = Color.Black
      End If
      If Cbx_Commune.Text.Length = 0 Then
        m_IntIdCommune = -1
      Else
        ' Re-assigning the text makes the ComboBox select the item whose text is exactly equal, or
        ' set SelectedIndex to -1. Unlike the département box, only an exact match is accepted
        ' here.
        sender.Text = sender.Text
        IntInxCbx = CInt(sender.SelectedIndex)
        If IntInxCbx = -1 Then
          m_IntIdCommune = -1
        Else
          ' A commune is found by current département id plus combo index. With m_StrIdDept "12"
          ' and index 3, the query is commune[@iddept='12' and @cbx='3'].
          NodeSel = CType(m_XmlDocCata.SelectSingleNode("//catalogue/communes/commune[@iddept='" & m_StrIdDept & "' and @cbx='" & IntInxCbx.ToString & "']"), XmlElement)
          If NodeSel Is Nothing Then
            m_IntIdCommune = -1
          Else
            m_StrCommune = Cbx_Commune.Text
            ' The commune's inx attribute becomes its id. CInt throws on non-numeric text, and the
            ' empty Catch then leaves earlier fields as they were.
            m_IntIdCommune = CInt(NodeSel.GetAttribute("inx"))
            m_StrCodePostal = NodeSel.GetAttribute("cp")
            Tbx_Cp.Text = m_StrCodePostal
            m_StrCodeInsee = NodeSel.GetAttribute("insee")
            Tbx_CodeInsee.Text = m_StrCodeInsee
            m_StrCodeInseeRattach = ""
            m_StrCommuneRattach = ""
            Tbx_ComRattach.Text = ""
            ' Gestion des communes actuelles rattachées
            If NodeSel.HasAttribute("insee_rattachement") Then
              m_StrCodeInseeRattach = NodeSel.GetAttribute("insee_rattachement")
              If m_StrCodeInseeRattach.Length > 0 Then
                ' If no commune has that Insee code, m_StrCodeInseeRattach keeps the code while
                ' the display box stays empty.
                NodeSelRatt = CType(m_XmlDocCata.SelectSingleNode("//catalogue/communes/commune[@insee='" & m_StrCodeInseeRattach & "']"), XmlElement)
                If NodeSelRatt IsNot Nothing Then
                  m_StrCommuneRattach = LectureCData(NodeSelRatt)
                  'Gestion de l'affichage de la commune actuelle
                  Tbx_ComRattach.Text = m_StrCommuneRattach & " (" & m_StrCodeInseeRattach & ")"
                End If
                NodeSelRatt = Nothing
              End If
              NodeSel = Nothing
            End If
          End If
        End If
      End If
      ' When no valid commune was matched, the postal code, Insee code and attached-commune data
      ' are all emptied, so stale values from an earlier choice are not kept.
      If m_IntIdCommune = -1 Then
        m_StrCodePostal = ""
        Tbx_Cp.Text = ""
        m_StrCodeInsee = ""
        Tbx_CodeInsee.Text = ""
        m_StrCodeInseeRattach = ""
        Tbx_ComRattach.Text = ""
        m_StrCommuneRattach = ""
        Tbx_ComRattach.Text = ""
      End If
      Exit Sub
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Commune_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Commune.TextChanged
    Try
      If sender.Text.Length = 0 Then
        Lbl_Commune.ForeColor = Color.Red
      Else
        Lbl_Commune.ForeColor = Color.Black
      End If
      ' Autocompletion runs only when the last key was not a deletion and no completion is already
      ' running.
      If m_BolSupp = False And m_BolCompleteCbx = False Then
        m_BolCompleteCbx = True
        CompleteCbx(sender)
        m_BolCompleteCbx = False
      End If
      ' Programmatic changes made inside setters do not count as edits. Any user change, including
      ' one made by autocompletion, enables Btn_Valider.
      If m_BolChargeDonnees = False Then
        m_BolReleveModif = True
        Btn_Valider.Enabled = True
      End If
      Exit Sub
    Catch ex As Exception
      ' Resets the guard on failure, so a thrown CompleteCbx does not block autocompletion from
      ' then on.
      m_BolCompleteCbx = False
    End Try

  End Sub

  Private Sub Cbx_Dept_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Dept.GotFocus
    Try
      m_StrOldValue = sender.Text
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Dept_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_Dept.KeyDown
    Try
      ' Same rule as Cbx_Commune_KeyDown. Both combos share m_BolSupp, so the last key in either
      ' one decides.
      If e.KeyValue = Keys.Back Or e.KeyValue = Keys.ShiftKey Or e.KeyValue = Keys.Delete Then
        m_BolSupp = True
      Else
        m_BolSupp = False
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Dept_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cbx_Dept.KeyPress
    Try
      If Asc(e.KeyChar) = Keys.Escape Then sender.Text = m_StrOldValue
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Dept_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Dept.LostFocus
    Dim IntInxCbx As Integer
    Dim StrIdDept As String = "", NodeSel As XmlElement
    Try
      If sender.Text.Length = 0 Then
        Lbl_Dept.ForeColor = Color.Red
      Else
        Lbl_Dept.ForeColor = Color.Black
      End If
      If sender.Text.Length = 0 Then
        m_StrIdDept = "-1"
      Else
        sender.Text = sender.Text
        ' Unlike the commune box, a prefix of an item's text is enough to pick a département.
        IntInxCbx = sender.FindString(sender.Text)

        If IntInxCbx = -1 Then
          m_StrIdDept = "-1"
        Else
          NodeSel = CType(m_XmlDocCata.SelectSingleNode("//catalogue/depts/dept[@cbx='" & IntInxCbx.ToString & "']"), XmlElement)
          If NodeSel Is Nothing Then
            m_StrIdDept = "-1"
          Else
            StrIdDept = NodeSel.GetAttribute("iddept")
            ' On a real département change, the commune list is refilled and the codes are
            ' cleared. The commune text is not cleared here, because a RemplitCbx call is assumed
            ' to take care of the list.
            If m_StrIdDept <> StrIdDept Then
              RemplitCbx(m_XmlDocCata, Cbx_Commune, "//catalogue/communes/commune", "@iddept='" & StrIdDept & "'")
              Tbx_CodeInsee.Text = ""
              Tbx_Cp.Text = ""
              m_StrCodeInsee = ""
              m_StrCodePostal = ""
              m_StrIdDept = StrIdDept
              m_StrNumDept = NodeSel.GetAttribute("num")
            End If
            NodeSel = Nothing
          End If
        End If
      End If
      'Gestion de l'affichage si un département à été choisi
      If m_StrIdDept = "-1" Then
        ' No département matched, so the commune box loses its text and all its items, and the
        ' codes are emptied.
        m_StrNumDept = ""
        Cbx_Commune.Text = ""
        Cbx_Commune.Items.Clear()
        Tbx_Cp.Text = ""
        Tbx_CodeInsee.Text = ""
        m_StrCodeInsee = ""
        m_StrCodePostal = ""
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Tbx_Mail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Mail.TextChanged
    Try
      If sender.Text.Length = 0 Then
        Lbl_Mail.ForeColor = Color.Red
      Else
        Lbl_Mail.ForeColor = Color.Black
      End If
      If m_BolChargeDonnees = False Then
        m_BolReleveModif = True
        Btn_Valider.Enabled = True
      End If
      Exit Sub
    Catch ex As Exception
    End Try

  End Sub

  Private Sub Tbx_Mail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_Mail.Validating
    Try
      ' A semicolon blocks leaving the field: e.Cancel keeps focus here until it is removed.
      ' Author, cemetery, département and commune use the same rule.
      If sender.Text.ToString.IndexOf(";") > -1 Then
        MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
        e.Cancel = True
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Tbx_Auteur_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Auteur.TextChanged
    Try
      If sender.Text.Length = 0 Then
        Lbl_Auteur.ForeColor = Color.Red
      Else
        Lbl_Auteur.ForeColor = Color.Black
      End If
      If m_BolChargeDonnees = False Then
        m_BolReleveModif = True
        Btn_Valider.Enabled = True
      End If
    Catch ex As Exception
    End Try

  End Sub

  Private Sub Tbx_Auteur_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_Auteur.Validating
    Try
      If sender.Text.ToString.IndexOf(";") > -1 Then
        MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
        e.Cancel = True
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Dept_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbx_Dept.TextChanged
    Try
      If sender.Text.Length = 0 Then
        Lbl_Dept.ForeColor = Color.Red
      Else
        Lbl_Dept.ForeColor = Color.Black
      End If
      If m_BolSupp = False And m_BolCompleteCbx = False Then
        m_BolCompleteCbx = True
        CompleteCbx(sender)
        m_BolCompleteCbx = False
      End If
      If m_BolChargeDonnees = False Then
        m_BolReleveModif = True
        Btn_Valider.Enabled = True
      End If
      Exit Sub
    Catch ex As Exception
      m_BolCompleteCbx = False
    End Try
  End Sub

  Private Sub Btn_Valider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Valider.Click
    Try
      ' Author and mail are required for any relevé. The département and commune check below only
      ' applies to a new relevé.
      If Tbx_Mail.Text.Length = 0 Or Tbx_Auteur.Text.Length = 0 Then
        MsgBox("Vous devez renseigner votre nom et votre adresse mail.", MsgBoxStyle.Exclamation)
      ElseIf mProprietesInvalides() Then
        MsgBox("Vous devez renseigner les informations.", MsgBoxStyle.Exclamation)
      Else
        ' Set before Close, so FormClosing sees valid data and the caller reads "True" from
        ' Valider.
        m_BolValider = True
        Me.Close()
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Commune_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Commune.Validating
    Try
      If sender.Text.ToString.IndexOf(";") > -1 Then
        MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
        e.Cancel = True
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Tbx_Cimetiere_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Cimetiere.TextChanged
    Try
      If m_BolChargeDonnees = False Then
        m_BolReleveModif = True
        Btn_Valider.Enabled = True
      End If
    Catch ex As Exception
    End Try

  End Sub

  Private Sub Tbx_Cimetiere_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Cimetiere.Validated
    Try
      ' Runs only after Validating did not cancel, so the stored name never contains a semicolon.
      ' NomCimetiere's getter still reads the box itself.
      m_StrNomCimetiere = Tbx_Cimetiere.Text
    Catch ex As Exception

    End Try

  End Sub

  Private Sub Tbx_Cimetiere_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_Cimetiere.Validating
    Try
      If sender.Text.ToString.IndexOf(";") > -1 Then
        MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
        e.Cancel = True
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Cbx_Dept_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Dept.Validating
    Try
      If sender.Text.ToString.IndexOf(";") > -1 Then
        MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
        e.Cancel = True
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Function mProprietesInvalides() As Boolean
    Dim bolReturn As Boolean
    Try
      ' Example: for a new relevé with département "Ain" and an empty commune, the result is True.
      ' For an existing relevé the result is always False. On an exception, the Finally returns
      ' the default False.
      bolReturn = m_BolNouveauReleve And (Cbx_Dept.Text.Length = 0 Or Cbx_Commune.Text.Length = 0)
    Catch ex As Exception
    Finally
      mProprietesInvalides = bolReturn
    End Try
  End Function

End Class
