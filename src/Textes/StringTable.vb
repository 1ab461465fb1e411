''' <summary>
''' Textes de Collector.61 (export des lignes visibles de la grille des recherches vers Excel, avec
''' vignettes et totaux). Disposition de la feuille : ligne 1 titre (A1) et version (P1), ligne 2
''' sous-titre (A2) et date (P2), ligne 3 en-têtes, données à partir de la ligne 4, totaux sous la
''' dernière ligne. Colonnes : A vignette, B pays (colonne 17 de la grille), C à O les colonnes 1 à
''' 13 de la grille (C numéro, D année, E valeur/couleur, F description, G cote neuf, H cote
''' oblitéré, I prix, J page, K position, L pochette, M neufs, N oblitérés, O valeur), P
''' observations (colonne 18). Les fichiers du dossier du programme ont le "\" de tête.
''' </summary>
Public NotInheritable Class StringTable

    Private Sub New()
    End Sub

    ' Texte vide.
    Public Shared Function BlankText() As String
        Return ""
    End Function

    ' Caractères retirés du nom de la feuille (Excel refuse \ / ? * [ ] : et l'apostrophe en bord de nom).
    Public Shared Function SheetNameForbidden01() As String
        Return "\"
    End Function

    Public Shared Function SheetNameForbidden02() As String
        Return "/"
    End Function

    Public Shared Function SheetNameForbidden03() As String
        Return "?"
    End Function

    Public Shared Function SheetNameForbidden04() As String
        Return "*"
    End Function

    Public Shared Function SheetNameForbidden05() As String
        Return "["
    End Function

    Public Shared Function SheetNameForbidden06() As String
        Return "]"
    End Function

    Public Shared Function SheetNameForbidden07() As String
        Return ":"
    End Function

    Public Shared Function SheetNameForbidden08() As String
        Return "'"
    End Function

    Public Shared Function SheetNameForbidden09() As String
        Return """"
    End Function

    Public Shared Function SheetNameForbidden10() As String
        Return "<"
    End Function

    Public Shared Function SheetNameForbidden11() As String
        Return ">"
    End Function

    Public Shared Function SheetNameForbidden12() As String
        Return "|"
    End Function

    Public Shared Function SheetNameForbidden13() As String
        Return ";"
    End Function

    ' Bloc du titre (lignes 1 et 2) et ses bords gauche et droit.
    Public Shared Function RangeHeaderBlock() As String
        Return "A1:P2"
    End Function

    Public Shared Function RangeHeaderLeft() As String
        Return "A1:A2"
    End Function

    Public Shared Function RangeHeaderRight() As String
        Return "P1:P2"
    End Function

    ' Titre : " " + pays ou lot + " - " + année + " (timbres : " + nombre + ")" ; version en P1, date en P2.
    Public Shared Function TitleSpacer() As String
        Return " "
    End Function

    Public Shared Function NameSeparator() As String
        Return " - "
    End Function

    Public Shared Function CountPrefix() As String
        Return " (timbres : "
    End Function

    Public Shared Function EmptyTitleSuffix() As String
        Return " (aucun timbre)"
    End Function

    Public Shared Function VersionPrefix() As String
        Return "Exporté par "
    End Function

    Public Shared Function DatePrefix() As String
        Return "Exporté le "
    End Function

    ' Sous-titre : la partie du résumé de la grille (Texte_Temp2) qui suit la première tabulation,
    ' sans la marque du dossier d'export (Collector.55).
    Public Shared Function SplitSeparator() As String
        Return vbTab
    End Function

    Public Shared Function ReplaceFrom() As String
        Return "_VD_"
    End Function

    Public Shared Function ReplaceTo() As String
        Return ""
    End Function

    ' En-têtes écrits par-dessus ceux de la grille (colonnes A, B et M à P).
    Public Shared Function HeaderColumn01() As String
        Return "Image"
    End Function

    Public Shared Function HeaderColumn02() As String
        Return "Pays"
    End Function

    Public Shared Function HeaderColumn13() As String
        Return "Neufs"
    End Function

    Public Shared Function HeaderColumn14() As String
        Return "Oblitérés"
    End Function

    Public Shared Function HeaderColumn15() As String
        Return "Valeur"
    End Function

    Public Shared Function HeaderColumn16() As String
        Return "Observations"
    End Function

    ' Colonnes : alignements (01 à 05), largeurs (une par colonne, 0 la masque) et formats.
    Public Shared Function ColumnRange01() As String
        Return "C:C"
    End Function

    Public Shared Function ColumnRange02() As String
        Return "D:D"
    End Function

    Public Shared Function ColumnRange03() As String
        Return "G:I"
    End Function

    Public Shared Function ColumnRange04() As String
        Return "M:N"
    End Function

    Public Shared Function ColumnRange05() As String
        Return "O:O"
    End Function

    Public Shared Function ColumnRange06() As String
        Return "A:A"
    End Function

    Public Shared Function ColumnRange07() As String
        Return "E:E"
    End Function

    Public Shared Function ColumnRange08() As String
        Return "B:B"
    End Function

    Public Shared Function ColumnRange09() As String
        Return "F:F"
    End Function

    Public Shared Function ColumnRange10() As String
        Return "G:G"
    End Function

    Public Shared Function ColumnRange11() As String
        Return "H:H"
    End Function

    Public Shared Function ColumnRange12() As String
        Return "I:I"
    End Function

    Public Shared Function ColumnRange13() As String
        Return "J:J"
    End Function

    Public Shared Function ColumnRange14() As String
        Return "K:K"
    End Function

    Public Shared Function ColumnRange15() As String
        Return "L:L"
    End Function

    Public Shared Function ColumnRange16() As String
        Return "M:M"
    End Function

    Public Shared Function ColumnRange17() As String
        Return "N:N"
    End Function

    Public Shared Function ColumnRange18() As String
        Return "O:O"
    End Function

    Public Shared Function ColumnRange19() As String
        Return "P:P"
    End Function

    Public Shared Function NumberFormatA() As String
        Return "@"
    End Function

    Public Shared Function NumberFormatB() As String
        Return "#,##0.00 €"
    End Function

    Public Shared Function NumberFormatCell() As String
        Return "#,##0.00 €"
    End Function

    ' Bords : une lettre de colonne suivie du numéro de ligne.
    Public Shared Function ColumnBorder01() As String
        Return "A"
    End Function

    Public Shared Function ColumnBorder02() As String
        Return "B"
    End Function

    Public Shared Function ColumnBorder03() As String
        Return "C"
    End Function

    Public Shared Function ColumnBorder04() As String
        Return "D"
    End Function

    Public Shared Function ColumnBorder05() As String
        Return "E"
    End Function

    Public Shared Function ColumnBorder06() As String
        Return "F"
    End Function

    Public Shared Function ColumnBorder07() As String
        Return "G"
    End Function

    Public Shared Function ColumnBorder08() As String
        Return "H"
    End Function

    Public Shared Function ColumnBorder09() As String
        Return "I"
    End Function

    Public Shared Function ColumnBorder10() As String
        Return "J"
    End Function

    Public Shared Function ColumnBorder11() As String
        Return "K"
    End Function

    Public Shared Function ColumnBorder12() As String
        Return "L"
    End Function

    Public Shared Function ColumnBorder13() As String
        Return "M"
    End Function

    Public Shared Function ColumnBorder14() As String
        Return "N"
    End Function

    Public Shared Function ColumnBorder15() As String
        Return "O"
    End Function

    Public Shared Function ColumnBorder16() As String
        Return "P"
    End Function

    Public Shared Function RowBorderStart() As String
        Return "A"
    End Function

    Public Shared Function RowBorderEnd() As String
        Return ":P"
    End Function

    ' Totaux sous la dernière ligne : prix (I), neufs (M), oblitérés (N) et valeur (O), de la ligne 4
    ' à la dernière ligne écrite ; FormulaSuffix ferme aussi la parenthèse du titre.
    Public Shared Function TotalCell1() As String
        Return "I"
    End Function

    Public Shared Function TotalCell2() As String
        Return "M"
    End Function

    Public Shared Function TotalCell3() As String
        Return "N"
    End Function

    Public Shared Function TotalCell4() As String
        Return "O"
    End Function

    Public Shared Function TotalRangeEnd() As String
        Return ":O"
    End Function

    Public Shared Function Formula1() As String
        Return "=SUM(I4:I"
    End Function

    Public Shared Function Formula2() As String
        Return "=SUM(M4:M"
    End Function

    Public Shared Function Formula3() As String
        Return "=SUM(N4:N"
    End Function

    Public Shared Function Formula4() As String
        Return "=SUM(O4:O"
    End Function

    Public Shared Function FormulaSuffix() As String
        Return ")"
    End Function

    ' Fichiers : logo, vignette temporaire, images des timbres (\Images\<pays>\<numéro>.jpg).
    Public Shared Function LogoFile() As String
        Return "\Logo.jpg"
    End Function

    ' La vignette est écrite par GDI+ (Bitmap.Save), qui ne passe pas par MONO_IOMAP : le
    ' séparateur est celui du système ("\" sous Windows).
    Public Shared Function ThumbnailFile() As String
        Return IO.Path.DirectorySeparatorChar & "Vignette_Excel.jpg"
    End Function

    Public Shared Function ImageFolder() As String
        Return "\Images\"
    End Function

    Public Shared Function ImageSeparator() As String
        Return "\"
    End Function

    Public Shared Function ImageExtension() As String
        Return ".jpg"
    End Function

    Public Shared Function MissingImageText() As String
        Return "Image absente"
    End Function

    Public Shared Function NoImageText() As String
        Return "Sans image"
    End Function

    ' Messages.
    Public Shared Function ImagesQuestion() As String
        Return "Voulez-vous exporter les images des timbres ?"
    End Function

    Public Shared Function ImagesQuestionTitle() As String
        Return "Export vers Excel"
    End Function

    Public Shared Function ProgressPrefix() As String
        Return "Export vers Excel : ligne "
    End Function

    Public Shared Function ProgressOf() As String
        Return " sur "
    End Function

    Public Shared Function ProgressSuffix() As String
        Return "..."
    End Function

    Public Shared Function CancelQuestion() As String
        Return "Voulez-vous continuer l'export ? Non arrête l'export : les lignes déjà écrites restent dans la feuille."
    End Function

    Public Shared Function ExportTitle() As String
        Return "Export vers Excel"
    End Function

    Public Shared Function ErrorMessage() As String
        Return "L'export vers Excel n'a pas pu se faire."
    End Function

End Class
