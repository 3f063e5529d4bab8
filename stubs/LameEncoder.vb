' Stand-in for the WaveLib and Yeti LAME encoder libraries, whose encoder is a Windows DLL: the
' encoding is handed to Debian's libmp3lame0.
Imports System.IO

Namespace WaveLib
    ''' <summary>
    ''' A PCM format: samples per second, bits per sample and channels.
    ''' </summary>
    Public Class WaveFormat
        Public ReadOnly SampleRate, BitsPerSample, Channels As Integer
        Public Sub New(ByVal a_intSampleRate As Integer, ByVal a_intBitsPerSample As Integer, ByVal a_intChannels As Integer)
            SampleRate = a_intSampleRate
            BitsPerSample = a_intBitsPerSample
            Channels = a_intChannels
        End Sub
    End Class
End Namespace

Namespace Yeti.Lame
    ''' <summary>
    ''' The encoder's set-up: the PCM it takes, encoded at a constant bit rate in kbps.
    ''' </summary>
    Public Class BE_CONFIG
        Public ReadOnly Format As WaveLib.WaveFormat
        Public ReadOnly BitRate As UInteger
        Public Sub New(ByVal a_objFormat As WaveLib.WaveFormat, ByVal a_uintBitRate As UInteger)
            Format = a_objFormat
            BitRate = a_uintBitRate
        End Sub
    End Class
End Namespace

Namespace Yeti.MMedia.Mp3
    Public Class Mp3WriterConfig
        Public ReadOnly Format As WaveLib.WaveFormat
        Public ReadOnly Config As Yeti.Lame.BE_CONFIG
        Public Sub New(ByVal a_objFormat As WaveLib.WaveFormat, ByVal a_objConfig As Yeti.Lame.BE_CONFIG)
            Format = a_objFormat
            Config = a_objConfig
        End Sub
    End Class

    ''' <summary>
    ''' Encodes 16-bit interleaved PCM, set up by the config's BE_CONFIG, into MP3 frames on a stream.
    ''' </summary>
    Public Class Mp3Writer
        Private Declare Function lame_init Lib "libmp3lame.so.0" () As IntPtr
        Private Declare Function lame_set_in_samplerate Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr, ByVal a_intValue As Integer) As Integer
        Private Declare Function lame_set_out_samplerate Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr, ByVal a_intValue As Integer) As Integer
        Private Declare Function lame_set_num_channels Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr, ByVal a_intValue As Integer) As Integer
        Private Declare Function lame_set_brate Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr, ByVal a_intValue As Integer) As Integer
        Private Declare Function lame_set_bWriteVbrTag Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr, ByVal a_intValue As Integer) As Integer
        Private Declare Function lame_init_params Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr) As Integer
        Private Declare Function lame_encode_buffer_interleaved Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr, ByVal a_shtPcm As Short(), ByVal a_intSamples As Integer, ByVal a_bytMp3 As Byte(), ByVal a_intSize As Integer) As Integer
        Private Declare Function lame_encode_flush Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr, ByVal a_bytMp3 As Byte(), ByVal a_intSize As Integer) As Integer
        Private Declare Function lame_close Lib "libmp3lame.so.0" (ByVal a_ptrLame As IntPtr) As Integer

        Private m_objStream As Stream
        Private m_ptrLame As IntPtr
        Private m_intChannels As Integer

        Public Sub New(ByVal a_objStream As Stream, ByVal a_objConfig As Mp3WriterConfig)
            m_objStream = a_objStream
            With a_objConfig.Config
                m_intChannels = .Format.Channels
                m_ptrLame = lame_init()
                lame_set_in_samplerate(m_ptrLame, .Format.SampleRate)
                lame_set_out_samplerate(m_ptrLame, .Format.SampleRate)
                lame_set_num_channels(m_ptrLame, m_intChannels)
                lame_set_brate(m_ptrLame, CInt(.BitRate))
                lame_set_bWriteVbrTag(m_ptrLame, 0)
                If lame_init_params(m_ptrLame) < 0 Then Throw New ArgumentException("LAME refuses " & .BitRate & " kbps")
            End With
        End Sub

        ''' <summary>
        ''' The bytes of one frame's 1152 samples.
        ''' </summary>
        Public ReadOnly Property OptimalBufferSize() As Integer
            Get
                Return 1152 * 2 * m_intChannels
            End Get
        End Property

        ''' <summary>
        ''' Encodes the whole samples of a_intCount bytes from a_intIndex on.
        ''' </summary>
        Public Sub Write(ByVal a_bytBuffer As Byte(), ByVal a_intIndex As Integer, ByVal a_intCount As Integer)
            Dim intSamples As Integer = a_intCount \ (2 * m_intChannels)
            Dim shtPcm(intSamples * m_intChannels - 1) As Short
            Buffer.BlockCopy(a_bytBuffer, a_intIndex, shtPcm, 0, shtPcm.Length * 2)
            Dim bytMp3(intSamples * 5 \ 4 + 7200) As Byte
            WriteFrames(bytMp3, lame_encode_buffer_interleaved(m_ptrLame, shtPcm, intSamples, bytMp3, bytMp3.Length))
        End Sub

        ''' <summary>
        ''' Writes the encoder's last frames and closes the stream.
        ''' </summary>
        Public Sub Close()
            Dim bytMp3(7200) As Byte
            Try
                WriteFrames(bytMp3, lame_encode_flush(m_ptrLame, bytMp3, bytMp3.Length))
            Finally
                lame_close(m_ptrLame)
                m_objStream.Close()
            End Try
        End Sub

        Private Sub WriteFrames(ByVal a_bytMp3 As Byte(), ByVal a_intLength As Integer)
            If a_intLength < 0 Then Throw New IOException("LAME error " & a_intLength)
            m_objStream.Write(a_bytMp3, 0, a_intLength)
        End Sub
    End Class
End Namespace
