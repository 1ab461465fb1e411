' Hidden texts of the program (Collector.66.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' Since String.Empty is a shared instance, ReferenceEquals(f.꿌뀃(), f.꿍꿢()) is True.
        ''' Reference comparison can therefore not tell two of these functions apart.
        ''' </summary>
        Public Shared Function 꿌뀃() As String
            Return String.Empty
        End Function

        Public Shared Function 꿍꿢() As String
            Return String.Empty
        End Function

        Public Shared Function 꿍뀪() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏꿨() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏뀆() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀼() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿆() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿼() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀐() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀖() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀢() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀪() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀏() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀶() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢끃() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Checking the result with String.IsNullOrWhiteSpace gives True, so code that skips blank
        ''' texts will skip it.
        ''' </summary>
        Public Shared Function 꿵꿌() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵꿐() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵꿢() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵꿯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵뀫() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿆() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿖() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿚() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿧() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿨() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿳() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿷() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿼() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔꿾() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Writing the result with a StreamWriter's Write adds no bytes, while WriteLine still
        ''' writes the line terminator.
        ''' </summary>
        Public Shared Function 뀔뀆() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀏() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀐() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀖() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀙() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀡() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀢() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀬() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔뀶() As String
            Return String.Empty
        End Function

        Public Shared Function 뀔끂() As String
            Return String.Empty
        End Function

        Public Shared Function 뀭꿌() As String
            Return String.Empty
        End Function

        Public Shared Function 뀭꿢() As String
            Return String.Empty
        End Function

        Public Shared Function 뀭꿩() As String
            Return String.Empty
        End Function

        Public Shared Function 뀭꿪() As String
            Return String.Empty
        End Function

        Public Shared Function 뀭꿻() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Converting the result with CInt or Integer.Parse throws, because a zero-length string
        ''' holds no digits. Integer.TryParse returns False and leaves 0.
        ''' </summary>
        Public Shared Function 뀭뀙() As String
            Return String.Empty
        End Function

    End Class
End Namespace
