Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms as the program does: on one UI thread, with modal dialogs closed by
''' the test itself once they show.
''' </summary>
Friend Module Outils

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal Nom As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal Affichage As IntPtr) As Integer
    Private m_BolAffichagePret As Boolean

    ''' <summary>
    ''' Waits until the X display accepts a connection: Windows Forms under Mono opens it once, and
    ''' a refusal then breaks every later form of the run.
    ''' </summary>
    Private Sub AttendreAffichage()
        For Essai As Integer = 1 To 100
            Dim Affichage As IntPtr = XOpenDisplay(IntPtr.Zero)
            If Affichage <> IntPtr.Zero Then
                XCloseDisplay(Affichage)
                If Essai > 1 Then Console.WriteLine("display ready after " & Essai & " tries")
                Exit For
            End If
            Thread.Sleep(100)
        Next
        m_BolAffichagePret = True
    End Sub

    ''' <summary>Runs Corps on a new STA thread and rethrows what it threw.</summary>
    Public Sub SurFilUI(ByVal Corps As Action)
        If Not m_BolAffichagePret Then AttendreAffichage()
        Dim Erreur As Exception = Nothing
        Dim Fil As New Thread(Sub()
                                  Try
                                      Corps()
                                  Catch ex As Exception
                                      Erreur = ex
                                  Finally
                                      For Each F As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                          F.Dispose()
                                      Next
                                  End Try
                              End Sub)
        Fil.SetApartmentState(ApartmentState.STA)
        Fil.Start()
        ' A window left waiting for an answer (a message box nobody expected) fails the test
        ' instead of holding the whole run.
        If Not Fil.Join(TimeSpan.FromSeconds(60)) Then
            Fil.Abort()
            Fil.Join(TimeSpan.FromSeconds(5))
            Throw New TimeoutException("Une fenêtre attend encore une réponse : " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(F) F.Text)))
        End If
        If Erreur IsNot Nothing Then Throw New Exception(Erreur.Message, Erreur)
    End Sub

    ''' <summary>
    ''' Once a form of type T is open (a modal dialog the next call shows), runs Agir on it from the
    ''' dialog's own message loop, then closes it if Agir left it open.
    ''' </summary>
    Public Sub QuandOuvert(Of T As Form)(ByVal Agir As Action(Of T), Optional ByVal NomDeType As String = Nothing)
        Dim Minuterie As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Minuterie.Tick, Sub()
                                       Dim F As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(O) NomDeType Is Nothing OrElse O.GetType().Name = NomDeType)
                                       If F IsNot Nothing AndAlso F.Visible Then
                                           Minuterie.Stop()
                                           Agir(F)
                                           If Not F.IsDisposed AndAlso F.Visible Then F.Close()
                                       End If
                                   End Sub
        Minuterie.Start()
    End Sub

    ''' <summary>Lets the UI thread handle what is pending (layout, focus, paint).</summary>
    Public Sub Pomper()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>
    ''' Answers the next message boxes (MsgBox) in turn with the given buttons and returns their
    ''' texts as they show.
    ''' </summary>
    Public Function RepondreMessages(ByVal ParamArray Reponses() As DialogResult) As List(Of String)
        Dim Textes As New List(Of String)
        Dim Minuterie As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Minuterie.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           If F.GetType().Name = "MessageBoxForm" AndAlso F.Visible AndAlso Textes.Count < Reponses.Length Then
                                               Textes.Add(CStr(F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)))
                                               F.DialogResult = Reponses(Textes.Count - 1)
                                               If Textes.Count = Reponses.Length Then Minuterie.Stop()
                                           End If
                                       Next
                                   End Sub
        Minuterie.Start()
        Return Textes
    End Function

    ''' <summary>Gives the focus to Ctrl, as a click or Tab would, then types Texte in it.</summary>
    Public Sub Saisir(ByVal Ctrl As Control, ByVal Texte As String)
        Ctrl.Focus()
        Pomper()
        Ctrl.Text = Texte
        Pomper()
    End Sub

    ''' <summary>Raises one of a control's protected events (OnKeyPress, OnColumnClick...).</summary>
    Public Sub Declencher(ByVal Ctrl As Control, ByVal Methode As String, ByVal Args As EventArgs)
        Ctrl.GetType().GetMethod(Methode, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {Args.GetType()}, Nothing).Invoke(Ctrl, {Args})
        Pomper()
    End Sub

    ''' <summary>The program's Config.xml, rewritten with these settings.</summary>
    Public Function ConfigNeuve(ByVal Auteur As String, ByVal Mail As String, Optional ByVal RepImage As String = "", Optional ByVal Hauteur As Long = 0) As String
        Dim Chemin As String = My.Application.Info.DirectoryPath & "\Config.xml"
        SauveParam(Chemin, "", RepImage, Hauteur, Auteur, Mail)
        Return Chemin
    End Function

    ''' <summary>
    ''' Fichier > Nouveau in the main window, answering the properties dialog with a department,
    ''' a commune, the author and the mail; returns the new survey window.
    ''' </summary>
    Public Function NouveauReleve(ByVal Principal As FormPrincipal, Optional ByVal Auteur As String = "Jean Dupont", Optional ByVal Mail As String = "jean@example.org") As FormReleveImage
        QuandOuvert(Of FormPropReleve)(Sub(D)
                                           Saisir(D.Cbx_Dept, "05 - Hautes-Alpes")
                                           Saisir(D.Cbx_Commune, "Gap")
                                           Saisir(D.Tbx_Cimetiere, "Cimetière communal")
                                           D.Tbx_Auteur.Text = Auteur
                                           D.Tbx_Mail.Text = Mail
                                           D.Btn_Valider.PerformClick()
                                       End Sub)
        Principal.NewToolStripMenuItem.PerformClick()
        Pomper()
        Return CType(Principal.ActiveMdiChild, FormReleveImage)
    End Function

    ''' <summary>
    ''' Types a grave in the survey window's form, field after field in the tab order (numtombe,
    ''' famille, nom, prenom, nomconjoint, datenais, datedeces, age, numannee, dept, commune,
    ''' notesindiv, notestombe), then clicks Ajouter (or Valider).
    ''' </summary>
    Public Sub SaisirTombe(ByVal Releve As FormReleveImage, ByVal ParamArray Valeurs() As String)
        Dim Champs() As Control = {Releve.Tbx_Tombe, Releve.Cbx_Famille, Releve.Cbx_Nom, Releve.Cbx_Prenoms, Releve.Cbx_NomConjoint,
                                   Releve.Tbx_DateNais, Releve.Tbx_DateDeces, Releve.Tbx_Age, Releve.Tbx_NumAnnee, Releve.Cbx_Dept,
                                   Releve.Cbx_Com, Releve.Tbx_NotesIndiv, Releve.Tbx_NotesTombe}
        For i As Integer = 0 To Valeurs.Length - 1
            If Valeurs(i) IsNot Nothing Then Saisir(Champs(i), Valeurs(i))
        Next
        Releve.Btn_AjtModif.PerformClick()
        Pomper()
    End Sub

    ''' <summary>The texts of a row of the grave list, the number column first.</summary>
    Public Function Ligne(ByVal Releve As FormReleveImage, ByVal Index As Integer) As String()
        Return Releve.Lv_Tombes.Items(Index).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(S) S.Text).ToArray()
    End Function

    ''' <summary>A new empty folder under the system temporary folder.</summary>
    Public Function DossierTemp() As String
        Dim Chemin As String = Path.Combine(Path.GetTempPath(), "albemex-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Chemin)
        Return Chemin
    End Function
End Module
