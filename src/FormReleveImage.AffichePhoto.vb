' Redraws the form's picture box at a chosen zoom and rotation, then paints the part picked by the
' two scroll bars. mAffichePhoto rebuilds the scaled bitmap only when the zoom changes and stores
' it as Pb_Image's image. It then derives a pixel offset from Hsb_1 and Vsb_1 and draws a
' box-sized window of that bitmap straight onto the box. Any failure comes back as text in
' Str_Erreur rather than as an exception, and Str_Erreur is left untouched on success.
Partial Public Class FormReleveImage
    Inherits System.Windows.Forms.Form

#Region "Fonctions et Sub propres au formulaire"
    Private Sub mAffichePhoto(ByRef ImageOriginale As Image, ByVal Dcm_ZoomInitial As Decimal, ByVal Dcm_NouveauZoom As Decimal, ByVal Int_RotateFlipImage As Integer, ByRef Str_Erreur As String)
        Try
            If ImageOriginale Is Nothing = False Then
                ' An unchanged zoom skips the rebuild and reuses the bitmap already in Pb_Image,
                ' so a new Int_RotateFlipImage takes effect only together with a zoom change; with
                ' no image in the box yet, the code below throws and ends as the error message.
                If Dcm_ZoomInitial = Dcm_NouveauZoom Then
                Else
                    Dim BmpZoom As System.Drawing.Bitmap = Nothing
                    Dim Bmpobj As New Bitmap(ImageOriginale)
                    ' Codes 0 to 3 turn the copy by 0, 90, 180 or 270 degrees clockwise, and any
                    ' other code leaves it as loaded; working on a copy keeps ImageOriginale
                    ' unrotated.
                    Select Case Int_RotateFlipImage
                        Case 0
                            Bmpobj.RotateFlip(System.Drawing.RotateFlipType.RotateNoneFlipNone)
                        Case 1
                            Bmpobj.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                        Case 2
                            Bmpobj.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                        Case 3
                            Bmpobj.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone)
                    End Select
                    Dim ImageX As Image = Bmpobj
                    Dim iW, iH As Integer
                    ' The zoom is a percentage: an 800×600 picture at 150 gives 1200×900, and a
                    ' size that rounds to 0 makes New Bitmap throw.
                    iW = ImageX.Width * 0.01! * Dcm_NouveauZoom
                    iH = ImageX.Height * 0.01! * Dcm_NouveauZoom
                    BmpZoom = New Bitmap(iW, iH)
                    Dim dfx As Graphics
                    dfx = Graphics.FromImage(BmpZoom)
                    dfx.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
                    Dim dr As New Rectangle(0, 0, BmpZoom.Width, BmpZoom.Height)
                    dfx.DrawImage(ImageX, dr, 0, 0, ImageX.Width, ImageX.Height, GraphicsUnit.Pixel)
                    dfx.Dispose()
                    Bmpobj.Dispose()
                    ' The picture replaced is released once the box no longer shows it.
                    Dim Img_Remplacee As Image = Pb_Image.Image
                    Pb_Image.Image = BmpZoom
                    If Img_Remplacee IsNot Nothing Then Img_Remplacee.Dispose()

                    Pb_Image.Refresh()
                End If
                ' Definit Zone Globale
                Dim rx1 As New Rectangle(0, 0, Pb_Image.Width, Pb_Image.Height)
                ' Definit image affichee a l'ecran
                Dim iX, iY, tW, tH As Integer

                If (Pb_Image.Image.Width > Pb_Image.Width) Then
                    ' The offset maps the scroll value onto the hidden width, plus 4: with a
                    ' 1000-pixel image, a 400-pixel box, range 0 to 109 and Value 50, iX = 50 ×
                    ' 600 / 100 + 4 = 304, and Value is then reset to 304 × 109 / 1000, rounded to
                    ' 33.
                    iX = Hsb_1.Value * (Pb_Image.Image.Width - Pb_Image.Width) / (Hsb_1.Maximum - Hsb_1.Minimum - 9) + 4
                    Hsb_1.Value = iX * (Hsb_1.Maximum - Hsb_1.Minimum) / Pb_Image.Image.Width
                Else
                    iX = 0
                    Hsb_1.Value = 0
                End If
                If (Pb_Image.Image.Height > Pb_Image.Height) Then
                    iY = Vsb_1.Value * (Pb_Image.Image.Height - Pb_Image.Height) / (Vsb_1.Maximum - Vsb_1.Minimum - 9) + 4
                    Vsb_1.Value = iY * (Vsb_1.Maximum - Vsb_1.Minimum) / Pb_Image.Image.Height
                Else
                    iY = 0
                    Vsb_1.Value = 0
                End If

                ' Calc visible part of image

                tW = Pb_Image.Width
                tH = Pb_Image.Height


                Dim Rect_Source = New Rectangle(iX, iY, tW, tH)
                ' The window is drawn on the control's surface, over what the box itself painted.
                Dim g As Graphics = Pb_Image.CreateGraphics()

                ' Paint image

                g.DrawImage(Pb_Image.Image, rx1, Rect_Source, GraphicsUnit.Pixel)

                g.Dispose()

            End If
        Catch ex As Exception
            Str_Erreur = "Procedure FormReleveImage(mAffichePhoto); Erreur : " & ex.Message
        End Try
    End Sub

#End Region

End Class
