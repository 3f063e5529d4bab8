''' <summary>
''' Converts half-width ASCII letters, digits, space and punctuation in a string to their full-width
''' counterparts using two parallel arrays: the entry at index i of the first is replaced by the
''' entry at the same index of the second, so any edit must keep both arrays aligned. Each pair is
''' applied in turn with String.Replace over the whole string. No replacement character also appears
''' in the source array, so later pairs never re-convert earlier output. Characters outside the
''' table pass through unchanged, and a Nothing input throws.
''' </summary>
Public Class FullFontConverter
    Public Shared Function HalfFontEng2FullFontEng(ByVal a_strInput As String) As String
        Dim strEng() As String = New String() {"a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", "o", "p", "q", "r", "s", "t", "u", "v", "w", "x", "y", "z", _
                                                         "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", _
                                                         "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", " ", _
                                                         "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", _
                                                         "_", "-", "+", "=", "{", "[", "}", "]", "|", "\", ":", ";", "'", "<", ",", ">", ".", "?", "/", "~", "`"}
        Dim strDBC() As String = New String() {"ａ", "ｂ", "ｃ", "ｄ", "ｅ", "ｆ", "ｇ", "ｈ", "ｉ", "ｊ", "ｋ", "ｌ", "ｍ", "ｎ", "ｏ", "ｐ", "ｑ", "ｒ", "ｓ", "ｔ", "ｕ", "ｖ", "ｗ", "ｘ", "ｙ", "ｚ", _
                                                         "Ａ", "Ｂ", "Ｃ", "Ｄ", "Ｅ", "Ｆ", "Ｇ", "Ｈ", "Ｉ", "Ｊ", "Ｋ", "Ｌ", "Ｍ", "Ｎ", "Ｏ", "Ｐ", "Ｑ", "Ｒ", "Ｓ", "Ｔ", "Ｕ", "Ｖ", "Ｗ", "Ｘ", "Ｙ", "Ｚ", _
                                                         "１", "２", "３", "４", "５", "６", "７", "８", "９", "０", "　", _
                                                         "！", "＠", "＃", "＄", "％", "︿", "＆", "＊", "（", "）", _
                                                           "＿", "－", "＋", "＝", "｛", "〔", "｝", "〕", "｜", "＼", "：", "；", "’", "＜", "，", "＞", "．", "？", "／", "～", "‘"}
        Dim i As Integer
        For i = 0 To strEng.Length - 1
            a_strInput = a_strInput.Replace(strEng(i), strDBC(i))
        Next
        Return a_strInput
    End Function
End Class
