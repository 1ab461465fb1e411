''' <summary>
''' Textes de Collector.29 (ajout d'un timbre, listes des pays et des administrations), par numéro.
''' Le champ Textes(99, 4) de COLLECTOR.2.vb porte déjà le nom Textes : le porteur prend le préfixe
''' AjoutTimbre_ que le fichier donne à toutes ses autres références. Les valeurs sont tirées des
''' appels et de la routine jumelle Modifie_Timbre (Collector.25).
''' </summary>
Public Module TextesAjoutTimbre

    Public Function AjoutTimbre_Textes(ByVal Numero As Integer) As String
        Select Case Numero
            ' Texte vide et zéro : Champ(2) vaut l'un ou l'autre quand l'année manque.
            Case 63512 : Return ""
            Case 63500 : Return "0"
            ' Ce que GetStringPays rend pour un texte vide, et la valeur SQL d'un champ absent.
            Case 63491 : Return "''"
            Case 63596 : Return "NULL"
            ' Caractères retirés du numéro et de la dénomination.
            Case 63515 : Return "'"
            Case 63517 : Return vbCrLf
            ' Messages de la ligne d'information.
            Case 63502 : Return "Le pays du timbre n'est pas renseigné."
            Case 63513 : Return "L'année du timbre est absente ou antérieure à 1801."
            Case 63514 : Return "Le numéro du timbre n'est pas renseigné."
            ' Image par défaut d'un nouveau timbre (dans le dossier du programme).
            Case 63519 : Return "\Images\Pas_Image.jpg"
            ' Première ligne de la liste des pays de la fiche.
            Case 63518 : Return "Tous les pays"
            ' Comptes des pays et des administrations.
            Case 63497 : Return " pays"
            Case 63521 : Return "1 administration"
            Case 63522 : Return " administrations"
            Case 63466 : Return "Aucune administration"
            Case 63468 : Return "Aucun pays"
            Case 63457 : Return "Aucune année"
            Case 63458 : Return "Aucune dénomination"
            ' Les deux administrations placées en tête de liste (les noms des indicateurs de
            ' RafraichissementBDD_Adminis : DomTom et NonDefini).
            Case 64420 : Return "DOM-TOM"
            Case 64421 : Return "Non défini"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' La chaîne de connexion qui rouvre la base après l'ajout (la même que Base64.Get1S3).
    ''' </summary>
    Public ReadOnly Property BddCollector As String
        Get
            Return Base64.Get1S3
        End Get
    End Property

End Module
