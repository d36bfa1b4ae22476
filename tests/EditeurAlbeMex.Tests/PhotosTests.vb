Imports System.Drawing.Imaging

''' <summary>The photo pane of the survey window.</summary>
Public Class PhotosTests

    ''' <summary>A folder of photos of different sizes and types, and a file that is no photo.</summary>
    Private Shared Function DossierPhotos() As String
        ' Each image gets an orange top-left quarter so that later checks can tell orientation
        ' after a turn. One size is small enough to fit the pane and one is large enough to need
        ' scrollbars.
        Dim Dossier As String = DossierTemp()
        ' Extensions differ in case (.JPEG) and in type, so the listing must accept upper-case and
        ' non-JPEG files.
        For Each Photo As Tuple(Of String, Integer, Integer, ImageFormat) In {Tuple.Create("grande.jpg", 1600, 1200, ImageFormat.Jpeg),
                                                                              Tuple.Create("petite.JPEG", 100, 80, ImageFormat.Jpeg),
                                                                              Tuple.Create("plan.bmp", 300, 200, ImageFormat.Bmp),
                                                                              Tuple.Create("croquis.gif", 200, 300, ImageFormat.Gif)}
            Using Bmp As New Bitmap(Photo.Item2, Photo.Item3)
                Using G As Graphics = Graphics.FromImage(Bmp)
                    G.Clear(Color.SteelBlue)
                    ' With integer division, for 1600x1200 the orange block covers x 0..799 and y
                    ' 0..599.
                    G.FillRectangle(Brushes.Orange, 0, 0, Photo.Item2 \ 2, Photo.Item3 \ 2)
                End Using
                Bmp.Save(Path.Combine(Dossier, Photo.Item1), Photo.Item4)
            End Using
        Next
        ' This is a non-image file that the photo list is expected to leave out.
        File.WriteAllText(Path.Combine(Dossier, "notes.txt"), "pas une photo")
        Return Dossier
    End Function

    Private Shared Sub Choisir(ByVal Releve As FormReleveImage, ByVal Nom As String)
        ' Single throws if no item or several items carry the name, so a missing or duplicated
        ' entry fails here. Selecting the item is what makes the pane show that photo.
        Releve.Lv_Image.Items.Cast(Of ListViewItem)().Single(Function(I) I.Text = Nom).Selected = True
        Pomper()
    End Sub

    <Fact>
    Public Sub LesPhotosDuDossierDesParametresSeListentSAffichentSeZoomentTournentEtDefilent()
        Dim Dossier As String = DossierPhotos()
        ' The image folder is set to the generated photos and the pane height to 400. The new
        ' survey window opens on that folder.
        ConfigNeuve("Jean Dupont", "jean@example.org", Dossier, 400)
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     Pomper()
                     Dim Releve As FormReleveImage = NouveauReleve(Principal)
                     Assert.Equal(Dossier, Releve.Tbx_CheminImage.Text)
                     ' The names are sorted before comparing because list order is not asserted,
                     ' and notes.txt must be absent.
                     Assert.Equal({"croquis.gif", "grande.jpg", "petite.JPEG", "plan.bmp"}, Releve.Lv_Image.Items.Cast(Of ListViewItem)().Select(Function(I) I.Text).OrderBy(Function(S) S).ToArray())

                     ' This is armed before any selection, so an error box raised while loading or
                     ' scrolling is answered instead of holding the thread. The list stays empty
                     ' only if no box appeared.
                     Dim Erreurs As List(Of String) = RepondreMessages(DialogResult.OK)
                     Choisir(Releve, "petite.JPEG")
                     ' At zoom 100 the 100x80 photo keeps its size and fits, so neither scrollbar
                     ' shows.
                     Assert.Equal(New Size(100, 80), Releve.Pb_Image.Image.Size)
                     Assert.False(Releve.Hsb_1.Visible Or Releve.Vsb_1.Visible)

                     Choisir(Releve, "grande.jpg")
                     Assert.Equal(New Size(1600, 1200), Releve.Pb_Image.Image.Size)
                     Assert.True(Releve.Hsb_1.Visible And Releve.Vsb_1.Visible)
                     ' Zoom 50 halves both sides: 1600x1200 becomes 800x600.
                     Releve.Nud_Zoom.Value = 50
                     Pomper()
                     Assert.Equal(New Size(800, 600), Releve.Pb_Image.Image.Size)
                     ' A right turn swaps the sides to 600x800. The 400x300 orange block becomes
                     ' 300x400 at x 300..599 and y 0..399, which contains (550, 50).
                     Releve.Btn_ImageFlipDroit.PerformClick()
                     Pomper()
                     Assert.Equal(New Size(600, 800), Releve.Pb_Image.Image.Size)
                     ' The orange quarter, top left in the photo, is top right after a right turn.
                     Assert.Equal(Color.Orange.ToArgb(), CType(Releve.Pb_Image.Image, Bitmap).GetPixel(550, 50).ToArgb())
                     ' Two left turns after the right turn make one net left turn from the
                     ' original. The orange block moves to the bottom left, x 0..299 and y
                     ' 400..799, which contains (50, 750).
                     Releve.Btn_ImageFlipGauche.PerformClick()
                     Releve.Btn_ImageFlipGauche.PerformClick()
                     Pomper()
                     Assert.Equal(New Size(600, 800), Releve.Pb_Image.Image.Size)
                     Assert.Equal(Color.Orange.ToArgb(), CType(Releve.Pb_Image.Image, Bitmap).GetPixel(50, 750).ToArgb())
                     ' Zoom 200 applies to the full-size turned photo, 1200x1600, not to the 50%
                     ' image, giving 2400x3200.
                     Releve.Nud_Zoom.Value = 200
                     Pomper()
                     Assert.Equal(New Size(2400, 3200), Releve.Pb_Image.Image.Size)

                     ' Setting Value raises no Scroll event, so OnScroll is invoked by reflection
                     ' to run the pane's scrolling code at position 60.
                     Releve.Hsb_1.Value = 60
                     Releve.Vsb_1.Value = 60
                     Declencher(Releve.Hsb_1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 60))
                     Declencher(Releve.Vsb_1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 60))
                     Assert.Empty(Erreurs)

                     ' Parcourir takes another folder.
                     Dim Autre As String = DossierTemp()
                     ' A single renamed bitmap makes the reload visible: the list must then hold
                     ' exactly tombe.bmp.
                     File.Copy(Path.Combine(Dossier, "plan.bmp"), Path.Combine(Autre, "tombe.bmp"))
                     Releve.Fbd_Repertoire.SelectedPath = Autre
                     ' The folder browser is answered OK, so Parcourir takes the SelectedPath
                     ' preset above.
                     QuandOuvert(Of Form)(Sub(Choix) Choix.DialogResult = DialogResult.OK, "DialogForm")
                     Releve.Btn_ParcourirImage.PerformClick()
                     Assert.Equal(Autre, Releve.Tbx_CheminImage.Text)
                     Assert.Equal("tombe.bmp", Releve.Lv_Image.Items.Cast(Of ListViewItem)().Single().Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LeSeparateurDeplaceEnregistreLaHauteurSansToucherAuReleve()
        ' Author and mail are empty and the height is 120, the distance the splitter should open
        ' at.
        ConfigNeuve("", "", "", 120)
        Dim Fichier As String = Path.Combine(DossierTemp(), "releve.Cgw")
        ' This is a minimal survey file whose first line holds the author and mail, used to check
        ' that moving the splitter leaves them alone.
        File.WriteAllLines(Fichier, {"Jean Dupont;jean@example.org", "05;Gap;05061;05000;Cimetière;1;Dupont;DUPONT;Pierre;;;;;;05;Gap;;"})
        SurFilUI(Sub()
                     Dim Principal As New FormPrincipal()
                     Principal.Show()
                     ' The window is built by hand instead of through NouveauReleve, so the survey
                     ' comes from the file and no properties dialog runs. CheminConfig and Fichier
                     ' are set before LoadCgw and Show.
                     Dim Releve As New FormReleveImage()
                     Releve.MdiParent = Principal
                     Releve.CheminConfig = My.Application.Info.DirectoryPath & "\Config.xml"
                     Releve.Fichier = Fichier
                     Releve.LoadCgw(Fichier, "")
                     Releve.Show()
                     Pomper()
                     ' The wait between two pumps gives the layout time to apply the stored
                     ' distance before it is read.
                     Threading.Thread.Sleep(300)
                     Pomper()
                     Assert.Equal(120, Releve.SplitContainer1.SplitterDistance)

                     ' Moving the splitter to 222 must write the height to Config.xml at once,
                     ' without any save of the survey.
                     Releve.SplitContainer1.SplitterDistance = 222
                     Pomper()
                     Dim Rep As String = "", Image As String = "", Auteur As String = "", Mail As String = "", Hauteur As Long
                     ChargeParam(My.Application.Info.DirectoryPath & "\Config.xml", Rep, Image, Hauteur, Auteur, Mail)
                     Assert.Equal(222, Hauteur)
                     ' The author in Config.xml stays empty: only the height was written.
                     Assert.Equal("", Auteur)
                     ' Saving with an empty argument returns True and keeps the file's first line
                     ' unchanged.
                     Assert.True(Releve.Save(""))
                     Assert.Equal("Jean Dupont;jean@example.org", File.ReadAllLines(Fichier)(0))

                     ' A survey window opened afterwards reads the new height of 222 from
                     ' Config.xml.
                     Dim Suivant As FormReleveImage = NouveauReleve(Principal)
                     Threading.Thread.Sleep(300)
                     Pomper()
                     Assert.Equal(222, Suivant.SplitContainer1.SplitterDistance)
                 End Sub)
    End Sub
End Class
