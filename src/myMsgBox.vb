Imports System.Globalization
Imports System.Resources

Public Class myMsgBox
    ''' <summary>
    ''' Builds the prompt from resource keys split on ";", one line per key. A missing key, or any
    ''' other exception while building the text, shows a_strPromptIfNotFound instead.
    ''' </summary>
    Public Shared Function MsgBox( _
        ByVal a_strLookUpPrompt As String, _
        ByVal a_strPromptIfNotFound As String, _
        ByVal a_objButton As MsgBoxStyle, _
        ByVal a_strTitle As String, _
        ByVal a_objCulture As CultureInfo, _
        Optional ByVal a_strLineSeperator As String = ControlChars.CrLf, _
        Optional ByVal a_strParameters() As String = Nothing _
    ) As MsgBoxResult

        ' Keys are read from the "AlveLia.LanguagePack" resources of the assembly that holds
        ' frmMain, in a_objCulture rather than the thread's UI culture.
        Dim objRM As New ResourceManager("AlveLia.LanguagePack", GetType(frmMain).Assembly)
        Dim strMsgs() As String, strMsg As String
        Dim i As Integer
        Dim strErr As String

        Try
            ' Handle multiline prompt message
            strMsgs = a_strLookUpPrompt.Split(CChar(";"))

            ' Loop through all the lines of message
            For i = 0 To strMsgs.Length - 1
                ' Get the result from resource file according to the key
                strMsg = objRM.GetString(strMsgs(i), a_objCulture)
                If strMsg Is Nothing Then Throw New MissingManifestResourceException(strMsgs(i))

                ' Add parameters into the message
                If Not a_strParameters Is Nothing Then
                    ' The same parameter array is applied to every line, so {0} stands for the
                    ' same value on each line.
                    strMsg = String.Format(strMsg, a_strParameters)
                End If

                ' Complete the message
                strErr = CType(strErr + IIf(i = strMsgs.Length - 1, strMsg, strMsg + a_strLineSeperator), String)
            Next i

            ' The separator goes only between lines, so "A;B" gives A, separator, B, with nothing
            ' after B.
            Return (Microsoft.VisualBasic.MsgBox(strErr, a_objButton, a_strTitle))

        Catch ex As Exception
            Return (Microsoft.VisualBasic.MsgBox(a_strPromptIfNotFound, a_objButton, a_strTitle))
        End Try
    End Function
End Class
