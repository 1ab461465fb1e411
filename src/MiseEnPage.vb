' A Windows Forms dialog for placing text items on a page, with controls for the text lists and
' the page's stamps, position and size boxes, alignment pictures, font style, colour and add,
' delete and copy buttons. The constructor builds the base form and then runs InitializeComponent,
' which creates every control declared here. Dispose frees the shared components container before
' the base form tears itself down.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being Friend WithEvents, these fields can be bound to handlers with Handles clauses, and
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox_LHTexte As System.Windows.Forms.TextBox
    Friend WithEvents Liste_Textes As System.Windows.Forms.ListBox
    Friend WithEvents Liste_Timbres_Page As System.Windows.Forms.ListBox
    Friend WithEvents PictureAlignHaut As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_XYTexte As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_ModTexte As System.Windows.Forms.Button
    Friend WithEvents TextBox_Prochain As System.Windows.Forms.TextBox
    Friend WithEvents PictureAlignGauche As System.Windows.Forms.PictureBox
    Friend WithEvents PictureHaut As System.Windows.Forms.PictureBox
    Friend WithEvents PictureGauche As System.Windows.Forms.PictureBox
    Friend WithEvents PictureDroite As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBas As System.Windows.Forms.PictureBox
    Friend WithEvents PictureAlignDroite As System.Windows.Forms.PictureBox
    Friend WithEvents PictureAlignBas As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox_Pas As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Taille As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_Texte As System.Windows.Forms.TextBox
    Friend WithEvents cbSouligné As System.Windows.Forms.CheckBox
    Friend WithEvents cbItalique As System.Windows.Forms.CheckBox
    Friend WithEvents cbGras As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox_Couleur As System.Windows.Forms.ListBox
    Friend WithEvents Bouton_AjoutTexte As System.Windows.Forms.Button
    Friend WithEvents Bouton_SupTexte As System.Windows.Forms.Button
    Friend WithEvents Bouton_CopieTexte As System.Windows.Forms.Button
    Friend WithEvents PictureAlignCentre As System.Windows.Forms.PictureBox
    Friend WithEvents PictureAlignVertical As System.Windows.Forms.PictureBox
    Friend WithEvents Label_ErreurTexte As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Possession As System.Windows.Forms.PictureBox
    Friend WithEvents cbDroite As System.Windows.Forms.CheckBox
    Friend WithEvents cbCentre As System.Windows.Forms.CheckBox
    Friend WithEvents cbGauche As System.Windows.Forms.CheckBox

#Region " Membres privés "

    Private m_Texte As String

    ' Police de tous les contrôles de la fenêtre (InitializeComponent).
    Private Const FONTETIQUETTE As String = "Microsoft Sans Serif"

#End Region

#Region " Constructeurs "

    ''' <summary>
    ''' The base form must exist before InitializeComponent runs, and each control field stays
    ''' Nothing until that call creates it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' The debugger steps over this method instead of stopping inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects are
            ' left alone, and components stays Nothing if nothing was added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
