' Stand-in for the id3 COM library: the tag is written through TagLibSharp.
Namespace id3
    Public Interface Cmp3_id
        Property v2_artist() As String
        Property v2_song() As String
        Sub v2_write(ByVal a_strPath As String)
    End Interface

    ''' <summary>
    ''' Writes an ID3v2 artist and title into a file.
    ''' </summary>
    Public Class Cmp3_idClass
        Implements Cmp3_id

        Public Property v2_artist() As String Implements Cmp3_id.v2_artist
        Public Property v2_song() As String Implements Cmp3_id.v2_song

        Public Sub v2_write(ByVal a_strPath As String) Implements Cmp3_id.v2_write
            Using objFile As New TagLib.Mpeg.AudioFile(a_strPath)
                Dim objTag As TagLib.Tag = objFile.GetTag(TagLib.TagTypes.Id3v2, True)
                objTag.Performers = New String() {v2_artist}
                objTag.Title = v2_song
                objFile.Save()
            End Using
        End Sub
    End Class
End Namespace
