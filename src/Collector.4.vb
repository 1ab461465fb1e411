Imports Microsoft.Office.Interop

Imports System.Data.OleDb
Imports System.Security.Cryptography

Imports System.DirectoryServices
Imports System.Net.Sockets

Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    'déclaration des variables pour la mise en page

End Class
