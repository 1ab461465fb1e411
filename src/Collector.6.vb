' Adds one public label field to the Collector Windows Forms form, placed in the region for
' exporting MC into FichiersFTP; the Imports bring drawing, printing, serialization, cryptography,
' zip, spreadsheet interop, FTP and directory namespaces into scope for this file only, since
' Visual Basic Imports apply per file, not per class.
Imports System.text
Imports System.Math
Imports System.Object
Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Drawing.Size
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Drawing.Font
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports Microsoft.Office.Interop.Excel
Imports FTP_Controle
Imports System.Xml.Serialization
Imports System.DirectoryServices

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

#Region "Initialisation des menus et toolbars en français"

#End Region

#Region "Déclarations des variables et objets nécessaires au programme"
#End Region

#Region "Pays : Ajout, Modification ou consultation d'un classeur collection"

#End Region

#Region "Exportation de la Table des Pays actifs dans FICHES_RESULTAT"

#End Region


#Region "Imprimer : Pour l'instant on imprime, avec l'aide familiale, le Portfolio Thématique, le Portfolio-Pays et le Classeur Timbres-Pays. Voir tous les types d'impressions des sous-programmes"

#End Region


#Region "Exportation de la Table des Thématiques dans FICHES_RESULTAT"
#End Region

#Region "Export de la table Timbres dans FRTimbres"

#End Region

#Region "Stats Timbres"

#End Region
#Region "Export MC dans FichiersFTP"
    ''' <summary>
    ''' Declared WithEvents so that any method in the class with a Handles Label_ExportMC clause is
    ''' attached to this label's events, and is moved to the new label whenever the field is
    ''' assigned another one.
    ''' </summary>
    Public WithEvents Label_ExportMC As System.Windows.Forms.Label
#End Region
#Region "Recherches & Statistiques Timbres : Classement par Valeurs Faciales"
#End Region
End Class
