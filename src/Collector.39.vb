' Builds the HTML fragment for one stamp on an album page as a series of absolutely placed div
' blocks, joining markup pieces held in modlang with coordinates scaled by dCoeff. The stamp image
' is found from the country and number, a 240×240 thumbnail is written beside it when the file
' exceeds 65536 bytes, and the image is scaled to a height of 32; those scaled sizes then drive
' every later block. The optional blocks (photo with zoom link, count panel, number label, black
' backing, double frame, text panel) are appended in a fixed order, each under its own flag. The
' form field sTypeSort sets the text size and class, and the text panel also appends one column to
' Large.
Partial Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the decoded stamp bitmap only inside the Try below, where it is disposed once its size
    ''' has been read, so it is never left holding an image between calls.
    ''' </summary>
    Dim IMAGETIMBRE As Bitmap
    ''' <summary>
    ''' Read but never assigned in this method: it is searched with InStr to pick the text size and
    ''' is written as-is into the class and style parts of the generated markup.
    ''' </summary>
    Dim sTypeSort As Object

    ''' <summary>
    ''' Returns the HTML for one stamp on an album page. When bTexte is set, it also records the key
    ''' and counts in Large.
    ''' </summary>
    Public Function GenerateHtmlTimbreAnnee(ByVal nNbTbrTotal As Integer, ByVal nNbOblitere As Integer, ByVal sDescription As String, ByVal sCouleur As String, ByVal dCoeff As Double,
                                            ByVal sNumero As String, ByVal sAnnee As String, ByVal sPays As String,
                                            ByVal sX As Integer, ByVal sY As Integer, ByVal bNumerotation As Boolean,
                                            ByVal bEncadrement As Boolean, ByVal bFondNoir As Boolean, ByVal bPhotos As Boolean, ByVal bClasses As Boolean, ByVal bTexte As Boolean, ByVal bZoom As Boolean,
                                            ByVal sCoteNeuf As String, ByVal sCoteOblit As String, ByVal sObservation As String, ByVal sAlbum As String, ByVal sPage As String, ByVal sImpression As String,
                                            ByVal sDentelure As String, ByVal sValeur As String, ByVal sClé As String)

        ' Ratio that brings the image to a height of 32, e.g. 32 / 320 = 0.1 for a 240×320
        ' picture.
        Dim dCoeffPhoto As Double

        ' The fragment is built by appending to this string and returned whole; every block below
        ' adds to it and none removes anything.
        Dim sHTML As Object
        sHTML = ""

        Dim sNomFichierPetit As String
        Dim sNomFichierPleinePage As String
        sNomFichierPleinePage = sNumero
        ' The thumbnail name wraps the stamp number in the Def_NomFichierMini prefix and suffix,
        ' while the full-page name puts it under the country folder with the same suffix.
        sNomFichierPetit = modlang.Def_NomFichierMini(0) & sNomFichierPleinePage & modlang.Def_NomFichierMini(1)
        sNomFichierPleinePage = modlang.Def_Pays(0) & sPays & modlang.Def_Pays(1) & sNomFichierPleinePage & modlang.Def_NomFichierMini(1)

        ' If the full image is not in the application folder, both names switch to the
        ' unknown-stamp placeholders, so the file opened below is the placeholder image.
        If Not System.IO.File.Exists(Dossier_Appli & modlang.Def_Separateur_Dossier(0) & sNomFichierPleinePage) Then
            sNomFichierPetit = modlang.Def_NomFichierMini_Inconnu(0)
            sNomFichierPleinePage = modlang.Def_NomFichier_Inconnu
        End If

        Dim sNomFichierGrand As Object
        sNomFichierGrand = sNomFichierPleinePage

        Dim sAdrMiniWEB As Object
        ' Full path of the image actually opened, built after the placeholder check so it already
        ' points at the placeholder when the stamp image is absent.
        sAdrMiniWEB = Dossier_Appli & modlang.Def_Separateur_Dossier(0) & sNomFichierPleinePage

        Dim sDossierPays As Object
        sDossierPays = Dossier_Appli & modlang.Def_Pays(0) & sPays
        ' Creates the country folder when it is missing, so the thumbnail save inside the Try has
        ' a folder to write into.
        If Not System.IO.Directory.Exists(sDossierPays) Then
            System.IO.Directory.CreateDirectory(sDossierPays)
        End If

        Dim FekImage As System.IO.FileStream
        FekImage = New System.IO.FileStream(sAdrMiniWEB, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim LargPhoto As Integer
        Dim HautPhoto As Integer
        Dim bOKImage As Boolean

        Try
            IMAGETIMBRE = Image.FromStream(FekImage)

            ' A thumbnail is produced only for files larger than 65536 bytes and only when one
            ' does not exist yet; either way the large image link then points at the thumbnail
            ' path relative to the application folder.
            If FekImage.Length > 65536 Then
                If Not System.IO.File.Exists(sDossierPays & modlang.Def_Separateur_Dossier(0) & sNomFichierPetit) Then
                    IMAGETIMBRE = RedimImage(IMAGETIMBRE, 240, 240)
                    IMAGETIMBRE.Save(sDossierPays & modlang.Def_Separateur_Dossier(0) & sNomFichierPetit, System.Drawing.Imaging.ImageFormat.Jpeg)
                End If
                sNomFichierGrand = modlang.Def_Pays(0) & sPays & modlang.Def_Separateur_Dossier(0) & sNomFichierPetit
            End If

            ' When a thumbnail was just produced, these dimensions come from the resized bitmap
            ' returned by RedimImage; otherwise they come from the file as loaded.
            LargPhoto = IMAGETIMBRE.Width
            HautPhoto = IMAGETIMBRE.Height

            IMAGETIMBRE.Dispose()

            dCoeffPhoto = 32 / HautPhoto

            ' The width keeps the aspect ratio at a height of 32 and is rounded on assignment to
            ' Integer: 240×320 gives 24×32, and 800×300 gives 85×32.
            LargPhoto = LargPhoto * dCoeffPhoto
            HautPhoto = 32
            bOKImage = True

        Catch ex As Exception
            ' If the image cannot be decoded, fixed placeholder sizes are used, bOKImage stays
            ' False so the zoom link is left out, and the browser control and a message box point
            ' the user to the site.
            LargPhoto = 308
            HautPhoto = 201
            sNomFichierGrand = modlang.Def_NomFichier_Inconnu
            bOKImage = False
            WebCDCollector.Navigate(New Uri(modlang.Def_Collector_Site))
            MsgBox(modlang.Def_Collector_Rename, MsgBoxStyle.Information, modlang.Def_Collector_Site_Info_Fermer)
        End Try
        FekImage.Close()

        Dim DitanceFeuillePays As Double
        DitanceFeuillePays = 3.5

        ' Text size starts at 3.5, drops to 3.2 when sTypeSort contains the stamp, country or
        ' theme marker, and becomes 3.7 when it contains the album marker; the album test runs
        ' last, so it wins when several markers match.
        If (InStr(sTypeSort, modlang.Def_Stamp(0)) Or InStr(sTypeSort, modlang.Def_Pays(0)) Or InStr(sTypeSort, modlang.Def_Theme(0))) Then
            DitanceFeuillePays = 3.2
        End If

        If InStr(sTypeSort, modlang.Def_Album(0)) Then
            DitanceFeuillePays = 3.7
        End If

        If bPhotos Then
            ' The photo block sits at the stamp position times dCoeff, e.g. sX = 100 and dCoeff =
            ' 1.5 gives a left of 150.
            sHTML = sHTML & modlang.Def_Div_Position & CInt(sX * dCoeff) & modlang.Def_Separateur_Width & CInt(sY * dCoeff) & modlang.Def_Div_Width
            Dim CouleurCadre As Object
            CouleurCadre = modlang.Def_Cadre_Rouge
            ' The frame is black only when no copy is held and bClasses is set; in every other
            ' case it is red.
            If nNbTbrTotal = 0 And bClasses Then
                CouleurCadre = modlang.Def_Cadre_noir
            End If
            Dim LargeurCadre As Object
            LargeurCadre = 9
            ' Wide images (scaled width over 70) use a zoom factor of 6 instead of 9, so a 24×32
            ' image opens at 216×288 and an 85×32 one at 510×192.
            If LargPhoto > 70 Then
                LargeurCadre = 6
            End If

            sHTML = sHTML & modlang.Def_Div_Image_Source & sNomFichierGrand.Replace(modlang.Def_Separateur_Dossier(0), modlang.Def_Separateur_Dossier(2))
            ' Wide images are fixed to a width of 65 scaled units; narrow ones are fixed by their
            ' height of 32 scaled units.
            If LargPhoto > 70 Then
                sHTML = sHTML & modlang.Def_Div_Image_Largeur & CInt(65 * dCoeff)
            Else
                sHTML = sHTML & modlang.Def_Div_Image_Hauteur & CInt(HautPhoto * dCoeff)
            End If


            sHTML = sHTML & CouleurCadre & modlang.Def_Balise_Fin_Div

            ' The zoom call receives the file, country, year, number, description, colour and the
            ' enlarged size, with folder separators swapped for form 1 and the quote character
            ' swapped in free text so the script argument list stays intact.
            If bZoom And bOKImage = True Then
                sHTML = sHTML & modlang.Def_Div_JavasriptZoomImage & sNomFichierPleinePage.Replace(modlang.Def_Separateur_Dossier(0), modlang.Def_Separateur_Dossier(1)) & modlang.Def_Separateur_Virgule _
                & sPays.Replace(modlang.Def_Separateur_Dossier(0), modlang.Def_Separateur_Dossier(1)) & modlang.Def_Separateur_Virgule _
                & sAnnee.Replace(modlang.Def_Separateur_Dossier(0), modlang.Def_Separateur_Dossier(1)) & modlang.Def_Separateur_Point_Virgule _
                & sNumero.Replace(modlang.Def_Separateur_Dossier(0), modlang.Def_Separateur_Dossier(1)) & modlang.Def_Separateur_guillemet _
                & sDescription.Replace(modlang.Def_Separateur_Dossier(0), modlang.Def_Separateur_Dossier(1)).Replace(modlang.Def_Separateur_guillemet(0), Chr(148)) & modlang.Def_Separateur_guillemet _
                & sCouleur.Replace(modlang.Def_Separateur_Dossier(0), modlang.Def_Separateur_Dossier(1)).Replace(modlang.Def_Separateur_guillemet(0), Chr(148)) & modlang.Def_Separateur_Virgule _
                & (LargPhoto * LargeurCadre) & modlang.Def_Separateur_Virgule _
                & (HautPhoto * LargeurCadre) & modlang.Def_Div_JavasriptZoomImage_Fin
            End If

            sHTML = sHTML & modlang.Def_Div_Fin
        End If

        If bClasses Then
            ' The count panel sits 13 units left of and 1 unit above the stamp, and shows the
            ' unused count (total minus used) followed by the used count.
            sHTML = sHTML & modlang.Def_Div_Position & CInt((sX - 13) * dCoeff) & modlang.Def_Separateur_Width & CInt((sY - 1) * dCoeff) & modlang.Def_Div_Width_Hauteur
            sHTML = sHTML & modlang.Def_Div_Classe & sTypeSort & modlang.Def_Div_TexteImage & modlang.Def_Div_Taille & CInt(DitanceFeuillePays * dCoeff) & modlang.Def_Div_TexteImage_Debut & modlang.Def_Div_Classe_Fin
            sHTML = sHTML & modlang.Def_Div_Texte_Point & sClé & modlang.Def_Div_Font

            sHTML = sHTML & CStr(nNbTbrTotal - nNbOblitere) & modlang.Def_Div_TailleFont_Couleur_Fond
            sHTML = sHTML & modlang.Def_Div_Fin
            sHTML = sHTML & modlang.Def_Div_Texte_Point & sClé & modlang.Def_Div_Font

            sHTML = sHTML & CStr(nNbOblitere) & modlang.Def_Div_TailleFont_Couleur_Fond
            sHTML = sHTML & modlang.Def_Div_Fin
        End If


        If bNumerotation Then
            sHTML = sHTML & modlang.Def_Div_Position_Centre & CInt(sX * dCoeff) & modlang.Def_Separateur_Width

            If LargPhoto > 70 Then
                ' The number label goes 2 units under the displayed image: for a wide 85×32 image
                ' at dCoeff 1 the offset is 32 × 65 / 85 ≈ 24, plus 2.
                sHTML = sHTML & (CInt(sY * dCoeff) + CInt(HautPhoto * dCoeff * 65 / LargPhoto) + 2) & modlang.Def_Div_TailleFont12Pts
            Else
                sHTML = sHTML & (CInt(sY * dCoeff) + CInt(HautPhoto * dCoeff) + 2) & modlang.Def_Div_TailleFont8Pts
            End If

            ' The size goes in the style part, as in the text panel below (Def_Div_TexteImage).
            sHTML = sHTML & CStr(modlang.Def_Div_Texte_Point) & sTypeSort & modlang.Def_Div_TexteImage & CInt(DitanceFeuillePays * dCoeff) & modlang.Def_Div_TexteImage_Debut & sNumero & modlang.Def_Div_Fin

        End If

        If bFondNoir Then

            ' The black backing starts one unit up and left of the image and is 4 wider and 2
            ' taller than the displayed size, so it shows as a border around it.
            sHTML = sHTML & modlang.Def_Div_Position & (CInt(sX * dCoeff) - 1) & modlang.Def_Separateur_Width & (CInt(sY * dCoeff) - 1) & modlang.Def_Div_Width_Hauteur_fond

            If LargPhoto > 70 Then
                sHTML = sHTML & modlang.Def_Div_Largeur & (CInt(65 * dCoeff) + 4) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Position_Hauteur & (CInt(HautPhoto * dCoeff * 65 / LargPhoto) + 2) & modlang.Def_Div_TailleFont2
                sHTML = sHTML & modlang.Def_Div_Left & (CInt(65 * dCoeff) + 4) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Top & (CInt(HautPhoto * dCoeff * 65 / LargPhoto) + 2) & modlang.Def_Div_TailleFont4
                sHTML = sHTML & modlang.Def_Div_Fin

            Else
                sHTML = sHTML & modlang.Def_Div_Largeur & (CInt(LargPhoto * dCoeff) + 4) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Position_Hauteur & (CInt(HautPhoto * dCoeff) + 2) & modlang.Def_Div_TailleFont8
                sHTML = sHTML & modlang.Def_Div_Left & (CInt(LargPhoto * dCoeff) + 4) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Top & (CInt(HautPhoto * dCoeff) + 2) & modlang.Def_Div_TailleFont4
                sHTML = sHTML & modlang.Def_Div_Fin

            End If

        End If

        If bEncadrement Then

            ' Two nested frames are drawn: the outer one starts 3 units out and is 8 wider and 6
            ' taller, and the inner one starts 2 units out and is 6 wider and 4 taller.
            sHTML = sHTML & modlang.Def_Div_Position_Centre & (CInt(sX * dCoeff) - 3) & modlang.Def_Separateur_Width & (CInt(sY * dCoeff) - 3) & modlang.Def_Div_Width_Hauteur_encadrement

            If LargPhoto > 70 Then
                sHTML = sHTML & modlang.Def_Div_Largeur & (CInt(65 * dCoeff) + 8) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Position_Hauteur & (CInt(HautPhoto * dCoeff * 65 / LargPhoto) + 6) & modlang.Def_Div_TailleFont2
                sHTML = sHTML & modlang.Def_Div_Left & (CInt(65 * dCoeff) + 8) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Top & (CInt(HautPhoto * dCoeff * 65 / LargPhoto) + 6) & modlang.Def_Div_TailleFont4
                sHTML = sHTML & modlang.Def_Div_Fin
            Else
                sHTML = sHTML & modlang.Def_Div_Largeur & (CInt(LargPhoto * dCoeff) + 8) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Position_Hauteur & (CInt(HautPhoto * dCoeff) + 6) & modlang.Def_Div_TailleFont8
                sHTML = sHTML & modlang.Def_Div_Left & (CInt(LargPhoto * dCoeff) + 8) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Top & (CInt(HautPhoto * dCoeff) + 6) & modlang.Def_Div_TailleFont4
                sHTML = sHTML & modlang.Def_Div_Fin
            End If


            sHTML = sHTML & modlang.Def_Div_Position_Centre & (CInt(sX * dCoeff) - 2) & modlang.Def_Separateur_Width & (CInt(sY * dCoeff) - 2) & modlang.Def_Div_Width_Hauteur_encadrement

            If LargPhoto > 70 Then
                sHTML = sHTML & modlang.Def_Div_Largeur & (CInt(65 * dCoeff) + 6) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Position_Hauteur & (CInt(HautPhoto * dCoeff * 65 / LargPhoto) + 4) & modlang.Def_Div_TailleFont2
                sHTML = sHTML & modlang.Def_Div_Left & (CInt(65 * dCoeff) + 6) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Top & (CInt(HautPhoto * dCoeff * 65 / LargPhoto) + 4) & modlang.Def_Div_TailleFont4
                sHTML = sHTML & modlang.Def_Div_Fin
            Else
                sHTML = sHTML & modlang.Def_Div_Largeur & (CInt(LargPhoto * dCoeff) + 6) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Position_Hauteur & (CInt(HautPhoto * dCoeff) + 4) & modlang.Def_Div_TailleFont8
                sHTML = sHTML & modlang.Def_Div_Left & (CInt(LargPhoto * dCoeff) + 6) & modlang.Def_Div_Position_Width
                sHTML = sHTML & modlang.Def_Div_Top & (CInt(HautPhoto * dCoeff) + 4) & modlang.Def_Div_TailleFont4
                sHTML = sHTML & modlang.Def_Div_Fin
            End If
        End If

        If bTexte Then
            Dim ValeurCadre As Object
            ' The value is formatted as currency with 2 decimals and then parsed back, so
            ' ValeurTimbre is the rounded number used for the zero test.
            ValeurCadre = FormatCurrency(sValeur, 2, , TriState.True, TriState.True)

            Dim ValeurTimbre As Object
            ValeurTimbre = CDbl(ValeurCadre)

            sValeur = modlang.Def_Vide
            ' A zero value yields the free wording, singular for one copy and plural for more;
            ' with zero copies the value text stays empty.
            If (ValeurTimbre = 0) Then
                If nNbTbrTotal = 1 Then
                    sValeur = modlang.Def_Timbre_Gratuit
                ElseIf nNbTbrTotal > 1 Then
                    sValeur = modlang.Def_Timbre_Gratuit_Plurel
                End If
            Else
                If nNbTbrTotal < 2 Then
                    sValeur = modlang.Def_Valeur_Timbre & ValeurCadre & modlang.Def_Devise
                Else
                    sValeur = modlang.Def_Valeur_Timbre_Plurel & ValeurCadre & modlang.Def_Devise
                End If
            End If

            ' These language checks run after the generic wording and overwrite sValeur whenever
            ' the language text matches, so they take precedence; a count below 2, including 0,
            ' uses the singular form.
            If AlerteLanguage.Text = modlang.Def_Langue_Francais Then
                If nNbTbrTotal < 2 Then
                    sValeur = modlang.Def_Recherche_Info & ValeurCadre & modlang.Def_Devise
                Else
                    sValeur = modlang.Def_Recherche_Info_Plurel & ValeurCadre & modlang.Def_Devise
                End If
            End If

            If (AlerteLanguage.Text = modlang.Def_Langue_Anglais) Then
                If nNbTbrTotal < 2 Then
                    sValeur = modlang.Def_Valeur_Timbre_Anglais & ValeurCadre & modlang.Def_Devise
                Else
                    sValeur = modlang.Def_Valeur_Timbre_Plurel_Anglais & ValeurCadre & modlang.Def_Devise
                End If
            End If

            Dim sFin As String

            ' Each count label follows the same pattern: 0 gives a fixed wording without a number,
            ' 1 gives the number with the singular suffix, and larger counts use the plural
            ' suffix.
            If nNbTbrTotal = 0 Then
                sFin = modlang.Def_Timbre_Inconnu
            ElseIf nNbTbrTotal < 2 Then
                sFin = nNbTbrTotal & modlang.Def_Timbre
            Else
                sFin = nNbTbrTotal & modlang.Def_Timbre_Pluriel
            End If

            Dim sFinO As String

            If nNbOblitere = 0 Then
                sFinO = modlang.Def_Timbre_Obliteres
            ElseIf nNbOblitere < 2 Then
                sFinO = nNbOblitere & modlang.Def_Timbre_Obliteres_Oblitere
            Else
                sFinO = nNbOblitere & modlang.Def_Timbre_Obliteres_Pluriel
            End If

            Dim sFinNO As String

            If (nNbTbrTotal - nNbOblitere) = 0 Then
                sFinNO = modlang.Def_Timbre_non_obliteres
            ElseIf (nNbTbrTotal - nNbOblitere) < 2 Then
                sFinNO = (nNbTbrTotal - nNbOblitere) & modlang.Def_Timbre_non_obliteres_non_obliteres
            Else
                sFinNO = (nNbTbrTotal - nNbOblitere) & modlang.Def_Timbre_non_obliteres_pluriel
            End If

            ' The text panel sits 70 units to the right of the stamp and 1 unit above it, with a
            ' width of 120 scaled units.
            sHTML = sHTML & modlang.Def_Div_Position_Centre & CInt((70 + sX) * dCoeff) & modlang.Def_Separateur_Width & CInt((sY - 1) * dCoeff) & modlang.Def_Div_Width_Hauteur_Debut & CInt(120 * dCoeff) & modlang.Def_Div_TailleFont4
            sHTML = sHTML & modlang.Def_Div_Texte_Point & sTypeSort & modlang.Def_Div_TexteImage & CInt(DitanceFeuillePays * dCoeff) & modlang.Def_Div_TexteImage_Debut

            ' Def_Pays is indexed everywhere else (folder prefix and separator); its third item is
            ' the country label.
            sHTML = sHTML & modlang.Def_Pays(2) & sPays & modlang.Def_Annee & sAnnee & modlang.Def_Numero & sNumero & modlang.Def_Couronne & sDescription.Replace(modlang.Def_Separateur_guillemet(0), modlang.Def_Separateur_Dossier(2)) & modlang.Def_Couronne & sCouleur & modlang.Def_Couronne & modlang.Def_Balise_Fin_FontSize
            ' The new and used catalogue values are both formatted with 2 decimals, with the euro
            ' sign between them.
            sHTML = sHTML & FormatCurrency(sCoteNeuf, 2, , TriState.True, TriState.True) & "€" & FormatCurrency(sCoteOblit, 2, , TriState.True, TriState.True) & modlang.Def_Valeur & sFin & modlang.Def_Separateur_guillemet(0) & sValeur & modlang.Def_Couronne

            ' With bClasses set, the unused and used counts already appear in the count panel
            ' built above, so they are added to the text only otherwise.
            If bClasses = False Then
                sHTML = sHTML & modlang.Def_Pays_Cote & sFinNO & modlang.Def_Cote_NON_obliteres & sFinO & modlang.Def_Cote_Obliteres
            End If

            sHTML = sHTML & modlang.Def_Pays_Cote_Fin_Font & sAlbum & modlang.Def_Pays_Cote_Page & sPage & modlang.Def_Pays_Cote_Impression & sImpression
            sHTML = sHTML & modlang.Def_Pays_Cote_Dentelure & sDentelure & modlang.Def_Pays_Cote_Observation & sObservation.Replace(modlang.Def_Separateur_guillemet(0), modlang.Def_Separateur_guillemet(1)) & modlang.Def_Couronne
            sHTML = sHTML & modlang.Def_Div_Fin

            ' Large grows by one column per call and its last column is always the empty slot
            ' filled here. It must already be sized as (2, n) before the first call. For example,
            ' with size (2,0) and Length 3, j is 0, column 0 is filled, and the array becomes
            ' (2,1). Counts are stored as strings, and this only happens when bTexte is set.
            Dim j As Object
            ' Length counts every cell, 3 per column, so dividing by 3 and subtracting 1 gives the
            ' index of the last column.
            j = Large.Length / 3 - 1
            Large(0, j) = sClé
            Large(1, j) = nNbTbrTotal
            Large(2, j) = nNbOblitere
            ReDim Preserve Large(2, j + 1)

        End If
        Return sHTML
    End Function

End Class
