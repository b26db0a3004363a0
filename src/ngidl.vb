''' <summary>
''' Checks whether an ID string appears in a fixed list of encoded entries. chkngidl turns each
''' character of the input into hex digits of its bit-inverted code, two or four digits wide
''' depending on what Asc reports, and looks the joined result up in the private array. The module's
''' shared constructor registers the code-page provider, which the Asc call needs for its ANSI code
''' page. The caller gets back the matching entry's 1-based position, or 0 when nothing matches.
''' </summary>
Public Module ngidl

    ''' <summary>
    ''' Each entry is compared whole against the string chkngidl builds, so an entry matches only an
    ''' input that encodes to exactly the same digits, with no partial or substring match. The
    ''' encoded input only ever holds 0 to 9 and uppercase A to F, so an entry with any other
    ''' character cannot match. Some entries appear twice, and Array.IndexOf stops at the first
    ''' copy, so a later duplicate never decides the returned position.
    ''' </summary>
    Private 登録禁止語句() As String = { _
                            "D2CF30CF14CF2DCF12CF1B", _
                            "CFCFCFCECDCEC9CFCFCF", _
                            "CFCFC6C78A", _
                            "CECFCDCDCF13CF55CF0C", _
                            "CECDCD939E8A8D9A93", _
                            "CEC6CDC8C6CDC9", _
                            "C6C6CFCFCFCFCFCF", _
                            "CD8C868A", _
                            "9ECCC9C6CECD", _
                            "9E94968D9ECFC9CFCC", _
                            "9E949490CACA", _
                            "9D9E9496D9F9", _
                            "9D9A8C8BCFC8CEC6", _
                            "9D9A8C8BCECECEC8", _
                            "9D8A8D9E95968D8ACAC9", _
                            "9C97909C90929A93", _
                            "9B9E86AFF6A154", _
                            "9B9A8B959E92", _
                            "999B9A919496", _
                            "998A9194868C9A899A91D9F9", _
                            "979E919E9D96D9FACFC7", _
                            "979E8D8AC6CCCECF", _
                            "978B9E929286CDC7C6CD", _
                            "969C9796858A90", _
                            "9696939696969396", _
                            "969494868ACEC6CEC6", _
                            "968B8A9496CFCACFCDC8C7CA", _
                            "968B8A9496CDCFCFC7", _
                            "96859E919E9896CFCC", _
                            "958A919496CECDCECDD9FA", _
                            "9586909596CECF", _
                            "949A968590C7C7", _
                            "949691988A8C8A95", _
                            "94968C8C8C96", _
                            "9490CDCBCFCA", _
                            "94908B909ACDCECD", _
                            "948A8D908F8A8D9691", _
                            "938A919E8B969CCF20D9FA", _
                            "938A8F9691C8C8C8C8C8", _
                            "929E9B9C9E8FCC", _
                            "929E919D908ACFCFCFCE", _
                            "929E919B9E928AC8", _
                            "9296988A929ACD", _
                            "92908A9C9786C7C8", _
                            "92908A9C9786C7C8", _
                            "919E968C908A", _
                            "919E949E919E96CD", _
                            "919E8D8690929E929E", _
                            "9196969290CECECE", _
                            "91918C919491", _
                            "919091919091CECFCDCF", _
                            "8F8C89CECD", _
                            "8F8A8B8B8690CFCC", _
                            "8C9A96859E91CECDCEC7", _
                            "8C9796858A948ACFC8CFC8", _
                            "8C9194CFCB", _
                            "8B9E9B9E868A9496CFC8CEC9", _
                            "8B9E949ACCCDCEC8", _
                            "8B94909099CD", _
                            "8B909290929E8D8AC7", _
                            "8B909290929E8D8AC6", _
                            "869E929E919E949E8B9A8D8A", _
                            "869E919E868ACCCB", _
                            "869E919E868ACCCB", _
                            "869E919E868ACBCF", _
                            "869E919490CEC7C6CF", _
                            "CF04CF0489287335CF04CF04", _
                            "00E000FE652E653000FE00E0", _
                            "00F7CF38CF2CCF14DFDF00F6", _
                            "00F7CCF2CCD400F6", _
                            "CFEF82EB9DD9A714CFEE", _
                            "CFEF9DEFCFEE", _
                            "CFEF7FA9A6DDCFEE", _
                            "001EAC336072001E", _
                            "00FBCF46CF12CF3CCF40CF03", _
                            "00FCCF12CF03CF36", _
                            "D9F9919091D9F9CF20", _
                            "D9F9CFBDCF79CF9CD9F9", _
                            "D9F9CF77CF03CFAC8BD9F9", _
                            "D9F963DB8AC8D9F9", _
                            "D9FAA0E76FACB0E5D9FAD9FA", _
                            "D9FACFA0CF76CF75CF6CD9FA", _
                            "DA31CFCDCFCAD9FA", _
                            "DA319E869E9190", _
                            "DA31CF4ACF2900B600BBDA31", _
                            "DA31CF48CF1CCF3ED995", _
                            "DA31CF2ACF47CF4ECF0CDA31", _
                            "DA31B080CFBB64ABDA31", _
                            "00DFCF2ACF13CF5D00DF", _
                            "DA4DCF30CF14CF2DDA4D", _
                            "DFC4A4949F606710DFC4", _
                            "D9957B8ACF80CF91CF75D995", _
                            "DFDFFBB0FBB9FBC7FBCF", _
                            "00EE00E6CF21CF47CF58", _
                            "CFBDCFB5CFB2CF7ACF6C", _
                            "CFBDCFA0CFB4CFA0", _
                            "CFBBCFB0CF80CFBBCFB0", _
                            "CFBBCFA2CF91CFAFCF73", _
                            "CFBBCF9CCFA8CFB8CF03", _
                            "CFB4CFA5CF7BCECDCECE", _
                            "CFB4CF9BCF89CF75", _
                            "CFB3CF6CCF8FCF73A8CF8BFC", _
                            "CFB1CF6CCF80CF9B", _
                            "CFA8CF78CFB9CFBBCF9E00ED", _
                            "CFA6CFB0CF76CF6CCF96CF7E", _
                            "CFA6CFA8CFA0CF72CFB9D9FA", _
                            "CF96CFB3CF96CFB3", _
                            "CF95CFB4CF7BCF6CCFAF", _
                            "CF8DCFBBCF6C", _
                            "CF8CCF8BCFCD", _
                            "CF8BCFACCF9CCF8BCFAC", _
                            "CF87CF6CCF8E", _
                            "CF81CF75CF9ECFBCCF6CCFAC", _
                            "CF80CF79CFA5CF96CF6C", _
                            "CF77CFA8CF81CF9ECF7CD9F9", _
                            "CF77CF9CCFA6CFBBCFA6CFBB", _
                            "CF74CFB4CFA1CFB9", _
                            "CF74CFB0CF79CFB2", _
                            "CF73CF7DCF6CCF88CFB900E8", _
                            "CF73CF6CCFA7CFB0", _
                            "CF5DCF529627", _
                            "CF5DCF15CF1FCF2FCF46", _
                            "CF51CF33CF51CF46", _
                            "CF4ECF3ECF1CCF16CF5BCF46", _
                            "CF4BCF15CF16CF21CF0C98FF", _
                            "CF47CF3CCF50CF03CF03CF03", _
                            "CF47CF1ACF15CF5D9627", _
                            "CF44CF5100EA", _
                            "CF3FCF1ECF22", _
                            "CF38CF3400A1CF72", _
                            "CF31CF15CF97CF9CCF88", _
                            "CF2ECF25CFCACEC9", _
                            "CF28CF15CF75CF0C", _
                            "CF25CF15CF34CF18CF0C", _
                            "CF22CF4ECF1DCF0CC7", _
                            "CF20CF46CF9ECF74D995D995", _
                            "CF1ECF54CF21CF3BCF55", _
                            "CF16CF1FCF34CF1CCF0CFBAE", _
                            "CF13CF31CF0CCFA7CF77CF6C", _
                            "FC3C89ADCFA88304", _
                            "FBCF96FBC296FBC3FBAE", _
                            "FBAECF99CFBCCF8ACFBEFBAE", _
                            "DDD18F9E9691", _
                            "B1FFB0EECEC6CEC6", _
                            "6666785D00EE00E8", _
                            "A902B16AA074A4AF", _
                            "98FFA0C8AD609DEF9627", _
                            "A0966666CDC6", _
                            "693FCF91CF59CF5CCF03CF36", _
                            "949CCFB2CF6CCFAF", _
                            "68ADA18BCF21CF4ACF1FCF32", _
                            "68A6A43DCF918CD4", _
                            "7B4392BE99E0D9FA", _
                            "A6D6804299BD7361FC4C", _
                            "8D86ADDAA49982E5", _
                            "ACA89A6893CB631A9D0CDA5F", _
                            "64AB932ACF91A3F0B145", _
                            "6E31B062CF916072", _
                            "8ACE7C108B7C", _
                            "7730AC29A0EA8AD700EE", _
                            "92BED9FACF20", _
                            "68A38B30", _
                            "919E9D9D969ACDCFCFC7", _
                            "dummycode"}

    ''' <summary>
    ''' Makes the ANSI code pages, 932 among them, available to Asc in chkngidl.
    ''' </summary>
    Sub New()
        ' A module's Sub New runs once before any of its members is first used, so this
        ' registration is always in place before chkngidl calls Asc.
        System.Text.Encoding.RegisterProvider(System.Text.CodePagesEncodingProvider.Instance)
    End Sub

    ''' <summary>
    ''' Returns 1 plus the index of the first array entry equal to the encoded form of hanid, or 0
    ''' when none is equal. An ID that only contains a listed sequence inside a longer string still
    ''' returns 0.
    ''' </summary>
    Public Function chkngidl(ByVal hanid As String) As Integer

        ' Built up one character at a time with no separators, so the two- and four-digit pieces
        ' run together in input order.
        Dim encoded As String = ""
        ' Each Char is one UTF-16 unit, so a character outside the Basic Multilingual Plane is
        ' encoded as two separate four-digit pieces.
        For Each character As Char In hanid
            ' Asc gives the character's value in the current ANSI code page. A value that fits in
            ' one byte shifts to 0 and takes the two-digit form. Any value with bits above the low
            ' byte, such as a double-byte code-page character, gives a nonzero shift and falls to
            ' the four-digit branch.
            If Asc(character) >> 8 = 0 Then
                ' Example: "A" has Asc &H41, and &H41 Xor &HFF = &HBE, giving "BE". The "0" prefix
                ' with Right(…, 2) keeps small results two digits wide: Asc &HF5 Xor &HFF is &H0A,
                ' which Hex writes as "A" and this turns into "0A". The byte comes from the code
                ' page, not from the Unicode value.
                encoded = encoded & Right("0" & Hex(Asc(character) Xor &HFF), 2)
            Else
                ' This branch encodes AscW, the UTF-16 code, rather than the code-page value that
                ' chose the branch. Xor &HFFFF flips all 16 bits, and "000" with Right(…, 4) pads
                ' to four digits. For example, AscW &H1234 gives &HEDCB, written "EDCB", and AscW
                ' &HFFF0 gives &HF, written "000F".
                encoded = encoded & Right("000" & Hex(AscW(character) Xor &HFFFF), 4)
            End If
        Next

        ' Array.IndexOf compares with default string equality, which is ordinal and
        ' case-sensitive, and returns -1 when nothing matches. Adding 1 turns a miss into 0 and a
        ' match at index 0 into 1, so any nonzero result means the input is listed.
        Return Array.IndexOf(登録禁止語句, encoded) + 1

    End Function

End Module
