Namespace Global.StringData

    ''' <summary>
    ''' Textes de l'écran d'accueil (SplashScreen) et du scanner (EZTwainCLR).
    ''' </summary>
    Public NotInheritable Class Table

        ''' <summary>
        ''' Only shared members; the private constructor keeps the class from being instantiated.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The label and form fonts are the same family but are kept as separate values, so either
        ''' one can change alone.
        ''' </summary>
        Public Shared Function LabelFontName() As String
            Return "Microsoft Sans Serif"
        End Function

        Public Shared Function FormFontName() As String
            Return "Microsoft Sans Serif"
        End Function

        Public Shared Function PatienterLabelName() As String
            Return "Label_Patienter"
        End Function

        Public Shared Function LogicielLabelName() As String
            Return "Label_Logiciel"
        End Function

        Public Shared Function SplashFormName() As String
            Return "SplashScreen"
        End Function

        Public Shared Function WaitMessage() As String
            Return "Chargement en cours, veuillez patienter..."
        End Function

        Public Shared Function ProgramTitle() As String
            Return "Collector"
        End Function

        ''' <summary>Nom du pilote TWAIN, ajouté tel quel à Application.StartupPath.</summary>
        Public Shared Function TwainDllName() As String
            ' The leading backslash is needed because Application.StartupPath has no trailing
            ' separator: a StartupPath of "C:\Prog" gives "C:\Prog\EZTW32.DLL".
            Return "\EZTW32.DLL"
        End Function

        ''' <summary>Résultat d'une acquisition sans image : aucun chemin.</summary>
        Public Shared Function NoImagePath() As String
            ' Empty rather than Nothing, so a caller can concatenate or compare the result without
            ' a null check.
            Return String.Empty
        End Function

    End Class

End Namespace
