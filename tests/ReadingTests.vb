''' <summary>
''' Tag reads through the main window, with the reader stand-in's port file as the reader.
''' </summary>
Public Class ReadingTests

    ''' <summary>
    ''' Type 5 with the top bit set, so parseTag gives animal flag 1. Bits 38 to 47 of the code (F9C
    ''' &gt;&gt; 2) give country code 999.
    ''' </summary>
    Private Const TAG_999 As String = "5 8000F9C000BC614E"
    ''' <summary>
    ''' Type 1 with the top bit clear, so animal flag 0. The country code is 450 hex &gt;&gt; 2 =
    ''' 276.
    ''' </summary>
    Private Const TAG_NO_ANIMAL As String = "1 00004500075BCD15"
    ''' <summary>
    ''' An animal tag whose country code is FA0 hex &gt;&gt; 2 = 1000, above 999.
    ''' </summary>
    Private Const TAG_COUNTRY_1000 As String = "5 8000FA0000001267"

    ''' <summary>
    ''' The main window shown in the taglist view (or single read) and reading from a new port file.
    ''' </summary>
    Private Function startReading(ByRef port As String, Optional ByVal taglist As Boolean = True) As Form1
        port = UsePortFile()
        ' Format 3 is NLIS, the "999 000012345678" form that the row texts below expect. SetValue
        ' writes the settings file at once, so the value also holds for later tests.
        [Global].Settings.SetValue(SettingKeys.TagDisplayFormat, 3)
        [Global].Settings.SetValue(SettingKeys.ShowWarnings, 1)
        Dim form As New Form1
        form.Show()
        If taglist Then
            form.MenuItemViewTaglist.PerformClick()
            form.ButtonReadLF.PerformClick()
        Else
            form.MenuItemViewSingleRead.PerformClick()
            form.ButtonReadSingle.PerformClick()
        End If
        Return form
    End Function

    ''' <summary>
    ''' Tag lines are raised by the poller thread, which wakes every 50 ms, so rows appear only
    ''' while WaitFor pumps messages. Under the factory byte-structure format each read's
    ''' TagNumberString ends in its own running count. Even so, both reads of TAG_999 must share one
    ''' row with count 2.
    ''' </summary>
    <Fact>
    Public Sub TaglistShowsEachTagOnceWithItsCount()
        Dim port As String = Nothing
        Dim form As Form1 = startReading(port)
        Try
            Assert.Equal("STOP read", form.ButtonReadLF.Text)
            AppendTags(port, TAG_999, TAG_NO_ANIMAL, TAG_999)
            Dim rows As ListView.ListViewItemCollection = form.ListView1.Items
            Assert.True(WaitFor(Function() rows.Count = 2 AndAlso rows(0).SubItems(2).Text = "2"))
            Assert.Equal({"999 000012345678", "FDX-B", "2"}, rows(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
            Assert.Equal({"276 000123456789", "HDX", "1"}, rows(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
            Assert.Equal("Tagnumbers (2)", form.ListView1.Columns(0).Text)
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The wait looks for "[" because the type and the animal flag come on a second line after the
    ''' number. ANIMAL follows from TAG_999's top bit.
    ''' </summary>
    <Fact>
    Public Sub SingleReadShowsNumberTypeAndAnimalFlag()
        Dim port As String = Nothing
        Dim form As Form1 = startReading(port, False)
        Try
            Assert.Equal("reading...", form.TextBoxTagnumber.Text)
            AppendTags(port, TAG_999)
            Assert.True(WaitFor(Function() form.TextBoxTagnumber.Text.Contains("[")))
            Assert.Equal("999 000012345678" & vbCrLf & "[FDX-B](ANIMAL)", form.TextBoxTagnumber.Text)
            ' Without permanent read, the first tag ends the reading.
            Assert.False(myRfidReader.PortOpen)
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' TAG_NO_ANIMAL has animal flag 0 but country 276, so only the no-animal warning shows.
    ''' TAG_COUNTRY_1000 is an animal tag with country 1000, so the two warnings swap. Both depend
    ''' on ShowWarnings = 1 from startReading.
    ''' </summary>
    <Fact>
    Public Sub WarningsForNoAnimalTagAndCountryCodeAbove999()
        Dim port As String = Nothing
        Dim form As Form1 = startReading(port)
        Try
            AppendTags(port, TAG_NO_ANIMAL)
            Assert.True(WaitFor(Function() form.ButtonNoAnimalTag.Visible))
            Assert.False(form.ButtonInvalidCountryCode.Visible)

            AppendTags(port, TAG_COUNTRY_1000)
            Assert.True(WaitFor(Function() form.ButtonInvalidCountryCode.Visible))
            Assert.False(form.ButtonNoAnimalTag.Visible)
            Assert.Equal("1000 000000004711", form.ListView1.Items(1).Text)

            ' Switching the reader off hides them.
            form.ButtonReadLF.PerformClick()
            Assert.False(form.ButtonInvalidCountryCode.Visible)
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clearing must reset the count in the column header as well as the rows.
    ''' </summary>
    <Fact>
    Public Sub ClearListEmptiesTheRowsAndTheCount()
        Dim port As String = Nothing
        Dim form As Form1 = startReading(port)
        Try
            AppendTags(port, TAG_999, TAG_NO_ANIMAL)
            Assert.True(WaitFor(Function() form.ListView1.Items.Count = 2))
            form.ButtonClear.PerformClick()
            Assert.Equal(0, form.ListView1.Items.Count)
            Assert.Equal("Tagnumbers (0)", form.ListView1.Columns(0).Text)
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' There is no Finally here, because the exit menu item itself must close and dispose the
    ''' window.
    ''' </summary>
    <Fact>
    Public Sub ExitWhileReadingClosesThePortAndTheWindow()
        Dim port As String = Nothing
        Dim form As Form1 = startReading(port)
        Assert.True(myRfidReader.PortOpen)
        form.MenuItemExit.PerformClick()
        Assert.False(myRfidReader.PortOpen)
        Assert.True(form.IsDisposed)
    End Sub

    ''' <summary>
    ''' The path names no file, so the PortOpen setter returns without opening. The one message box
    ''' answered is the failure notice, and the button keeps its START text.
    ''' </summary>
    <Fact>
    Public Sub MissingPortFileFailsToOpenThePort()
        [Global].Settings.SetValue(SettingKeys.ComPortName, Path.Combine(Path.GetTempPath(), "no such port"))
        Dim form As New Form1
        form.Show()
        Try
            form.MenuItemViewTaglist.PerformClick()
            Assert.Equal(1, AnsweringMessageBoxes(Sub() form.ButtonReadLF.PerformClick()))
            Assert.Equal("START read", form.ButtonReadLF.Text)
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Old protocol files are deleted so that Single finds only the file this run writes, and
    ''' logReads is reset in the Finally. The four reads (999, 999, 276, 999) give the first row
    ''' count 3 but only three log lines, because the two back-to-back reads of TAG_999 are logged
    ''' once.
    ''' </summary>
    <Fact>
    Public Sub LogFileHoldsConsecutiveReadsOfOneTagOnce()
        Dim folder As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
        For Each old As String In Directory.GetFiles(folder, "protocol_*.txt")
            File.Delete(old)
        Next
        logReads = 1
        Dim port As String = Nothing
        Dim form As Form1 = startReading(port)
        Try
            AppendTags(port, TAG_999, TAG_999, TAG_NO_ANIMAL, TAG_999)
            ' A failed write is told in a message box.
            Assert.Equal(0, AnsweringMessageBoxes(
                Sub() Assert.True(WaitFor(Function() form.ListView1.Items.Count = 2 AndAlso form.ListView1.Items(0).SubItems(2).Text = "3"))))
            ' The first comma-separated field of each log line is the tag number in NLIS form.
            Dim lines() As String = File.ReadAllLines(Directory.GetFiles(folder, "protocol_*.txt").Single())
            Assert.Equal({"999 000012345678", "276 000123456789", "999 000012345678"}, lines.Select(Function(l) l.Split(","c)(0)))
        Finally
            logReads = 0
            form.Close()
        End Try
    End Sub

End Class
