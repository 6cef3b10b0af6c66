Imports System.IO
Imports System.Text

''' <summary>
''' Settings.ini and PdfSeting.INI go through IniSettingsService's kernel32 calls, which on this
''' machine reach the stand-in in stubs/kernel32 by the dllmap in BrabeLor.exe.config.
''' </summary>
Public Class IniSettingsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under the temp path, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "ini-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _savedSettings As String = TestFolder.PathOf("Settings.ini.saved")

    Public Sub New()
        Directory.CreateDirectory(_folder)
        ' The preferences modules write the program's own Settings.ini; whatever was there is put
        ' back afterwards.
        If File.Exists(AppConfiguration.SettingsFilePath) Then File.Move(AppConfiguration.SettingsFilePath, _savedSettings)
    End Sub

    ''' <summary>
    ''' xUnit calls Dispose after each Fact. The file the test wrote is deleted before the saved one
    ''' is moved back, because File.Move throws when the target already exists.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_folder, True)
        If File.Exists(AppConfiguration.SettingsFilePath) Then File.Delete(AppConfiguration.SettingsFilePath)
        If File.Exists(_savedSettings) Then File.Move(_savedSettings, AppConfiguration.SettingsFilePath)
    End Sub

    <Fact>
    Public Sub WrittenValuesReadBackAndTheFileIsCreated()
        Dim filePath = Path.Combine(_folder, "Settings.ini")
        Dim ini As New IniSettingsService(filePath)

        ' Write returns True on success, and the first write creates the file.
        Assert.True(ini.Write("Colors", "SelectedColor", "#FF8000"))
        ' A Hebrew value is written so the read checks that non-ASCII text comes back unchanged.
        Assert.True(ini.Write("Students", "Name", "ספרייה"))

        Assert.True(File.Exists(filePath))
        Assert.Equal("#FF8000", ini.Read("Colors", "SelectedColor"))
        Assert.Equal("ספרייה", ini.Read("Students", "Name"))
    End Sub

    <Fact>
    Public Sub MissingFileSectionOrKeyGivesTheDefault()
        Dim filePath = Path.Combine(_folder, "Settings.ini")
        Dim ini As New IniSettingsService(filePath)

        ' The file does not exist yet, so the given default comes back.
        Assert.Equal("6", ini.Read("Settings", "UpdateCheckHours", "6"))

        File.WriteAllText(filePath, "[Books]" & vbCrLf & "SuppressSuccessMessages=1" & vbCrLf)
        ' The section is missing here. On the next line the section exists but the key does not,
        ' and both give the default.
        Assert.Equal("0", ini.Read("Students", "SuppressSuccessMessages", "0"))
        Assert.Equal("0", ini.Read("Books", "SuppressRentSuccessMessage", "0"))
        ' A key of the same name in another section is not taken.
        Assert.Equal("x", ini.Read("Students", "SuppressSuccessMessages", "x"))
    End Sub

    <Fact>
    Public Sub AWriteChangesOnlyItsOwnLine()
        Dim filePath = Path.Combine(_folder, "Settings.ini")
        Dim original = "; kept" & vbCrLf & "[Settings]" & vbCrLf & "UpdateCheckHours=6" & vbCrLf & "Other=a" & vbCrLf &
                       vbCrLf & "[Books]" & vbCrLf & "SuppressSuccessMessages=0"
        File.WriteAllText(filePath, original)
        Dim ini As New IniSettingsService(filePath)

        ' Four cases are traced: an existing key is replaced in place, and a new key goes after
        ' the last key of its section, before the blank line. A new key in the last section is
        ' added at its end, and a new section is appended at the end of the file. The "; kept"
        ' comment line stays untouched.
        Assert.True(ini.Write("Settings", "UpdateCheckHours", "24"))
        Assert.True(ini.Write("Settings", "RepeatRent", "1"))
        Assert.True(ini.Write("Books", "SuppressRentSuccessMessage", "1"))
        Assert.True(ini.Write("Students", "StuCboIndex", "2"))

        Assert.Equal({"; kept", "[Settings]", "UpdateCheckHours=24", "Other=a", "RepeatRent=1", "",
                      "[Books]", "SuppressSuccessMessages=0", "SuppressRentSuccessMessage=1",
                      "[Students]", "StuCboIndex=2"}, File.ReadAllLines(filePath))
    End Sub

    <Fact>
    Public Sub AWriteThatCannotBeSavedReturnsFalse()
        ' The "missing" folder does not exist, so the file cannot be created and Write returns
        ' False.
        Dim ini As New IniSettingsService(Path.Combine(_folder, "missing", "Settings.ini"))

        Assert.False(ini.Write("Settings", "UpdateCheckHours", "24"))
    End Sub

    <Fact>
    Public Sub UpdateIntervalIsKeptAndABadStoredValueGivesSix()
        ' The preferences module writes AppConfiguration.SettingsFilePath, which is why the
        ' constructor moved any existing file aside.
        UpdateCheckPreferences.SaveIntervalHours(24)
        Assert.Equal(24, UpdateCheckPreferences.LoadIntervalHours())

        ' A stored value that is not a number reads back as 6.
        File.WriteAllText(AppConfiguration.SettingsFilePath, "[Settings]" & vbCrLf & "UpdateCheckHours=abc" & vbCrLf)
        Assert.Equal(6, UpdateCheckPreferences.LoadIntervalHours())
    End Sub

    <Fact>
    Public Sub BookMessageSwitchesAreKeptEachUnderItsOwnKey()
        ' Only the rent-success switch is set. The return-success switch and both general switches
        ' still read False, so each switch keeps its own key.
        BookMessagePreferences.SaveSuppressRentSuccessMessage(True)

        Assert.True(BookMessagePreferences.LoadSuppressRentSuccessMessage())
        Assert.False(BookMessagePreferences.LoadSuppressReturnSuccessMessage())
        Assert.False(BookMessagePreferences.LoadSuppressSuccessMessages())
        Assert.False(StudentMessagePreferences.LoadSuppressSuccessMessages())

        ' Saving False turns the switch off again.
        BookMessagePreferences.SaveSuppressRentSuccessMessage(False)
        Assert.False(BookMessagePreferences.LoadSuppressRentSuccessMessage())
    End Sub
End Class
