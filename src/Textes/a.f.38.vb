' Hidden texts of the program (Collector.38.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' Interpolating the result adds nothing: $"[{f.꿎꿯()}]" is "[]", Length 2.
        ''' </summary>
        Public Shared Function 꿎꿯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏꿝() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿅() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿇() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿌() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿍() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿎() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿏() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿐() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿑() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿗() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' f.꿹꿛().ToCharArray() has Length 0, so a For Each over its characters runs zero times.
        ''' </summary>
        Public Shared Function 꿹꿛() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿜() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿝() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿟() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿢() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿣() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿤() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿪() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿭() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿵() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿶() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿹() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿺() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿻() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿿() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀁() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀂() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀃() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀄() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀇() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀊() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀌() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' CInt(f.꿹뀍()) throws InvalidCastException, because Visual Basic cannot convert an empty
        ''' string to Integer.
        ''' </summary>
        Public Shared Function 꿹뀍() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀓() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀔() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀘() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀚() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀜() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀝() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀟() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀣() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀤() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀧() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀨() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀩() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Unlike CInt, Val(f.꿹뀪()) returns 0 without throwing, because Val stops when it finds no
        ''' digits.
        ''' </summary>
        Public Shared Function 꿹뀪() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀫() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀭() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀰() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀱() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀳() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀴() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀷() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀸() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀹() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀻() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀿() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹끃() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟끁() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' 뀸꿉 is declared here, while the other 뀸 names are declared in a.f.28. Because all parts
        ''' make up one class, 뀸꿉 must not also be declared in a.f.28, or the build fails with a
        ''' duplicate definition.
        ''' </summary>
        Public Shared Function 뀸꿉() As String
            Return String.Empty
        End Function

    End Class
End Namespace
