' Holds the state of the Collector form: OleDb commands, fixed-size string and key arrays, flags
' stored as Object, display colours, two WebClient instances exposed for event handling, and
' settings read from Outils.Parametres. Field initializers run on each construction before
' InitializeComponent is called, so the Outils.Parametres getters are called first. Dispose then
' releases the components container before the base form.
Imports System.Data.OleDb
Imports System.Net

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Public RequeteBddTimbres As New OleDbCommand
    Public RequeteBddImport As New OleDbCommand
    ''' <summary>
    ''' VB bounds are upper indices: Champ has 25 slots (0–24) and Textes is 100 rows by 5 columns.
    ''' </summary>
    Public Champ(24), Textes(99, 4) As String
    Dim EtatModif As Object = False
    Dim EtatImport As Object = False
    ReadOnly NbMaxLignes As Object = 100
    ReadOnly IndexDepart As Object = 0
    Dim IndexCourant As Object = 0
    Dim CompteurLignes As Object = 0
    ''' <summary>
    ''' 101 rows by 3 columns, indices 0–100 and 0–2.
    ''' </summary>
    Public Clef_Timbre(100, 2) As Object
    ReadOnly ParamInitial1 As Object = Outils.Parametres.GetParamInitial1()
    ReadOnly ParamInitial2 As Object = Outils.Parametres.GetParamInitial2()
    ReadOnly ParamInitial3 As Object = Outils.Parametres.GetParamInitial3()
    Dim PremierAffichage As Boolean = True
    Dim FiltreActif As Object = False
    Dim TriActif As Object = False
    Dim RechercheActive As Object = False
    ReadOnly CouleurTexte As Color = Color.Black
    Dim LargeurPanneau As Double = 300
    Dim LigneSelection As Integer = 0
    Public Récup As Boolean = False
    Public Partager As Boolean = False
    Public Dossier_ftp As Object = Outils.Parametres.GetDossierFtp()
    Public stringUserMdp(1) As String
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to these clients' events.
    ''' </summary>
    Public WithEvents FtpClient As New WebClient
    Public WithEvents FtpClientUpload As New WebClient
    Public CancelPressed As Boolean = False
    Dim ModifEnCours As Object = False
    ''' <summary>
    ''' Each list starts with one element, at index 0.
    ''' </summary>
    Dim ListeA(0), ListeB(0), ListeC(0), ListeD(0) As Object
    ReadOnly ParamA As Object = Outils.Parametres.GetParamA()
    ReadOnly ParamB As Object = Outils.Parametres.GetParamB()
    ReadOnly ParamC As Object = Outils.Parametres.GetParamC()
    ReadOnly ParamD As Object = Outils.Parametres.GetParamD()
    ReadOnly ParamE As Object = Outils.Parametres.GetParamE()
    ''' <summary>
    ''' Three-argument FromArgb gives opaque colours with alpha 255.
    ''' </summary>
    ReadOnly CouleurJaune As Color = Color.FromArgb(255, 249, 205)
    ReadOnly CouleurGrise As Color = Color.FromArgb(249, 249, 249)
    ReadOnly CouleurBleue As Color = Color.FromArgb(235, 243, 243)
    ReadOnly CouleurRose As Color = Color.FromArgb(255, 237, 227)
    ReadOnly CouleurVerte As Color = Color.FromArgb(208, 251, 205)
    Dim PositionCourante As Object = 0
    Dim ValeurX As Object = 0
    Dim ValeurY As Object = 0
    Dim ChargementTermine As Boolean = False
    Dim CompteurA As Integer = 0
    Dim CompteurB As Integer = 0
    Dim CompteurC As Integer = 0
    Dim TableauTextes(2, 0) As String
    Public CléUSB As Object = False
    Public NomBdd As String = Outils.Parametres.GetNomBdd()
    Dim NomFichier As String = Outils.Parametres.GetNomFichier()

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True; the finalizer path skips them and
        ' goes straight to the base call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
