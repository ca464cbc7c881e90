Imports System.IO
Imports Obtaza.CodeBase
Imports Xunit

Public Class CodeBaseTests
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    <Fact>
    Public Sub AppSettingIsReadAndMissingKeyThrows()
        Assert.Equal("Blue", MyConfigFile.AppSettings.GetValue("ThemeColor"))
        Assert.Throws(Of AvAppsettingsKeyNotFoundException)(Function() MyConfigFile.AppSettings.GetValue("NoSuchKey"))
    End Sub

    <Fact>
    Public Sub JoinKeepsOnlyFileNameAndCreatesFolder()
        Assert.Equal("C:\Out\a.txt", MyFile.Join("C:\Out\", "D:\In\a.txt"))
        Assert.Equal(_dir & "\b.txt", MyFile.Join(_dir, "b.txt", True))
        Assert.True(Directory.Exists(_dir))
        Assert.Throws(Of FileNotFoundException)(Function() MyFile.Join(_dir, "none.txt", False, True))
    End Sub

    <Fact>
    Public Sub DateHelpersUseTheEmptyDateMarkerAndSundayWeeks()
        Assert.True(MyDateTime.IsMinValue(New Date(1901, 1, 1)))
        Assert.False(MyDateTime.IsMinValue(New Date(1901, 1, 1, 0, 0, 1)))
        Assert.Equal(New Date(2026, 12, 13), New MyDateTime(New Date(2026, 12, 16)).WeekStartDate)
    End Sub

    <Fact>
    Public Sub ListItemsAreFoundByKeyAndKeysStayUnique()
        Dim items As New ListItemCollection()
        items.Add(New ListItem("One", "1"))
        items.Add(New ListItem("Two", "2"))
        Assert.Equal("Two", items.Item("2").ItemText)
        Assert.Null(items.Item("3"))
        Assert.Throws(Of ArgumentException)(Sub() items.Add(New ListItem("Again", "1")))
        Assert.Equal(2, items.Count)
        items.RemoveItem(items.Item("1"))
        items.Add(New ListItem("Back", "1"))
        Assert.Equal("Back", items.Item("1").ItemText)
    End Sub

    <Fact>
    Public Sub EnumerationsFillComboAndSplitNames()
        Dim cbo As New ComboBox()
        MyEnumeration.LoadComboEnumerators(cbo, GetType(DayOfWeek))
        Assert.Equal(DayOfWeek.Monday, cbo.Items(1))
        Assert.Equal("Print Preview Now", New MyEnumeration().ParseEnumValueString("PrintPreviewNow"))
        Assert.Equal("", New MyEnumeration().ParseEnumValueString(""))
    End Sub

    <Fact>
    Public Sub ImagesAndIconsComeFromTheirSources()
        Dim bmp As New Bitmap(3, 2)
        Using ms As New MemoryStream()
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Assert.Equal(3, MyImage.Convert(Convert.ToBase64String(ms.ToArray())).Width)
        End Using
        Dim ex = Assert.Throws(Of Exception)(Function() MyImage.Convert("not base64!"))
        Assert.StartsWith("Unable to convert string to image.", ex.Message)
        Assert.NotNull(MyIcons.PrintIcon)
        Assert.NotNull(MyIcons.PdfIcon)
    End Sub

    <Fact>
    Public Sub FixedFileWriterWritesHeaderThenFixedRecords()
        Directory.CreateDirectory(_dir)
        Dim fileName = Path.Combine(_dir, "fixed.txt")
        Dim writer As New MyFixedFileWriter(fileName, 5)
        writer.HeaderRequired = True
        Assert.Throws(Of Exception)(Sub() writer.WriteRecord({"AB", "123"}))
        writer = New MyFixedFileWriter(fileName, 5)
        writer.HeaderRequired = True
        writer.WriteHeader({"CO", "DES"})
        writer.WriteRecord({"AB", "123"})
        writer.WriteRecord({"ABC", "1234"})
        Assert.Throws(Of Exception)(Sub() writer.WriteRecord({"A", "1"}))
        Assert.Equal({"CODES", "AB123", "ABC1234"}, File.ReadAllLines(fileName))
        Assert.Throws(Of Exception)(Function() New IO.FixedFileWriter(fileName, 0))
    End Sub

    ' A capture of the screen comes back as JPEG bytes and leaves no JPEG file in the temp folder.
    <Fact>
    Public Sub ScreenCaptureLeavesNoTempFile()
        Dim jpeg As Byte() = {&HFF, &HD8}
        Dim before As New HashSet(Of String)(Directory.GetFiles(Path.GetTempPath(), "*.tmp"))
        Assert.Equal(jpeg, MyDrawing.GetCurrentScreenAsByte().Take(2).ToArray())
        Assert.Empty(Directory.GetFiles(Path.GetTempPath(), "*.tmp").Where(Function(f) Not before.Contains(f) AndAlso File.ReadAllBytes(f).Take(2).SequenceEqual(jpeg)))
    End Sub
End Class
