''' <summary>
''' Textes de Collector.22 (page d'album choisie, aide du bouton Supprimer, ajout d'une photo au
''' dossier d'un timbre, enregistrement du pays, du lot et du numéro), appelés sans préfixe : un
''' module, pour que ses membres se lisent sous leur seul nom. Les chemins commencent par "\",
''' Dossier_Appli n'en ayant pas.
''' </summary>
Public Module TextesAlbumPage

    ' Guillemets : celui des messages, et sa forme rangée dans les textes de la base.
    Public Const Guillemet As String = """"
    Public Const Chr_EnCoursSQL As String = "''"

    ' Étiquette de la page : "<image> - page n° <page> - <n> images".
    Public Const EstUtiliseComme As String = " - "
    Public Const ImgDuN As String = "page n° "
    Public Const WMaxCel As String = " image"
    Public Const WMaxCels As String = " images"
    Public Const WMaxCel_upper As String = "aucune image"

    ' Valeurs de Chaine_Labels, et les aides du bouton Supprimer.
    Public Const Intitule_Pays As String = "Pays"
    Public Const Intitule_Lot As String = "Lot"
    Public Const Intitule_Réf As String = "Référence"
    Public Const SupprDescr_Pays As String = "Supprimer les timbres sélectionnés de ce pays"
    Public Const SupprDescr_Lot As String = "Supprimer les timbres sélectionnés de ce lot"
    Public Const SupprDescr_Ref As String = "Supprimer les timbres sélectionnés de cette référence"
    Public Const SupprDescrLoc As String = "Supprimer tous les timbres des années sélectionnées"
    Public Const SupprDescrPays As String = "Supprimer tous les timbres du pays """
    Public Const SupprDescrLot As String = "Supprimer tous les timbres du lot """

    ' Ajout d'une photo : dossier de départ, séparateur, titre, doublon, petite photo associée
    ' (même nom, autre fin), images d'attente du programme et messages.
    Public Const LesJeuxGD As String = "Photos"
    Public Const RepDossier As String = "\"
    Public Const Titre_Dlg_Photo As String = "Choisir la photo du timbre"
    Public Const Dbl_Fich_Déjà_Présent As String = "Cette photo existe déjà. Voulez-vous la remplacer ?"
    Public Const Dbl_Fich_Déjà_Présent_Tit As String = "Photo déjà présente"
    Public Const Ext_1 As String = ".jpg"
    Public Const Ext_2 As String = "_m.jpg"
    Public Const F_Appl_Cata_Pic As String = "\BouchonImage.jpg"
    Public Const F_Appl_Cata_PicM As String = "\BouchonImage_m.jpg"
    Public Const Pas_Disponible As String = " : photo indisponible"
    Public Const ERR_Message_Image As String = "La photo n'a pas pu être copiée."
    Public Const ERR_Message_Image_Title As String = "Ajout d'une photo"

    ' L'image où Verif_Existance_Fichier_Photo_Grande et Afficher_Photo_Grande montrent la grande
    ' photo : celle de l'onglet des albums.
    Public Const CliqueGD As String = "Half_Image"

    ' Issue de l'enregistrement des textes de la page (Erreur_Enregistrement).
    Public Const Enregistrement_Fait As String = "Les textes de la page sont enregistrés."
    Public Const Enregistrement_Echoue As String = "Les textes de la page n'ont pas pu être enregistrés."

End Module
