Imports Outils
Imports System.IO.Compression
Imports System.Data.OleDb  'espace de nommage pour accéder au bdd
Imports System.Data.DataTableReader
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Drawing 'Pour la manipulation des images


Partial Public Class Collector
    Inherits System.Windows.Forms.Form

End Class
