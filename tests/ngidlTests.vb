''' <summary>
''' Checks ngidl.chkngidl under the Japanese culture, whose ANSI code page 932 the list is built for.
''' One class, so that the case that swaps the list never runs beside another.
''' </summary>
Public Class ngidlTests

    <Fact>
    Public Sub AllowedNamesReturnZeroThroughEachBranch()
        CultureInfo.CurrentCulture = New CultureInfo("ja-JP")
        ' ASCII, half-width katakana (one byte in code page 932), kanji and kana (two bytes), empty.
        For Each hanid As String In {"player1", "ﾃｽﾄ", "名前", "なまえ", ""}
            Assert.Equal(0, ngidl.chkngidl(hanid))
        Next
    End Sub

    <Fact>
    Public Sub MatchesOnlyTheWholeEncodedNameAndReportsTheFirstCopy()
        CultureInfo.CurrentCulture = New CultureInfo("ja-JP")
        Dim field As FieldInfo = GetType(ngidl).GetField("登録禁止語句", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim saved As Object = field.GetValue(Nothing)
        ' Made-up words, encoded by hand: "abc" (&H61 Xor &HFF = 9E ...), "ﾃｽﾄ" from its code page
        ' 932 bytes (&HC3 Xor &HFF = 3C ...), "名前Ａ" from UTF-16 (&H540D Xor &HFFFF = ABF2 ...,
        ' &HFF21 Xor &HFFFF = 00DE); "abc" again last.
        field.SetValue(Nothing, New String() {"9E9D9C", "3C423B", "ABF2ADB200DE", "9E9D9C"})
        Try
            Assert.Equal(1, ngidl.chkngidl("abc"))
            Assert.Equal(2, ngidl.chkngidl("ﾃｽﾄ"))
            Assert.Equal(3, ngidl.chkngidl("名前Ａ"))
            Assert.Equal(0, ngidl.chkngidl("ABC"))
            Assert.Equal(0, ngidl.chkngidl("abcd"))
        Finally
            field.SetValue(Nothing, saved)
        End Try
    End Sub

End Class
