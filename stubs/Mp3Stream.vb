' Stand-in for the Mp3Sharp decoder library: the decoding is handed to NLayer.
Namespace Mp3Sharp
    ''' <summary>
    ''' Reads an MP3 file as 16-bit interleaved stereo PCM; a mono file's samples go to both
    ''' channels. Position and Length count bytes of that PCM.
    ''' </summary>
    Public Class Mp3Stream
        Private m_objFile As NLayer.MpegFile

        Public Sub New(ByVal a_strPath As String)
            m_objFile = New NLayer.MpegFile(a_strPath)
        End Sub

        Private ReadOnly Property ChannelCount() As Integer
            Get
                Return m_objFile.Channels
            End Get
        End Property

        Public ReadOnly Property Frequency() As Integer
            Get
                Return m_objFile.SampleRate
            End Get
        End Property

        ' NLayer counts 4 bytes a sample and channel.
        Public ReadOnly Property Position() As Long
            Get
                Return m_objFile.Position \ ChannelCount
            End Get
        End Property

        Public ReadOnly Property Length() As Long
            Get
                Return m_objFile.Length \ ChannelCount
            End Get
        End Property

        ''' <summary>
        ''' Fills whole stereo samples, up to a_intCount bytes, and returns the bytes filled.
        ''' </summary>
        Public Function Read(ByVal a_bytBuffer As Byte(), ByVal a_intOffset As Integer, ByVal a_intCount As Integer) As Integer
            Dim sngSamples(a_intCount \ 4 * ChannelCount - 1) As Single
            Dim intRead As Integer = m_objFile.ReadSamples(sngSamples, 0, sngSamples.Length) \ ChannelCount
            Dim i, intChannel As Integer
            For i = 0 To intRead - 1
                For intChannel = 0 To 1
                    Dim shtValue As Short = CShort(Math.Max(-1, Math.Min(1, sngSamples(i * ChannelCount + Math.Min(intChannel, ChannelCount - 1)))) * 32767)
                    BitConverter.GetBytes(shtValue).CopyTo(a_bytBuffer, a_intOffset + i * 4 + intChannel * 2)
                Next
            Next
            Return intRead * 4
        End Function

        Public Sub Close()
            m_objFile.Dispose()
        End Sub
    End Class
End Namespace
