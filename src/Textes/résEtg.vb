Partial Public Class Collector

    ''' <summary>
    ''' Textes de l'enregistrement des photos retouchées, du retrait des timbres des trois listes,
    ''' des liens de la page d'accueil et des bulles d'aide (Collector.51, appelés
    ''' Collector.résEtg.X). Les trois listes ont pour clés « Collection » (la collection : les
    ''' quantités du timbre sont remises à zéro), « Mancoliste » et « Dispoliste » (les lignes de ces
    ''' deux lots sont supprimées).
    ''' </summary>
    Public NotInheritable Class résEtg

        Private Sub New()
        End Sub

        Public Shared Function Code_Langue(ByVal Numero As Integer) As String
            Select Case Numero
                ' Enregistrement de la photo retouchée.
                Case 116 : Return "\Photos"
                Case 117 : Return "Enregistrer la photo"
                Case 118 : Return "Seules les photos du dossier Photos du programme peuvent être enregistrées ici."
                Case 119 : Return "Enregistrer la photo retouchée"
                Case 120 : Return "Images JPEG (*.jpg)|*.jpg"
                Case 121 : Return "Photo.jpg"
                Case 122 : Return ".jpeg"
                Case 123 : Return ".jpg"
                ' Petite copie de la photo : même nom, suffixe _min.
                Case 125 : Return ".jpg"
                Case 126 : Return "_min.jpg"
                Case 130 : Return "Photo"
                Case 249 : Return "image/jpeg"
                ' Texte de la résolution (« 300 dpi », « Image : 300 dpi » : Collector.58, .33) et
                ' ligne des dimensions.
                Case 889 : Return "Image : "
                Case 890 : Return "dpi"
                Case 847, 848 : Return "0.0"
                Case 850 : Return " x "
                Case 851 : Return " pixels - "
                Case 888 : Return " DPI - "
                Case 859 : Return " mm - "
                Case 860 : Return " Ko"
                ' Notes de la page d'accueil et liens.
                Case 124 : Return "\Notes.rtf"
                Case 246 : Return "http://"
                Case 247 : Return "about:blank"
                ' État d'un timbre retiré de la collection : chiffre d'état 0.
                Case 127 : Return "0000000000"
                Case 128 : Return "0"
                ' Clés des trois listes et textes des articles de menu de retrait.
                Case 830 : Return "Collection"
                Case 132 : Return "Mancoliste"
                Case 136 : Return "Dispoliste"
                Case 782 : Return "Supprimer de la collection"
                Case 828 : Return "Supprimer de la mancoliste"
                Case 829 : Return "Supprimer de la dispoliste"
                Case 277 : Return "Supprimer du catalogue"
                ' Remise à zéro d'un timbre de la collection : état, valeur, quantités.
                Case 861 : Return "UPDATE Timbres SET Etat = '"
                Case 821 : Return "', Prix = "
                Case 838 : Return ", NombreTotal = "
                Case 858 : Return ", NombreOblitere = "
                Case 822 : Return " WHERE Clef = "
                ' Index précédent d'une liste : -1 et -2 (aucun) deviennent 0.
                Case 833 : Return "-2"
                Case 841 : Return "-1"
                ' Début du nom des deux lots particuliers (T.N la Dispoliste, T.P la Mancoliste).
                Case 707 : Return "T."
                Case 867 : Return "\Collection.html"
                ' Bulles d'aide et changements en attente.
                Case 135 : Return "Aide : "
                Case 886 : Return "Informations pour : "
                Case 849 : Return "Timbre n°"
                Case 855 : Return " : sa description sera modifiée."
                Case 856 : Return " : son observation sera modifiée."
                Case 852 : Return "Les "
                Case 854 : Return " timbres sélectionnés : leur description sera modifiée."
                Case 857 : Return " timbres sélectionnés : leur observation sera modifiée."
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>État d'un timbre par sa clef.</summary>
        Public Const Chaine_Création_Timbre As String = "SELECT Etat FROM Timbres WHERE Clef = "
        ''' <summary>Suppression d'une ligne de la Mancoliste ou de la Dispoliste par sa clef.</summary>
        Public Const Chaine_suppression_timbre As String = "DELETE FROM Timbres WHERE Clef = "
        Public Const Name_File_Catalog_Standard As String = "\Catalogue.html"
        ''' <summary>Marque des photos temporaires (retouche en cours).</summary>
        Public Const Replace_Temp_Image As String = "_temp"

        ''' <summary>Chaîne de connexion de la base du programme (Timbres.mdb).</summary>
        Public Shared ReadOnly Property Chaine_Connexion_BDD As String
            Get
                Return Trad.StockCar(37)
            End Get
        End Property

    End Class

End Class
