Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Permissions
Imports System.Windows.Forms


Namespace EZTwainLibrary

	''Gets an image using a particular TWAIN driver
	' Wrapper objects to provide a .NET interface to the unmanaged functions

	<CLSCompliant(True)> _
	   Public NotInheritable Class EZTwain
    ''' <summary>
    ''' These values are passed unchanged as the native PixelType argument, so they must match the
    ''' TWAIN_* constants below.
    ''' </summary>
    Public Enum PixelTypes
        BW = 1
        GRAYSCALE = 2
        RGB = 4
        PALETTE = 8
        ANYTYPE = 0
    End Enum

    Private Const TWAIN_BW As Integer = 1
    Private Const TWAIN_GRAY As Integer = 2
    Private Const TWAIN_RGB As Integer = 4
    Private Const TWAIN_PALETTE As Integer = 8
    Private Const PAL_NONE As Integer = 0

	Public Shared Function SelectTwainsource(ByVal handle As Integer) As Integer
		Return TwainNative.NativeMethods.TWAIN_SelectImageSource(handle)
	End Function

	''' <summary>
	''' On failure the temp file is deleted here. On success the caller receives its path and must remove
	''' it.
	''' </summary>
	Public Shared Function AcquireNative(ByVal PixelType As PixelTypes) As String
		'result of the export, will be 0 on success
		Dim result As Object
		Dim exportfile As Object

        ' Gets the system temp file.
        exportfile = System.IO.Path.GetTempFileName()

        'handle to the image
        Dim imagehandle As Integer
        ' Passes 0 for ForceDialogs. The handle is freed only after the write, because the write
        ' reads the image through it.
        imagehandle = TwainNative.NativeMethods.TWAIN_AcquireNative(0, PixelType)

        'write image to file
        result = TwainNative.NativeMethods.TWAIN_WriteNativeToFilename(imagehandle, CStr(exportfile))

        'free handle
        TwainNative.NativeMethods.TWAIN_FreeNative(imagehandle)

        'if result is 0 then export succeeded
        If (result = 0) Then
            Return CStr(exportfile)
        Else
            File.Delete(CStr(exportfile))
            ' On failure, a fixed path from StringData is returned instead of throwing.
            Return StringData.Table.NoImagePath()
        End If

    End Function

	' returns true if a twain source is avilable
	Public Shared ReadOnly Property IsAvailable() As Boolean
		Get
			Return CoIsAvailable()
		End Get
	End Property

        Public Shared Function IsTwainInstalled() As Boolean
            ' The DLL name is appended directly to StartupPath, so it must carry its own leading
            ' separator.
            If My.Computer.FileSystem.FileExists(Application.StartupPath & StringData.Table.TwainDllName()) Then
                Return True
            End If
            Return False
        End Function

	''' <summary>
	''' Any nonzero native result counts as available.
	''' </summary>
	Private Shared Function CoIsAvailable() As Boolean
        Dim result As Integer
        result = TwainNative.NativeMethods.TWAIN_IsAvailable()

	If (result = 0) Then
		Return False
   	End If

   	Return True
	End Function

	' hide ctor. This end up looking like a namespace.
	Private Sub New()
	End Sub
End Class

End Namespace
