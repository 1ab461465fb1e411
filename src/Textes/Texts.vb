''' <summary>
''' Textes de Collector.54 : retrait d'un neuf ou d'un oblitéré des timbres choisis de la collection,
''' et valeur des timbres recalculée d'après un taux ou d'après les prix lus dans la valeur faciale.
''' Les trois listes (Collection, Mancoliste, Dispoliste) sont celles de 뀭꿿 (Collector.14).
''' Le sixième caractère de l'état (Etat) est le chiffre d'état : 2 tous neufs, 5 tous oblitérés,
''' 0 plus aucun exemplaire (les mêmes chiffres que Collector.67).
''' </summary>
Public NotInheritable Class Texts

    Private Sub New()
    End Sub

    Public NotInheritable Class Literals

        Private Sub New()
        End Sub

        Public Const EmptyText As String = ""
        Public Const ZeroText As String = "0"

        ''' <summary>Séparateurs décimaux : le point du SQL et des textes lus, la virgule française.</summary>
        Public Const DecimalPoint As String = "."
        Public Const DecimalComma As String = ","

        ''' <summary>
        ''' Modes des trois listes : les valeurs du mode de liste actif 뀭꿿 (Collector.14), que le choix
        ''' d'un pays ou d'un lot lui donne (Collector.16) et que Changer_Type_Affichage (Collector.49)
        ''' affiche : la Collection, la Mancoliste (lot T.P), la Dispoliste (lot T.N).
        ''' </summary>
        Public Const AreaTimbres As String = "Standard"
        Public Const AreaTransport As String = "Special_TP"
        Public Const AreaDatamatrix As String = "Special_TN"

        ''' <summary>Base du programme (nom seul, le dossier Dossier_Appli n'a pas de « \ » final).</summary>
        Public Const DefaultTimbresPath As String = "\Timbres.mdb"

        ''' <summary>État par défaut d'un timbre (au moins six caractères), comme Outil.Textes.EtatDefaut.</summary>
        Public Const DefaultUnitPrice As String = "0000000000"
        ''' <summary>Chiffre d'état quand il ne reste que des oblitérés.</summary>
        Public Const PriceDigitUp As String = "5"
        ''' <summary>Chiffre d'état quand il ne reste que des neufs.</summary>
        Public Const PriceDigitUp2 As String = "2"

        ' Lecture d'un timbre par sa clef : 0 NombreTotal, 1 NombreOblitere, 2 Etat, 3 Prix.
        Public Const DbSelectStamps As String = "SELECT NombreTotal, NombreOblitere, Etat, Prix FROM Timbres WHERE Clef ="
        ' Mise à jour : NombreTotal, (NombreOblitere,) Etat entre apostrophes, Prix, puis la clef.
        Public Const DbUpdateStamp As String = "UPDATE Timbres SET NombreTotal = "
        Public Const DbUpdateStampBis As String = "UPDATE Timbres SET NombreTotal = "
        Public Const DbUpdateStamp1b As String = ", NombreOblitere = "
        Public Const DbUpdateStamp1 As String = ", Etat = '"
        Public Const DbUpdateStamp2 As String = "', Prix = "
        Public Const DbPostalServicesPrice As String = " WHERE Clef ="

        ' Valeur d'un timbre : 0 ValeurCouleur (texte où sont lus les prix), 1 CoteNeuf,
        ' 2 CoteOblitere, 3 NombreTotal, 4 NombreOblitere ; puis l'écriture du prix.
        Public Const DbGetProductDatas As String = "SELECT ValeurCouleur, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere FROM Timbres WHERE Clef = "
        Public Const DbUpdateUnitPriceProvision As String = "UPDATE Timbres SET Prix = "

        ''' <summary>
        ''' Prix lus dans le texte, essayés dans l'ordre : un nombre à point (« 2.50 », le plus grand
        ''' est gardé) ; des centimes (« 50c », lus en centièmes) ; des francs et centimes (« 1 f 50 »,
        ''' le « f » devient la virgule). Le texte est mis en minuscules avant les deux derniers.
        ''' </summary>
        Public Const DbSearchProduct As String = "\d+\.\d+"
        Public Const DbSearchProduct2 As String = "\d+c\b"
        Public Const DbSearchProduct3 As String = "\d+ ?f ?\d+"
        Public Const TtcText As String = "c"
        Public Const HtText As String = " "
        Public Const PriceSeparatorText As String = "f"

        ''' <summary>Chaîne de connexion de la base du programme (Timbres.mdb).</summary>
        Public Shared ReadOnly Property DbConnectionString As String
            Get
                Return Global.Collector.Trad.StockCar(37)
            End Get
        End Property

    End Class

End Class
