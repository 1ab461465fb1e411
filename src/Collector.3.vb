Imports System.Data.OleDb
Imports System.Math
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security.AccessControl
Imports System.Data.Common


Partial Public Class Collector
    Inherits System.Windows.Forms.Form


#Region "Declarations"
#End Region

End Class
