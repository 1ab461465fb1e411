Imports Collector
Namespace Global.TwainNative
    ''' <summary>
    ''' Raw entry points into EZTW32.DLL. Image handles travel as Int32, and each one from
    ''' TWAIN_AcquireNative must be released with TWAIN_FreeNative.
    ''' </summary>
    Friend Class NativeMethods
        ''' <summary>
        ''' Private constructor, so only the shared declarations are used.
        ''' </summary>
        Private Sub New()
        End Sub
		''Gets an image using a particular TWAIN driver


		Friend Declare Function TWAIN_AcquireNative Lib "EZTW32.DLL" (ByVal ForceDialogs As Int32, ByVal PixelType As Int32) As Int32

        ''Frees the memory associated with an image acquired from TWAIN_AcquireNative


		Friend Declare Sub TWAIN_FreeNative Lib "EZTW32.DLL" (ByVal DIBHandle As Int32)

        ''saves the image
		Friend Declare Function TWAIN_WriteNativeToFilename Lib "EZTW32.DLL" (ByVal DIBHandle As Int32, ByVal strFile As String) As Int32

        ''saves the image to an open file
		Friend Declare Function TWAIN_WriteNativeToFile Lib "EZTW32.DLL" (ByVal DIBHandle As Int32, ByVal FileHandle As Int32) As Int32

        ''Selects which Installed TWAIN module will be used

		Friend Declare Function TWAIN_SelectImageSource Lib "EZTW32.DLL" (ByVal hwnd As Int32) As Int32

		' Is a TWAIN module available at all?
		Friend Declare Function TWAIN_IsAvailable Lib "EZTW32.DLL" () As Int32

    End Class
End Namespace
