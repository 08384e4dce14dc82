' Stand-in for the program's hidden string table, which is not part of this project.
' Each member returns its own name, or the plainest value of the kind the code needs
' (see README.md). It decodes nothing.
Namespace Global.StringDecoding

    Public NotInheritable Class StringTable

        Public Shared Function DecodedString10() As String
            Return String.Empty
        End Function

        Public Shared Function DecodedString17() As String
            Return NameOf(DecodedString17)
        End Function

        Public Shared Function DecodedString18() As String
            Return "."
        End Function

        Public Shared Function DecodedString19() As String
            Return IO.Path.DirectorySeparatorChar & NameOf(DecodedString19)
        End Function

        Public Shared Function DecodedString39() As String
            Return NameOf(DecodedString39)
        End Function

        Public Shared Function DecodedString43() As String
            Return NameOf(DecodedString43)
        End Function

        Public Shared Function DecodedString47() As String
            Return NameOf(DecodedString47)
        End Function

        Public Shared Function DecodedString56() As String
            Return IO.Path.DirectorySeparatorChar & NameOf(DecodedString56)
        End Function

        Public Shared Function DecodedString57() As String
            Return IO.Path.DirectorySeparatorChar & NameOf(DecodedString57)
        End Function

        Public Shared Function DecodedString58() As String
            Return NameOf(DecodedString58)
        End Function

        Public Shared Function DecodedString59() As String
            Return NameOf(DecodedString59)
        End Function

        Public Shared Function DecodedString60() As String
            Return NameOf(DecodedString60)
        End Function

        Public Shared Function DecodedString61() As String
            Return NameOf(DecodedString61)
        End Function

        Public Shared Function DecodedString62() As String
            Return NameOf(DecodedString62)
        End Function

        Public Shared Function DecodedString63() As String
            Return NameOf(DecodedString63)
        End Function

        Public Shared Function DecodedString64() As String
            Return NameOf(DecodedString64)
        End Function

        Public Shared Function DecodedString65() As String
            Return NameOf(DecodedString65)
        End Function

        Public Shared Function DecodedString66() As String
            Return NameOf(DecodedString66)
        End Function

        Public Shared Function DecodedString67() As String
            Return NameOf(DecodedString67)
        End Function

        Public Shared Function DecodedString68() As String
            Return NameOf(DecodedString68)
        End Function

        Public Shared Function DecodedString69() As String
            Return NameOf(DecodedString69)
        End Function

        Public Shared Function DecodedString70() As String
            Return NameOf(DecodedString70)
        End Function

        Public Shared Function DecodedString71() As String
            Return NameOf(DecodedString71)
        End Function

        Public Shared Function DecodedString72() As String
            Return NameOf(DecodedString72)
        End Function

        Public Shared Function DecodedString79() As String
            Return NameOf(DecodedString79)
        End Function

        Public Shared Function DecodedString80() As String
            Return "jpg,jpeg,png,gif,bmp"
        End Function

        Public Shared Function DecodedString81() As String
            Return ";"
        End Function

        Public Shared Function DecodedString82() As String
            Return ","
        End Function

        Public Shared Function DecodedString83() As String
            Return " "
        End Function

        Public Shared Function DecodedString84() As String
            Return "*"
        End Function

        Public Shared Function DecodedString85() As String
            Return "?"
        End Function

        Public Shared Function DecodedString86() As String
            Return "."
        End Function

        Public Shared Function DecodedString87() As String
            Return "*"
        End Function

        Public Shared Function DecodedString118() As String
            Return IO.Path.DirectorySeparatorChar
        End Function

        Public Shared Function DecodedString121() As String
            Return NameOf(DecodedString121)
        End Function

        Public Shared Function DecodedString122() As String
            Return NameOf(DecodedString122)
        End Function

        Public Shared Function DecodedString123() As String
            Return NameOf(DecodedString123)
        End Function

        Public Shared Function DecodedString124() As String
            Return NameOf(DecodedString124)
        End Function

        Public Shared Function DecodedString125() As String
            Return NameOf(DecodedString125)
        End Function

        Public Shared Function DecodedString126() As String
            Return NameOf(DecodedString126)
        End Function

        Public Shared Function DecodedString127() As String
            Return NameOf(DecodedString127)
        End Function

        Public Shared Function DecodedString128() As String
            Return NameOf(DecodedString128)
        End Function

        Public Shared Function DecodedString129() As String
            Return NameOf(DecodedString129)
        End Function

        Public Shared Function DecodedString130() As String
            Return NameOf(DecodedString130)
        End Function

        Public Shared Function DecodedString131() As String
            Return NameOf(DecodedString131)
        End Function

        Public Shared Function DecodedString132() As String
            Return NameOf(DecodedString132)
        End Function

        Public Shared Function DecodedString133() As String
            Return NameOf(DecodedString133)
        End Function

        Public Shared Function DecodedString134() As String
            Return NameOf(DecodedString134)
        End Function

        Public Shared Function DecodedString135() As String
            Return NameOf(DecodedString135)
        End Function

        Public Shared Function DecodedString136() As String
            Return NameOf(DecodedString136)
        End Function

        Public Shared Function DecodedString137() As String
            Return NameOf(DecodedString137)
        End Function

        Public Shared Function DecodedString138() As String
            Return Boolean.TrueString
        End Function

        Public Shared Function DecodedString139() As String
            Return Boolean.TrueString.ToUpper()
        End Function

        Public Shared Function DecodedString140() As String
            Return NameOf(DecodedString140)
        End Function

        Public Shared Function DecodedString141() As String
            Return NameOf(DecodedString141)
        End Function

        Public Shared Function DecodedString142() As String
            Return NameOf(DecodedString142)
        End Function

        Public Shared Function DecodedString143() As String
            Return Boolean.FalseString
        End Function

        Public Shared Function DecodedString144() As String
            Return NameOf(DecodedString144)
        End Function

        Public Shared Function DecodedString145() As String
            Return Boolean.FalseString.ToUpper()
        End Function

        Public Shared Function DecodedString146() As String
            Return NameOf(DecodedString146)
        End Function

        Public Shared Function DecodedString147() As String
            Return NameOf(DecodedString147)
        End Function

        Public Shared Function DecodedString148() As String
            Return NameOf(DecodedString148)
        End Function

        Public Shared Function DecodedString149() As String
            Return IO.Path.DirectorySeparatorChar & NameOf(DecodedString149)
        End Function

    End Class

End Namespace
