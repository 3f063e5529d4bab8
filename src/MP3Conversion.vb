' Produces one output MP3 in a chosen folder for each queued row. StartConvertMP3 first either
' copies the source unchanged, when its header already reports the requested constant bit rate, or
' decodes it and re-encodes it with LAME. It then optionally writes the artist and song name into
' the tag through Cmp3_id, and finally stamps the file's timestamps with the row's date. The row
' is the shared state: each step writes its progress or failure text into Status, and QueueState
' becomes Done whether the run succeeds or not. The steps must run in this order, because the tag
' and date steps open the file the first step wrote.
Imports Yeti.MMedia
Imports Yeti.MMedia.Mp3
Imports Yeti.Lame
Imports WaveLib
Imports Mp3Sharp
Imports mp3info
Imports id3
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Public Class MP3Conversion
    Private drMP3File As dsMP3Files.MP3FilesRow
    Private m_intBitRate As Integer
    Private m_strOutputFolder As String
    Private m_blnUpdateID3Tag As Boolean
    ''' <summary>
    ''' The row is kept rather than copied, so every Status update below lands on the caller's row;
    ''' a_intBitRate is compared directly with the header's bit rate and also handed to the LAME
    ''' config.
    ''' </summary>
    Public Sub New(ByRef a_drMP3File As dsMP3Files.MP3FilesRow, ByVal a_intBitRate As Integer, ByVal a_strOutputFolder As String, Optional ByVal a_blnUpdateID3Tag As Boolean = True)
        Me.drMP3File = a_drMP3File
        Me.m_intBitRate = a_intBitRate
        Me.m_strOutputFolder = a_strOutputFolder
        Me.m_blnUpdateID3Tag = a_blnUpdateID3Tag
    End Sub

    ''' <summary>
    ''' QueueState always ends as "Done". Status becomes "Finished" only when every step succeeds;
    ''' otherwise it names the failure, and LastErrorMessage holds its message.
    ''' </summary>
    Public Sub StartConvertMP3()

        ' Re-encode only when needed, otherwise copy the file as it is
        Try
            ' File.Copy is called without an overwrite flag, so it throws if the output file
            ' already exists.
            If Not NoNeedToReEncode(drMP3File.FullPath, m_intBitRate) Then
                ChangeBitRate()
            Else
                System.IO.File.Copy(drMP3File.FullPath, Path.Combine(m_strOutputFolder, drMP3File.FileName))
            End If
        Catch ex As Exception
            ' ChangeBitRate sets its own Status and message; a failed header read or copy has none.
            If drMP3File.Status <> "Error Encoding" AndAlso drMP3File.Status <> "Cancelled" Then
                drMP3File.Status = "Error"
                drMP3File.LastErrorMessage = ex.Message
            End If
            drMP3File.QueueState = "Done"
            Exit Sub
        End Try

        If m_blnUpdateID3Tag Then
            Try
                ChangeID3()
            Catch ex As Exception
                ' ChangeID3 has already set Status and LastErrorMessage before rethrowing, so only
                ' QueueState is set here; the same holds for ModifyFileDate below.
                drMP3File.QueueState = "Done"
                Exit Sub
            End Try
        End If

        Try
            ModifyFileDate()
        Catch ex As Exception
            drMP3File.QueueState = "Done"
            Exit Sub
        End Try

        ' Reached only when every enabled step returned normally.
        drMP3File.Status = "Finished"
        drMP3File.QueueState = "Done"
    End Sub

    Private Sub ChangeBitRate()
        drMP3File.Status = "Encoding"
        Dim outputWriter As StreamWriter = Nothing
        Dim Mp3File As Mp3Stream = Nothing
        Dim Mp3Writer As Mp3Writer = Nothing
        ' Holds the caught exception so the Finally block can close every stream first and only
        ' then rethrow it to StartConvertMP3.
        Dim objOuterEx As Exception = Nothing

        Try
            Mp3File = New Mp3Stream(drMP3File.FullPath)
            Dim LameConfig As BE_CONFIG
            ' Mp3Stream decodes to 16-bit stereo at the file's own sample rate.
            Dim Format As New WaveFormat(Mp3File.Frequency, 16, 2)
            Dim intBufferSize, intContinueCounter As Integer
            Dim bytBuffer As Byte()
            Dim intByte As Integer = 0

            Dim br As UInteger = 0
            ' A negative rate makes UInteger.Parse throw, which the Catch below records as Error
            ' Encoding.
            br = UInteger.Parse(m_intBitRate.ToString())
            LameConfig = New BE_CONFIG(Format, br)
            ' StreamWriter is used only for its BaseStream; opening it creates the output file, or
            ' overwrites one that already exists.
            outputWriter = New StreamWriter(Path.Combine(m_strOutputFolder, drMP3File.FileName))
            Mp3Writer = New Mp3Writer(outputWriter.BaseStream, New Mp3WriterConfig(Format, LameConfig))

            ' Uses large chunks while far from the end; ReDim takes an upper bound, so the array
            ' is one byte longer than this number.
            intBufferSize = Mp3Writer.OptimalBufferSize * 50
            ReDim bytBuffer(intBufferSize)
            Dim intProgress As Integer
            intProgress = -1
            Do
                'If stream is still there
                Try
                    Dim intNewProgress As Integer
                    ' Example: Position 2,500,000 of Length 10,000,000 gives 25, and Status is
                    ' rewritten only when this whole percent changes.
                    intNewProgress = CInt(Mp3File.Position / Mp3File.Length * 100)
                    If intProgress <> intNewProgress Then
                        drMP3File.Status = "Encoding (" & intNewProgress & "%)"
                        intProgress = intNewProgress
                    End If

                    ' Once a large chunk would reach or pass the end, switch to chunks of about
                    ' OptimalBufferSize, with a final read sized to the bytes that remain.
                    If Mp3File.Position + bytBuffer.Length >= Mp3File.Length Then
                        Do
                            intNewProgress = CInt(Mp3File.Position / Mp3File.Length * 100)
                            If intProgress <> intNewProgress Then
                                drMP3File.Status = "Encoding (" & intNewProgress & "%)"
                                intProgress = intNewProgress
                            End If
                            ReDim bytBuffer(Mp3Writer.OptimalBufferSize)
                            If Mp3File.Position + bytBuffer.Length >= Mp3File.Length Then
                                ' Sized from Length minus Position, but ReDim's upper bound adds
                                ' one element, so Read can return fewer bytes than the buffer
                                ' holds; only intByte bytes are written.
                                ReDim bytBuffer(CInt(Mp3File.Length - Mp3File.Position))
                                intByte = Mp3File.Read(bytBuffer, 0, bytBuffer.Length)
                                Mp3Writer.Write(bytBuffer, 0, intByte)
                                Exit Do
                            Else
                                intByte = Mp3File.Read(bytBuffer, 0, bytBuffer.Length)
                                Mp3Writer.Write(bytBuffer, 0, intByte)
                            End If
                        Loop While intByte
                        Exit Do
                    Else
                        intByte = Mp3File.Read(bytBuffer, 0, bytBuffer.Length)
                        Mp3Writer.Write(bytBuffer, 0, intByte)
                    End If
                Catch IndOutex As IndexOutOfRangeException
                    'Do Nothing

                End Try

            Loop While intByte

        Catch TheadEx As ThreadAbortException
            ' Recording Cancelled here stops StartConvertMP3 from replacing this status with
            ' Error.
            drMP3File.Status = "Cancelled"
            objOuterEx = TheadEx
        Catch Ex As Exception
            drMP3File.Status = "Error Encoding"
            drMP3File.LastErrorMessage = Ex.Message
            objOuterEx = Ex
        Finally
            If Not Mp3Writer Is Nothing Then Mp3Writer.Close()
            ' Without a writer, the output stream is closed on its own.
            If Mp3Writer Is Nothing AndAlso Not outputWriter Is Nothing Then outputWriter.Close()
            If Not Mp3File Is Nothing Then Mp3File.Close()
            ' Rethrows only after every stream is closed, so the output file is released before
            ' any later step touches it.
            If Not objOuterEx Is Nothing Then Throw objOuterEx
        End Try

    End Sub

    Private Sub ChangeID3()

        Try
            drMP3File.Status = "Modifying id3..."
            Dim strFilePath As String
            strFilePath = Path.Combine(m_strOutputFolder, drMP3File.FileName)
            Dim m3id As Cmp3_id
            m3id = New Cmp3_idClass

            With m3id
                .v2_artist = drMP3File.Singer
                .v2_song = drMP3File.SongName
                ' The tag is written into the output file, not into the source at FullPath.
                .v2_write(strFilePath)
            End With
        Catch TheadEx As ThreadAbortException
            drMP3File.Status = "Cancelled"
            ' Status is recorded before rethrowing; StartConvertMP3 then sets only QueueState.
            Throw TheadEx
        Catch Ex As Exception
            drMP3File.Status = "Error Modifying id3"
            drMP3File.LastErrorMessage = Ex.Message
            Throw Ex
        End Try
    End Sub

    Private Sub ModifyFileDate()
        drMP3File.Status = "Modifying File Date..."
        Try
            Dim strFilePath As String
            strFilePath = Path.Combine(m_strOutputFolder, drMP3File.FileName)
            Dim fi As System.IO.FileInfo
            fi = New System.IO.FileInfo(strFilePath)
            ' All three timestamps get the same DateToSet value; this step runs last, so no later
            ' write to the file changes the last-write time.
            fi.CreationTime = drMP3File.DateToSet
            fi.LastAccessTime = drMP3File.DateToSet
            fi.LastWriteTime = drMP3File.DateToSet

        Catch Ex As Exception
            drMP3File.Status = "Error Modifying File Date"
            drMP3File.LastErrorMessage = Ex.Message
            Throw Ex
        End Try
    End Sub

    Private Function NoNeedToReEncode(ByVal a_strFilePath As String, ByVal a_intBitRate As Integer) As Boolean
        Dim clsMP3Header As MP3Header = New MP3Header
        ' If the header cannot be read, the exception reaches StartConvertMP3, which marks the row
        ' Done with an error and without producing output.
        clsMP3Header.ReadMP3Information(a_strFilePath)

        ' Example: a request of 128 against a constant 128 header returns True, so the file is
        ' copied; a request of 128 against 192, or any variable-rate file, returns False, so it is
        ' re-encoded.
        If a_intBitRate <> clsMP3Header.getBitrate OrElse clsMP3Header.IsVBitRate Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
