Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Net
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.Office.Interop

Partial Public Class Collector
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' ESC instruction : 
    ''' CancelPressed = True; lorsque présence dans Form pour KeyCode 27
    ''' Lors d'un Cancel Procedure vérifier si Boolean Cancel A l'état True
    ''' le mettre à False à la fin
    ''' </summary>
    ''' <param name="msg">Message clavier</param>
    ''' <param name="keyData">Données du message</param>
    ''' <remarks>Implémenter dans le Form où s'affiche le ProgressBar</remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        'Lecture Touche générant un keycode
        CancelPressed = (keyData = System.Windows.Forms.Keys.Escape)
        ' Every command key overwrites CancelPressed, so a later non-Escape key clears a pending
        ' cancel before a slow loop polls it. The key then goes on to the base processing (menu
        ' shortcuts) and, when nothing handles it, to the focused control.
        If Me.ActiveControl IsNot Nothing Then Me.Composant_Actif = Me.ActiveControl.Name
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

End Class
