Imports WaveLib
Imports Yeti.Lame
Imports Yeti.MMedia.Mp3

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MP3ConversionTests
    Implements IDisposable

    Private m_strFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private m_strOutputFolder As String = Directory.CreateDirectory(Path.Combine(m_strFolder, "out")).FullName

    ''' <summary>
    ''' Writes a_intSeconds of a 440 Hz stereo tone as a constant-rate MP3.
    ''' </summary>
    Friend Shared Function MakeMp3(ByVal a_strPath As String, ByVal a_intBitRate As Integer, ByVal a_intSeconds As Integer, Optional ByVal a_intSampleRate As Integer = 44100) As String
        Dim objFormat As New WaveFormat(a_intSampleRate, 16, 2)
        Dim objWriter As New Mp3Writer(File.Create(a_strPath), New Mp3WriterConfig(objFormat, New BE_CONFIG(objFormat, CUInt(a_intBitRate))))
        Dim bytPcm(a_intSampleRate * 4 - 1) As Byte
        For i As Integer = 0 To bytPcm.Length - 1 Step 2
            BitConverter.GetBytes(CShort(Math.Sin((i \ 4) * 2 * Math.PI * 440 / a_intSampleRate) * 8000)).CopyTo(bytPcm, i)
        Next
        For i As Integer = 1 To a_intSeconds
            objWriter.Write(bytPcm, 0, bytPcm.Length)
        Next
        objWriter.Close()
        Return a_strPath
    End Function

    Private Function Convert(ByVal a_strInput As String, ByVal a_intBitRate As Integer, Optional ByVal a_blnUpdateID3Tag As Boolean = True) As dsMP3Files.MP3FilesRow
        Dim dsFiles As New dsMP3Files
        Dim drFile As dsMP3Files.MP3FilesRow = dsFiles.MP3Files.NewMP3FilesRow()
        drFile.FullPath = a_strInput
        drFile.FileName = Path.GetFileName(a_strInput)
        drFile.Singer = "Singer"
        drFile.SongName = "Song"
        drFile.DateToSet = New Date(2001, 2, 3, 4, 5, 6)
        drFile.Status = "Waiting"
        drFile.QueueState = "Waiting"
        dsFiles.MP3Files.Rows.Add(drFile)
        Call New MP3Conversion(drFile, a_intBitRate, m_strOutputFolder, a_blnUpdateID3Tag).StartConvertMP3()
        Return drFile
    End Function

    <Fact>
    Public Sub ReEncodesTagsAndDates()
        Dim drFile = Convert(MakeMp3(Path.Combine(m_strFolder, "a.mp3"), 128, 2), 64)
        Assert.Equal("Finished", drFile.Status)
        Assert.Equal("Done", drFile.QueueState)
        Dim strOutput As String = Path.Combine(m_strOutputFolder, "a.mp3")
        ' Dates first, since reading the file moves its access time.
        Assert.Equal(drFile.DateToSet, File.GetLastWriteTime(strOutput))
        Assert.Equal(drFile.DateToSet, File.GetLastAccessTime(strOutput))
        Using objFile As TagLib.File = TagLib.File.Create(strOutput)
            Assert.Equal(64, objFile.Properties.AudioBitrate)
            Assert.InRange(objFile.Properties.Duration.TotalSeconds, 1.9, 2.1)
            Dim objTag As TagLib.Tag = objFile.GetTag(TagLib.TagTypes.Id3v2)
            Assert.Equal("Singer", objTag.FirstPerformer)
            Assert.Equal("Song", objTag.Title)
        End Using
    End Sub

    <Fact>
    Public Sub ReEncodesAtTheSourceSampleRate()
        Convert(MakeMp3(Path.Combine(m_strFolder, "e.mp3"), 64, 2, 22050), 32, False)
        Using objFile As TagLib.File = TagLib.File.Create(Path.Combine(m_strOutputFolder, "e.mp3"))
            Assert.InRange(objFile.Properties.Duration.TotalSeconds, 1.9, 2.2)
        End Using
    End Sub

    <Fact>
    Public Sub CopiesFileAlreadyAtTheRate()
        Dim strInput As String = MakeMp3(Path.Combine(m_strFolder, "b.mp3"), 64, 1)
        Dim bytInput() As Byte = File.ReadAllBytes(strInput)
        Assert.Equal("Finished", Convert(strInput, 64, False).Status)
        Assert.Equal(bytInput, File.ReadAllBytes(Path.Combine(m_strOutputFolder, "b.mp3")))
    End Sub

    <Fact>
    Public Sub ExistingOutputEndsDoneNotFinished()
        Dim strInput As String = MakeMp3(Path.Combine(m_strFolder, "c.mp3"), 64, 1)
        File.WriteAllText(Path.Combine(m_strOutputFolder, "c.mp3"), "there")
        Dim drFile = Convert(strInput, 64)
        Assert.Equal("Done", drFile.QueueState)
        Assert.NotEqual("Finished", drFile.Status)
        Assert.Equal("there", File.ReadAllText(Path.Combine(m_strOutputFolder, "c.mp3")))
    End Sub

    <Fact>
    Public Sub NoMp3EndsDoneWithoutOutput()
        Dim strInput As String = Path.Combine(m_strFolder, "d.mp3")
        File.WriteAllText(strInput, "no sound here")
        Dim drFile = Convert(strInput, 64)
        Assert.Equal("Done", drFile.QueueState)
        Assert.False(File.Exists(Path.Combine(m_strOutputFolder, "d.mp3")))
    End Sub

    <Fact>
    Public Sub MagicKeyAndSerial()
        Dim objRegistration As New Registration
        Dim strKey As String = objRegistration.GetUniqueMagicKey()
        Assert.Matches("^[A-Z]{20}$", strKey)
        Dim strSerial As String = objRegistration.CalculateSerial(strKey, "one")
        Assert.Equal(strSerial, objRegistration.CalculateSerial(strKey, "one"))
        Assert.NotEqual(strSerial, objRegistration.CalculateSerial(strKey, "two"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_strFolder, True)
    End Sub
End Class
