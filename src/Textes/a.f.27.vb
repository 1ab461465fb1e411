' Hidden texts of the program (Collector.27.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' 꿎꿖 belongs to the same Partial class f as the members in the other a.f files, so callers
        ''' reach it as f.꿎꿖(). It takes no argument and reads no field, so its result cannot vary
        ''' between calls.
        ''' </summary>
        Public Shared Function 꿎꿖() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿨() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀬() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿓() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿔() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿥() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿱() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀯() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Encoding the result gives an empty array:
        ''' System.Text.Encoding.UTF8.GetBytes(f.꿯꿤()).Length is 0.
        ''' </summary>
        Public Shared Function 꿯꿤() As String
            Return String.Empty
        End Function

    End Class
End Namespace
