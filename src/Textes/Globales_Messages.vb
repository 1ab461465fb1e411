''' <summary>
''' Textes de Collector.50 (retouche d'image et aide des champs) : Globales_Messages(n) et
''' Parametres_Messages(n), plus le marqueur MenuDeroulant. Les morceaux de l'étiquette de taille
''' sont ceux que Collector.49 écrit en clair (" DPI", "Action : ", "Image modifiée : ", ...).
''' </summary>
Module Textes_Retouche

    ''' <summary>
    ''' Préfixe des infobulles des listes ("Informations pour : "), retiré avant d'afficher le texte
    ''' d'une infobulle dans la ligne d'information (le même que Collector.16).
    ''' </summary>
    Public Const MenuDeroulant As String = "Informations pour : "

    Public Function Globales_Messages(ByVal Numero As Integer) As String
        Select Case Numero
            ' Résolution lue dans ComboBox_DPI ("300 DPI") : morceaux retirés avant CInt.
            Case 130 : Return " DPI"
            Case 131 : Return "Action : "
            ' Étiquette de l'image modifiée : "Image modifiée : 600x400 pixels 300 DPI 50.8x33.9mm".
            Case 132 : Return "Image modifiée : "
            Case 133 : Return "x"
            Case 134 : Return " pixels "
            Case 135 : Return " DPI "
            Case 136 : Return "0.0"
            Case 137 : Return "mm"
            ' Chemin de l'image du recto (138, 140) ou du verso (141, 142), avec la mention 139
            ' quand le fichier manque.
            Case 138 : Return "Image recto : "
            Case 139 : Return " (fichier introuvable)"
            Case 140 : Return "Image recto : "
            Case 141 : Return "Image verso : "
            Case 142 : Return "Image verso : "
            Case Else : Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Modes de Changer_Type_Affichage (Collector.49) : 81 la Collection, 82 la Mancoliste.
    ''' </summary>
    Public Function Parametres_Messages(ByVal Numero As Integer) As String
        Select Case Numero
            Case 81 : Return "Standard"
            Case 82 : Return "Special_TP"
            Case Else : Return String.Empty
        End Select
    End Function

End Module
