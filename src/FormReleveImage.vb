' Holds a cemetery survey as an XML document, loads it from two file formats, lets the user edit
' its header through a properties dialog, and writes it back to disk. CheminConfig reads the user
' settings and fills the image list. CatalogueXml fills the department list and records the
' catalogue version. LoadCgwx or LoadCgw then fill m_XmlDocMwg and the tomb list. ShowPropReleve
' reads and writes the header through mLectureEntete and mMajEntete, and Save writes the file and
' may store the settings. Errors travel through a ByRef Str_Erreur string, and each later step
' runs only while it is still empty, so callers must pass an empty string.
Imports System.Xml
Partial Public Class FormReleveImage

    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Propriétés"

    'Propriété public du type de Releve de la form
    Public Property TypeReleve As Integer
        Get
            Return m_TypeReleve
        End Get
        Set(value As Integer)
            m_TypeReleve = value
        End Set
    End Property

    'Propriété public en lecture seule du Nom du fichier par défaut
    Public ReadOnly Property NomFichierParDefaut As String
        Get
            ' Builds a two-character department prefix: "7" pads to "07", "123" keeps its last two
            ' characters "23", and an empty value gives "00"; the result looks like "07 - "
            ' followed by the commune name.
            Dim Str_Dept As String = m_StrDeptReleve.PadLeft(2, "0"c)
            Return Str_Dept.Substring(Str_Dept.Length - 2) + " - " + m_StrCommuneReleve
        End Get
    End Property

    'Propriété public en lecture seule du répertoire de sauvegarde généré
    Public ReadOnly Property RepSauvegarde As String
        Get
            Return m_StrRepSauvegarde
        End Get
    End Property

    'Propriété public du chemin du fichier de configuration
    Public Property CheminConfig As String
        Get
            Return m_StrCheminConfig
        End Get
        Set(value As String)
            Try
                ' The path is stored before the settings are read, so the getter returns the new
                ' path even when reading the configuration fails.
                m_StrCheminConfig = value
                'Lecture des paramètres dans le fichier de configuration
                M_XmlParam.ChargeParam(m_StrCheminConfig,
                                       m_StrRepSauvegarde,
                                       m_StrRepImage,
                                       m_LngHauteurImage,
                                       m_StrAuteur,
                                       m_StrMailAuteur)

                ' The image folder read from the configuration becomes the text box value, and the
                ' image list is rebuilt from that folder.
                Tbx_CheminImage.Text = m_StrRepImage

                mRefreshListImage(Lv_Image, Tbx_CheminImage.Text)

                ' The flag is True only when both the author and the mail are non-empty; Save
                ' checks it to decide whether to write the settings back to the configuration
                ' file.
                If m_StrAuteur.Length = 0 Or m_StrMailAuteur.Length = 0 Then
                    m_BolParamRenseigne = False
                Else
                    m_BolParamRenseigne = True
                End If

                'ajuste la fenetre spécialement pour ce cas
                If Not SplitContainer1.SplitterDistance = m_LngHauteurImage Then
                    ' A stored height of zero is replaced by 50, so the splitter is never placed
                    ' at distance zero.
                    If m_LngHauteurImage = 0 Then
                        m_LngHauteurImage = 50
                    End If
                    ' m_BolInitForm stays True only while the splitter is moved from code, then
                    ' goes back to False.
                    m_BolInitForm = True
                    SplitContainer1.SplitterDistance = CInt(m_LngHauteurImage)
                    m_BolInitForm = False
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    'Propriété public du titre de la Form
    Public Property Fichier As String
        Get
            Return m_StrFichier
        End Get
        Set(value As String)
            ' Setting the file also sets the title, so the window caption shows the full file
            ' path.
            m_StrFichier = value
            m_StrTitre = m_StrFichier
            Text = "Feuille du relevé - " & m_StrTitre
        End Set
    End Property

    'Propriété public du titre de la Form
    Public Property Titre As String
        Get
            Return m_StrTitre
        End Get
        Set(value As String)
            Try
                m_StrTitre = value
                Text = "Feuille du relevé - " & m_StrTitre
            Catch ex As Exception
            End Try
        End Set
    End Property

    'Propriété public du DOMDocument du catalogue à provenance d'un menu
    Public Property CatalogueXml As XmlDocument
        Get
            Return m_XmlDocCata
        End Get
        Set(value As XmlDocument)
            Try
                Dim XmlElt_Racine As XmlElement

                m_XmlDocCata = value

                ' Fills Cbx_Dept from every dept node of the catalogue.
                M_Divers.RemplitCbx(m_XmlDocCata, Cbx_Dept, "//catalogue/depts/dept", "")

                ' The catalogue version is read from the root element's "version" attribute and
                ' later passed to the cgw writer in Save; if the attribute is absent,
                ' m_StrVersionCata keeps its previous value.
                XmlElt_Racine = CType(m_XmlDocCata.SelectSingleNode("catalogue"), XmlElement)
                If Not XmlElt_Racine Is Nothing Then
                    If XmlElt_Racine.HasAttribute("version") = True Then
                        m_StrVersionCata = XmlElt_Racine.GetAttribute("version")
                        XmlElt_Racine = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    'Propriété public du DOMDocument du méwé xml
    Public Property DocMwgXml As XmlDocument
        Get
            Return m_XmlDocMwg
        End Get
        Set(value As XmlDocument)
            Try
                m_XmlDocMwg = value
            Catch ex As System.Exception
                ' Any failure during the assignment leaves the form with no survey document.
                m_XmlDocMwg = Nothing
            End Try
        End Set
    End Property

