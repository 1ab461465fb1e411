Imports System.Data.OleDb, System.Security.Cryptography
Imports System.Net.Mail
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports DAO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

#Region " ******************************** Fonctions et procédures propres à cette form ******************************** "

    Private Sub TypeCTIScript_SelectionChanged(ByVal e As Object, ByVal o As System.EventArgs)
        If zd <> 0 Then ' Evite la répétition de l'évènement lors de chargement des paramètres

            Cursor = Cursors.WaitCursor
            DeplacerWeb = False
            If TabControl_Albums.SelectedIndex = 0 Then ' Affichage de tous les script d'appel sélectionnés
                If CheckBox_ToutVoir.Checked Then TrackBar1.Value = TrackBar1.Maximum ' Afficher tous les script
                AfficheHTML()
            End If
            If TabControl_Albums.SelectedIndex = 1 Then AfficheHTMLdePhotos() ' Affichage du code du script sélectionné avec sa fonction associée
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub TypeCTIScriptMenu_Clic(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_Choix_Philigrane.Click
        OpenFileDialog1.InitialDirectory = Dossier_Appli & RepScript
        OpenFileDialog1.FileName = FIScriptCfrg
        OpenFileDialog1.Filter = CfgFichierScript
        OpenFileDialog1.Title = TitreComEchange
        OpenFileDialog1.ShowDialog()

        Dim dossierChoisi = OpenFileDialog1.FileName

        ' FileName was preset to FIScriptCfrg, so an unchanged value means the dialog was closed
        ' without a choice.
        If dossierChoisi = FIScriptCfrg Then Exit Sub ' Aucun fichier choisi
        ' The path is lowercased before these searches, so the Cfg names only match if they are
        ' lowercase. InStr returns a position, and any nonzero value counts as found.
        If InStr(dossierChoisi.ToString.ToLower, CfgCollectorScript) Then Exit Sub ' L'utilisateur a choisi le fichier de configuration de Collector 

        Dim PosDossierDeLaDate As String = FIScriptCfrg
        ' Later tests override earlier ones, so a path containing several of these names takes the
        ' last match. A file named like one of the three variants is stored under that variant's
        ' name (the two variant names are lowercased for the search). If nothing matches, the
        ' target stays FIScriptCfrg.
        If InStr(dossierChoisi.ToString.ToLower, CfgImportScript.ToLower) Then PosDossierDeLaDate = CfgImportScript
        If InStr(dossierChoisi.ToString.ToLower, CfgExportScript.ToLower) Then PosDossierDeLaDate = CfgExportScript
        If InStr(dossierChoisi.ToString.ToLower, CfgTobeCalledScripts) Then PosDossierDeLaDate = CfgCalledScripts

        ' This copy runs before On Error Resume Next, so a failed copy still raises.
        System.IO.File.Copy(dossierChoisi, Dossier_Appli & RepScript & PosDossierDeLaDate, True)

        ' From here to the end, every error is skipped, including errors from the display refresh.
        On Error Resume Next
        ' These deletions only run when the target is one of the three script names.
        If PosDossierDeLaDate = CfgExportScript Then
            System.IO.File.Delete(Dossier_Appli & RepScript & FODataScriptFormat)
            System.IO.File.Delete(Dossier_Appli & RepScript & FIScriptFormatHTML)
        End If
        If PosDossierDeLaDate = CfgImportScript Then
            System.IO.File.Delete(Dossier_Appli & RepScript & FIDataTobeCalled)
            System.IO.File.Delete(Dossier_Appli & RepScript & FIScriptFormatHTML)
        End If
        If PosDossierDeLaDate = CfgCalledScripts Then
            System.IO.File.Delete(Dossier_Appli & RepScript & FIDataTobeCalled)
            System.IO.File.Delete(Dossier_Appli & RepScript & FODataScriptFormat)
        End If

        If TabControl_Albums.SelectedIndex = 0 Then ' Affichage de tous les script d'appel sélectionnés
            If CheckBox_ToutVoir.Checked Then TrackBar1.Value = TrackBar1.Maximum ' Afficher tous les script
            AfficheHTML()
        End If
        If TabControl_Albums.SelectedIndex = 1 Then AfficheHTMLdePhotos() ' Affichage du code du script sélectionné avec sa fonction associée

        Cursor = Cursors.Default

    End Sub

    Private Sub EditeCTIScriptMenu_Clic(ByVal e As Object, ByVal o As System.EventArgs)
        Ouvre_Edition(Nothing, Nothing)
    End Sub

    Private Sub ShowNomScript(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_Choix_Philigrane.MouseEnter
        TextBox_InfoPartage.Text = TitreConsultScript
    End Sub

#End Region
End Class
