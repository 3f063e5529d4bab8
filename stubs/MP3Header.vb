' Stand-in for the mp3info library: the frame header is read through TagLibSharp.
Namespace mp3info
    ''' <summary>
    ''' The bit rate of a file's first MPEG audio frame, and whether that frame holds a "Xing" or
    ''' "VBRI" header of a variable bit rate file.
    ''' </summary>
    Public Class MP3Header
        Private m_intBitrate As Integer
        Private m_blnVBitRate As Boolean

        ''' <summary>
        ''' Throws where the file holds no MPEG audio frame.
        ''' </summary>
        Public Sub ReadMP3Information(ByVal a_strPath As String)
            Using objFile As New TagLib.Mpeg.AudioFile(a_strPath)
                Dim objHeader As TagLib.Mpeg.AudioHeader = CType(objFile.Properties.Codecs(0), TagLib.Mpeg.AudioHeader)
                m_intBitrate = objHeader.AudioBitrate
                m_blnVBitRate = objHeader.XingHeader.Present OrElse objHeader.VBRIHeader.Present
            End Using
        End Sub

        ''' <summary>
        ''' In kbps.
        ''' </summary>
        Public ReadOnly Property getBitrate() As Integer
            Get
                Return m_intBitrate
            End Get
        End Property

        Public ReadOnly Property IsVBitRate() As Boolean
            Get
                Return m_blnVBitRate
            End Get
        End Property
    End Class
End Namespace