#End Region

#Region "methodes"

   ''' <summary>
   ''' Reads a survey stored directly as XML; a new document is created first, so a missing file
   ''' leaves an empty document rather than the previous survey.
   ''' </summary>
   Public Sub LoadCgwx(ByVal Str_Fichier As String, ByRef Str_Erreur As String)
        Dim XmlElt_Tombe As XmlElement

        Try
            m_XmlDocMwg = New XmlDocument

            ' Dir returns an empty string when no matching file exists, so the load and the tomb
            ' list refresh are skipped in that case.
            If Dir(Str_Fichier, FileAttribute.Archive).Length > 0 Then
                m_XmlDocMwg.Load(Str_Fichier)
                M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)

                ' Example: with 12 rows in Lv_Tombes the label reads "Liste des tombes (12)".
                Lbl_NbTombes.Text = "Liste des tombes (" & CStr(Lv_Tombes.Items.Count) & ")"

            End If
            ' A freshly loaded survey counts as unmodified, and its type tells Save which format
            ' to write.
            m_BolChangesReleve = False
            m_TypeReleve = M_DeclareConst.Cst_TypeCgwx

            'PBconflit
            XmlElt_Tombe = CType(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='0']"), XmlElement)
            ' The tomb with inx 0 holds the "conflit" information, which is copied into
            ' m_StrConflit when that tomb exists.
            If Not XmlElt_Tombe Is Nothing Then
                M_XmlDocObvorio.LectureInfo(XmlElt_Tombe, "conflit", m_StrConflit)
                XmlElt_Tombe = Nothing
            End If

            'Lecture de l'auteur du fichier de releve pour lecture de mail de l'auteur
            m_StrAuteur = mLectureEntete(m_XmlDocMwg, "auteur", Str_Erreur)
            ' The mail is read only when reading the author set no error, keeping the first error
            ' message.
            If Str_Erreur.Length = 0 Then
                'Lecture des infos de l'entete
                m_StrMailAuteur = mLectureEntete(m_XmlDocMwg, "mail", Str_Erreur)
            End If
        Catch ex As Exception
            ' On any failure the survey document is dropped and the message names this procedure.
            Str_Erreur = "Procedure FormReleveImage(LoadCgwx); Erreur : " & ex.Message
            m_XmlDocMwg = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads a survey from the cgw format by converting it into the same XML structure; the return
    ''' value is the converter's result, and stays False when the file does not exist.
    ''' </summary>
    Public Function LoadCgw(ByVal Str_Fichier As String, ByRef Str_Erreur As String) As Boolean
        Dim XmlElt_Tombe As XmlElement
        Dim Bol_Retour As Boolean

        Try
            m_XmlDocMwg = Nothing
            If Dir(Str_Fichier, FileAttribute.Archive).Length > 0 Then
                Bol_Retour = M_Convert.ConvertFileCgw2Cgwx(Str_Fichier, m_XmlDocMwg)
                M_XmlDocObvorio.RefreshList(Lv_Tombes, m_XmlDocMwg)
                Lbl_NbTombes.Text = "Liste des tombes (" & CStr(Lv_Tombes.Items.Count) & ")"
            End If

            ' After conversion the survey is marked unmodified and typed as cgw, so Save writes it
            ' back in cgw format.
            m_BolChangesReleve = False
            m_TypeReleve = M_DeclareConst.Cst_TypeCgw

            'PBconflit
            XmlElt_Tombe = CType(m_XmlDocMwg.SelectSingleNode("//releve/tombes/tombe[@inx='0']"), XmlElement)
            If Not XmlElt_Tombe Is Nothing Then
                M_XmlDocObvorio.LectureInfo(XmlElt_Tombe, "conflit", m_StrConflit)
                XmlElt_Tombe = Nothing
            End If

            'Lecture de l'auteur du fichier de releve pour lecture de mail de l'auteur
            m_StrAuteur = mLectureEntete(m_XmlDocMwg, "auteur", Str_Erreur)
            If Str_Erreur.Length = 0 Then
                'Lecture des infos de l'entete
                m_StrMailAuteur = mLectureEntete(m_XmlDocMwg, "mail", Str_Erreur)
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(LoadCgw); Erreur : " & ex.Message
            m_XmlDocMwg = Nothing
        End Try
        Return Bol_Retour
    End Function

    ''' <summary>
    ''' Opens the report window modally, owned by this form, and gives it the current survey
    ''' document.
    ''' </summary>
    Public Sub Report()

        Try
            Dim F_Rapport As New FormRapport
            F_Rapport.DocMwgXml = m_XmlDocMwg
            F_Rapport.ShowDialog(Me)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank survey: a new document is prepared by IniObvorioX, then a new local catalogue
    ''' document is created and built.
    ''' </summary>
    Private Sub mInitXml(ByRef Str_Erreur As String)

        Try
            'INitalisation du document Xml
            m_XmlDocMwg = New Xml.XmlDocument
            M_XmlDocObvorio.IniObvorioX(m_XmlDocMwg)


            m_XmlDocCataLocal = New XmlDocument
            'Construction du Catalogue local
            mInitCataLocal(Str_Erreur)

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mInitXml); Erreur : " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Save returns False without writing when the file name, author or mail is missing, because
    ''' leaving early keeps the function's default result.
    ''' </summary>
    Public Function Save(ByRef Str_Erreur As String) As Boolean
        'return true si le releve est enregisté
        'false si erreur, annulation (message ou pas)

        Try
            If m_StrFichier.Length = 0 Then
                MsgBox("La sauvegarde n'est pas possible actuellement." & vbCrLf & vbCrLf & "Le nom du fichier de sauvegarde n'est renseigné.", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            'Controle de l'auteur ou son mail
            If m_StrAuteur.Length = 0 Or m_StrMailAuteur.Length = 0 Then
                MsgBox("La sauvegarde n'est pas possible actuellement." & vbCrLf & vbCrLf & "Vous devez renseigner votre nom et votre adresse mail dans les propriétés du relevé.", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            ' The survey is written to a new file first, so a failed write leaves the existing
            ' file as it was.
            Dim Str_FichierNeuf As String = m_StrFichier & ".tmp"
            ' Both the cgw and csv survey types are written with the cgw converter and the
            ' catalogue version; every other type is saved as plain XML.
            If m_TypeReleve = M_DeclareConst.Cst_TypeCgw Then
                M_Convert.ConvertCgwx2FileCgw(Str_FichierNeuf, m_XmlDocMwg, m_StrVersionCata)
            ElseIf m_TypeReleve = M_DeclareConst.Cst_TypeCsv Then
                M_Convert.ConvertCgwx2FileCgw(Str_FichierNeuf, m_XmlDocMwg, m_StrVersionCata)
            Else
                m_XmlDocMwg.Save(Str_FichierNeuf)
            End If

            ' The existing file is then deleted permanently, bypassing the recycle bin, and
            ' replaced by the new one (IO.File.Delete: Mono's My.Computer.FileSystem.DeleteFile
            ' with these options looks for a folder and fails).
            If Dir(m_StrFichier, FileAttribute.Archive).Length > 0 Then
                IO.File.Delete(m_StrFichier)
            End If
            ' Only after the old file is gone is the temporary file renamed to the target name,
            ' since Move does not overwrite an existing file.
            IO.File.Move(Str_FichierNeuf, m_StrFichier)

            ' The caption loses its "*" marker and the survey counts as unmodified once the file
            ' is in place.
            Save = True

            m_StrTitre = m_StrFichier
            Text = "Feuille du relevé - " & m_StrTitre
            m_BolChangesReleve = False

            ' Settings are stored when they were incomplete or had no save folder; the folder is
            ' the file path cut at the last separator, so "C:\Releves\07.cgw" gives "C:\Releves".
            If m_BolParamRenseigne = False Or m_StrRepSauvegarde.Length = 0 Then
                m_StrRepSauvegarde = m_StrFichier.Substring(0, m_StrFichier.LastIndexOf(IO.Path.DirectorySeparatorChar))
                M_XmlParam.SauveParam(m_StrCheminConfig, m_StrRepSauvegarde, m_StrRepImage, m_LngHauteurImage, m_StrAuteur, m_StrMailAuteur)
                m_BolParamRenseigne = True
            End If

        Catch ex As Exception
            ' On an exception the result stays False and the message names this procedure.
            Str_Erreur = "Procedure FormReleveImage(Save); Erreur : " & ex.Message
        End Try
    End Function

    Public Sub FermerReleve(ByRef Str_Erreur As String)
        Try
            ' Closing goes through the form's normal close handling.
            Me.Close()
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(FermerReleve); Erreur : " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Opens the survey properties dialog filled from the document header. Each field is read only
    ''' while no error has occurred, so the first failure stops the remaining reads and the dialog
    ''' is not shown.
    ''' </summary>
    Public Sub ShowPropReleve(ByRef Str_Erreur As String)
        'Show propriétés du fichier de relevé
        'affiche seulement si le menu a été sélectionné sur le releve actif
        Dim F_Prop As New FormPropReleve

        Try
            With F_Prop
                .CatalogueXml = m_XmlDocCata
                .Dept = mLectureEntete(m_XmlDocMwg, "dept", Str_Erreur)
                If Str_Erreur.Length = 0 Then
                    .Commune = mLectureEntete(m_XmlDocMwg, "commune", Str_Erreur)
                End If
                If Str_Erreur.Length = 0 Then
                    .CodePostal = mLectureEntete(m_XmlDocMwg, "cp", Str_Erreur)
                End If
                If Str_Erreur.Length = 0 Then
                    .CodeInsee = mLectureEntete(m_XmlDocMwg, "insee", Str_Erreur)
                End If
                If Str_Erreur.Length = 0 Then
                    .NomCimetiere = mLectureEntete(m_XmlDocMwg, "cimetiere", Str_Erreur)
                End If
                If Str_Erreur.Length = 0 Then
                    ' A survey without a file name is presented to the dialog as a new survey.
                    If m_StrFichier.Length = 0 Then
                        .NouveauReleve = True
                    Else
                        .NouveauReleve = False
                    End If
                    If m_XmlDocMwg Is Nothing Then
                        .Auteur = m_StrAuteur
                        .MailAuteur = m_StrMailAuteur
                    Else
                        .Auteur = mLectureEntete(m_XmlDocMwg, "auteur", Str_Erreur)
                        If Str_Erreur.Length = 0 Then
                            .MailAuteur = mLectureEntete(m_XmlDocMwg, "mail", Str_Erreur)
                        End If
                    End If
                    If Str_Erreur.Length = 0 Then
                        .Titre = m_StrTitre
                        .ShowDialog()
                        ' On validation every header field is written back in order, stopping at
                        ' the first error; only when all writes succeed are the caption marked
                        ' with "*" and the cached author, mail, department and commune updated,
                        ' the last two feeding NomFichierParDefaut.
                        If CBool(.Valider) = True Then
                            'Sauvegarde des paramètres du relevé
                            mMajEntete(m_XmlDocMwg, "dept", .Dept, Str_Erreur)
                            If Str_Erreur.Length = 0 Then
                                mMajEntete(m_XmlDocMwg, "commune", .Commune, Str_Erreur)
                            End If

                            If Str_Erreur.Length = 0 Then
                                mMajEntete(m_XmlDocMwg, "cp", .CodePostal, Str_Erreur)
                            End If

                            If Str_Erreur.Length = 0 Then
                                mMajEntete(m_XmlDocMwg, "insee", .CodeInsee, Str_Erreur)
                            End If

                            If Str_Erreur.Length = 0 Then
                                mMajEntete(m_XmlDocMwg, "cimetiere", .NomCimetiere, Str_Erreur)
                            End If

                            If Str_Erreur.Length = 0 Then
                                mMajEntete(m_XmlDocMwg, "auteur", .Auteur, Str_Erreur)
                            End If

                            If Str_Erreur.Length = 0 Then
                                mMajEntete(m_XmlDocMwg, "mail", .MailAuteur, Str_Erreur)
                            End If

                            If Str_Erreur.Length = 0 Then
                                Text = "Feuille du relevé - " & m_StrTitre & "*"
                                m_StrAuteur = .Auteur
                                m_StrMailAuteur = .MailAuteur
                                m_StrDeptReleve = .Dept
                                m_StrCommuneReleve = .Commune
                                m_BolChangesReleve = True
                            End If

                        ' Choosing to quit without saving sets the flag before closing, so the
                        ' close logic can tell this case apart.
                        ElseIf .QuitterSansSauvegarder Then
                            m_BolQuitterSansSauvegarder = True
                            Me.Close()
                        End If
                    End If
                End If
            End With

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(ShowPropReleve); Erreur : " & ex.Message
        Finally
            ' The dialog is disposed whether or not an error occurred.
            F_Prop.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text of the header info element whose libelle matches Str_Filtre, or an empty
    ''' string when there is no such element. The label is placed inside a quoted XPath literal, so
    ''' it must not contain an apostrophe, otherwise the query fails and Str_Erreur is set.
    ''' </summary>
    Private Function mLectureEntete(ByRef XmlDoc As XmlDocument, ByVal Str_Filtre As String, ByRef Str_Erreur As String) As String
        Dim Str_Retour As String = ""
        Dim XmlElt_Info As XmlElement

        Try
            XmlElt_Info = CType(XmlDoc.SelectSingleNode("//releve/entete/info[@libelle='" & Str_Filtre & "']"), XmlElement)
            If Not XmlElt_Info Is Nothing Then
                Str_Retour = M_Divers.LectureCData(XmlElt_Info)
                XmlElt_Info = Nothing
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mLectureEntete); Erreur : " & ex.Message
        Finally
            ' The result is assigned in Finally, so a failure still returns the empty string
            ' alongside the error message.
            mLectureEntete = Str_Retour
        End Try
    End Function

    ''' <summary>
    ''' Writes one header value through MajElementEntete and turns any exception into an error
    ''' message, which lets ShowPropReleve chain the calls on Str_Erreur.
    ''' </summary>
    Private Sub mMajEntete(ByRef XmlDoc As XmlDocument, ByVal Str_Filtre As String, _
                                                        ByVal Str_Valeur As String, _
                                                        ByRef Str_Erreur As String)
        Try
            M_XmlDocObvorio.MajElementEntete(XmlDoc, Str_Filtre, Str_Valeur)
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mMajEntete); Erreur : " & ex.Message
        End Try
    End Sub

#End Region

End Class
