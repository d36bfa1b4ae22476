' Holds one cemetery survey as an XML document of tombes and lets the user list, view, add, edit
' and delete tombe entries through a form of thirteen fields kept in step with that document. The
' survey comes from DocMwgXml, LoadCgwx or LoadCgw; if none was set when the form loads, Load
' creates an empty one and derives a local catalogue of names from it. Selecting a list row shows
' a tombe read-only, double-clicking loads it for editing, and Btn_AjtModif writes the form back
' through mMajInfoIndividu before refreshing the list. Shared flags coordinate the handlers:
' m_BolChargeDonnees silences change tracking while code fills controls, m_BolTombeModif marks
' unsaved form edits, and m_BolChangesReleve marks unsaved document changes that Save clears and
' FormClosing checks.
Option Explicit On


Public Class FormReleve
    ''' <summary>
    ''' The survey being edited; list refreshes, tombe lookups by inx and saving all work on this
    ''' document, and it is Nothing after a failed load.
    ''' </summary>
    Private m_XmlDocMwg As System.Xml.XmlDocument
    ''' <summary>
    ''' Reference catalogue set through CatalogueXml; it fills the family, spouse-name and
    ''' department combos, supplies the communes loaded per department, and gives translated values
    ''' in mMajInfoIndividu.
    ''' </summary>
    Private m_XmlDocCata As System.Xml.XmlDocument
    ''' <summary>
    ''' Read from the version attribute of the catalogue root and handed to ConvertCgwx2FileCgw when
    ''' saving as Cgw or Csv; it stays empty when that attribute is absent.
    ''' </summary>
    Private m_StrVersionCata As String = ""
    ''' <summary>
    ''' Local catalogue of names built from the survey by mInitCataLocal and grown by
    ''' mRenseigneCataLocal; it fills Cbx_Nom and Cbx_Prenoms.
    ''' </summary>
    Private m_XmlDocCataLocal As System.Xml.XmlDocument
    ''' <summary>
    ''' Compared in Save with Cst_TypeCgw and Cst_TypeCsv to choose the output format; FormClosing
    ''' sets it from the save dialog's filter index.
    ''' </summary>
    Private m_TypeReleve As Integer
    Private m_OrdreDeTri As SortOrder
    Private m_StrCheminConfig As String = ""
    Private m_StrRepSauvegarde As String = ""
    Private m_StrRepImage As String = ""
    Private m_LngHauteurImage As Long
    Private m_StrAuteur As String = ""
    Private m_StrMailAuteur As String = ""
    ''' <summary>
    ''' Recomputed on each CheminConfig assignment: False when the author or author mail read from
    ''' the configuration is empty.
    ''' </summary>
    Private m_BolParamRenseigne As Boolean = True
    ''' <summary>
    ''' Receives the conflit info of the tombe whose inx is 0 after each load.
    ''' </summary>
    Private m_StrConflit As String = ""
    Private m_StrFichier As String = ""
    ''' <summary>
    ''' True while the entry area adds a new tombe or shows one read-only; False while a loaded
    ''' tombe is being edited, which makes Btn_AjtModif update that tombe and Btd_AnnulerSupp cancel
    ''' instead of delete.
    ''' </summary>
    Private m_BolModeAjout As Boolean = True
    ''' <summary>
    ''' Set by the text-change handlers when the user edits the entry form, so leaving or
    ''' double-clicking the list can warn before edits are lost; reset whenever the form is cleared
    ''' or reloaded.
    ''' </summary>
    Private m_BolTombeModif As Boolean = False
    ''' <summary>
    ''' Shown in the window caption; Fichier and Save replace it with the file path.
    ''' </summary>
    Private m_StrTitre As String = "Sans Titre"
    ''' <summary>
    ''' Starts True so a brand-new survey asks to be saved on close; each load and each successful
    ''' Save sets it False, and each added, edited or deleted tombe or header change sets it True.
    ''' </summary>
    Private m_BolChangesReleve As Boolean = True
    ''' <summary>
    ''' While True, text-change handlers do not count the change as a user edit; it is set around
    ''' code that fills the controls from the document.
    ''' </summary>
    Private m_BolChargeDonnees As Boolean = False
    ''' <summary>
    ''' The inx attribute of the tombe currently shown or edited, taken from the list item's Tag.
    ''' </summary>
    Private m_IntInxEditTombe As Integer
    ''' <summary>
    ''' Set by Lv_Tombes.Enter when the user refuses to drop unsaved edits; while True, selection
    ''' changes in the list do not load a tombe. It is only reset on the next Enter.
    ''' </summary>
    Private m_BolAnnuleLv As Boolean = False
    ''' <summary>
    ''' iddept of the department whose communes fill Cbx_Com, or -1 when none; comparing against it
    ''' avoids reloading the communes when the same department is left again.
    ''' </summary>
    Private m_IntIdDeptNais As Integer
    Private m_IntIdDeptDeces As Integer
    Private m_StrDept As String = ""
    Private m_StrDeptReleve As String = ""
    Private m_StrCommuneReleve As String = ""
    ''' <summary>
    ''' Set by the combos' KeyDown handlers for deletion keys; while True, TextChanged skips
    ''' auto-completion.
    ''' </summary>
    Private m_BolSupp As Boolean
    ''' <summary>
    ''' Re-entrancy guard: CompleteCbx changes the combo text, which raises TextChanged again, and
    ''' this flag makes that nested call do nothing.
    ''' </summary>
    Private m_BolCompleteCbx As Boolean
    ''' <summary>
    ''' Text a combo had when it got focus, restored on Escape; one field serves all combos because
    ''' only one of them holds focus at a time.
    ''' </summary>
    Private m_StrOldValue As String
    ''' <summary>
    ''' Set when the properties dialog asks to quit without saving, so FormClosing closes without
    ''' asking.
    ''' </summary>
    Private m_BolQuitterSansSauvegarder As Boolean

    Public Property TypeReleve As Integer
        Get
            Return m_TypeReleve
        End Get
        Set(value As Integer)
            m_TypeReleve = value
        End Set
    End Property
    Readonly Property NomFichierParDefaut As String
        Get
            ' Builds a two-character department prefix before the commune: department "5" pads to
            ' "05", giving "05 - " followed by the commune, while "971" keeps only its last two
            ' characters, "71". Both values come from the properties dialog in ShowPropReleve.
            Dim Str_Dept As String = m_StrDeptReleve.PadLeft(2, "0"c)
            NomFichierParDefaut = Str_Dept.Substring(Str_Dept.Length - 2) & " - " & m_StrCommuneReleve
        End Get
    End Property
    Readonly Property RepSauvegarde As String
        Get
            Return m_StrRepSauvegarde
        End Get
    End Property
    Public Property CheminConfig As String
        Get
            Return m_StrCheminConfig
        End Get
        Set(ByVal value As String)
            m_StrCheminConfig = value
            ' Loads the parameter values into the five fields after the path; Save passes the same
            ' fields in the same order to SauveParam, so both calls must keep this argument order.
            M_XmlParam.ChargeParam(m_StrCheminConfig, m_StrRepSauvegarde, m_StrRepImage, m_LngHauteurImage, m_StrAuteur, m_StrMailAuteur)
            ' Or evaluates both lengths; an empty author or an empty author mail on its own marks
            ' the parameters as not filled in.
            If m_StrAuteur.Length = 0 Or m_StrMailAuteur.Length = 0 Then
                m_BolParamRenseigne = False
            Else
                m_BolParamRenseigne = True
            End If
        End Set
    End Property
    Public Property Fichier As String
        Get
            Return m_StrFichier
        End Get
        Set(ByVal value As String)
            m_StrFichier = value
            ' Assigning a file also makes it the title, so the caption shows the full path.
            m_StrTitre = m_StrFichier
            Me.Text = "Feuille de relevé - " & m_StrTitre
        End Set
    End Property
    Public Property Titre As String
        Get
            Return m_StrTitre
        End Get
        Set(ByVal value As String)
            Try
                m_StrTitre = value
                Me.Text = "Feuille de relevé - " & m_StrTitre
            Catch ex As Exception

            End Try
        End Set
    End Property
    Public Property CatalogueXml As Xml.XmlDocument
        Get
            Return m_XmlDocCata
        End Get
        Set(ByVal value As Xml.XmlDocument)
            Dim Xel_racine As Xml.XmlElement
            Try
                ' The combos are filled at once, so the form's controls must already exist when
                ' this is assigned.
                m_XmlDocCata = value
                M_Divers.RemplitCbx(m_XmlDocCata, Cbx_Famille, "//catalogue/grades/grade", "")
                M_Divers.RemplitCbx(m_XmlDocCata, Cbx_NomConjoint, "//catalogue/typesunite/typeunite", "")
                M_Divers.RemplitCbx(m_XmlDocCata, Cbx_Dept, "//catalogue/depts/dept", "")

                '------------------------------------------------------------------------------------------------
                'Gére la version du catalogue
                '------------------------------------------------------------------------------------------------
                Xel_racine = DirectCast(m_XmlDocCata.SelectSingleNode("catalogue"), Xml.XmlElement)
                If Not Xel_racine Is Nothing Then
                    If Xel_racine.HasAttribute("version") = True Then
                        m_StrVersionCata = Xel_racine.GetAttribute("version")
                        Xel_racine = Nothing
                    End If
                End If
            Catch ex As System.Exception

            End Try
        End Set
    End Property
    Public Property DocMwgXml As Xml.XmlDocument
        Get
            Return m_XmlDocMwg
        End Get
        Set(ByVal value As Xml.XmlDocument)
            Try
                ' A document assigned here before the form loads makes FormReleve_Load keep it and
                ' only build the local catalogue from it.
                m_XmlDocMwg = value
            Catch ex As System.Exception
                m_XmlDocMwg = Nothing
            End Try
        End Set
    End Property
    Public Sub LoadCgwx(ByVal Str_Fichier As String)
        Dim Xel_Releve As Xml.XmlElement
        Try
            ' Starts from a fresh document, so a missing file leaves an empty document rather than
            ' the previous survey.
            m_XmlDocMwg = New Xml.XmlDocument
            ' Without a resolver, Load does not fetch external DTDs or entities referenced by the
            ' file.
            m_XmlDocMwg.XmlResolver = Nothing
            ' Dir returns an empty string when no matching file exists, which skips both the load
            ' and the list refresh.
            If Dir(Str_Fichier, FileAttribute.Archive).Length > 0 Then
                m_XmlDocMwg.Load(Str_Fichier)
                M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)
                Lbl_NbTombes.Text = "Liste des tombes (" & Lv_Tombes.Items.Count & ")"
            End If
            ' A freshly loaded survey counts as unchanged; the type set here decides which branch
            ' Save takes for this survey.
            m_BolChangesReleve = False
            m_TypeReleve = 2

            '------------------------------------------------------------------------------------------------
            'Dans le cas où il y a eu une conversion cgw -> cgwx, 
            'un message peut découler de ce changement de format
            '------------------------------------------------------------------------------------------------
            Xel_Releve = DirectCast(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='0']"), Xml.XmlElement)
            If Not Xel_Releve Is Nothing Then
                M_XmlDocObvorio.LectureInfo(Xel_Releve, "conflit", m_StrConflit)
                Xel_Releve = Nothing
            End If
        Catch ex As System.Exception
            ' Any exception, including one from a malformed file, leaves m_XmlDocMwg as Nothing.
            m_XmlDocMwg = Nothing
        End Try
    End Sub
    Public Function LoadCgw(ByVal Str_Fichier As String) As Boolean
        Dim Xel_Releve As Xml.XmlElement
        Try
            ' Cleared first, so when the file does not exist the document stays Nothing, the
            ' SelectSingleNode below throws, the catch keeps it Nothing and the function returns
            ' its default False.
            m_XmlDocMwg = Nothing
            If Dir(Str_Fichier, FileAttribute.Archive).Length > 0 Then
                ' The conversion's result becomes the return value, and the converted document is
                ' then used through m_XmlDocMwg for the list refresh.
                LoadCgw = M_Convert.ConvertFileCgw2Cgwx(Str_Fichier, m_XmlDocMwg)
                M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)
                Lbl_NbTombes.Text = "Liste des tombes (" & Lv_Tombes.Items.Count & ")"
            End If
            m_BolChangesReleve = False
            ' A converted file keeps the Cgw type, so Save converts it back through
            ' ConvertCgwx2FileCgw.
            m_TypeReleve = M_DeclareConst.Cst_TypeCgw

            '------------------------------------------------------------------------------------------------
            'Dans le cas où il y a eu une conversion cgw -> cgwx, 
            'un message peut découler de ce changement de format
            '------------------------------------------------------------------------------------------------
            Xel_Releve = DirectCast(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='0']"), Xml.XmlElement)
            If Not Xel_Releve Is Nothing Then
                M_XmlDocObvorio.LectureInfo(Xel_Releve, "conflit", m_StrConflit)
                Xel_Releve = Nothing
            End If
        Catch ex As System.Exception
            m_XmlDocMwg = Nothing
        End Try
    End Function
    Sub Report()
        Try

        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub mInitXml()
        ' The survey document must exist before mInitCataLocal, which builds the local catalogue
        ' from it.
        m_XmlDocMwg = New Xml.XmlDocument
        M_XmlDocObvorio.IniObvorioX(m_XmlDocMwg)
        m_XmlDocCataLocal = New Xml.XmlDocument
        mInitCataLocal()
    End Sub
    Sub Save()
        Try
            ' The Cgw and Csv types are both written by ConvertCgwx2FileCgw together with the
            ' catalogue version. Any other type value is saved as the XML document unchanged. The
            ' survey goes to a new file first, so a failed write leaves the existing file as it was.
            Dim Str_FichierNeuf As String = m_StrFichier & ".tmp"
            If m_TypeReleve = M_DeclareConst.Cst_TypeCgw Then
                M_Convert.ConvertCgwx2FileCgw(Str_FichierNeuf, m_XmlDocMwg, m_StrVersionCata)
            ElseIf m_TypeReleve = M_DeclareConst.Cst_TypeCsv Then
                M_Convert.ConvertCgwx2FileCgw(Str_FichierNeuf, m_XmlDocMwg, m_StrVersionCata)
            Else
                m_XmlDocMwg.Save(Str_FichierNeuf)
            End If
            ' The existing file is then deleted permanently, without going to the recycle bin, and
            ' replaced by the new one.
            If Dir(m_StrFichier, FileAttribute.Archive).Length > 0 Then
                My.Computer.FileSystem.DeleteFile(m_StrFichier, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            End If
            ' The temporary file takes the original name only after the old file is gone;
            ' IO.File.Move throws when the destination still exists.
            IO.File.Move(Str_FichierNeuf, m_StrFichier)

            ' Title and caption follow the saved path, and the unsaved marker "*" disappears.
            m_StrTitre = m_StrFichier
            Me.Text = "Feuille de relevé - " & m_StrTitre
            m_BolChangesReleve = False
            ' The first save sets the default save folder to the file's folder, so
            ' D:\Releves\x.cgw gives D:\Releves, and writes it to the configuration. A path
            ' without a backslash makes LastIndexOf return -1 and Substring throw, which shows the
            ' error box although the file is already written and the change flag already cleared.
            If m_StrRepSauvegarde.Length = 0 Then
                m_StrRepSauvegarde = m_StrFichier.Substring(0, m_StrFichier.LastIndexOf("\"))
                M_XmlParam.SauveParam(m_StrCheminConfig, m_StrRepSauvegarde, m_StrRepImage, m_LngHauteurImage, m_StrAuteur, m_StrMailAuteur)
            End If
        Catch ex As System.Exception
            ' A failed write leaves m_BolChangesReleve set, so FormClosing keeps the form open.
            MsgBox("Procedure FormReleve(Save); Erreur : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Sub FermerReleve()
        Try
            ' Close raises FormClosing, which can still cancel the close after asking to save.
            Me.Close()
        Catch ex As System.Exception

        End Try
    End Sub
    Sub ShowPropReleve()
        Dim F_Prop As New FormPropReleve
        Dim Str_NouveauFichier As String = ""
        Try
            F_Prop.CatalogueXml = m_XmlDocCata
            ' The dialog receives the current header values, read from the survey's entete info
            ' elements.
            F_Prop.Dept = Me.mLectureEntete(m_XmlDocMwg, "dept")
            F_Prop.Commune = Me.mLectureEntete(m_XmlDocMwg, "commune")
            F_Prop.CodePostal = Me.mLectureEntete(m_XmlDocMwg, "cp")
            F_Prop.CodeInsee = Me.mLectureEntete(m_XmlDocMwg, "insee")
            F_Prop.NomCimetiere = Me.mLectureEntete(m_XmlDocMwg, "cimetiere")
            ' A survey with no file name yet is presented to the dialog as new.
            If m_StrFichier.Length = 0 Then
                F_Prop.NouveauReleve = True
            Else
                F_Prop.NouveauReleve = False
            End If
            F_Prop.Titre = Me.Text
            F_Prop.ShowDialog()
            If F_Prop.Valider Then
                mMajEntete(m_XmlDocMwg, "dept", F_Prop.Dept)
                mMajEntete(m_XmlDocMwg, "commune", F_Prop.Commune)
                mMajEntete(m_XmlDocMwg, "cp", F_Prop.CodePostal)
                mMajEntete(m_XmlDocMwg, "insee", F_Prop.CodeInsee)
                mMajEntete(m_XmlDocMwg, "cimetiere", F_Prop.NomCimetiere)
                ' The caption is rebuilt from m_StrTitre rather than from Me.Text, so repeated
                ' validations still show a single "*".
                Me.Text = "Feuille de relevé - " & m_StrTitre & "*"
                ' These two values feed NomFichierParDefaut.
                m_StrDeptReleve = F_Prop.Dept
                m_StrCommuneReleve = F_Prop.Commune
                m_BolChangesReleve = True
            Else
                ' Quitting from the dialog sets the flag first, so the Close below skips the save
                ' prompt in FormClosing.
                If F_Prop.QuitterSansSauvegarder = True Then
                    m_BolQuitterSansSauvegarder = True
                    Me.Close()
                End If
            End If
        Catch ex As Exception

        Finally
            ' Disposed in Finally because a form shown with ShowDialog is not disposed when it
            ' closes.
            F_Prop.Dispose()
        End Try

    End Sub
    Private Function mLectureEntete(ByRef XmlDoc As Xml.XmlDocument, ByVal Str_Filtre As String) As String
        Dim Xel_Releve As Xml.XmlElement
        ' Starts as an empty string, which is what is returned when no info element has that
        ' libelle or any error occurs.
        mLectureEntete = ""
        Try
            ' Takes the first info element whose libelle attribute equals the filter, anywhere
            ' under releve/entete.
            Xel_Releve = DirectCast(XmlDoc.SelectSingleNode("//releve/entete/info[@libelle='" & Str_Filtre & "']"), Xml.XmlElement)
            If Not Xel_Releve Is Nothing Then
                mLectureEntete = M_Divers.LectureCData(Xel_Releve)
                Xel_Releve = Nothing
            End If
        Catch ex As System.Exception

        End Try
    End Function
    Private Sub mMajEntete(ByRef XmlDoc As Xml.XmlDocument, ByVal Str_Filtre As String, ByVal Str_Valeur As String)
        Try
            ' Errors are swallowed, so a failure here is not reported to ShowPropReleve.
            M_XmlDocObvorio.MajElementEntete(XmlDoc, Str_Filtre, Str_Valeur)
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub FormReleve_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim Tms_DropMenu As ToolStripMenuItem
        Dim Tms_Element As ToolStripItem
        Dim Ts_ToolBar As ToolStrip
        Dim Tsb_Btn As ToolStripButton

        Try
            ' Enables the survey commands of the MDI parent's File menu and toolbar while this
            ' form is active; items are found by name, and a missing item or a form without an MDI
            ' parent stops the remaining steps silently.
            Tms_DropMenu = DirectCast(Me.MdiParent.MainMenuStrip.Items("FileMenu"), ToolStripMenuItem)
            Tms_Element = Tms_DropMenu.DropDown.Items("TSMI_PropReleve")
            Tms_Element.Enabled = True
            Tms_Element = Tms_DropMenu.DropDown.Items("TSMI_FermerReleve")
            Tms_Element.Enabled = True
            Tms_DropMenu = Nothing

            Ts_ToolBar = DirectCast(Me.MdiParent.Controls("ToolStrip"), ToolStrip)
            Tsb_Btn = DirectCast(Ts_ToolBar.Items("TSB_PropReleve"), ToolStripButton)
            Tsb_Btn.Enabled = True
            Tsb_Btn = Nothing
            Ts_ToolBar = Nothing


        Catch ex As Exception

        End Try
    End Sub

    Private Sub FormReleve_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Dim Tms_DropMenu As ToolStripMenuItem
        Dim Tms_Element As ToolStripItem
        Dim Ts_ToolBar As ToolStrip
        Dim Tsb_Btn As ToolStripButton

        Try
            ' Mirrors FormReleve_Activated, disabling the same menu items and toolbar button when
            ' the form stops being active.
            Tms_DropMenu = DirectCast(Me.MdiParent.MainMenuStrip.Items("FileMenu"), ToolStripMenuItem)
            Tms_Element = Tms_DropMenu.DropDown.Items("TSMI_PropReleve")
            Tms_Element.Enabled = False
            Tms_Element = Tms_DropMenu.DropDown.Items("TSMI_FermerReleve")
            Tms_Element.Enabled = False

            Ts_ToolBar = DirectCast(Me.MdiParent.Controls("ToolStrip"), ToolStrip)
            Tsb_Btn = DirectCast(Ts_ToolBar.Items("TSB_PropReleve"), ToolStripButton)
            Tsb_Btn.Enabled = False
            Tsb_Btn = Nothing
            Ts_ToolBar = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FormReleve_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Typ_Rep As MsgBoxResult
        Dim F_Save As New SaveFileDialog
        Try
            ' With no pending change, or when the properties dialog asked to quit, the form closes
            ' without asking; answering No also closes without saving.
            If m_BolQuitterSansSauvegarder = False And m_BolChangesReleve = True Then
                Typ_Rep = MsgBox("Voulez-vous enregistrer ce relevé ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                ' Cancel, closing the save dialog without a file name, or a failed save keeps the
                ' form open.
                If Typ_Rep = MsgBoxResult.Cancel Then
                    e.Cancel = True
                ElseIf Typ_Rep = MsgBoxResult.Yes Then
                    ' A survey never saved gets a name from the dialog, which starts in the save
                    ' folder or in My Documents when none is set.
                    If m_StrFichier.Length = 0 Then
                        If m_StrRepSauvegarde.Length = 0 Then
                            F_Save.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                        Else
                            F_Save.InitialDirectory = m_StrRepSauvegarde
                        End If
                        F_Save.Filter = M_DeclareConst.Cst_Extension
                        If F_Save.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            m_StrFichier = F_Save.FileName
                            ' The chosen filter's 1-based position becomes the survey type that
                            ' Save compares with Cst_TypeCgw and Cst_TypeCsv, so the order of the
                            ' filters in Cst_Extension decides the format written.
                            m_TypeReleve = F_Save.FilterIndex
                            Me.Save()
                            e.Cancel = m_BolChangesReleve
                        Else
                            e.Cancel = True
                        End If
                    Else
                        Me.Save()
                        e.Cancel = m_BolChangesReleve
                    End If

                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub FormReleve_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' When no document was supplied before loading, an empty survey is created together with
        ' its local catalogue; otherwise only the local catalogue is built from the supplied
        ' document.
        If m_XmlDocMwg Is Nothing Then mInitXml() Else mInitCataLocal()
        ' The columns are created once here; the tombe rows come from RefreshList.
        Me.mRefreshHeadersList(Lv_Tombes)
        ' Supprimer stays disabled until a tombe is selected in the list.
        Me.Btd_AnnulerSupp.Enabled = False
        Me.Btn_AjtModif.Enabled = True
    End Sub
    Private Sub mInitCataLocal()
        Try
            ' The local catalogue is derived from the current survey, so m_XmlDocMwg must be set
            ' before this runs.
            M_CataLocal.IniLocalX(m_XmlDocCataLocal, m_XmlDocMwg)

            '------------------------------------------------------------------------------------------------
            'Remplissage des combos
            '------------------------------------------------------------------------------------------------
            M_Divers.RemplitCbx(m_XmlDocCataLocal, Cbx_Nom, "//catalocal/noms/nom", "")
            M_Divers.RemplitCbx(m_XmlDocCataLocal, Cbx_Prenoms, "//catalocal/prenoms/prenom", "")
        Catch ex As System.Exception

        End Try
    End Sub
    Private Function mSaisieValide() As Boolean
        Dim Str_DateNais As String = ""
        Dim Str_DateDeces As String = ""
        ' Returns False unless every check passes; each failure shows its message and Exit Try
        ' skips the remaining checks, so only the first problem is reported.
        Try
            Str_DateNais = Tbx_DateNais.Text
            Str_DateDeces = Tbx_DateDeces.Text
            If Cbx_Nom.Text.Length = 0 Then
                MsgBox("Vous devez renseigner le nom de la tombe.", MsgBoxStyle.Exclamation)
                Exit Try
            End If
            ' Empty dates are allowed, and a non-empty date must give 1 from CoherenceDate. And
            ' evaluates both sides, so CoherenceDate also runs on an empty date, but its result is
            ' then ignored.
            If Str_DateNais.Length > 0 And M_Date.CoherenceDate(Str_DateNais) <> 1 Then
                MsgBox("La date de naissance saisie n'est pas correcte.", MsgBoxStyle.Exclamation)
                Exit Try
            End If
            If Str_DateDeces.Length > 0 And M_Date.CoherenceDate(Str_DateDeces) <> 1 Then
                MsgBox("La date de décès saisie n'est pas correcte.", MsgBoxStyle.Exclamation)
                Exit Try
            End If
            ' The age may be empty or numeric: "12" passes while "12a" fails.
            If IsNumeric(Tbx_Age.Text) = False And Tbx_Age.Text.Length > 0 Then
                MsgBox("Le numéro d'unité doit être un numérique.", MsgBoxStyle.Exclamation)
                Exit Try
            End If
            mSaisieValide = True
        Catch ex As System.Exception

        End Try
    End Function
    Private Sub Btn_AjtModif_Click(sender As Object, e As EventArgs) Handles Btn_AjtModif.Click
        Dim Ctrl_TabLayPanel As Control

        Dim Str_Conflit As String = ""
        Dim Xel_Tombes As Xml.XmlElement
        Dim Xel_Tombe As Xml.XmlElement
        Try

            '------------------------------------------------------------------------------------------------
            'Recherche du groupbox pour aller ensuite chercher les contrôles à l'intérieur du TableLayoutPanel
            '------------------------------------------------------------------------------------------------
            Ctrl_TabLayPanel = Me.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
            If Me.mSaisieValide = True Then
                If m_BolModeAjout = True Then

                    '------------------------------------------------------------------------------------------------
                    'Dans le cas d'un ajout initialisation du noeud d'ajout
                    '------------------------------------------------------------------------------------------------
                    Xel_Tombe = M_XmlDocObvorio.InitTombe(m_XmlDocMwg)
                    Xel_Tombes = DirectCast(m_XmlDocMwg.SelectSingleNode("//releve/tombes"), Xml.XmlElement)

                    '------------------------------------------------------------------------------------------------
                    'Si Xel_Tombes Is Nothing => le document .xmlx ne respecte pas le fichier XSD
                    '------------------------------------------------------------------------------------------------
                    If Xel_Tombes IsNot Nothing Then
                        Call mMajInfoIndividu(m_XmlDocCata, Xel_Tombe, Ctrl_TabLayPanel)
                        ' The new inx is the child count before appending and nb is the count
                        ' after: with 3 tombes already present, the new one gets inx 3 and nb
                        ' becomes 4.
                        Xel_Tombe.SetAttribute("inx", Xel_Tombes.ChildNodes.Count.ToString)
                        Xel_Tombes.AppendChild(Xel_Tombe)
                        Xel_Tombes.SetAttribute("nb", Xel_Tombes.ChildNodes.Count.ToString)
                        Xel_Tombes = Nothing
                    End If

                    ' The list is refreshed and the survey marked changed even when the tombes
                    ' element was missing and nothing was appended.
                    Call M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)
                    '------------------------------------------------------------------------------------------------
                    'Affichage du nombre de tombe
                    '------------------------------------------------------------------------------------------------
                    Lbl_NbTombes.Text = "Liste des tombes (" & Lv_Tombes.Items.Count & ")"

                Else

                    '------------------------------------------------------------------------------------------------
                    'En mode modif, cela veut dire que le bouton n'a plus de texte
                    'Les modifs ont donc déjà été apportées aux données
                    '------------------------------------------------------------------------------------------------
                    Btn_AjtModif.Text = "Ajouter"
                    Btd_AnnulerSupp.Text = "Supprimer"
                    Btd_AnnulerSupp.Enabled = False

                    ' Edit mode: the tombe is found again by the inx saved when it was loaded, and
                    ' its fields are overwritten from the form.
                    Xel_Tombe = DirectCast(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='" & m_IntInxEditTombe.ToString & "']"), Xml.XmlElement)

                    Call mMajInfoIndividu(m_XmlDocCata, Xel_Tombe, Ctrl_TabLayPanel)
                    Xel_Tombe = Nothing
                    M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)
                    Lbl_NbTombes.Text = "Liste des tombes (" & Lv_Tombes.Items.Count & ")"
                    m_BolTombeModif = False
                    m_BolModeAjout = True
                End If
                Me.Text = "Feuille de relevé - " & m_StrTitre & "*"
                m_BolChangesReleve = True

                '------------------------------------------------------------------------------------------------
                'Renseignement du catalogue local
                '------------------------------------------------------------------------------------------------
                Call mRenseigneCataLocal(m_XmlDocCataLocal, Ctrl_TabLayPanel)
                ' Clearing raises the controls' TextChanged handlers, which set m_BolTombeModif;
                ' it is reset right after so an empty form is not treated as an unsaved edit.
                Me.mInitCtrl()
                m_BolTombeModif = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Function mTestPointVirgule(ByRef Ctrl As Control) As Boolean
        Dim Int_I As Integer
        Dim Bol_TestOk As Boolean
        Try
            Bol_TestOk = True
            Dim Str_NomSaisie As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe"
            Dim Str_TabNomSaisieCtrl() As String = Str_NomSaisie.Split(";")
            Dim Str_Saisie As String
            ' Scans the entry controls in the listed order and stops at the first whose text
            ' contains a semicolon.
            Do Until Int_I >= Str_TabNomSaisieCtrl.Length Or Bol_TestOk = False
                Str_Saisie = Ctrl.Controls(Str_TabNomSaisieCtrl(Int_I)).Text
                If Str_Saisie.IndexOf(";") > -1 Then
                    Bol_TestOk = False
                Else
                    Int_I += 1
                End If
            Loop
        Catch ex As System.Exception

        End Try
    End Function
    Private Sub Cbx_Com_GotFocus(sender As Object, e As EventArgs) Handles Cbx_Com.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As System.Exception

        End Try

    End Sub
    Private Sub Cbx_Com_KeyDown(sender As Object, e As KeyEventArgs) Handles Cbx_Com.KeyDown
        Try
            ' After Backspace, Shift or Delete, m_BolSupp is True and TextChanged skips
            ' auto-completion, so text the user deletes is not filled back in.
            If e.KeyValue = Keys.Back Or e.KeyValue = Keys.ShiftKey Or e.KeyValue = Keys.Delete Then
                m_BolSupp = True
            Else
                m_BolSupp = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Com_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cbx_Com.KeyPress
        Try
            ' Escape restores the text captured when the combo got focus.
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Com_TextChanged(sender As Object, e As EventArgs) Handles Cbx_Com.TextChanged
        Try
            ' Typed text is auto-completed through CompleteCbx unless a deletion key was pressed;
            ' the guard makes the nested TextChanged raised by completion return at once, and the
            ' catch clears it so an error does not disable completion for good.
            If m_BolCompleteCbx = False Then
                If m_BolSupp = False Then
                    m_BolCompleteCbx = True
                    M_Divers.CompleteCbx(sender)
                    m_BolCompleteCbx = False
                End If
                ' Changes made while a tombe is being loaded are not counted as user edits.
                If m_BolChargeDonnees = False Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As System.Exception
            m_BolCompleteCbx = False
        End Try
    End Sub
    Private Sub Cbx_Dept_GotFocus(sender As Object, e As EventArgs) Handles Cbx_Dept.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Dept_KeyDown(sender As Object, e As KeyEventArgs) Handles Cbx_Dept.KeyDown
        Try
            If e.KeyValue = Keys.Back Or e.KeyValue = Keys.ShiftKey Or e.KeyValue = Keys.Delete Then
                m_BolSupp = True
            Else
                m_BolSupp = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Dept_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cbx_Dept.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Dept_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Cbx_Dept.LostFocus
        Dim Int_Inx As Integer
        Dim Int_Id As Integer
        Dim Dom_NoeudFils As Xml.XmlElement
        Try
            ' Maps the department text to a catalogue id; empty text gives -1.
            If sender.Text.Length = 0 Then
                m_IntIdDeptNais = -1
            Else
                ' FindString gives the index of the first item starting with the text, or -1. If
                ' the text matches the fourth item, index 3 selects the dept whose cbx attribute
                ' is "3", so the catalogue's cbx numbers must follow the combo's item order.
                Int_Inx = CInt(sender.FindString(sender.Text))
                If Int_Inx = -1 Then
                    m_IntIdDeptNais = -1
                Else
                    Dom_NoeudFils = DirectCast(m_XmlDocCata.SelectSingleNode("//catalogue/depts/dept[@cbx='" & Int_Inx.ToString & "']"), Xml.XmlElement)
                    If Dom_NoeudFils Is Nothing Then
                        m_IntIdDeptNais = -1
                    Else
                        Int_Id = CInt(Dom_NoeudFils.GetAttribute("iddept"))
                        ' Communes are reloaded only when the department changes, so leaving the
                        ' same department again keeps the commune typed so far.
                        If Not m_IntIdDeptNais = Int_Id Then
                            M_Divers.RemplitCbx(m_XmlDocCata, Cbx_Com, "//catalogue/communes/commune", "@iddept='" & Int_Id & "'")
                            m_IntIdDeptNais = Int_Id
                            m_StrDept = sender.Text
                        End If
                        Dom_NoeudFils = Nothing
                    End If
                End If
            End If
            ' Without a known department the commune combo is emptied.
            If m_IntIdDeptNais = -1 Then
                Cbx_Com.Text = ""
                Cbx_Com.Items.Clear()
            End If

        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Dept_TextChanged(sender As Object, e As EventArgs) Handles Cbx_Dept.TextChanged
        Try
            If m_BolCompleteCbx = False Then
                If m_BolSupp = False Then
                    m_BolCompleteCbx = True
                    M_Divers.CompleteCbx(sender)
                    m_BolCompleteCbx = False
                End If
                If m_BolChargeDonnees = False Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As System.Exception
            m_BolCompleteCbx = False
        End Try
    End Sub
    Private Sub Cbx_Famille_GotFocus(sender As Object, e As EventArgs) Handles Cbx_Famille.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Famille_KeyDown(sender As Object, e As KeyEventArgs) Handles Cbx_Famille.KeyDown
        Try
            If e.KeyValue = Keys.Back Or e.KeyValue = Keys.ShiftKey Or e.KeyValue = Keys.Delete Then
                m_BolSupp = True
            Else
                m_BolSupp = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Famille_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cbx_Famille.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Famille_TextChanged(sender As Object, e As EventArgs) Handles Cbx_Famille.TextChanged
        Try
            If m_BolCompleteCbx = False Then
                If m_BolSupp = False Then
                    m_BolCompleteCbx = True
                    M_Divers.CompleteCbx(sender)
                    m_BolCompleteCbx = False
                End If
                If m_BolChargeDonnees = False Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As System.Exception
            m_BolCompleteCbx = False
        End Try
    End Sub
    Private Sub Cbx_Nom_GotFocus(sender As Object, e As EventArgs) Handles Cbx_Nom.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Nom_KeyDown(sender As Object, e As KeyEventArgs) Handles Cbx_Nom.KeyDown
        Try
            ' Unlike the other combos, only Delete and Backspace suspend completion here; Shift
            ' does not.
            m_BolSupp = False
            If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
                m_BolSupp = True
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Nom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cbx_Nom.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            Else
                ' Every other typed character is upper-cased, so names are entered in capitals;
                ' Asc of Escape equals the value of Keys.Escape.
                e.KeyChar = Char.ToUpper(e.KeyChar)
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Nom_LostFocus(sender As Object, e As EventArgs) Handles Cbx_Nom.LostFocus
        Try
            If sender.Text.Length = 0 Then
                Lbl_Nom.ForeColor = Color.Red
            Else
                Lbl_Nom.ForeColor = Color.Black
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Nom_TextChanged(sender As Object, e As EventArgs) Handles Cbx_Nom.TextChanged
        Try
            ' The name label turns red while the mandatory name is empty, both while typing and on
            ' leaving the field.
            If sender.Text.Length = 0 Then
                Lbl_Nom.ForeColor = Color.Red
            Else
                Lbl_Nom.ForeColor = Color.Black
            End If
            If m_BolCompleteCbx = False Then
                If m_BolSupp = False Then
                    m_BolCompleteCbx = True
                    M_Divers.CompleteCbx(sender)
                    m_BolCompleteCbx = False
                End If
                If m_BolChargeDonnees = False Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As System.Exception
            m_BolCompleteCbx = False
        End Try
    End Sub
    Private Sub Cbx_Prenoms_GotFocus(sender As Object, e As EventArgs) Handles Cbx_Prenoms.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Prenoms_KeyDown(sender As Object, e As KeyEventArgs) Handles Cbx_Prenoms.KeyDown
        Try
            If e.KeyValue = Keys.Back Or e.KeyValue = Keys.ShiftKey Or e.KeyValue = Keys.Delete Then
                m_BolSupp = True
            Else
                m_BolSupp = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Prenoms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cbx_Prenoms.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Prenoms_LostFocus(sender As Object, e As EventArgs) Handles Cbx_Prenoms.LostFocus
        Dim Int_I As Integer
        Dim Str_TabChaine() As String
        Dim Str_Old, Str_Chaine As String
        Try
            ' Normalizes the first names: trims, collapses repeated spaces and hyphens, and
            ' capitalizes the first letter after each space and hyphen. "jean  marie-paul" becomes
            ' "Jean Marie-paul" after the space pass and "Jean Marie-Paul" after the hyphen pass.
            Str_Old = sender.Text.ToString
            Str_Chaine = sender.Text.ToString.Trim
            Do Until Str_Chaine.IndexOf("  ") = -1
                Str_Chaine = Str_Chaine.Replace("  ", " ")
            Loop
            Str_TabChaine = Str_Chaine.Split(" ")
            For Int_I = 0 To Str_TabChaine.Length - 1
                ' An empty field splits into one empty string, and reading its first character
                ' throws; the catch then leaves the text as it was.
                If Char.IsLower(Str_TabChaine(Int_I)(0)) = True Then
                    Str_TabChaine(Int_I) = Char.ToUpper(Str_TabChaine(Int_I)(0)) & Str_TabChaine(Int_I).Substring(1, Str_TabChaine(Int_I).Length - 1)
                End If
            Next
            Str_Chaine = String.Join(" ", Str_TabChaine)
            Do Until Str_Chaine.IndexOf("--") = -1
                Str_Chaine = Str_Chaine.Replace("--", "-")
            Loop
            Str_TabChaine = Str_Chaine.Split("-")
            For Int_I = 0 To Str_TabChaine.Length - 1
                If Char.IsLower(Str_TabChaine(Int_I)(0)) = True Then
                    Str_TabChaine(Int_I) = Char.ToUpper(Str_TabChaine(Int_I)(0)) & Str_TabChaine(Int_I).Substring(1, Str_TabChaine(Int_I).Length - 1)
                End If
            Next
            Str_Chaine = String.Join("-", Str_TabChaine)
            ' Writing back only on change avoids raising TextChanged, which would mark the tombe
            ' as modified.
            If Not Str_Old = Str_Chaine Then sender.Text = Str_Chaine
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_Prenoms_TextChanged(sender As Object, e As EventArgs) Handles Cbx_Prenoms.TextChanged
        Try
            If m_BolCompleteCbx = False Then
                If m_BolSupp = False Then
                    m_BolCompleteCbx = True
                    M_Divers.CompleteCbx(sender)
                    m_BolCompleteCbx = False
                End If
                If m_BolChargeDonnees = False Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As System.Exception
            m_BolCompleteCbx = False
        End Try
    End Sub
    Private Sub Cbx_NomConjoint_GotFocus(sender As Object, e As EventArgs) Handles Cbx_NomConjoint.GotFocus
        Try
            m_StrOldValue = sender.Text
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_NomConjoint_KeyDown(sender As Object, e As KeyEventArgs) Handles Cbx_NomConjoint.KeyDown
        Try
            If e.KeyValue = Keys.Back Or e.KeyValue = Keys.ShiftKey Or e.KeyValue = Keys.Delete Then
                m_BolSupp = True
            Else
                m_BolSupp = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Cbx_NomConjoint_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cbx_NomConjoint.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                sender.Text = m_StrOldValue
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Cbx_NomConjoint_TextChanged(sender As Object, e As EventArgs) Handles Cbx_NomConjoint.TextChanged
        Try
            If m_BolCompleteCbx = False Then
                If m_BolSupp = False Then
                    m_BolCompleteCbx = True
                    M_Divers.CompleteCbx(sender)
                    m_BolCompleteCbx = False
                End If
                If m_BolChargeDonnees = False Then
                    m_BolTombeModif = True
                    Btn_AjtModif.Enabled = True
                End If
            End If
        Catch ex As System.Exception
            m_BolCompleteCbx = False
        End Try
    End Sub
    Private Sub mRefreshHeadersList(ByRef Lv As ListView)
        Dim Str_Clm As String
        Dim Str_TabClm() As String
        Dim Int_I As Integer
        Try
            Lv.View = View.Details
            Lv.Columns.Clear()
            Lv.BeginUpdate()
            ' Fourteen columns, one more than the thirteen entry fields, with Numéro first.
            Str_Clm = "Numéro;Numéro tombe;Famille;Nom;Prénom;Nom du conjoint;Date de naissance;Date de Décès;Age;Année;Département;Commune;Notes individuelles;Notes tombe"
            Str_TabClm = Str_Clm.Split(";")
            For Int_I = 0 To Str_TabClm.Length - 1
                Lv.Columns.Add(Str_TabClm(Int_I))
            Next
            ' Widths follow the header text, not the row contents.
            Lv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            Lv.EndUpdate()
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Lv_Individus_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles Lv_Tombes.ColumnClick
        Try
            ' A new comparer is built on each click with the clicked column index, and assigning
            ' it makes the ListView sort at once.
            Lv_Tombes.ListViewItemSorter = New ListViewItemComparer(e.Column)
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Lv_Individus_DoubleClick(sender As Object, e As EventArgs) Handles Lv_Tombes.DoubleClick

        Dim Ctrl_TabLayPanels As Control
        Dim Bol_ActionOK As Boolean
        Dim Int_I As Integer
        Dim Lvi As ListViewItem
        Dim Typ_Rep As MsgBoxResult
        Dim Str_Valeur As String = ""
        Dim Xel_Tombe As Xml.XmlElement
        Try
            ' Unsaved form edits need confirmation; answering No returns focus to the name field
            ' and loads nothing.
            If m_BolTombeModif = True Then
                Typ_Rep = MsgBox("Vous avez modifié la tombe courante." & vbCrLf & "Si vous continuez, vous allez perdre les modifications en cours." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If Typ_Rep = MsgBoxResult.Yes Then
                    Bol_ActionOK = True
                Else
                    Cbx_Nom.Focus()
                End If
            Else
                Bol_ActionOK = True
            End If
            If Bol_ActionOK = True Then
                Call mCtrlActif(True)
                Call mInitCtrl()
                ' SelectedItems(0) throws when nothing is selected, which the catch swallows; the
                ' item's Tag holds the tombe's inx.
                Lvi = Lv_Tombes.SelectedItems(0)
                m_IntInxEditTombe = CInt(Lvi.Tag)
                Xel_Tombe = DirectCast(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='" & m_IntInxEditTombe.ToString & "']"), Xml.XmlElement)
                If Not Xel_Tombe Is Nothing Then
                    m_BolChargeDonnees = True
                    ' The XML names and the control names are parallel lists, so entry i of one
                    ' matches entry i of the other; both strings must change together here, in
                    ' mLectureInfoTombe and in mMajInfoIndividu.
                    Dim Str_NomSaisieXml As String = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe"
                    Dim Str_TabNomSaisieXmlCtrl() As String = Str_NomSaisieXml.Split(";")
                    Dim Str_NomSaisie As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe"
                    Dim Str_TabNomSaisieCtrl() As String = Str_NomSaisie.Split(";")

                    For Int_I = 0 To Str_TabNomSaisieXmlCtrl.Length - 1
                        Ctrl_TabLayPanels = Me.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
                        Call M_XmlDocObvorio.LectureInfo(Xel_Tombe, Str_TabNomSaisieXmlCtrl(Int_I), Str_Valeur)
                        ' Focusing each control before filling it moves focus along the fields, so
                        ' the previous control's LostFocus runs; when focus reaches Cbx_Com,
                        ' Cbx_Dept's LostFocus reloads the communes of the loaded department.
                        Ctrl_TabLayPanels.Controls(Str_TabNomSaisieCtrl(Int_I)).Focus()
                        Ctrl_TabLayPanels.Controls(Str_TabNomSaisieCtrl(Int_I)).Text = Str_Valeur
                    Next
                    ' Edit mode: Valider writes the fields back and Annuler discards them.
                    Btn_AjtModif.Text = "Valider"
                    Btn_AjtModif.Visible = True
                    Btd_AnnulerSupp.Visible = True
                    Btd_AnnulerSupp.Text = "Annuler"
                    Btd_AnnulerSupp.Enabled = True
                    Btn_NouvelleTombe.Visible = False
                    Me.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Edition du relevé de la tombe"
                    Cbx_Nom.Focus()
                    m_BolChargeDonnees = False
                    m_BolModeAjout = False
                End If
                m_BolTombeModif = False
                ' The button stays disabled until the user changes a field.
                Btn_AjtModif.Enabled = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Tbx_Complement_TextChanged(sender As Object, e As EventArgs) Handles Tbx_NumAnnee.TextChanged
        If m_BolChargeDonnees = False Then
            m_BolTombeModif = True
            Btn_AjtModif.Enabled = True
        End If
    End Sub
    Private Sub Tbx_DateDeces_LostFocus(sender As Object, e As EventArgs) Handles Tbx_DateDeces.LostFocus
        Dim Int_CoherenceDate As Integer
        Try
            ' The label is black for an empty date or when CoherenceDate returns 1, and red for
            ' any other result.
            If sender.Text.Length = 0 Then
                Lbl_DateDeces.ForeColor = Color.Black
            Else
                Int_CoherenceDate = M_Date.CoherenceDate(sender.Text)
                Select Case Int_CoherenceDate
                    Case 1
                        Lbl_DateDeces.ForeColor = Color.Black
                    Case Else
                        Lbl_DateDeces.ForeColor = Color.Red
                End Select
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Tbx_DateDeces_TextChanged(sender As Object, e As EventArgs) Handles Tbx_DateDeces.TextChanged
        Dim Str_Date As String = ""
        Dim Int_CoherenceDate As Integer
        Try
            ' The date is checked on every keystroke, so the label is red while a date is still
            ' only partly typed.
            Str_Date = sender.Text
            If Str_Date.Length = 0 Then
                Lbl_DateDeces.ForeColor = Color.Black
            Else
                Int_CoherenceDate = M_Date.CoherenceDate(Str_Date)
                Select Case Int_CoherenceDate
                    Case 1
                        Lbl_DateDeces.ForeColor = Color.Black
                    Case Else
                        Lbl_DateDeces.ForeColor = Color.Red
                End Select
            End If
            If m_BolChargeDonnees = False Then
                m_BolTombeModif = True
                Btn_AjtModif.Enabled = True
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Tbx_DateNais_LostFocus(sender As Object, e As EventArgs) Handles Tbx_DateNais.LostFocus
        Dim Int_CoherenceDate As Integer
        Try
            If sender.Text.Length = 0 Then
                Lbl_DateNais.ForeColor = Color.Black
            Else
                Int_CoherenceDate = M_Date.CoherenceDate(sender.Text)
                Select Case Int_CoherenceDate
                    Case 1
                        Lbl_DateNais.ForeColor = Color.Black
                    Case Else
                        Lbl_DateNais.ForeColor = Color.Red
                End Select
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Tbx_DateNais_TextChanged(sender As Object, e As EventArgs) Handles Tbx_DateNais.TextChanged
        Dim Str_Date As String = ""
        Dim Int_CoherenceDate As Integer
        Try
            Str_Date = sender.Text
            If Str_Date.Length = 0 Then
                Lbl_DateNais.ForeColor = Color.Black
            Else
                Lbl_DateNais.ForeColor = Color.Black
                Int_CoherenceDate = M_Date.CoherenceDate(Str_Date)
                Select Case Int_CoherenceDate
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
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Tbx_Info_TextChanged(sender As Object, e As EventArgs) Handles Tbx_NotesTombe.TextChanged
        If m_BolChargeDonnees = False Then
            m_BolTombeModif = True
            Btn_AjtModif.Enabled = True
        End If
    End Sub

    Private Sub Tbx_Age_LostFocus(sender As Object, e As EventArgs) Handles Tbx_Age.LostFocus
        Try
            ' IsNumeric follows the current culture, so which decimal separator is accepted
            ' depends on regional settings.
            If IsNumeric(sender.Text) = True Or sender.Text.Length = 0 Then
                Lbl_Age.ForeColor = Color.Black
            Else
                Lbl_Age.ForeColor = Color.Red
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Tbx_Age_TextChanged(sender As Object, e As EventArgs) Handles Tbx_Age.TextChanged
        Try
            If IsNumeric(sender.Text) = True Or sender.Text.Length = 0 Then
                Lbl_Age.ForeColor = Color.Black
            Else
                Lbl_Age.ForeColor = Color.Red
            End If
            If m_BolChargeDonnees = False Then
                m_BolTombeModif = True
                Btn_AjtModif.Enabled = True
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Btd_AnnulerSupp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btd_AnnulerSupp.Click
        Dim Int_Inx As Integer
        Dim Lvi As ListViewItem
        Dim Typ_Rep As Microsoft.VisualBasic.MsgBoxResult
        Try
            ' In add or view mode the button deletes the tombe selected in the list after
            ' confirmation; in edit mode it cancels the edit and returns the form to add mode.
            If m_BolModeAjout = True Then
                Typ_Rep = MsgBox("Êtes-vous sûr de vouloir supprimer la tombe en cours ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If Typ_Rep = MsgBoxResult.Yes Then
                    ' The tombe removed is the one whose inx is the selected item's Tag; with no
                    ' selection, SelectedItems(0) throws and nothing is deleted.
                    Lvi = Lv_Tombes.SelectedItems(0)
                    Int_Inx = CInt(Lvi.Tag)
                    M_XmlDocObvorio.SuppTombe(m_XmlDocMwg, Int_Inx)
                    M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)
                    Lbl_NbTombes.Text = "Liste des tombes (" & Lv_Tombes.Items.Count & ")"
                    Me.Text = "Feuille de relevé - " & m_StrTitre & "*"
                    m_BolChangesReleve = True
                End If
            Else
                ' Nothing is written to the document; the form is emptied and the buttons go back
                ' to their add-mode state.
                Me.mInitCtrl()
                Btn_AjtModif.Text = "Ajouter"
                Btn_AjtModif.Visible = True
                Btn_AjtModif.Enabled = True
                m_BolTombeModif = False
                Btd_AnnulerSupp.Text = "Supprimer"
                Btd_AnnulerSupp.Visible = True
                Btd_AnnulerSupp.Enabled = False
                Me.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Nouveau relevé d'une tombe"
                m_BolModeAjout = True
                m_BolTombeModif = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub mInitCtrl()
        Dim Ctrl_TabLayPanels As Control
        Dim Int_I As Integer
        Try
            ' Clears the thirteen entry fields by name; a name that matches no control throws, and
            ' the catch stops the clearing at that field.
            Dim Str_NomSaisie As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe"
            Dim Str_TabNomSaisieCtrl() As String = Str_NomSaisie.Split(";")
            For Int_I = 0 To Str_TabNomSaisieCtrl.Length - 1
                Ctrl_TabLayPanels = Me.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
                Ctrl_TabLayPanels.Controls(Str_TabNomSaisieCtrl(Int_I)).Text = ""
            Next
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub mCtrlActif(ByVal Bol_Actif As Boolean)
        Dim Ctrl_TabLayPanels As Control
        Dim Int_I As Integer
        Try
            Dim Str_NomSaisie As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe"
            Dim Str_TabNomSaisieCtrl() As String = Str_NomSaisie.Split(";")
            ' False for read-only viewing in mLectureInfoTombe, True before editing a tombe or
            ' entering a new one.
            For Int_I = 0 To Str_TabNomSaisieCtrl.Length - 1
                Ctrl_TabLayPanels = Me.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
                Ctrl_TabLayPanels.Controls(Str_TabNomSaisieCtrl(Int_I)).Enabled = Bol_Actif
            Next
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Lv_Individus_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Lv_Tombes.Enter
        Dim Typ_Rep As MsgBoxResult
        Try
            ' Entering the list with unsaved edits asks first; on No, m_BolAnnuleLv stays True so
            ' SelectedIndexChanged does not replace the form, and focus goes back to the name
            ' field.
            m_BolAnnuleLv = False
            If m_BolTombeModif = True Then
                m_BolAnnuleLv = True
                Typ_Rep = MsgBox("Vous avez modifié la tombe courante." & vbCrLf & "Si vous continuez, vous allez perdre les modifications en cours." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If Typ_Rep = MsgBoxResult.Yes Then
                    m_BolAnnuleLv = False
                    m_BolTombeModif = True
                Else
                    Cbx_Nom.Focus()
                End If
            End If

        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Lv_Individus_GotFocus(sender As Object, e As EventArgs) Handles Lv_Tombes.GotFocus
        Try
            If m_BolAnnuleLv Then

            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Lv_Individus_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Lv_Tombes.LostFocus
        Try

        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub mMajInfoIndividu(ByRef XmlDoc_Cata As Xml.XmlDocument, ByRef XmlElt_Tombe As Xml.XmlElement, ByRef Ctrl As Control)
        Dim Str_Valeur As String = ""
        Dim Str_TextCtrl As String = ""
        Dim Xel_Libelle As Xml.XmlElement
        Dim Xnl_ListeFin As Xml.XmlNodeList
        Dim Bol_Trouve As Boolean
        Dim Int_I As Integer
        Dim Int_J As Integer
        Try
            Dim Str_NomSaisieXml As String = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe"
            Dim Str_TabNomSaisieXmlCtrl() As String = Str_NomSaisieXml.Split(";")
            Dim Str_NomSaisieCtrl As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe"
            Dim Str_TabNomSaisieCtrl() As String = Str_NomSaisieCtrl.Split(";")
            ' Only the department and commune positions, indexes 9 and 10, have a catalogue list
            ' and element name; an empty entry means the text is stored as typed.
            Dim Str_élémentFiltreTitre As String = ";;;;;;;;;depts;communes;;"
            Dim Str_TabelementFiltreTitre() As String = Str_élémentFiltreTitre.Split(";")
            Dim Str_élémentFiltreAttribut As String = ";;;;;;;;;dept;commune;;"
            Dim Str_TabElémentFiltreAttribut() As String = Str_élémentFiltreAttribut.Split(";")

            For Int_I = 0 To Str_TabNomSaisieXmlCtrl.Length - 1
                Str_Valeur = Ctrl.Controls(Str_TabNomSaisieCtrl(Int_I)).Text

                If Str_Valeur.Length > 0 And Str_TabelementFiltreTitre(Int_I).Length > 0 And Str_TabElémentFiltreAttribut(Int_I).Length > 0 Then
                    ' Selects the catalogue's depts/dept or communes/commune elements that have a
                    ' traduction child.
                    Xnl_ListeFin = XmlDoc_Cata.SelectNodes("//catalogue/" & Str_TabelementFiltreTitre(Int_I) & "/" & Str_TabElémentFiltreAttribut(Int_I) & "/traduction/../.")
                    If Xnl_ListeFin.Count > 0 Then
                        Int_J = 0
                        Bol_Trouve = False
                        ' Compares the typed text with each element's CData text in document
                        ' order; on the first match the stored value becomes the traduction's
                        ' CData, and with no match the typed text is stored. Communes are searched
                        ' across all departments, so the first commune with that name wins.
                        Do Until Int_J >= Xnl_ListeFin.Count Or Bol_Trouve = True
                            Xel_Libelle = DirectCast(Xnl_ListeFin.Item(Int_J), Xml.XmlElement)
                            Str_TextCtrl = M_Divers.LectureCData(Xel_Libelle)
                            If Str_Valeur = Str_TextCtrl Then
                                Bol_Trouve = True
                                Str_Valeur = M_Divers.LectureCData(Xel_Libelle.SelectSingleNode("traduction"))
                            Else
                                Int_J += 1
                            End If
                            Xel_Libelle = Nothing
                        Loop
                        Xnl_ListeFin = Nothing
                    End If
                End If
                ' MajInfoTombe is called for every field, empty ones included.
                Call M_XmlDocObvorio.MajInfoTombe(XmlElt_Tombe, Str_TabNomSaisieXmlCtrl(Int_I), Str_Valeur)
            Next
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub Tbx_Age_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_Age.Validating
        Try
            ' Cancelling Validating keeps focus in the field until the semicolon is removed.
            If sender.Text.ToString.IndexOf(";") > -1 Then
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            End If
        Catch ex As System.Exception

        End Try

    End Sub

    Private Sub Tbx_DateDeces_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_DateDeces.Validating
        Try
            If sender.Text.ToString.IndexOf(";") > -1 Then
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Tbx_DateNais_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_DateNais.Validating
        Try
            If sender.Text.ToString.IndexOf(";") > -1 Then
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            End If
        Catch ex As System.Exception

        End Try

    End Sub
    Private Sub Cbx_Nom_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Nom.Validating
        Try
            ' Limits differ per field: 70 characters for the name, 100 for first names and year,
            ' 50 for family, 60 for the spouse name and 250 for the commune, and the length is
            ' checked before the semicolon.
            If sender.text.Length > 70 Then
                MsgBox("Vous ne devez saisir plus de 70 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            Else
                If sender.Text.ToString.IndexOf(";") > -1 Then
                    MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Cbx_Prenoms_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Prenoms.Validating
        Try
            If sender.Text.Length > 100 Then
                MsgBox("Vous ne devez saisir plus de 100 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            Else
                If sender.Text.ToString.IndexOf(";") > -1 Then 'Voir Séparateur de liste dans Panneau de configuration
                    MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception

        End Try

    End Sub

    Private Sub Cbx_Famille_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Famille.Validating
        Try
            If sender.Text.Length > 50 Then
                MsgBox("Vous ne devez saisir plus de 50 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            Else
                If sender.Text.ToString.IndexOf(";") > -1 Then
                    MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception

        End Try

    End Sub

    Private Sub Cbx_NomConjoint_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_NomConjoint.Validating
        Try
            If sender.Text.Length > 60 Then
                MsgBox("Vous ne devez saisir plus de 60 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            Else
                If sender.Text.ToString.IndexOf(";") > -1 Then
                    MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Tbx_Complement_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tbx_NumAnnee.Validating
        Try
            If sender.Text.Length > 100 Then
                MsgBox("Vous ne devez saisir plus de 100 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            Else
                If sender.Text.ToString.IndexOf(";") > -1 Then
                    MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Cbx_ComNais_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Com.Validating
        Try
            If sender.Text.Length > 250 Then
                MsgBox("Vous ne devez saisir plus de 250 caractères dans ce champ.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            Else
                If sender.Text.ToString.IndexOf(";") > -1 Then
                    MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception

        End Try

    End Sub

    Private Sub Cbx_Dept_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Cbx_Dept.Validating
        Try
            If sender.Text.ToString.IndexOf(";") > -1 Then
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Btn_NouveauIndiv_Click(sender As Object, e As EventArgs) Handles Btn_NouvelleTombe.Click
        Try
            ' Prepares an empty, editable form in add mode; the list selection is left as it is.
            Call mCtrlActif(True)
            mInitCtrl()
            Btn_AjtModif.Visible = True
            Btd_AnnulerSupp.Visible = True
            Btd_AnnulerSupp.Enabled = False
            Cbx_Nom.Focus()
            Btn_NouvelleTombe.Visible = False
            Me.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Nouveau relevé d'une tombe"
            m_BolChargeDonnees = True
            m_BolChargeDonnees = False
            ' Reset after clearing so the empty form is not treated as edited.
            m_BolTombeModif = False
            m_BolModeAjout = True
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Lv_Individus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Lv_Tombes.SelectedIndexChanged
        Try
            ' SelectedIndexChanged also fires when an item is deselected; mLectureInfoTombe
            ' ignores that case because no item is then selected.
            If Not m_BolAnnuleLv Then
                mLectureInfoTombe()
            End If
        Catch ex As System.Exception
        End Try
    End Sub
    Private Sub mLectureInfoTombe()
        Dim Str_Valeur As String = ""
        Dim Ctrl_TabLayPanels As Control
        Dim Int_I As Integer
        Dim Lvi As ListViewItem
        Dim Xel_Tombe As Xml.XmlElement

        Try
            If Lv_Tombes.SelectedItems.Count > 0 Then
                ' A selected tombe is shown read-only, with its fields disabled, Ajouter hidden
                ' and Supprimer enabled.
                Call mCtrlActif(False)
                Lvi = Lv_Tombes.SelectedItems(0)
                m_IntInxEditTombe = CInt(Lvi.Tag)
                Xel_Tombe = DirectCast(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='" & m_IntInxEditTombe.ToString & "']"), Xml.XmlElement)
                If Not Xel_Tombe Is Nothing Then
                    m_BolChargeDonnees = True
                    Dim Str_NomSaisieXml As String = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe"
                    Dim Str_TabNomSaisieXmlCtrl() As String = Str_NomSaisieXml.Split(";")
                    Dim Str_NomSaisie As String = "Tbx_Tombe;Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint;Tbx_DateNais;Tbx_DateDeces;Tbx_Age;Tbx_NumAnnee;Cbx_Dept;Cbx_Com;Tbx_NotesIndiv;Tbx_NotesTombe"
                    Dim Str_TabNomSaisieCtrl() As String = Str_NomSaisie.Split(";")

                    For Int_I = 0 To Str_TabNomSaisieXmlCtrl.Length - 1
                        Ctrl_TabLayPanels = Me.Controls("Tpl_Releve").Controls("Gb_Individu").Controls("Tlp_Individu")
                        Call M_XmlDocObvorio.LectureInfo(Xel_Tombe, Str_TabNomSaisieXmlCtrl(Int_I), Str_Valeur)
                        Ctrl_TabLayPanels.Controls(Str_TabNomSaisieCtrl(Int_I)).Text = Str_Valeur
                    Next
                    ' Add mode is kept so Btd_AnnulerSupp deletes this tombe rather than
                    ' cancelling an edit.
                    m_BolModeAjout = True
                    Btd_AnnulerSupp.Text = "Supprimer"
                    Btd_AnnulerSupp.Visible = True
                    Btd_AnnulerSupp.Enabled = True
                    Btn_AjtModif.Visible = False
                    Btn_NouvelleTombe.Visible = True
                    m_BolChargeDonnees = False
                    Me.Controls("Tpl_Releve").Controls("Gb_Individu").Text = "Visualisation d'une tombe"
                End If
                m_BolTombeModif = False
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    Private Sub mRenseigneCataLocal(ByRef XmlDoc As Xml.XmlDocument, ByRef Ctrl As Control)
        Dim Str_Valeur As String = ""
        Dim Bol_Trouve As Boolean
        Dim Str_TabFiltreTitre() As String
        Dim Str_TabFiltreAttribut() As String
        ' Parallel lists: family values go under familles/famille and first names under
        ' prenoms/prenom, while the name and the spouse name both go under noms/nom.
        Dim Str_elementFiltreTitre As String = "familles;noms;prenoms;noms"
        Dim Str_elementFiltreAttribut As String = "famille;nom;prenom;nom"
        Dim Str_NomSaisieCtrl As String = "Cbx_Famille;Cbx_Nom;Cbx_Prenoms;Cbx_NomConjoint"
        Dim Str_TabNomSaisieCtrl() As String
        Dim Int_I As Integer
        Dim Xel_Libelle As Xml.XmlElement
        Try
            Str_TabFiltreTitre = Str_elementFiltreTitre.Split(";")
            Str_TabFiltreAttribut = Str_elementFiltreAttribut.Split(";")
            Str_TabNomSaisieCtrl = Str_NomSaisieCtrl.Split(";")
            ' Without a catalocal root, nothing is recorded.
            Xel_Libelle = DirectCast(XmlDoc.SelectSingleNode("//catalocal"), Xml.XmlElement)
            If Not Xel_Libelle Is Nothing Then
                For Int_I = 0 To Str_TabFiltreTitre.Length - 1
                    Str_Valeur = Ctrl.Controls(Str_TabNomSaisieCtrl(Int_I)).Text
                    If Str_Valeur.Length > 0 Then
                        ' When AjtElement returns True, the combo is refilled from that list of
                        ' the local catalogue, so the new value appears in it.
                        Bol_Trouve = M_CataLocal.AjtElement(Xel_Libelle, Str_TabFiltreTitre(Int_I), Str_TabFiltreAttribut(Int_I), Str_Valeur)
                        If Bol_Trouve = True Then
                            M_Divers.RemplitCbx(m_XmlDocCataLocal, DirectCast(Ctrl.Controls(Str_TabNomSaisieCtrl(Int_I)), ComboBox), "//catalocal/" & Str_TabFiltreTitre(Int_I) & "/" & Str_TabFiltreAttribut(Int_I), "")
                        End If
                    End If
                Next
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Tbx_Info_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Tbx_NotesTombe.Validating
        Try
            If sender.Text.ToString.IndexOf(";") > -1 Then
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub Tbx_Matricule_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Tbx_Tombe.Validating
        Try
            If sender.Text.ToString.IndexOf(";") > -1 Then
                MsgBox("Vous ne devez pas saisir de point-virgule.", MsgBoxStyle.Exclamation)
                e.Cancel = True
            End If
        Catch ex As System.Exception

        End Try
    End Sub

End Class
