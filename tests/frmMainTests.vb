Imports System.Threading
Imports System.Windows.Forms

Public Class frmMainTests
    Implements IDisposable

    Private m_strFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Private Function ShowForm(ByVal ParamArray a_strFiles() As String) As frmMain
        Dim frmTest As New frmMain
        frmTest.Show()
        frmTest.AddFiles(a_strFiles)
        frmTest.txtOutputFolder.Text = Directory.CreateDirectory(Path.Combine(m_strFolder, "out")).FullName
        frmTest.cboBitRate.SelectedItem = "64"
        Return frmTest
    End Function

    Private Function Rows(ByVal a_frmTest As frmMain) As DataView
        Return CType(a_frmTest.dgMP3Files.DataSource, DataView)
    End Function

    ''' <summary>
    ''' Lets the window run until a_fncDone holds, for a minute at most.
    ''' </summary>
    Private Sub WaitFor(ByVal a_fncDone As Func(Of Boolean))
        Dim datEnd As Date = Now.AddMinutes(1)
        Do Until a_fncDone() OrElse Now > datEnd
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Assert.True(a_fncDone())
    End Sub

    <Fact>
    Public Sub AddFilesThenFullWidthNames()
        Dim strFile As String = Path.Combine(m_strFolder, "Song 1.mp3")
        File.WriteAllText(strFile, "")
        File.SetLastWriteTime(strFile, New Date(2002, 3, 4, 5, 6, 7))
        Dim frmTest As frmMain = ShowForm(strFile)
        Dim drFile As dsMP3Files.MP3FilesRow = CType(Rows(frmTest)(0).Row, dsMP3Files.MP3FilesRow)
        Assert.Equal(1, Rows(frmTest).Count)
        Assert.Equal(strFile, drFile.FullPath)
        Assert.Equal("Song 1.mp3", drFile.FileName)
        Assert.Equal("Song 1", drFile.SongName)
        Assert.Equal("", drFile.Singer)
        Assert.Equal(New Date(2002, 3, 4, 5, 6, 7), drFile.DateToSet)
        Assert.Equal("Waiting", drFile.Status)
        Assert.Equal("Waiting", drFile.QueueState)
        ' The grid takes the user to the singer cell to edit it.
        frmTest.dgMP3Files.CurrentCell = New DataGridCell(0, 1)
        Assert.Equal(1, frmTest.dgMP3Files.CurrentCell.ColumnNumber)

        drFile.Singer = "Ab"
        frmTest.mnuFullWidthNames.PerformClick()
        Assert.Equal("Ａｂ", drFile.Singer)
        Assert.Equal("Ｓｏｎｇ　１", drFile.SongName)
        frmTest.Close()
    End Sub

    <Fact>
    Public Sub StartConvertsWaitingRows()
        Dim frmTest As frmMain = ShowForm(MP3ConversionTests.MakeMp3(Path.Combine(m_strFolder, "a.mp3"), 128, 1), _
                                          MP3ConversionTests.MakeMp3(Path.Combine(m_strFolder, "b.mp3"), 128, 1))
        frmTest.mnuStart.PerformClick()
        WaitFor(Function() Rows(frmTest)(1)("Status").Equals("Finished"))
        Assert.Equal("Finished", Rows(frmTest)(0)("Status"))
        Assert.True(File.Exists(Path.Combine(frmTest.txtOutputFolder.Text, "b.mp3")))
        frmTest.Close()
    End Sub

    <Fact>
    Public Sub StopCancelsTheRowBeingConverted()
        Dim frmTest As frmMain = ShowForm(MP3ConversionTests.MakeMp3(Path.Combine(m_strFolder, "long.mp3"), 128, 120), _
                                          MP3ConversionTests.MakeMp3(Path.Combine(m_strFolder, "next.mp3"), 128, 1))
        frmTest.mnuStart.PerformClick()
        WaitFor(Function() CStr(Rows(frmTest)(0)("Status")).StartsWith("Encoding ("))
        frmTest.mnuStop.PerformClick()
        WaitFor(Function() Rows(frmTest)(0)("Status").Equals("Cancelled"))
        Assert.Equal("Waiting", Rows(frmTest)(1)("Status"))
        Assert.Equal("Waiting", Rows(frmTest)(1)("QueueState"))
        frmTest.Close()
    End Sub

    <Fact>
    Public Sub MissingTextShowsTheFallbackPrompt()
        Dim strShown As String = Nothing
        Dim tmrClose As New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        AddHandler tmrClose.Tick, Sub()
                                      For Each frmOpen As Form In Application.OpenForms
                                          If frmOpen.GetType().Name = "MessageBoxForm" Then
                                              ' Mono's message box keeps its text in this field.
                                              strShown = CStr(frmOpen.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frmOpen))
                                              frmOpen.Close()
                                              Exit For
                                          End If
                                      Next
                                  End Sub
        myMsgBox.MsgBox("noSuchText", "Fallback", MsgBoxStyle.OkOnly, "", Globalization.CultureInfo.InvariantCulture)
        tmrClose.Dispose()
        Assert.Equal("Fallback", strShown)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_strFolder, True)
    End Sub
End Class
