' DesignerSettingsTests.vb

' DesignerSettings is one shared instance over one Designer.config, so no two tests may run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DesignerSettingsTests

    ''' <summary>
    ''' Every test reads and writes this one Designer.config beside the test binaries, the same path
    ''' the example program prints.
    ''' </summary>
    Private Shared ReadOnly ConfigPath As String = SharedUtils.GetDesignerPath("", "Designer.config")

    ' Writes Designer.config with these appSettings entries, or leaves none when Nothing, and
    ' reloads the singleton from it.
    Private Shared Function Load(ByVal entries As String) As DesignerSettings
        If entries Is Nothing Then
            ' A failed load drops the shared editor, so no entry of an earlier test is kept.
            File.WriteAllText(ConfigPath, "not xml")
            DesignerSettings.ReInitialize(Nothing)
            ' The file is deleted after the failed load, so the next Reload finds no
            ' Designer.config at all rather than an empty section.
            File.Delete(ConfigPath)
        Else
            ' Entries go in as raw XML, and "" gives an empty appSettings section in which every
            ' value takes its default.
            File.WriteAllText(ConfigPath, "<configuration><appSettings>" & entries & "</appSettings></configuration>")
        End If
        Return Reload()
    End Function

    ''' <summary>
    ''' Each test asserts on values read back through a fresh load, which shows whether a setter
    ''' really wrote the file.
    ''' </summary>
    Private Shared Function Reload() As DesignerSettings
        DesignerSettings.ReInitialize(Nothing)
        Return DesignerSettings.Current
    End Function

    Private Shared Function Entry(ByVal key As String, ByVal value As String) As String
        ' Key and value are not escaped, so neither may contain a double quote or markup.
        Return String.Format("<add key=""{0}"" value=""{1}""/>", key, value)
    End Function

    <Fact>
    Public Sub LoadReadsEachKindOfSettingAndFallsBackOnBadText()
        ' The entries mix good text with bad: "yes" is not a Boolean, "abc" is not an integer, and
        ' "v1_0" is expected to come back as v1_1.
        Dim settings As DesignerSettings = Load(Entry("ShowCategoryFilter", "True") & Entry("ViewSeeAlso", "yes") &
            Entry("DocumentationLevel", "Full") & Entry("SplitterDistance3", "321") & Entry("AppWizardHeight", "abc") &
            Entry("FrameworkVersion", "v1_0") & Entry("CompilerValue", "Framework") & Entry("CodeLanguage", "VB") &
            Entry("DatabaseType", "Oracle"))

        Assert.True(settings.ShowCategoryFilter)
        Assert.False(settings.ViewSeeAlso)
        Assert.Equal("Full", settings.DocumentationLevel)
        ' StdPages and the properties asserted below have no entry, so these assertions pin their
        ' defaults.
        Assert.Equal("AR,ET,ER,VR,VT", settings.StdPages)
        Assert.Equal(321, settings.SplitterDistance3)
        ' When the height text cannot be parsed, 516 is expected, not the 566 given when the file
        ' cannot be loaded.
        Assert.Equal(516, settings.AppWizardHeight)
        Assert.Equal(1003, settings.AppWizardWidth)
        Assert.Equal(WhichFrameworkVersion.v1_1, settings.FrameworkVersion)
        Assert.Equal(WhichCompilerValue.Framework, settings.CompilerValue)
        Assert.Equal(CodeLanguage.VB, settings.CodeLanguage)
        Assert.Equal(WhichDatabaseTypeValue.Oracle, settings.DatabaseType)
        Assert.Equal("-1", settings.DevelopmentServerPort)
        Assert.Equal({"", "", ""}, {settings.DefaultDeploymentFolder, settings.SecurityRolesQty, settings.SecurityRolesSearchPattern})
        Assert.Equal({230, 756}, {settings.SplitterDistance1, settings.SplitterDistance2})

        ' With the file no longer XML, every value is expected to drop to its default, including
        ' CodeLanguage, which becomes CSharp although VB was stored.
        File.WriteAllText(ConfigPath, "not xml")
        settings = Reload()
        Assert.False(settings.ShowCategoryFilter)
        Assert.Equal(566, settings.AppWizardHeight)
        Assert.Equal(CodeLanguage.CSharp, settings.CodeLanguage)
    End Sub

    <Fact>
    Public Sub WithoutDesignerConfigDefaultsHoldAndTheFirstSetterCreatesIt()
        ' With VS90COMNTOOLS naming an existing folder, SharedUtils.IsVS2008Installed returns
        ' True, and the default framework is expected to be v3_5. Clearing the variable below
        ' yields v2_0.
        Environment.SetEnvironmentVariable("VS90COMNTOOLS", AppContext.BaseDirectory)
        Dim settings As DesignerSettings = Load(Nothing)
        Assert.Equal(WhichFrameworkVersion.v3_5, settings.FrameworkVersion)

        Environment.SetEnvironmentVariable("VS90COMNTOOLS", Nothing)
        settings = Reload()
        Assert.Equal(WhichFrameworkVersion.v2_0, settings.FrameworkVersion)
        Assert.Equal(566, settings.AppWizardHeight)
        Assert.Equal("AR,ET,ER,VR,VT", settings.StdPages)
        ' Defaults are not written back: the key stays absent and the file is still missing.
        Assert.False(settings.HasSetting(ConfigurationKey.FrameworkVersion))
        Assert.False(File.Exists(ConfigPath))

        ' The first setter is expected to create Designer.config, and the value survives a reload.
        settings.ShowLineNumbers = True
        Assert.True(File.Exists(ConfigPath))
        Assert.True(Reload().ShowLineNumbers)
    End Sub

    <Fact>
    Public Sub SetterSavesAtOnceAndKeepsItsRules()
        Dim settings As DesignerSettings = Load("")
        settings.TraceEnabled = True
        settings.StoredProcedurePrefix = "sp_"
        settings.SplitterDistance2 = 444
        settings.CompilerValue = WhichCompilerValue.Framework
        settings.CodeLanguage = CodeLanguage.VB
        settings.SecurityRolesQty = "12"
        ' Non-numeric text is expected to be ignored, so "12" is still stored after reload.
        settings.SecurityRolesQty = "abc"
        ' A placeholder in angle brackets is expected to be stored as "".
        settings.LayoutFileLocation = "<Table Name>"

        settings.AspnetRegistrationChecked = True
        ' Assigning the framework it already has leaves AspnetRegistrationChecked alone. Only a
        ' real change, as on the next assignment, clears it.
        settings.FrameworkVersion = settings.FrameworkVersion
        Assert.True(settings.AspnetRegistrationChecked)
        settings.FrameworkVersion = WhichFrameworkVersion.v1_1
        Assert.False(settings.AspnetRegistrationChecked)

        ' No Save is called, so each value below proves that its setter wrote the file at once.
        settings = Reload()
        Assert.True(settings.TraceEnabled)
        Assert.Equal("sp_", settings.StoredProcedurePrefix)
        Assert.Equal(444, settings.SplitterDistance2)
        Assert.Equal(WhichCompilerValue.Framework, settings.CompilerValue)
        Assert.Equal(CodeLanguage.VB, settings.CodeLanguage)
        Assert.Equal("12", settings.SecurityRolesQty)
        Assert.Equal("", settings.LayoutFileLocation)
        Assert.Equal(WhichFrameworkVersion.v1_1, settings.FrameworkVersion)
    End Sub

    <Fact>
    Public Sub HasSettingTellsWhetherTheFileHoldsTheKey()
        Dim settings As DesignerSettings = Load(Entry("Theme", "Sea"))
        Assert.True(settings.HasSetting(ConfigurationKey.Theme))
        Assert.False(settings.HasSetting(ConfigurationKey.MachineKey))
    End Sub

    Private Shared Function Recent(ByVal settings As DesignerSettings) As String()
        Return {settings.RecentApplication1, settings.RecentApplication2, settings.RecentApplication3,
                settings.RecentApplication4, settings.RecentApplication5}
    End Function

    <Fact>
    Public Sub OpeningAnApplicationKeepsTheFiveMostRecent()
        ' The folders are real because a deleted folder is treated differently later in the test.
        Dim root As String = Directory.CreateTempSubdirectory().FullName
        Dim app(5) As String
        For i As Integer = 0 To 5
            app(i) = Directory.CreateDirectory(Path.Combine(root, "App" & i)).FullName
        Next
        Dim settings As DesignerSettings = Load("")
        ' After five opens the list is newest first, so app(4) leads and app(0) is last.
        For i As Integer = 0 To 4
            settings.LastOpenApplication = app(i)
        Next
        Assert.Equal({app(4), app(3), app(2), app(1), app(0)}, Recent(settings))

        ' Reopening app(2) moves it to the front without a duplicate. The sixth folder then pushes
        ' out the oldest, app(0).
        settings.LastOpenApplication = app(2)
        Assert.Equal({app(2), app(4), app(3), app(1), app(0)}, Recent(settings))
        settings.LastOpenApplication = app(5)
        Assert.Equal({app(5), app(2), app(4), app(3), app(1)}, Recent(settings))

        ' Trace from {5,2,4,3,1}: opening app(4), then "", then the deleted app(3) is expected to
        ' give {4,5,2,1,""}. The missing folder leaves the list, the rest close up, and the last
        ' slot is empty.
        Directory.Delete(app(3))
        settings.LastOpenApplication = app(4)
        settings.LastOpenApplication = ""
        settings.LastOpenApplication = app(3)
        Dim expected As String() = {app(4), app(5), app(2), app(1), ""}
        Assert.Equal(expected, Recent(settings))
        ' The reload shows that the whole list was saved, not just kept in memory.
        Assert.Equal(expected, Recent(Reload()))
        Directory.Delete(root, True)
    End Sub

    <Fact>
    Public Sub ThemeColourIsTheFirstColourOfTheFirstThemeWithVariations()
        Dim themes As String = SharedUtils.GetDesignThemesPath("", "")
        ' With no Design Themes folder, the colour is expected to be "".
        If Directory.Exists(themes) Then Directory.Delete(themes, True)
        Assert.Equal("", Load(Nothing).CameleonSelectedColor)

        Directory.CreateDirectory(Path.Combine(themes, "Plain"))
        ' "Plain" has no Variations subfolder, so the first variation of "Sea", "Blue", is
        ' expected.
        Directory.CreateDirectory(Path.Combine(themes, "Sea", "Variations", "Blue"))
        Assert.Equal("Blue", Reload().CameleonSelectedColor)
        Directory.Delete(themes, True)
    End Sub

    <Fact>
    Public Sub ConversionFunctionsGiveTheStoredNames()
        For Each compiler As WhichCompilerValue In System.Enum.GetValues(GetType(WhichCompilerValue))
            Assert.Equal(compiler.ToString, DesignerSettings.GetCompilerString(compiler))
            Assert.Equal(compiler, DesignerSettings.GetCompilerCode(compiler.ToString))
        Next
        For Each language As CodeLanguage In System.Enum.GetValues(GetType(CodeLanguage))
            Assert.Equal(language.ToString, DesignerSettings.GetCodeLanguageString(language))
        Next
        For Each framework As WhichFrameworkVersion In System.Enum.GetValues(GetType(WhichFrameworkVersion))
            Assert.Equal(framework.ToString, DesignerSettings.GetFrameworkString(framework))
        Next
        ' A number that names no member is expected to give "".
        Assert.Equal("", DesignerSettings.GetFrameworkString(CType(9, WhichFrameworkVersion)))
    End Sub

    <Fact>
    Public Sub OnlyTheFifthFailedSaveInARowThrows()
        Dim settings As DesignerSettings = Load("")
        ' FileShare.None makes every save fail while the lock is held. The first four failures are
        ' expected to pass silently, and the fifth throws.
        Using lock As New FileStream(ConfigPath, FileMode.Open, FileAccess.Read, FileShare.None)
            For i As Integer = 1 To 4
                settings.MachineKey = "key" & i
            Next
            Dim e As Exception = Assert.Throws(Of Exception)(Sub() settings.MachineKey = "key5")
            Assert.StartsWith("GalvaVik Designer has encountered a system error", e.Message)
            Assert.Contains("failed to save the file " & ConfigPath, e.Message)
        End Using
        ' Once the lock is released, the next setter's save also writes "key5", which was kept in
        ' memory when its own save failed.
        settings.Theme = "Sea"
        Assert.Equal("key5", Reload().MachineKey)
    End Sub

    <Fact>
    Public Sub SettingsOnceLostOnReloadComeBack()
        ' Only ShowRecordRowShow is False in the file, so EditRecordRowShow is expected to keep
        ' its True default.
        Dim settings As DesignerSettings = Load(Entry("ShowRecordRowShow", "False"))
        Assert.True(settings.EditRecordRowShow)

        settings.EditRecordRowShow = False
        settings.EditRecordRowEdit = False
        settings.EditRecordRowDelete = False
        settings.ShowTablePanelHeading = False
        settings.EditTablePanelHeading = False
        Assert.False(settings.ShowTablePanelHeading)
        Assert.False(settings.EditTablePanelHeading)
        settings.PageFooter = False
        settings.PageHeader = False
        settings.MenuControl = False
        settings.EditSelectRecord = False
        settings.ShowSearchPage = False
        settings.EditSearchPage = False
        settings.Theme = "Sea"
        settings.DefaultDeploymentFolder = "deploy"
        settings.BlankPage = True
        settings.PageWithHeaderAndMenu = True
        settings.ScrollingContentPage = True

        ' Every value set above is expected to be read back from the file.
        settings = Reload()
        For Each value As Boolean In {settings.EditRecordRowShow, settings.EditRecordRowEdit, settings.EditRecordRowDelete,
                                      settings.ShowTablePanelHeading, settings.EditTablePanelHeading, settings.PageFooter,
                                      settings.PageHeader, settings.MenuControl, settings.EditSelectRecord,
                                      settings.ShowSearchPage, settings.EditSearchPage}
            Assert.False(value)
        Next
        Assert.True(settings.BlankPage AndAlso settings.PageWithHeaderAndMenu AndAlso settings.ScrollingContentPage)
        Assert.Equal("Sea", settings.Theme)
        Assert.Equal("deploy", settings.DefaultDeploymentFolder)
    End Sub

End Class
