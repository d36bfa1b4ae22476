' Runs the main MDI window of the survey editor. At startup it reads the configuration and loads
' the input-help catalogue, then opens, creates and saves survey windows (FormReleveImage) and
' sends menu commands to whichever child has the focus. Each new or loaded child receives the same
' configuration path and the one shared catalogue XmlDocument before it is shown. Most commands
' find their target by scanning MdiChildren for the first form whose ContainsFocus is true, either
' inline or through mReleveActif. Handlers put any error message in a local string, fill it from
' Catch, and show it once in Finally; the helpers only fill the string and leave showing it to the
' caller.
Imports System.Xml

Public Class FormPrincipal

    ''' <summary>
    ''' Used only to number untitled windows. It is never decremented, so titles keep rising after
    ''' windows close: the first two new windows are "Sans Titre 1" and "Sans Titre 2", and the next
    ''' one is "Sans Titre 3" even if both were closed.
    ''' </summary>
    Private m_ChildFormNumber As Integer
    ' Déclaration objets XML
    Private m_XmlDocMwg As XmlDocument
    Private m_XmlDocConfig As XmlDocument
    ''' <summary>
    ''' Loaded once in FormPrincipal_Load and handed by reference to every survey window. It stays
    ''' Nothing when the catalogue file is missing, and children then receive Nothing.
    ''' </summary>
    Private m_XmlDocCata As XmlDocument

    Private m_ReleveActif As FormReleveImage

    ''' <summary>
    ''' Set in FormPrincipal_Load to Config.xml in the application folder. It is passed to every
    ''' child window and to the parameters dialog, and it is the first argument of every ChargeParam
    ''' call.
    ''' </summary>
    Dim m_StrCheminConfig As String = ""
    ''' <summary>
    ''' Initial folder for the Open dialog. When it is empty, OpenFile falls back to My Documents.
    ''' </summary>
    Private m_StrRepSauvegarde As String = ""
    Private m_StrRepImage As String = ""
    Private m_LngHauteurImage As Long
    Private m_StrAuteur As String = ""
    Private m_StrMailAuteur As String = ""
    ''' <summary>
    ''' Full path of cataloguecim.xml in the application folder, checked for existence before it is
    ''' loaded.
    ''' </summary>
    Private m_StrCatalogue As String = ""
    ''' <summary>
    ''' Holds whatever form a caller assigns. The command handlers in this class do not read it;
    ''' they find the focused child by scanning MdiChildren.
    ''' </summary>
    Public Property ReleveActif() As FormReleveImage
        Get
            Return Me.m_ReleveActif
        End Get
        Set(ByVal value As FormReleveImage)
            Me.m_ReleveActif = value
        End Set
    End Property

    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click, NewWindowToolStripMenuItem.Click

        ' Create a new instance of the form and make it the MDI child of this window.
        Dim m_FormReleve As FormReleveImage = New FormReleveImage()
        Dim str_Erreur As String = ""
        Try
            ' MdiParent must be set before Show so the window opens inside this frame rather than
            ' as a top-level window.
            m_FormReleve.MdiParent = Me
            m_ChildFormNumber += 1
            m_FormReleve.Titre = ("Sans Titre " & CStr(m_ChildFormNumber))
            m_FormReleve.CheminConfig = m_StrCheminConfig
            m_FormReleve.CatalogueXml = m_XmlDocCata
            ' The child is shown before its properties dialog so that the dialog appears over a
            ' visible window. str_Erreur is passed to ShowPropReleve, and whatever it holds
            ' afterwards is displayed in Finally.
            m_FormReleve.Show()
            m_FormReleve.ShowPropReleve(str_Erreur)
        Catch ex As Exception
            str_Erreur = "Procedure FormPrincipal(ShowNewForm); Erreur : " & ex.Message
        Finally
            If str_Erreur.Length > 0 Then
                MsgBox(str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        Dim OpenFileDialog As OpenFileDialog = New OpenFileDialog()
        Dim m_FormReleve As FormReleveImage
        Dim str_Erreur As String = ""
        Dim CheminFichier As String
        Dim Bool_Charge As Boolean
        Try
            If m_StrRepSauvegarde.Length = 0 Then
                OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Else
                OpenFileDialog.InitialDirectory = m_StrRepSauvegarde
            End If
            ' FilterIndex is the 1-based position of the chosen filter in Cst_Extension. It is
            ' compared with the Cst_Type constants, so the order of filters in that string must
            ' match those constant values.
            OpenFileDialog.Filter = Cst_Extension
            If OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                CheminFichier = OpenFileDialog.FileName
                m_FormReleve = New FormReleveImage()
                m_FormReleve.MdiParent = Me
                m_FormReleve.CheminConfig = m_StrCheminConfig
                m_FormReleve.Fichier = CheminFichier
                m_FormReleve.CatalogueXml = m_XmlDocCata
                If OpenFileDialog.FilterIndex = Cst_TypeCgw Then
                    Bool_Charge = m_FormReleve.LoadCgw(CheminFichier, str_Erreur)
                ElseIf OpenFileDialog.FilterIndex = Cst_TypeCsv Then
                    Bool_Charge = m_FormReleve.LoadCgw(CheminFichier, str_Erreur)
                Else
                    ' LoadCgwx returns no success flag here, so for this type success is judged
                    ' only by an empty error string.
                    m_FormReleve.LoadCgwx(CheminFichier, str_Erreur)
                    Bool_Charge = True
                End If
                ' On a load error the child is closed; the message is displayed once in Finally.
                If str_Erreur.Length = 0 And Bool_Charge Then
                    m_FormReleve.Show()
                Else
                    m_FormReleve.Close()
                    m_FormReleve = Nothing
                End If
            End If
        Catch ex As Exception
            str_Erreur = "Procedure FormPrincipal(OpenFile); Erreur : " & ex.Message
        Finally
            If str_Erreur.Length > 0 Then
                MsgBox(str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim Str_Erreur As String
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim SaveFileDialog As SaveFileDialog = New SaveFileDialog()
        Dim Str_RepSauvegarde As String = ""
        Dim str_CheminComplet As String = ""
        Dim Int_GetFileSEP As Integer
        Dim Int_FilterIndex As Integer
        Dim Rep As DialogResult

        Str_Erreur = ""
        Try

            ' If looking up the focused child fails, the error string is filled and every later
            ' step is skipped, so no dialog opens.
            mReleveActif(m_FormReleve, Str_Erreur)
            If Str_Erreur.Length = 0 Then
                If m_FormReleve IsNot Nothing Then
                    Str_RepSauvegarde = m_FormReleve.RepSauvegarde
                    If Str_RepSauvegarde.Length = 0 Then
                        Str_RepSauvegarde = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    End If
                    SaveFileDialog.InitialDirectory = Str_RepSauvegarde
                    SaveFileDialog.Filter = Cst_Extension
                    ' The suggested name has its spaces replaced in the same way as the final
                    ' path, so "mon releve" is proposed as "mon_releve".
                    SaveFileDialog.FileName = m_FormReleve.NomFichierParDefaut.Replace(" ", "_")
                    Rep = SaveFileDialog.ShowDialog(Me)
                    If Rep = System.Windows.Forms.DialogResult.OK Then
                        str_CheminComplet = SaveFileDialog.FileName
                        ' This filter index becomes the window's TypeReleve in mSave, so the
                        ' format is chosen by the filter the user picks, not by the extension
                        ' typed.
                        Int_FilterIndex = SaveFileDialog.FilterIndex
                        ' SaveFileDialog returns a full path, so a separator is found. If none
                        ' were found, Substring(0, -1) would throw and the Catch would report it.
                        Int_GetFileSEP = str_CheminComplet.LastIndexOf(IO.Path.DirectorySeparatorChar)
                        ' Only the file-name part after the last path separator has its spaces
                        ' replaced, so folder names keep theirs: "C:\Mes Docs\mon releve.cgw"
                        ' becomes "C:\Mes Docs\mon_releve.cgw". The substring from the separator
                        ' keeps the separator itself.
                        str_CheminComplet = str_CheminComplet.Substring(0, Int_GetFileSEP) & str_CheminComplet.Substring(Int_GetFileSEP).Replace(" ", "_")
                        mSave(m_FormReleve, str_CheminComplet, Int_FilterIndex, Str_Erreur)
                    End If
                End If
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(SaveAsToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Dim Ctrl As Object
        Dim Str_Erreur As String = ""

        Try
            ' Ctrl is declared As Object so that SelectedText is resolved at run time. mChampActif
            ' only returns TextBoxBase or ComboBox, and both expose that property.
            Ctrl = mChampActif()
            If Ctrl IsNot Nothing AndAlso Ctrl.SelectedText.Length > 0 Then
                Clipboard.SetText(Ctrl.SelectedText)
                ' Clearing the selection after copying it is what turns Copy into Cut.
                Ctrl.SelectedText = ""
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(CutToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim Ctrl As Object
        Dim Str_Erreur As String = ""

        Try
            Ctrl = mChampActif()
            ' Empty selections are skipped because Clipboard.SetText throws on an empty string.
            If Ctrl IsNot Nothing AndAlso Ctrl.SelectedText.Length > 0 Then
                Clipboard.SetText(Ctrl.SelectedText)
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(CopyToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Dim Ctrl As Object
        Dim Str_Erreur As String = ""

        Try
            Ctrl = mChampActif()
            ' ContainsText keeps non-text clipboard content, such as images, from being pasted.
            If Ctrl IsNot Nothing AndAlso Clipboard.ContainsText() Then
                ' Assigning SelectedText replaces the current selection, or inserts at the caret
                ' when nothing is selected.
                Ctrl.SelectedText = Clipboard.GetText()
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(PasteToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text box or combo box that has the focus in the active survey window, or
    ''' Nothing when the focus is elsewhere.
    ''' </summary>
    Private Function mChampActif() As Control
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Ctrl As Control = Nothing
        Dim Str_Erreur As String = ""

        ' The error string is ignored here. On failure m_FormReleve stays as mReleveActif left it,
        ' and the method simply returns Nothing when no form is found.
        mReleveActif(m_FormReleve, Str_Erreur)
        If m_FormReleve IsNot Nothing Then
            ' A container (the split panel) hands on to the control that has its focus.
            Ctrl = m_FormReleve.ActiveControl
            ' Each nested container (a SplitContainer, for example) is descended until a leaf
            ' control is reached. If ActiveControl is Nothing, the TypeOf test is false, the loop
            ' stops and the next line keeps Nothing.
            Do While TypeOf Ctrl Is ContainerControl
                Ctrl = CType(Ctrl, ContainerControl).ActiveControl
            Loop
            ' Any other focused control, such as a button or a grid, yields Nothing, so Cut, Copy
            ' and Paste do nothing.
            If Not (TypeOf Ctrl Is TextBoxBase Or TypeOf Ctrl Is ComboBox) Then Ctrl = Nothing
        End If
        Return Ctrl
    End Function

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        Me.ToolStrip.Visible = Me.ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        Me.StatusStrip.Visible = Me.StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        Dim ChildForm As Form
        ' MdiChildren returns an array built at the moment of the call, so closing children does
        ' not disturb the loop. A child that cancels its own closing stays open.
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub TSMI_PropReleve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_PropReleve.Click
        Dim Bool_OK As Boolean
        Dim Ind_Parc As Integer
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Str_Erreur As String = ""

        Try
            ' The scan stops at the first child with focus. If no child has focus, nothing happens
            ' and no message is shown.
            Do While Ind_Parc < MdiChildren.Length And Not Bool_OK
                m_FormReleve = MdiChildren(Ind_Parc)
                If MdiChildren(Ind_Parc).ContainsFocus Then
                    Bool_OK = True
                    m_FormReleve = MdiChildren(Ind_Parc)
                    m_FormReleve.ShowPropReleve(Str_Erreur)
                Else
                    Ind_Parc = Ind_Parc + 1
                End If
            Loop
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(TSMI_PropReleve_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub ParamToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParamToolStripMenuItem.Click
        Dim m_FormParam As FormPropApp
        Dim str_Erreur As String = ""

        Try
            m_FormParam = New FormPropApp()
            m_FormParam.CheminConfig = m_StrCheminConfig
            ' ShowDialog blocks until the dialog is closed, so the configuration is reread only
            ' after the user is done with it.
            m_FormParam.ShowDialog()
            ' The same fields are passed as in FormPrincipal_Load, so both calls go through one
            ' routine for reading the parameters.
            ChargeParam(m_StrCheminConfig, m_StrRepSauvegarde, m_StrRepImage, m_LngHauteurImage, m_StrAuteur, m_StrMailAuteur)
        Catch ex As Exception
            str_Erreur = "Procedure FormPrincipal(ParamToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If str_Erreur.Length > 0 Then
                MsgBox(str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub FormPrincipal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Bool_OK As Boolean
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Int_TypeReleve As Integer
        Dim Str_Erreur As String = ""
        Dim Str_CheminFichier As String = ""

        Try

            ' The configuration must be read before anything else, because every child window
            ' created afterwards receives m_StrCheminConfig.
            m_StrCheminConfig = My.Application.Info.DirectoryPath & "\Config.xml"
            ChargeParam(m_StrCheminConfig, m_StrRepSauvegarde, m_StrRepImage, m_LngHauteurImage, m_StrAuteur, m_StrMailAuteur)
            m_StrCatalogue = My.Application.Info.DirectoryPath & "\cataloguecim.xml"

            ' Dir returns an empty string when no matching file exists. The Archive attribute
            ' still matches ordinary files, so a missing catalogue gives only a warning, and
            ' startup goes on without the catalogue.
            If Dir(m_StrCatalogue, FileAttribute.Archive).Length = 0 Then
                MsgBox("Le catalogue d'aide à saisie est introuvable." & vbCrLf & _
                       "Le chemin requis est le suivant :" & vbCrLf & vbCrLf & "[" & m_StrCatalogue & "]", MsgBoxStyle.Exclamation)
            Else
                m_XmlDocCata = New XmlDocument
                m_XmlDocCata.Load(m_StrCatalogue)
            End If

            ' A survey is opened at startup only when exactly one argument is given, as happens
            ' when a file is opened from the shell. With zero or several arguments, nothing is
            ' opened.
            If My.Application.CommandLineArgs.Count = 1 Then
                Str_CheminFichier = My.Application.CommandLineArgs.Item(0)
                ' The comparison ignores case by upper-casing the path. For "Releve.cgwx", the
                ' ".CGW" test fails because the path ends in "GWX", and the ".CGWX" test then sets
                ' Cst_TypeCgwx.
                Bool_OK = Str_CheminFichier.ToUpper.EndsWith(".CGW")
                If Bool_OK Then
                    Int_TypeReleve = Cst_TypeCgw
                Else
                    Bool_OK = Str_CheminFichier.ToUpper.EndsWith(".CGWX")
                    If Bool_OK Then
                        Int_TypeReleve = Cst_TypeCgwx
                    Else
                        Bool_OK = Str_CheminFichier.ToUpper.EndsWith(".CSV")
                        If Bool_OK Then
                            Int_TypeReleve = Cst_TypeCsv
                        End If
                    End If
                End If

                ' Any other extension leaves Bool_OK False, and the argument is ignored without
                ' any message.
                If Bool_OK Then
                    m_FormReleve = New FormReleveImage()
                    m_FormReleve.MdiParent = Me
                    m_FormReleve.CheminConfig = m_StrCheminConfig
                    m_FormReleve.Fichier = Str_CheminFichier
                    m_FormReleve.CatalogueXml = m_XmlDocCata
                    If Int_TypeReleve = Cst_TypeCgw Then
                        Bool_OK = m_FormReleve.LoadCgw(Str_CheminFichier, Str_Erreur)
                    ElseIf Int_TypeReleve = Cst_TypeCsv Then
                        Bool_OK = m_FormReleve.LoadCgw(Str_CheminFichier, Str_Erreur)
                    Else
                        m_FormReleve.LoadCgwx(Str_CheminFichier, Str_Erreur)
                        Bool_OK = True
                    End If
                    ' This follows the same rule as OpenFile: the window is shown only when the
                    ' load reported no error and returned success; otherwise it is closed and
                    ' released.
                    If Str_Erreur.Length = 0 And Bool_OK Then
                        m_FormReleve.Show()
                    Else
                        m_FormReleve.Close()
                        m_FormReleve = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(FormPrincipal_Load); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Str_Erreur As String = ""

        Try
            mReleveActif(m_FormReleve, Str_Erreur)
            If Str_Erreur.Length = 0 Then
                If m_FormReleve IsNot Nothing Then
                    ' An empty Fichier means the survey has never been saved, so the Save As
                    ' dialog is used to obtain a path and a format.
                    If m_FormReleve.Fichier.Length = 0 Then
                        SaveAsToolStripMenuItem_Click(sender, e)
                    Else
                        ' A survey that already has a path is saved in place with its current
                        ' TypeReleve.
                        m_FormReleve.Save(Str_Erreur)
                    End If
                End If
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(SaveToolStripButton_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies a new path and type only when a path is given, then saves. With an empty
    ''' Str_Fichier, the form keeps its existing Fichier and TypeReleve. A Nothing form is a no-op,
    ''' and exceptions are turned into the error string rather than displayed.
    ''' </summary>
    Private Sub mSave(ByRef MdiForm As FormReleveImage, ByVal Str_Fichier As String, ByVal Int_TypeFichier As Integer, ByRef Str_Erreur As String)
        Try
            If Not (MdiForm Is Nothing) Then
                If Str_Fichier.Length > 0 Then
                    MdiForm.TypeReleve = Int_TypeFichier
                    MdiForm.Fichier = Str_Fichier
                End If
                MdiForm.Save(Str_Erreur)
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(mSave); Erreur : " & ex.Message
        End Try
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Str_Erreur As String = ""

        Try
            mReleveActif(m_FormReleve, Str_Erreur)
            If Str_Erreur.Length = 0 Then
                If m_FormReleve IsNot Nothing Then
                    If m_FormReleve.Fichier.Length = 0 Then
                        SaveAsToolStripMenuItem_Click(sender, e)
                    Else
                        m_FormReleve.Save(Str_Erreur)
                    End If
                End If
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(SaveToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns through MdiForm the first MDI child whose ContainsFocus is true; this is true when
    ''' the child itself or any control inside it has focus. MdiForm is reset to Nothing first, so
    ''' with no children the caller gets Nothing rather than its own earlier value.
    ''' </summary>
    Private Sub mReleveActif(ByRef MdiForm As FormReleveImage, ByRef Str_Erreur As String)
        Dim Bool_OK As Boolean
        Dim Ind_Parc As Integer

        Try
            MdiForm = Nothing
            Do While Ind_Parc < MdiChildren.Length And Not Bool_OK
                ' Each child is assigned to a FormReleveImage variable, so a child of any other
                ' type makes the implicit cast throw, and the Catch reports it.
                MdiForm = MdiChildren(Ind_Parc)
                If MdiChildren(Ind_Parc).ContainsFocus Then
                    Bool_OK = True
                    MdiForm = MdiChildren(Ind_Parc)
                Else
                    Ind_Parc = Ind_Parc + 1
                End If
            Loop
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(mReleveActif); Erreur : " & ex.Message
        End Try
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Str_Erreur As String = ""

        Try
            mReleveActif(m_FormReleve, Str_Erreur)
            If Str_Erreur.Length = 0 Then
                If m_FormReleve IsNot Nothing Then
                    ' Report is called only on the focused survey window, and only when the lookup
                    ' reported no error.
                    m_FormReleve.Report()
                End If
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(PrintPreviewToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub PrintPreviewToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton.Click
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Str_Erreur As String = ""

        Try
            mReleveActif(m_FormReleve, Str_Erreur)
            ' Unlike the menu version, this does not test the error string before calling Report.
            ' A lookup error is still shown in Finally.
            If Not (m_FormReleve Is Nothing) Then
                m_FormReleve.Report()
            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(PrintPreviewToolStripButton_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        TSB_PropReleve.Enabled = False
        TSMI_PropReleve.Enabled = False
        TSMI_FermerReleve.Enabled = False
    End Sub

    Private Sub TSMI_FermerReleve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_FermerReleve.Click
        Dim Bool_OK As Boolean
        Dim Ind_Parc As Integer
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Str_Erreur As String = ""

        Try
            ' The error test stops the scan once FermerReleve has filled Str_Erreur, which is then
            ' shown in Finally.
            Do While Ind_Parc < MdiChildren.Length And Not Bool_OK And Str_Erreur.Length = 0
                m_FormReleve = MdiChildren(Ind_Parc)
                If MdiChildren(Ind_Parc).ContainsFocus Then
                    Bool_OK = True
                    m_FormReleve = MdiChildren(Ind_Parc)
                    m_FormReleve.FermerReleve(Str_Erreur)
                Else
                    Ind_Parc = Ind_Parc + 1
                End If
            Loop
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(TSMI_FermerReleve_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim m_FormAPropos As FormAPropos
        Dim str_Erreur As String = ""

        Try
            m_FormAPropos = New FormAPropos()
            m_FormAPropos.ShowDialog()
            m_FormAPropos = Nothing
        Catch ex As Exception
            str_Erreur = "Procedure FormPrincipal(AboutToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If str_Erreur.Length > 0 Then
                MsgBox(str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub TSB_PropReleve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSB_PropReleve.Click
        Dim Bool_OK As Boolean
        Dim Ind_Parc As Integer
        Dim m_FormReleve As FormReleveImage = Nothing
        Dim Str_Erreur As String = ""

        Try
            Do While Ind_Parc < MdiChildren.Length And Not Bool_OK And Str_Erreur.Length = 0
                m_FormReleve = MdiChildren(Ind_Parc)
                If MdiChildren(Ind_Parc).ContainsFocus Then
                    Bool_OK = True
                    m_FormReleve = MdiChildren(Ind_Parc)
                    ' ShowPropReleve receives the same error string that Finally displays, so
                    ' failures inside it reach the user through one message box.
                    m_FormReleve.ShowPropReleve(Str_Erreur)
                Else
                    Ind_Parc = Ind_Parc + 1
                End If
            Loop
        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(TSB_PropReleve_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Dim p_Process As Process
        Dim Str_CheminFicAide As String = ""
        Dim Str_Erreur As String

        Str_Erreur = ""

        Try

            ' The help PDF is expected in the application folder under this exact name.
            Str_CheminFicAide = IO.Path.Combine(My.Application.Info.DirectoryPath, "Doc utilisation editeur CGW.pdf")
            ' When the help file is missing, nothing happens and no message is shown.
            If Dir(Str_CheminFicAide, FileAttribute.Archive).Length > 0 Then
                p_Process = New Process
                p_Process.StartInfo.FileName = Str_CheminFicAide
                p_Process.StartInfo.Verb = "Open"
                p_Process.StartInfo.CreateNoWindow = False
                ' With the Open verb on a document path, the shell hands the file to whatever
                ' program is associated with PDF files.
                p_Process.Start()
                p_Process = Nothing
            End If

        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(IndexToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

    Private Sub SiteWebToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SiteWebToolStripMenuItem.Click
        Dim p_Process As Process
        Dim Str_SiteWeb As String = ""
        Dim Str_Erreur As String

        Str_Erreur = ""

        Try

            Str_SiteWeb = "http://www.association-releves.example/"
            ' The site address is opened in the same way as the help file, so the shell's default
            ' handler for web addresses opens it. A failure to start is shown by Finally.
            p_Process = New Process
            p_Process.StartInfo.FileName = Str_SiteWeb
            p_Process.StartInfo.Verb = "Open"
            p_Process.StartInfo.CreateNoWindow = False
            p_Process.Start()
            p_Process = Nothing

        Catch ex As Exception
            Str_Erreur = "Procedure FormPrincipal(SiteWebToolStripMenuItem_Click); Erreur : " & ex.Message
        Finally
            If Str_Erreur.Length > 0 Then
                MsgBox(Str_Erreur, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub
End Class
