' Hidden texts of the program (Collector.25.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' 꿅꿪 is a Shared Function with no parameters that reads no field, so f.꿅꿪() needs no
        ''' instance of f and gives the same result whatever the call order or thread; f is
        ''' NotInheritable, so no derived class exists that could hide it.
        ''' </summary>
        Public Shared Function 꿅꿪() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' The result has Length 0, so concatenating it adds nothing: "ab" &amp; f.꿎꿉() is "ab",
        ''' Length 2.
        ''' </summary>
        Public Shared Function 꿎꿉() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿊() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿑() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿗() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿟() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿡() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿣() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' In Visual Basic, f.꿎꿥() = Nothing is True because string comparison treats Nothing as
        ''' "", while f.꿎꿥() Is Nothing is False because a real empty String object is returned.
        ''' </summary>
        Public Shared Function 꿎꿥() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿫() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿲() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿴() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿺() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿿() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀅() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀇() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀕() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀗() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀚() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' String.Replace throws ArgumentException when its search string is empty, so
        ''' "abc".Replace(f.꿎뀝(), "x") throws instead of returning a string.
        ''' </summary>
        Public Shared Function 꿎뀝() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀪() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀫() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀳() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀷() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀿() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎끀() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎끁() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' As a search string, the result matches at the start of any text: "abc".IndexOf(f.꿎끃())
        ''' is 0 and "abc".Contains(f.꿎끃()) is True, so a lookup built on it never reports "not
        ''' found".
        ''' </summary>
        Public Shared Function 꿎끃() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏꿕() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏꿤() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏꿪() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏뀎() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿛() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' The result does not parse as a number: Integer.Parse(f.뀁꿶()) throws FormatException, and
        ''' Integer.TryParse returns False and sets its output to 0.
        ''' </summary>
        Public Shared Function 뀁꿶() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿆() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿈() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿓() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿖() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿚() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿦() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿩() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿰() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿱() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿴() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿸() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' All parts of the Partial class f form one class, so a second parameterless 뀟뀅 in any
        ''' other a.f file would be a duplicate definition and the build would fail.
        ''' </summary>
        Public Shared Function 뀟뀅() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀆() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀈() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀎() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀑() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀖() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀙() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀛() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀢() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀥() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀵() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀺() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀼() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀽() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' 뀟끄 and every other function in this file hand back the same String.Empty field, so
        ''' Object.ReferenceEquals(f.뀟끄(), f.꿅꿪()) is True, and code keyed on reference identity
        ''' cannot tell their results apart.
        ''' </summary>
        Public Shared Function 뀟끄() As String
            Return String.Empty
        End Function

    End Class
End Namespace
