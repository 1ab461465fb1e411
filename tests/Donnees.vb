Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Le dossier de données des tests est celui du programme (Application.StartupPath, où le lanceur
''' des tests est copié) : chaque test repart de la base vide du schéma livré, du fichier des
''' classeurs livré, et d'une clé de registre vide.
''' </summary>
Public Module Donnees

    Public ReadOnly Dossier As String = Application.StartupPath
    Public Const Cle As String = "Software\Collector"

    Public Sub Repartir()
        For Each f In New String() {"Timbres.mdb", "Timbres.sav", "Notes.rtf", "Notes.bak", "Lots.bak", "Classeur0.mdb", "Copie_Classeur0.mdb"}
            If File.Exists(Path.Combine(Dossier, f)) Then File.Delete(Path.Combine(Dossier, f))
        Next
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(Dossier, "Timbres.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Lignes As New List(Of String) From {"Classeur 1"}
        For i = 1 To 10 : Lignes.Add("Classeur " & i) : Next
        Lignes.Add("Utilisateur 1")
        For i = 1 To 5 : Lignes.Add("Utilisateur " & i) : Next
        For i = 1 To 8 : Lignes.Add("-1") : Next
        File.WriteAllLines(Path.Combine(Dossier, "Lots.xml"), Lignes)
        Registry.CurrentUser.DeleteSubKeyTree(Cle, False)
    End Sub

    ''' <summary>Exécute une requête sur la base du dossier de données.</summary>
    Public Sub Executer(ByVal Sql As String)
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Une valeur lue dans la base du dossier de données.</summary>
    Public Function Lire(ByVal Sql As String) As Object
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = Sql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Function LireRegistre(ByVal Nom As String) As Object
        Return Registry.GetValue("HKEY_CURRENT_USER\" & Cle, Nom, Nothing)
    End Function

    Public Sub EcrireRegistre(ByVal Nom As String, ByVal Valeur As Object)
        Registry.SetValue("HKEY_CURRENT_USER\" & Cle, Nom, Valeur)
    End Sub

    ''' <summary>
    ''' Ferme chaque boîte de message dès qu'elle s'ouvre (par son premier bouton : Oui, ou OK) et
    ''' garde son texte :
    ''' le test lit ainsi les messages que le programme montre.
    ''' </summary>
    Public Class Messages
        Implements IDisposable
        Public ReadOnly Textes As New List(Of String)
        Private WithEvents Minuterie As New Timer With {.Interval = 50}
        Public Sub New()
            Minuterie.Start()
        End Sub
        Private Sub Minuterie_Tick(sender As Object, e As EventArgs) Handles Minuterie.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name.Contains("MessageBox") Then
                    Textes.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                    Dim Oui = f.Controls.OfType(Of Button).FirstOrDefault()
                    If Oui IsNot Nothing Then Oui.PerformClick() Else f.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Minuterie.Stop()
        End Sub
    End Class

End Module

''' <summary>
''' Répond à la boîte de fichier que le programme ouvre (modale sous Mono) dès qu'elle s'affiche : le
''' chemin est tapé dans sa zone de nom, puis son bouton Ouvrir ou Enregistrer est cliqué.
''' </summary>
Public Class Dialogue
    Implements IDisposable
    Private ReadOnly Boite As FileDialog
    Private ReadOnly Chemin As String
    Private WithEvents Minuterie As New Timer With {.Interval = 50}
    Private Attente As Integer
    Public Sub New(ByVal Boite As FileDialog, ByVal Chemin As String)
        Me.Boite = Boite : Me.Chemin = Chemin
        Minuterie.Start()
    End Sub
    Private Function Champ(ByVal Nom As String) As Object
        Return GetType(FileDialog).GetField(Nom, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Boite)
    End Function
    Private Sub Minuterie_Tick(sender As Object, e As EventArgs) Handles Minuterie.Tick
        Dim Nom = CType(Champ("fileNameComboBox"), ComboBox)
        If Nom IsNot Nothing AndAlso Nom.FindForm() IsNot Nothing AndAlso Nom.FindForm().Visible Then
            ' Mono makes the thumbnails of a folder's pictures on another thread, which the
            ' closing of the box waits for while that thread waits for this one: half a second first.
            Attente += 1
            If Attente < 10 Then Exit Sub
            Minuterie.Stop()
            Nom.Text = Chemin
            CType(Champ("openSaveButton"), Button).PerformClick()
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Minuterie.Stop()
    End Sub
End Class
