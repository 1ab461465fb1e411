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
            If TabLesScript.SelectedIndex = 0 Then ' Affichage de tous les script d'appel sélectionnés
                If CkScriptToutVoir.Checked Then HScript.Value = HScript.Maximum ' Afficher tous les script
                AfficheHTML()
            End If
            If TabLesScript.SelectedIndex = 1 Then vBAfficheScriptCTI() ' Affichage du code du script sélectionné avec sa fonction associée
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub TypeCTIScriptMenu_Clic(ByVal e As Object, ByVal o As System.EventArgs)
        FileDialog5.InitialDirectory = Dossier_Appli & RepScript
        FileDialog5.FileName = FIScriptCfrg
        FileDialog5.Filter = CfgFichierScript
        FileDialog5.Title = TitreComEchange
        FileDialog5.ShowDialog()

        Dim dossierChoisi = FileDialog5.FileName

        ' FileName was preset to FIScriptCfrg, so an unchanged value means the dialog was closed
        ' without a choice.
        If dossierChoisi = FIScriptCfrg Then Exit Sub ' Aucun fichier choisi
        ' The path is lowercased before these searches, so the Cfg names only match if they are
        ' lowercase. InStr returns a position, and any nonzero value counts as found.
        If InStr(dossierChoisi.ToString.ToLower, CfgCollectorScript) Then Exit Sub ' L'utilisateur a choisi le fichier de configuration de Collector 

        Dim PosDossierDeLaDate As String = FIScriptCfrg
        ' Later tests override earlier ones, so a path containing several of these names takes the
        ' last match. An import file is stored under the export name and an export file under the
        ' import name. If nothing matches, the target stays FIScriptCfrg.
        If InStr(dossierChoisi.ToString.ToLower, CfgImportScript) Then PosDossierDeLaDate = CfgExportScript
        If InStr(dossierChoisi.ToString.ToLower, CfgExportScript) Then PosDossierDeLaDate = CfgImportScript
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

        If TabLesScript.SelectedIndex = 0 Then ' Affichage de tous les script d'appel sélectionnés
            If CkScriptToutVoir.Checked Then HScript.Value = HScript.Maximum ' Afficher tous les script
            AfficheHTML()
        End If
        If TabLesScript.SelectedIndex = 1 Then vBAfficheScriptCTI() ' Affichage du code du script sélectionné avec sa fonction associée

        Cursor = Cursors.Default

    End Sub

    Private Sub EditeCTIScriptMenu_Clic(ByVal e As Object, ByVal o As System.EventArgs)
        vBEditeUnScript()
    End Sub

    Private Sub ShowNomScript(ByVal e As Object, ByVal o As System.EventArgs)
        LbTACTISConsult.Text = TitreConsultScript
    End Sub

#End Region
End Class
