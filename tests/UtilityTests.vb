Imports System.IO
Imports HyDrawLibraryManager_Utility
Imports VestLocalization

Public Class UtilityTests
    <Fact>
    Public Sub ConfigSurvivesARoundTripThroughTheProperties()
        Dim oUtility As CUtility = NewUtility()
        ' NewUtility leaves a Config.xml in LocalSettingsPath.
        Assert.True(File.Exists(oUtility.LocalSettingsPath & "\Config.xml"))
        oUtility.DataPath = Path.Combine(Root(), "Library", "Data")
        oUtility.SymbolLibraryPath = Path.Combine(Root(), "Library", "Symbol Library")
        oUtility.Language = "it-IT"

        ' A fresh instance reads the file, so the values made the round trip through Config.xml
        ' and not through memory.
        Dim reread As New CUtility()
        Assert.Equal(oUtility.DataPath, reread.DataPath)
        Assert.Equal(oUtility.SymbolLibraryPath, reread.SymbolLibraryPath)
        Assert.Equal("it-IT", reread.Language)
        ' The language is set back so that code reading this config later does not get it-IT.
        oUtility.Language = String.Empty
    End Sub

    <Fact>
    Public Sub SettingsAreReadWithTheirDefaultsAndTheFileValues()
        Dim oUtility As CUtility = NewUtility()
        ' The file names only BalloonType, so the other settings keep their defaults, for example
        ' DrawingUnit is kImperial.
        File.WriteAllText(oUtility.SettingsFile, "<?xml version=""1.0""?><Settings><BalloonType>kHexagon</BalloonType></Settings>")
        Dim oSettings As Settings = CUtility.ReadApplicationSetting()
        Assert.Equal(Settings.EnumBalloonType.kHexagon, oSettings.BalloonType)
        Assert.Equal(Settings.EnumUnitType.kImperial, oSettings.DrawingUnit)
    End Sub

    <Fact>
    Public Sub ProxySettingsAreSavedAndReadBack()
        Dim oUtility As CUtility = NewUtility()
        oUtility.SaveConnectionSettings(True, False, "proxy.example", "8080", "user", "secret")
        Dim host As String = "", port As String = "", user As String = "", password As String = ""
        Dim isProxy, isAuth As Boolean
        ' The saved flags True, False come back as isProxy False and isAuth True.
        Assert.True(oUtility.ReadProxySettings(host, port, user, password, isProxy, isAuth))
        Assert.Equal({"proxy.example", "8080", "user", "secret"}, {host, port, user, password})
        Assert.False(isProxy)
        Assert.True(isAuth)
    End Sub

    <Fact>
    Public Sub AnUnreadableConfigIsReportedAndLeavesThePathsUnset()
        Dim ConfigFile As String = NewUtility().ConfigFile
        File.Move(ConfigFile, ConfigFile & ".kept")
        ' A directory with the config's name makes reading it fail. Finally restores the real file
        ' even if an assertion fails.
        Directory.CreateDirectory(ConfigFile)
        Try
            Dim oUtility As CUtility = Nothing
            ' Answering returns the single "ReadConfig" message, and the new instance leaves
            ' DataPath as Nothing.
            Assert.Equal({"ReadConfig"}, Answering(Sub() oUtility = New CUtility()))
            Assert.Null(oUtility.DataPath)
        Finally
            Directory.Delete(ConfigFile)
            File.Move(ConfigFile & ".kept", ConfigFile)
        End Try
    End Sub

    ''' <summary>
    ''' Digits increase numerically, as "A9" becomes "A10". Letters carry Z over to A, as "AZ"
    ''' becomes "BA", and "ZZ" becomes "ZAA". An empty ID gives "1", and in "X-3" only the trailing
    ''' digit changes.
    ''' </summary>
    <Theory>
    <InlineData("", "1")>
    <InlineData("41", "42")>
    <InlineData("AZ", "BA")>
    <InlineData("A9", "A10")>
    <InlineData("ZZ", "ZAA")>
    <InlineData("X-3", "X-4")>
    Public Sub NewItemIdFollowsTheLetterAndDigitRules(current As String, expected As String)
        Assert.Equal(expected, CUtility.GetNewItemID(current))
    End Sub

    <Fact>
    Public Sub ResManagerGivesEnglishTextsAndTranslatesControls()
        Root()
        Dim oResManager As New ResManager
        Assert.Equal("Select All", oResManager.GetString("SelectAll"))
        ' A key with no text comes back as the key itself.
        Assert.Equal("NoSuchKey", oResManager.GetString("NoSuchKey"))
        Assert.Equal(Settings.EnumBalloonType.kOval, CUtility.GetBalloonTypeIndex("Oval"))

        Using form As New Form With {.Text = "Hydraw update symbol library"}
            Dim button As New Button With {.Text = "deselect all"}
            form.Controls.Add(New Panel)
            form.Controls(0).Controls.Add(button)
            Dim caption As String = form.Text
            ' The button is nested in a Panel and still gets translated, so the controls are
            ' walked recursively. The texts are matched whatever their case, for example "deselect
            ' all" becomes "Deselect All", and the caption variable is rewritten in place.
            oResManager.UpdateFromResourceFile(form.Controls, caption)
            Assert.Equal("Deselect All", button.Text)
            Assert.Equal("HyDraw Update Symbol Library", caption)
        End Using
    End Sub
End Class
