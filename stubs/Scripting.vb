' Stand-in for the Scripting.FileSystemObject COM object (scrrun.dll), which the program creates late-bound
' with CreateObject("Scripting.FileSystemObject"). Mono has no COM: its CreateObject makes the class of
' the program whose ProgId (or full name) is the ProgID, this one. The work is done over System.IO
' (DriveInfo). Only what the program calls is here: GetDrive(spec).IsReady.

Namespace Global.Scripting

    <Global.System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        ' The drive of DriveSpec: "C", "C:" or "C:\" on Windows; on Unix, where the program passes the
        ' first three characters of its folder ("/wo"), the mounted drive that holds that path (the
        ' longest root that prefixes it, "/" at least). No such drive: FSO's error 68.
        Public Function GetDrive(DriveSpec As String) As Drive
            If String.IsNullOrEmpty(DriveSpec) Then Throw New ArgumentException("Invalid procedure call or argument", NameOf(DriveSpec))
            Dim sep As Char = IO.Path.DirectorySeparatorChar, casse As StringComparison = If(sep = "/"c, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim spec As String = DriveSpec
            If sep = "\"c AndAlso Char.IsLetter(spec(0)) AndAlso (spec.Length = 1 OrElse spec = spec(0) & ":") Then spec = spec(0) & ":\"
            Dim chemin As String = IO.Path.GetFullPath(spec), choix As IO.DriveInfo = Nothing
            For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives()
                Dim racine As String = d.RootDirectory.FullName, base As String = racine.TrimEnd(sep)
                If (base = "" OrElse chemin.Equals(base, casse) OrElse chemin.StartsWith(base & sep, casse)) AndAlso
                   (choix Is Nothing OrElse racine.Length > choix.RootDirectory.FullName.Length) Then choix = d
            Next
            If choix Is Nothing AndAlso sep = "/"c Then choix = New IO.DriveInfo("/")
            If choix Is Nothing Then Throw New Runtime.InteropServices.COMException("Device unavailable", &H800A0044)
            Return New Drive(choix)
        End Function
    End Class

    ' A drive as FSO shows it; each property is read from the system when asked.
    Public Class Drive
        Private ReadOnly mD As IO.DriveInfo
        Friend Sub New(d As IO.DriveInfo)
            mD = d
        End Sub

        Public ReadOnly Property IsReady As Boolean
            Get
                Return mD.IsReady
            End Get
        End Property
    End Class

End Namespace
