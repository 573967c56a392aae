' DesignerSettings.vb
Imports System.IO

Imports System.Collections
Imports System.Diagnostics
Imports System.Management

''' <summary>
''' Singleton that holds the designer preferences. Each property mirrors one appSettings key in
''' Designer.config. The file is read once, in the private constructor, and every setter writes
''' straight through, so each property assignment saves the file. Nothing here is synchronised.
''' </summary>
Public Class DesignerSettings

#Region "Enumerations"

    ''' <summary>
    ''' Stored by name via ToString.
    ''' </summary>
    Public Enum WhichDatabaseTypeValue
        MSAccess
        ''' <summary>
        ''' MSSQLServer is also what loading picks when a DatabaseType entry is present but is not
        ''' one of these member names. The match is by exact name, so a stored "SqlServer" or "2"
        ''' loads as MSSQLServer, while "MySQL" loads as MySQL.
        ''' </summary>
        MSSQLServer
        Oracle
        MySQL
    End Enum

    ''' <summary>
    ''' Stored and read back by member name (ToString), so renaming a member breaks existing files
    ''' just as reordering would break ordinal use. The constructor loads v1_0 as v1_1.
    ''' </summary>
    Public Enum WhichFrameworkVersion
        ' don't change this order
        v1_0
        v1_1
        ''' <summary>
        ''' v2_0 is the framework default when IsVS2008Installed returns False. This holds both with
        ''' no file, where it stays in memory, and for a file lacking the FrameworkVersion entry,
        ''' where loading also writes it out.
        ''' </summary>
        v2_0
        ''' <summary>
        ''' v3_5 is the matching default when IsVS2008Installed returns True, chosen by the same two
        ''' constructor branches.
        ''' </summary>
        v3_5
    End Enum

    ''' <summary>
    ''' Stored by name via ToString and matched back by name in the constructor. Text that matches
    ''' neither name leaves the DEVENV default.
    ''' </summary>
    Public Enum WhichCompilerValue
        ' don't change this order
        Framework
        ''' <summary>
        ''' DEVENV is the field initializer for CompilerValue, so it is also the value with no file
        ''' or with no CompilerValue entry.
        ''' </summary>
        DEVENV
    End Enum

    ''' <summary>
    ''' Each member name, produced with ToString, is the literal appSettings key used by GetSetting,
    ''' GetBooleanSetting, UpdateSetting and DeleteSetting. Only names reach the file, so members
    ''' can be reordered freely. Renaming one orphans the stored entry, and the setting then reads
    ''' as absent on the next load.
    ''' </summary>
    <Serializable> _
    Public Enum ConfigurationKey
        ActivateURL
        ActivateOfflineURL
        ActivateTrialURL
        AllowRemoteBrowsers
        ApplicationType
        AutoTypeAhead
        AutoTypeAheadMinChars
        AutoTypeAheadDelay
        AutoTypeAheadListSize
        AutoTypeAheadSearch
        AutoTypeAheadDisplayFoundText
        AutoTypeAheadWordSeparators
        ShowCategoryFilter
        EditCategoryFilter
        CodeLanguage
        ''' <summary>
        ''' CompilerValue holds "DEVENV" or "Framework", the same text GetCompilerString returns.
        ''' </summary>
        CompilerValue
        CreateStdPagesOnLink
        ''' <summary>
        ''' When an existing file lacks DatabaseType, loading saves the file through DeleteSetting
        ''' without adding this key. The key stays absent until the DatabaseType setter runs.
        ''' </summary>
        DatabaseType
        DefaultDeploymentFolder
        DefaultDirectory
        ImagePercentSize
        DefaultImageWidth
        DefaultMenuLocation
        PopupThreshold
        FieldMaxLength
        DefaultSearchAndOneToMany
        DocumentationLevel
        EnablePopupForImageFields
        EnablePopupForStringFields
        SmoothPanelUpdate
        ShowDropDownFilter
        EditDropDownFilter
        ''' <summary>
        ''' FrameworkVersion is the one key that loading adds to the file itself, and it does so
        ''' only when an existing file lacks it.
        ''' </summary>
        FrameworkVersion
        GenerateDateSelector
        GenerateMSIInstaller
        GenerateLargeListSelector
        GenerateOnCreate
        GenerateOnRun
        RunAfterBuild
        OverrideReadOnly
        GenerateStoredProcedures
        GenerateEntityFramework
        GenerateIncrementDecrementButtons
        ''' <summary>
        ''' LastOpenApplication is saved before the five RecentApplication keys are rewritten, each
        ''' in its own save.
        ''' </summary>
        LastOpenApplication
        LastTabIndex
        LastTreeNode
        SQLServerSPCompatibility
        LayoutFileLocation
        MachineKey
        MaxGenItem
        MinListItems
        MenuType
        MenuStyle
        MenuItems
        AddRecordDropDown
        AddRecord
        EditEditRecord
        ShowEditRecord
        NewRecord
        CopyRecord
        ResetFilters
        EditPanelResetFilters
        EditDeleteRecord
        ShowDeleteRecord
        SaveRecord
        SaveButton
        EditRefreshRecord
        ShowRefreshRecord
        ExportToPDF
        ExportToWord
        ExportToExcel
        ExportToCSV
        EditRecordRowEdit
        ShowRecordRowEdit
        EditRecordRowShow
        ShowRecordRowShow
        EditRecordRowDelete
        ShowRecordRowDelete
        ShowRecordRowCopy
        ForeignKeyLinks
        ShowRecordForeignKeyLinks
        ShowRecordEditButton
        AddRecordSaveNNewButton
        SkipNavigationLink
        SetLanguageButton
        SelectTheme
        PrintButton
        MultiLingual
        ProjectFileFormat
        FirstApplication
        ''' <summary>
        ''' RecentApplication1 to RecentApplication5 form the recent list with slot 1 newest. All
        ''' five are rewritten together, slot 1 first, whenever UpdateRecentApplications reorders
        ''' the list.
        ''' </summary>
        RecentApplication1
        RecentApplication2
        RecentApplication3
        RecentApplication4
        RecentApplication5
        RegenerateAll
        RegenerateFilesOlderThan
        RolesTable
        ShowTableSearchable
        EditTableSearchable
        ShowLineNumbers
        EnableColumnSortEdit
        EnableColumnSortShow
        StdPages
        StoredProcedurePrefix
        Theme
        TraceEnabled
        TraceGenerations
        TraceURL
        TrialVersion
        ShowTableSize
        EditTableSize
        ShowTablePanelStyle
        EditTablePanelStyle
        AddRecordDetailTablesNum
        EditRecordDetailTablesNum
        ShowRecordDetailTablesNum
        AddRecordPanelStyle
        EditRecordPanelStyle
        ShowRecordPanelStyle
        ViewAppExplorer
        ViewLayoutSource
        ViewSeeAlso
        ViewToolbox
        ViewProperty
        ViewConfigurator
        ViewLivePreview
        SortFieldsAlphabetically
        WebServicesForSPSelected
        ViewBuildDialog
        WindowState
        WindowWidth
        WindowHeight
        WindowLocationX
        WindowLocationY
        UsePreCompilation
        RunUsingIIS
        DevelopmentServerPort
        RTEThreshold
        RTEHTMLThreshold
        EncryptURL
        RTEType
        RTEHTMLEncode
        RTERecordWidth
        RTERecordHeight
        RTETableWidth
        RTETableHeight
        RTERecordShowToolbar
        RTETableShowToolbar
        ConnectionStringFromAD
        ShowSignInStatus
        ShowAutoSignInCheckBox
        ShowRememberUserCheckBox
        ShowRememberPasswordCheckBox
        ShowRecordLabelOnSide
        ShowRecordLabelOnTop
        ShowSelectRecord
        ShowTable
        ShowTableScrolling
        TableInsideTable
        AddRecordLabelOnSide
        AddRecordLabelOnTop
        EditRecordLabelOnSide
        EditRecordLabelOnTop
        EditTableScrolling
        EditTable
        BlankPage
        PageWithHeaderAndMenu
        ScrollingContentPage
        WebReport
        Import
        ShowTableRowSelectionCheckBox
        ''' <summary>
        ''' These entry names end in CheckBox, while the matching properties and fields are spelled
        ''' Checkbox. The file keys follow these members.
        ''' </summary>
        EditTableRowSelectionCheckBox
        ShowTablePanelHeading
        ShowTableColumnHeadings
        ShowTablePaginationControl
        EditTablePanelHeading
        EditTableColumnHeadings
        EditTablePaginationControl
        PageHeader
        PageFooter
        MenuControl
        EditSelectRecord
        ShowSearchPage
        EditSearchPage
        ''' <summary>
        ''' The three SplitterDistance entries are read with Integer.TryParse. Absent or bad text
        ''' reloads fixed literals rather than keeping the field initializer.
        ''' </summary>
        SplitterDistance1
        SplitterDistance2
        SplitterDistance3
        DirectivesEditorSplitterDistance
        DirectivesEditorPanelHeight
        DirectivesEditorPanelWidth
        SecurityRolesSearchPattern
        ''' <summary>
        ''' SecurityRolesQty is written only when its text parses as an Int32, but loading accepts
        ''' whatever text the file holds.
        ''' </summary>
        SecurityRolesQty
        SecuritySelectedRolesOnly
        AppWizardHeight
        AppWizardWidth
        AutoPopulateADConnectionStrings
        BuildDialogAutoClose
        SharePointServerAndDatabases
        ''' <summary>
        ''' CameleonSelectedColor is the first entry loaded. When it is absent, the property getter
        ''' derives a name from the theme folders in memory.
        ''' </summary>
        CameleonSelectedColor
    End Enum

#End Region

    ''' <summary>
    ''' Shared across instances, so a new instance built by ReInitialize rebinds these for every
    ''' caller. Nothing means either that no file was found or that loading failed.
    ''' </summary>
    Private Shared _appSettingsEditor As AppSettingsEditor = Nothing
    ''' <summary>
    ''' Set again by every constructor run from GetDesignerPath. UpdateSetting and DeleteSetting
    ''' test it with File.Exists before each write, so the file's presence is checked anew on every
    ''' call.
    ''' </summary>
    Private Shared _filePath As String

    ' Return True if the specified Designer setting exists in the Designer.config file
    Public Function HasSetting(ByVal key As ConfigurationKey) As Boolean

        ' Also returns False after a failed load, because the editor is reset to Nothing.
        If IsNothing(_appSettingsEditor) Then
            Return False
        End If

        ' Looks the entry up through GetItem with the enum value itself, while the other readers
        ' use Item with the member name. Only presence is tested here; the value is never read.
        Dim item As AppSettingsItem = _appSettingsEditor.GetItem(key)

        If IsNothing(item) Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Function GetSetting(ByVal key As ConfigurationKey) As String
        ' The member name is the exact key text that UpdateSetting writes, so a value saved by a
        ' setter is found here after a reload.
        Return GetSetting(key.ToString)
    End Function

    ''' <summary>
    ''' Returns Nothing both when no editor is loaded and when the key is absent. Callers cannot
    ''' tell the two cases apart.
    ''' </summary>
    Private Function GetSetting(ByVal key As String) As String
        If IsNothing(_appSettingsEditor) Then
            Return Nothing
        End If

        Dim item As AppSettingsItem = _appSettingsEditor.Item(key)

        If IsNothing(item) Then
            Return Nothing
        Else
            ' An entry that exists with empty text comes back as "", not Nothing. For string
            ' settings, a stored empty value therefore wins over every getter default, which
            ' applies only to Nothing.
            Return item.Value
        End If
    End Function

    Private Function GetBooleanSetting(ByVal key As ConfigurationKey, ByVal defaultVal As Boolean) As Boolean
        ' The same naming rule as GetSetting applies: the enum member name is the key.
        Return GetBooleanSetting(key.ToString, defaultVal)
    End Function

    Private Function GetBooleanSetting(ByVal key As String, ByVal defaultVal As Boolean) As Boolean
        If IsNothing(_appSettingsEditor) Then
            Return False
        End If

        ' A missing entry skips parsing and goes straight to defaultVal. The constructor passes
        ' each field's initializer there, so for example an absent ShowTable entry loads as True.
        Dim item As AppSettingsItem = _appSettingsEditor.Item(key)

        If Not IsNothing(item) Then
            Try
                ' Boolean.Parse accepts "True" or "false" in any case, with surrounding white
                ' space. Text such as "1" or "yes" throws and falls through to defaultVal. The
                ' setters write Boolean.ToString, which gives "True" or "False".
                Return Boolean.Parse(item.Value)
            Catch
            End Try
        End If

        ' Reached both on a missing entry and on rejected text. A hand-written "yes" on a
        ' False-default key such as TraceEnabled therefore loads as False, and on a True-default
        ' key it loads as True.
        Return defaultVal
    End Function

    ''' <summary>
    ''' Writes one setting back to Designer.config and saves the whole file at once. Every public
    ''' setter assigns its field before calling this, so if this throws, the in-memory value has
    ''' already changed and no longer matches the file. When neither the file nor an editor exists
    ''' yet, this is the point where the file first comes into being.
    ''' </summary>
    Private Sub UpdateSetting(ByVal key As ConfigurationKey, ByVal value As String)
        ' The existence check runs on every write, so a file deleted while the designer is open is
        ' recreated as an empty skeleton on the next setter call.
        If Not File.Exists(_filePath) Then
            Try
                ' Missing file: write an empty configuration/appSettings skeleton first so that
                ' AppSettingsEditor has a document to open. The file is created on the first
                ' write, never at load.
                SharedUtils.WriteTextFile(_filePath, "<?xml version=""1.0"" encoding=""utf-8""?><configuration><appSettings></appSettings></configuration>", False, True, "UTF8")
            Catch e As Exception
                ' This throw sits outside the Try below, so a failure to create the file reaches
                ' the caller directly, without the generic wrapper.
                Throw New Exception("Unable to update Designer setting.  Could not create file: " & _filePath, e)
            End Try
        End If

        ' An editor is created here only when none was loaded at startup, either because the file
        ' was absent or because loading failed and the editor was reset to Nothing. From then on,
        ' every write reuses this one editor.
        If File.Exists(_filePath) AndAlso IsNothing(_appSettingsEditor) Then
            ' With the file present and no editor, a fresh editor opens it. From here on that one
            ' editor serves every read and write until a later load replaces it or drops it.
            _appSettingsEditor = New AppSettingsEditor(_filePath)
        End If

        Try
            ' Remove-then-Add replaces the existing entry instead of relying on Add to overwrite
            ' it. The key name is the ConfigurationKey member name.
            Dim item As AppSettingsItem = _appSettingsEditor.Item(key.ToString)
            ' A missing entry skips Remove, and the value is simply added. This is how a key first
            ' enters the file.
            If Not IsNothing(item) Then
                _appSettingsEditor.Remove(item)
            End If
            ' The value text is stored as given. Callers convert Booleans and numbers with
            ' ToString first, and the loading code parses that text back.
            _appSettingsEditor.Add(key.ToString, value)
            Try
                ' Each call saves immediately, with no batching, so ten setter calls mean ten full
                ' saves.
                _appSettingsEditor.Save()
                _failedToSaveCount = 0
            Catch e As Exception
                ' Save failures are counted, and only the fifth failure in a row reaches the
                ' caller. For example, failures 1 to 4 raise the count to 4 and are swallowed, and
                ' failure 5 resets it to 0 and throws. Any successful save in between sets the
                ' count back to 0. During the swallowed failures the editor still holds the new
                ' entry, so the next save that succeeds writes it out.
                _failedToSaveCount += 1

                ' If saving fails five times in a row, report the error
                If _failedToSaveCount > 4 Then
                    _failedToSaveCount = 0
                    ' The message keeps the editor's path and, on the next line, the save error's
                    ' text. The save exception object itself is not attached.
                    Dim message As String = "failed to save the file " & _appSettingsEditor.FilePath & vbNewLine
                    Throw New Exception(message & e.Message)
                End If
            End Try
        Catch e As Exception
            ' This outer handler also catches the exception thrown after the fifth failed save, so
            ' that message arrives wrapped inside this one. The new exception carries e.Message as
            ' text only.
            Dim message As String = "GalvaVik Designer has encountered a system error while trying to"
            message &= " update a value in the Designer.config file."
            message &= " The message reported by the system is: "
            ' The rethrown error is a plain Exception with no InnerException. A caller wrapping a
            ' setter cannot catch IOException or UnauthorizedAccessException by type and must
            ' catch Exception.
            Throw New Exception(message & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes one entry by key name and then saves. Within this class it is called only while
    ''' loading, when the file exists and the editor has just been opened.
    ''' </summary>
    Private Sub DeleteSetting(ByVal key As String)
        ' Opens an editor lazily in the same way as UpdateSetting, but it never creates a missing
        ' file, so it needs either the file or an already open editor.
        If File.Exists(_filePath) AndAlso IsNothing(_appSettingsEditor) Then
            _appSettingsEditor = New AppSettingsEditor(_filePath)
        End If

        Dim item As AppSettingsItem = _appSettingsEditor.Item(key)
        If Not IsNothing(item) Then
            _appSettingsEditor.Remove(item)
        End If

        ' Saves even when the key was not present, so calling this always rewrites the file.
        _appSettingsEditor.Save()
    End Sub

#Region "Some conversion functions"

    ''' <summary>
    ''' Maps the exact names "DEVENV" and "Framework" back to their members. These are the texts
    ''' GetCompilerString returns and the CompilerValue setter writes, so the two round-trip for
    ''' both members.
    ''' </summary>
    Public Shared Function GetCompilerCode(ByVal cl As String) As WhichCompilerValue
        Select Case cl
            Case "DEVENV"
                Return WhichCompilerValue.DEVENV
            Case "Framework"
                Return WhichCompilerValue.Framework
        End Select
    End Function

    ''' <summary>
    ''' The returned text equals the member name that the CompilerValue setter writes. An undefined
    ''' value returns "".
    ''' </summary>
    Public Shared Function GetCompilerString(ByVal cl As WhichCompilerValue) As String
        Select Case cl
            Case WhichCompilerValue.DEVENV
                Return "DEVENV"
            Case WhichCompilerValue.Framework
                Return "Framework"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the names "VB" and "CSharp", the same text the CodeLanguage setter stores through
    ''' ToString. Any other value returns "".
    ''' </summary>
    Public Shared Function GetCodeLanguageString(ByVal cl As CodeLanguage) As String
        Select Case cl
            Case CodeLanguage.VB
                Return "VB"
            Case CodeLanguage.CSharp
                Return "CSharp"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The returned text equals the member name that the FrameworkVersion setter writes and the
    ''' constructor matches. An undefined value returns "".
    ''' </summary>
    Public Shared Function GetFrameworkString(ByVal fw As DesignerSettings.WhichFrameworkVersion) As String
        Select Case fw
            Case DesignerSettings.WhichFrameworkVersion.v1_0
                Return "v1_0"
            Case DesignerSettings.WhichFrameworkVersion.v1_1
                Return "v1_1"
            Case DesignerSettings.WhichFrameworkVersion.v2_0
                Return "v2_0"
            Case DesignerSettings.WhichFrameworkVersion.v3_5
                Return "v3_5"
            Case Else
                Return ""
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Kept per instance, so consecutive save failures are counted only within the current
    ''' singleton.
    ''' </summary>
    Private _failedToSaveCount As Integer = 0

    ' The only instance for the singleton
    Private Shared _Current As New DesignerSettings()

    ' This is not thread safe, so do not call in MT unsafe way before calling this
    Public Shared Sub ReInitialize(ByVal o As Object)
        ' Replaces the singleton, which reloads Designer.config from scratch. Callers that kept
        ' the previous instance still read its values, yet share the same editor and path with the
        ' new one. The save-failure count starts again at 0.
        _Current = New DesignerSettings()
    End Sub

    ''' <summary>
    ''' The instance is created by the shared initializer, so the file is first read when the class
    ''' is first touched.
    ''' </summary>
    Public Shared ReadOnly Property Current() As DesignerSettings
        Get
            Return _Current
        End Get
    End Property

    ''' <summary>
    ''' ActivateURL, ActivateOfflineURL and ActivateTrialURL have no getter default. Each returns
    ''' Nothing when its key is absent from a loaded file, and also when no file exists.
    ''' </summary>
    Private _ActivateURL As String
    Public Property ActivateURL() As String
        Get
            Return _ActivateURL
        End Get

        Set(ByVal Value As String)
            ' Like every persisted setter, this assigns the field first and then saves. A save
            ' that throws leaves the new value in memory but not in the file.
            _ActivateURL = Value
            UpdateSetting(ConfigurationKey.ActivateURL, Value)
        End Set
    End Property

    ''' <summary>
    ''' With a file present, the constructor always assigns this field, either from GetAppTypeNum or
    ''' from the WebApplicationForDotNet fallback. The initializer therefore matters only when no
    ''' file exists.
    ''' </summary>
    Private _ApplicationType As SharedUtils.ApplicationProjectType = _
        SharedUtils.ApplicationProjectType.WebApplicationForDotNet  ' Default value
    Public Property ApplicationType() As SharedUtils.ApplicationProjectType
        Get
            Return _ApplicationType
        End Get

        Set(ByVal Value As SharedUtils.ApplicationProjectType)
            _ApplicationType = Value
            ' GetAppTypeString and SharedUtils.GetAppTypeNum in the constructor must stay inverse
            ' for this value to round-trip.
            UpdateSetting(ConfigurationKey.ApplicationType, SharedUtils.GetAppTypeString(Value))
        End Set
    End Property

    ''' <summary>
    ''' Loaded with no default, like ActivateURL, so an absent entry reads as Nothing.
    ''' </summary>
    Private _ActivateOfflineURL As String
    Public Property ActivateOfflineURL() As String
        Get
            Return _ActivateOfflineURL
        End Get

        Set(ByVal value As String)
            _ActivateOfflineURL = value
            UpdateSetting(ConfigurationKey.ActivateOfflineURL, value)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same load and save rule as the other two activation addresses.
    ''' </summary>
    Private _ActivateTrialURL As String
    Public Property ActivateTrialURL() As String
        Get
            Return _ActivateTrialURL
        End Get

        Set(ByVal value As String)
            _ActivateTrialURL = value
            UpdateSetting(ConfigurationKey.ActivateTrialURL, value)
        End Set
    End Property

    ''' <summary>
    ''' Reads as False when the key is absent or is not Boolean text, because the constructor passes
    ''' this field's initializer as the fallback.
    ''' </summary>
    Private _ShowCategoryFilter As Boolean = False
    Public Property ShowCategoryFilter() As Boolean
        Get
            Return _ShowCategoryFilter
        End Get

        Set(ByVal Value As Boolean)
            _ShowCategoryFilter = Value
            UpdateSetting(ConfigurationKey.ShowCategoryFilter, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Loaded and saved exactly like ShowCategoryFilter, with the same False fallback.
    ''' </summary>
    Private _EditCategoryFilter As Boolean = False
    Public Property EditCategoryFilter() As Boolean
        Get
            Return _EditCategoryFilter
        End Get

        Set(ByVal Value As Boolean)
            _EditCategoryFilter = Value
            UpdateSetting(ConfigurationKey.EditCategoryFilter, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' CSharp survives a load unless the stored text is non-empty and Enum.Parse accepts it.
    ''' </summary>
    Private _CodeLanguage As CodeLanguage = CodeLanguage.CSharp
    Public Property CodeLanguage() As CodeLanguage
        Get
            Return _CodeLanguage
        End Get
        Set(ByVal value As CodeLanguage)
            _CodeLanguage = value
            ' Stored as the member name. The constructor reads it back with a case-sensitive
            ' Enum.Parse.
            UpdateSetting(ConfigurationKey.CodeLanguage, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Reads as True unless the file holds text that Boolean.Parse reads as False.
    ''' </summary>
    Private _CreateStdPagesOnLink As Boolean = True
    Public Property CreateStdPagesOnLink() As Boolean
        Get
            Return _CreateStdPagesOnLink
        End Get
        Set(ByVal value As Boolean)
            _CreateStdPagesOnLink = value
            UpdateSetting(ConfigurationKey.CreateStdPagesOnLink, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' At load, an absent key gives MSAccess, a stored member name gives that member, and any other
    ''' text gives MSSQLServer.
    ''' </summary>
    Private _DatabaseType As WhichDatabaseTypeValue = WhichDatabaseTypeValue.MSAccess
    Public Property DatabaseType() As WhichDatabaseTypeValue
        Get
            If IsNothing(_DatabaseType) Then
                _DatabaseType = WhichDatabaseTypeValue.MSAccess
            End If
            Return _DatabaseType
        End Get
        Set(ByVal Value As WhichDatabaseTypeValue)
            ' Written as the member name, which Enum.IsDefined accepts on the next load, so any
            ' defined member set here reloads unchanged.
            _DatabaseType = Value
            UpdateSetting(ConfigurationKey.DatabaseType, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Loaded with Boolean.TryParse instead of GetBooleanSetting, but the outcome is the same: True
    ''' unless the stored text parses as False.
    ''' </summary>
    Private _AutoPopulateADConnectionStrings As Boolean = True
    Public Property AutoPopulateADConnectionStrings() As Boolean
        Get
            Return _AutoPopulateADConnectionStrings
        End Get

        Set(ByVal value As Boolean)
            _AutoPopulateADConnectionStrings = value
            UpdateSetting(ConfigurationKey.AutoPopulateADConnectionStrings, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Stored as Integer text with no range check. A height of 0 or below set here is saved and
    ''' read back unchanged, since TryParse accepts it.
    ''' </summary>
    Private _AppWizardHeight As Integer = 566  ' Default value.
    Public Property AppWizardHeight() As Integer
        Get
            Return _AppWizardHeight
        End Get
        Set(ByVal Value As Integer)
            _AppWizardHeight = Value
            UpdateSetting(ConfigurationKey.AppWizardHeight, Value.ToString)
        End Set
    End Property

    ' This may change but needs to be remembered here.  Name of selected color variation.
    Private _CameleonSelectedColor As String = ""
    Public Property CameleonSelectedColor() As String
        Get
            ' An empty value triggers a scan of the theme folders. The first theme folder with
            ' exactly one "Variations" subfolder supplies the name of its first colour subfolder.
            ' For example, <themes>\T\Variations\Blue gives "Blue".
            If String.IsNullOrEmpty(_CameleonSelectedColor) Then
                ' GetDesignThemesPath is called with two empty arguments. Its result is scanned
                ' only if that folder exists; otherwise the getter returns the field as it was.
                Dim cameleonThemesPath As String = SharedUtils.GetDesignThemesPath("", "")
                If Directory.Exists(cameleonThemesPath) Then
                    ' The result depends on the order Directory.GetDirectories returns, which the
                    ' framework does not guarantee. With several themes, the chosen colour can
                    ' differ between machines.
                    For Each themePath As String In Directory.GetDirectories(cameleonThemesPath, "*", SearchOption.TopDirectoryOnly)
                        ' Name of each theme directory is fine.
                        Dim variationsDirs As String() = Directory.GetDirectories(themePath, "Variations", SearchOption.TopDirectoryOnly)
                        ' A theme without a Variations folder is skipped and the scan moves on to
                        ' the next theme.
                        If Not IsNothing(variationsDirs) AndAlso variationsDirs.Length = 1 Then
                            ' Only the direct children of Variations count. A Variations folder
                            ' with no subfolders makes this theme fail, and the loop tries the
                            ' next theme.
                            Dim colorDirs As String() = Directory.GetDirectories(variationsDirs(0), "*", SearchOption.TopDirectoryOnly)
                            If Not IsNothing(colorDirs) AndAlso colorDirs.Length > 0 Then
                                ' DirectoryInfo.Name is the last segment of the path, so the value
                                ' kept is a folder name such as "Blue", never a full path.
                                Dim colorDirInfo As DirectoryInfo = New DirectoryInfo(colorDirs(0))
                                If Not IsNothing(colorDirInfo) AndAlso Not String.IsNullOrEmpty(colorDirInfo.Name) Then
                                    ' The found name is cached in the field but not written to the
                                    ' file. It is rescanned after each load until a value is set.
                                    _CameleonSelectedColor = colorDirInfo.Name
                                    ' Stops at the first match, so once one theme yields a colour,
                                    ' later themes are never examined.
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' If no theme yields a colour, the field comes back as it was. That is "" with no
            ' file, or Nothing after a load without the key, so callers should test the result
            ' with String.IsNullOrEmpty.
            Return _CameleonSelectedColor
        End Get
        Set(ByVal Value As String)
            ' Setting "" stores an empty value, and the next read scans the folders again.
            _CameleonSelectedColor = Value
            UpdateSetting(ConfigurationKey.CameleonSelectedColor, Value)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same scheme as AppWizardHeight: 1003 with no key, 950 for unparsable text, and
    ''' no range check on values set here.
    ''' </summary>
    Private _AppWizardWidth As Integer = 1003  ' Default value.
    Public Property AppWizardWidth() As Integer
        Get
            Return _AppWizardWidth
        End Get
        Set(ByVal Value As Integer)
            _AppWizardWidth = Value
            UpdateSetting(ConfigurationKey.AppWizardWidth, Value.ToString)
        End Set
    End Property

    Private _DefaultDirectory As String
    Public Property Defaultdirectory() As String
        Get
            ' The default applies only while the field is Nothing, meaning the key is absent or no
            ' file was loaded. An empty string stored in the file is returned unchanged. The
            ' default is cached in the field but not written to the file.
            If IsNothing(_DefaultDirectory) Then
                _DefaultDirectory = "C:\"
            End If
            Return _DefaultDirectory
        End Get
        Set(ByVal Value As String)
            _DefaultDirectory = Value
            UpdateSetting(ConfigurationKey.DefaultDirectory, Value)
        End Set
    End Property

    ''' <summary>
    ''' Reads as True unless the stored text parses as False.
    ''' </summary>
    Private _DefaultSearchAndOneToMany As Boolean = True
    Public Property DefaultSearchAndOneToMany() As Boolean
        Get
            Return _DefaultSearchAndOneToMany
        End Get
        Set(ByVal Value As Boolean)
            ' Visual Basic names are case-insensitive, so value here is the Value parameter.
            ' Several setters below mix the two spellings to the same effect.
            _DefaultSearchAndOneToMany = value
            UpdateSetting(ConfigurationKey.DefaultSearchAndOneToMany, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Loaded with GetSetting, so an absent key leaves Nothing here, and the getter turns it into
    ''' "" on first read.
    ''' </summary>
    Private _DocumentationLevel As String
    Public Property DocumentationLevel() As String
        Get
            If IsNothing(_DocumentationLevel) Then
                _DocumentationLevel = ""
            End If
            Return _DocumentationLevel
        End Get
        Set(ByVal Value As String)
            _DocumentationLevel = value
            ' Value.ToString throws NullReferenceException when Value is Nothing, so Nothing
            ' cannot be stored through this setter.
            UpdateSetting(ConfigurationKey.DocumentationLevel, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, and a missing or unparsable entry keeps that True at load.
    ''' </summary>
    Private _ShowSignInStatus As Boolean = True
    Public Property ShowSignInStatus() As Boolean
        Get
            Return _ShowSignInStatus
        End Get
        Set(ByVal Value As Boolean)
            _ShowSignInStatus = value
            UpdateSetting(ConfigurationKey.ShowSignInStatus, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' GenerateDateSelector, GenerateLargeListSelector, GenerateOnCreate, GenerateOnRun and
    ''' RunAfterBuild all default to True. Each reloads as True unless the file holds text that
    ''' parses as False.
    ''' </summary>
    Private _GenerateDateSelector As Boolean = True
    Public Property GenerateDateSelector() As Boolean
        Get
            Return _GenerateDateSelector
        End Get
        Set(ByVal Value As Boolean)
            _GenerateDateSelector = value
            UpdateSetting(ConfigurationKey.GenerateDateSelector, value.ToString)
        End Set
    End Property

    Private _GenerateLargeListSelector As Boolean = True
    Public Property GenerateLargeListSelector() As Boolean
        Get
            Return _GenerateLargeListSelector
        End Get
        Set(ByVal Value As Boolean)
            _GenerateLargeListSelector = value
            UpdateSetting(ConfigurationKey.GenerateLargeListSelector, value.ToString)
        End Set
    End Property

    Private _GenerateOnCreate As Boolean = True
    Public Property GenerateOnCreate() As Boolean
        Get
            Return _GenerateOnCreate
        End Get
        Set(ByVal Value As Boolean)
            _GenerateOnCreate = value
            UpdateSetting(ConfigurationKey.GenerateOnCreate, value.ToString)
        End Set
    End Property

    Private _GenerateOnRun As Boolean = True
    Public Property GenerateOnRun() As Boolean
        Get
            Return _GenerateOnRun
        End Get
        Set(ByVal Value As Boolean)
            _GenerateOnRun = value
            UpdateSetting(ConfigurationKey.GenerateOnRun, value.ToString)
        End Set
    End Property

    Private _RunAfterBuild As Boolean = True
    Public Property RunAfterBuild() As Boolean
        Get
            Return _RunAfterBuild
        End Get
        Set(ByVal Value As Boolean)
            _RunAfterBuild = value
            UpdateSetting(ConfigurationKey.RunAfterBuild, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' OverrideReadOnly, BuildDialogAutoClose, UsePreCompilation and RunUsingIIS default to False.
    ''' Only a stored "True", in any letter case, turns them on at load.
    ''' </summary>
    Private _OverrideReadOnly As Boolean = False
    Public Property OverrideReadOnly() As Boolean
        Get
            Return _OverrideReadOnly
        End Get
        Set(ByVal Value As Boolean)
            _OverrideReadOnly = value
            UpdateSetting(ConfigurationKey.OverrideReadOnly, value.ToString)
        End Set
    End Property

    Private _BuildDialogAutoClose As Boolean = False
    Public Property BuildDialogAutoClose() As Boolean
        Get
            Return _BuildDialogAutoClose
        End Get
        Set(ByVal Value As Boolean)
            _BuildDialogAutoClose = value
            UpdateSetting(ConfigurationKey.BuildDialogAutoClose, value.ToString)
        End Set
    End Property

    Private _UsePreCompilation As Boolean = False
    Public Property UsePreCompilation() As Boolean
        Get
            Return _UsePreCompilation
        End Get
        Set(ByVal Value As Boolean)
            _UsePreCompilation = value
            UpdateSetting(ConfigurationKey.UsePreCompilation, value.ToString)
        End Set
    End Property

    Private _RunUsingIIS As Boolean = False
    Public Property RunUsingIIS() As Boolean
        Get
            Return _RunUsingIIS
        End Get
        Set(ByVal Value As Boolean)
            _RunUsingIIS = value
            UpdateSetting(ConfigurationKey.RunUsingIIS, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The getter's "-1" covers both cases with no stored value: no file, where the initializer
    ''' applies, and a loaded file without the key, where GetSetting gave Nothing. Nothing here
    ''' checks that the text is a port number.
    ''' </summary>
    Private _DevelopmentServerPort As String = "-1"
    Public Property DevelopmentServerPort() As String
        Get
            If IsNothing(_DevelopmentServerPort) Then
                _DevelopmentServerPort = "-1"
            End If
            Return _DevelopmentServerPort
        End Get
        Set(ByVal Value As String)
            _DevelopmentServerPort = value
            UpdateSetting(ConfigurationKey.DevelopmentServerPort, value)
        End Set
    End Property

    ''' <summary>
    ''' With no file, the constructor always assigns this field. With a file, it stays v1_0 only
    ''' when the stored text matches no member name or when loading throws before the Select that
    ''' reads it.
    ''' </summary>
    Private _FrameworkVersion As WhichFrameworkVersion
    Public Property FrameworkVersion() As WhichFrameworkVersion
        Get
            Return _FrameworkVersion
        End Get
        Set(ByVal Value As WhichFrameworkVersion)
            ' Changing the version clears the registration check so it is repeated for the new
            ' version. Setting the same value keeps the check.
            If _FrameworkVersion <> Value Then
                _AspnetRegistrationChecked = False
            End If
            _FrameworkVersion = Value
            UpdateSetting(ConfigurationKey.FrameworkVersion, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' At load, only the text "DEVENV" or "Framework" changes this field.
    ''' </summary>
    Private _CompilerValue As WhichCompilerValue = WhichCompilerValue.DEVENV
    Public Property CompilerValue() As WhichCompilerValue
        Get
            Return _CompilerValue
        End Get
        Set(ByVal Value As WhichCompilerValue)
            _CompilerValue = Value
            UpdateSetting(ConfigurationKey.CompilerValue, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' When the key is absent or is not an Int32, the constructor assigns the literal 230 itself.
    ''' This initializer and that literal must change together.
    ''' </summary>
    Private _SplitterDistance1 As Integer = 230
    Public Property SplitterDistance1() As Integer
        Get
            Return _SplitterDistance1
        End Get
        Set(ByVal Value As Integer)
            _SplitterDistance1 = Value
            UpdateSetting(ConfigurationKey.SplitterDistance1, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' 756 appears twice, here and in the constructor's fallback, and both must match.
    ''' </summary>
    Private _SplitterDistance2 As Integer = 756
    Public Property SplitterDistance2() As Integer
        Get
            Return _SplitterDistance2
        End Get
        Set(ByVal Value As Integer)
            _SplitterDistance2 = Value
            UpdateSetting(ConfigurationKey.SplitterDistance2, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' 263, 632 and 684 are the only defaults for the directives-editor layout, since loading has
    ''' no literal fallback for these three.
    ''' </summary>
    Private _DirectivesEditorSplitterDistance As Integer = 263
    Public Property DirectivesEditorSplitterDistance() As Integer
        Get
            Return _DirectivesEditorSplitterDistance
        End Get
        Set(ByVal Value As Integer)
            _DirectivesEditorSplitterDistance = Value
            UpdateSetting(ConfigurationKey.DirectivesEditorSplitterDistance, Value.ToString)
        End Set
    End Property

    Private _DirectivesEditorPanelHeight As Integer = 632
    Public Property DirectivesEditorPanelHeight() As Integer
        Get
            Return _DirectivesEditorPanelHeight
        End Get
        Set(ByVal Value As Integer)
            _DirectivesEditorPanelHeight = Value
            UpdateSetting(ConfigurationKey.DirectivesEditorPanelHeight, Value.ToString)
        End Set
    End Property

    Private _DirectivesEditorPanelWidth As Integer = 684
    Public Property DirectivesEditorPanelWidth() As Integer
        Get
            Return _DirectivesEditorPanelWidth
        End Get
        Set(ByVal Value As Integer)
            _DirectivesEditorPanelWidth = Value
            UpdateSetting(ConfigurationKey.DirectivesEditorPanelWidth, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' 500 is repeated in the constructor's fallback for SplitterDistance3.
    ''' </summary>
    Private _SplitterDistance3 As Integer = 500
    Public Property SplitterDistance3() As Integer
        Get
            Return _SplitterDistance3
        End Get
        Set(ByVal Value As Integer)
            _SplitterDistance3 = Value
            UpdateSetting(ConfigurationKey.SplitterDistance3, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' GenerateStoredProcedures and GenerateEntityFramework both default to True and are
    ''' independent of each other; setting one never changes the other.
    ''' </summary>
    Private _GenerateStoredProcedures As Boolean = True
    Public Property GenerateStoredProcedures() As Boolean
        Get
            Return _GenerateStoredProcedures
        End Get
        Set(ByVal value As Boolean)
            _GenerateStoredProcedures = value
            UpdateSetting(ConfigurationKey.GenerateStoredProcedures, value.ToString)
        End Set
    End Property

    Private _GenerateEntityFramework As Boolean = True
    Public Property GenerateEntityFramework() As Boolean
        Get
            Return _GenerateEntityFramework
        End Get
        Set(ByVal value As Boolean)
            _GenerateEntityFramework = value
            UpdateSetting(ConfigurationKey.GenerateEntityFramework, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Loaded raw, and an absent key becomes "" on first read. The text is written back unchanged,
    ''' and nothing here parses its parts.
    ''' </summary>
    Private _SharePointServerAndDatabases As String
    Public Property SharePointServerAndDatabases() As String
        Get
            If IsNothing(_SharePointServerAndDatabases) Then
                _SharePointServerAndDatabases = ""
            End If
            Return _SharePointServerAndDatabases
        End Get
        Set(ByVal Value As String)
            _SharePointServerAndDatabases = value
            UpdateSetting(ConfigurationKey.SharePointServerAndDatabases, value)
        End Set
    End Property

    ''' <summary>
    ''' Loading fills this field directly and bypasses the setter, so the recent list is not rebuilt
    ''' at startup. It changes only when this setter runs.
    ''' </summary>
    Private _LastOpenApplication As String
    Public Property LastOpenApplication() As String
        Get
            If IsNothing(_LastOpenApplication) Then
                _LastOpenApplication = ""
            End If
            Return _LastOpenApplication
        End Get
        Set(ByVal Value As String)
            _LastOpenApplication = value
            ' If this save throws, the rebuild below never runs, and the slots keep their old
            ' order both in memory and in the file.
            UpdateSetting(ConfigurationKey.LastOpenApplication, value)
            ' The list rebuild reads _LastOpenApplication, so the field must be assigned before
            ' this call.
            UpdateRecentApplications()
        End Set
    End Property

#Region "Update recent application menu"

    ''' <summary>
    ''' Keeps a five-slot most-recently-used list with the current application in slot 1. Paths are
    ''' compared case-insensitively, and slots whose directory no longer exists are dropped. For
    ''' example, A,B,C,D,E opening C gives C,A,B,D,E, and A,B,C,D,E opening new F gives F,A,B,C,D,
    ''' so E falls off.
    ''' </summary>
    Private Sub UpdateRecentApplications()
        ' A Nothing value, which arises only when the setter receives Nothing, skips the rebuild
        ' entirely.
        If Not IsNothing(_LastOpenApplication) Then
            ' An empty current path or a missing directory leaves the list untouched.
            ' LastOpenApplication itself has already been saved by the time this runs.
            If _LastOpenApplication.Length = 0 Then
                Exit Sub
            End If
            If Not Directory.Exists(_LastOpenApplication) Then
                Exit Sub
            End If

            ' ToUpperInvariant makes "C:\Apps\X" and "c:\apps\x" a single entry. A trailing
            ' backslash still makes two paths differ.
            Dim applicationUpper As String = _LastOpenApplication.ToUpperInvariant
            ' If the application is already first, the list is neither reordered nor rewritten.
            If _RecentApplication1 Is Nothing OrElse applicationUpper <> _RecentApplication1.ToUpperInvariant Then

                ' Surviving old entries are collected in slot order, so their relative order stays
                ' the same and only the current path jumps to the front. Stale paths in slots 2 to
                ' 5 are pruned only on calls that reach this point.
                Dim list As New ArrayList

                ' Slot 1 normally holds the previously current application, which becomes slot 2
                ' as long as its folder still exists.
                If Not IsNothing(_RecentApplication1) AndAlso _
                   _RecentApplication1.ToUpperInvariant <> applicationUpper Then       ' Add if exists - and different from current
                    ' Only old entries whose directory still exists are carried over, so stale
                    ' paths disappear on the next rebuild.
                    If Directory.Exists(_RecentApplication1) Then
                        list.Add(_RecentApplication1)
                    End If
                End If

                ' Leaving out any slot equal to the current path, ignoring case, is what moves C
                ' from slot 3 to slot 1 without a duplicate entry.
                If Not IsNothing(_RecentApplication2) AndAlso _
                   _RecentApplication2.ToUpperInvariant <> applicationUpper Then       ' Add if exists - and different from current
                    If Directory.Exists(_RecentApplication2) Then
                        list.Add(_RecentApplication2)
                    End If
                End If

                If Not IsNothing(_RecentApplication3) AndAlso _
                   _RecentApplication3.ToUpperInvariant <> applicationUpper Then       ' Add if exists - and different from current
                    If Directory.Exists(_RecentApplication3) Then
                        list.Add(_RecentApplication3)
                    End If
                End If

                If Not IsNothing(_RecentApplication4) AndAlso _
                   _RecentApplication4.ToUpperInvariant <> applicationUpper Then       ' Add if exists - and different from current
                    If Directory.Exists(_RecentApplication4) Then
                        list.Add(_RecentApplication4)
                    End If
                End If

                ' Slot 5 survives only when some earlier slot was dropped, because its folder is
                ' gone or it matched the current path. Otherwise it becomes the discarded fifth
                ' entry.
                If Not IsNothing(_RecentApplication5) AndAlso _
                   _RecentApplication5.ToUpperInvariant <> applicationUpper Then       ' Add if exists - and different from current
                    If Directory.Exists(_RecentApplication5) Then
                        list.Add(_RecentApplication5)
                    End If
                End If

                ' Blank all slots first so that slots beyond the surviving entries end up ""
                ' rather than keeping stale paths. After a rebuild, empty slots are "", not
                ' Nothing.
                _RecentApplication1 = ""
                _RecentApplication2 = ""
                _RecentApplication3 = ""
                _RecentApplication4 = ""
                _RecentApplication5 = ""

                _RecentApplication1 = _LastOpenApplication      ' Last open application first

                ' The list can hold up to five old entries, but only the first four fit behind the
                ' current one. The fifth is discarded.
                If list.Count > 0 Then
                    ' For example, slots A, a missing folder, B and two empties, when opening F,
                    ' give the list A,B and, after these steps, the slots F, A, B, "", "".
                    _RecentApplication2 = CStr(list(0))
                End If

                If list.Count > 1 Then
                    _RecentApplication3 = CStr(list(1))
                End If

                If list.Count > 2 Then
                    _RecentApplication4 = CStr(list(2))
                End If

                If list.Count > 3 Then
                    _RecentApplication5 = CStr(list(3))
                End If

                ' Each call saves the whole file, so this is five separate writes. If one throws,
                ' the later slots stay unsaved even though all five fields already hold the new
                ' order.
                UpdateSetting(ConfigurationKey.RecentApplication1, _RecentApplication1)
                UpdateSetting(ConfigurationKey.RecentApplication2, _RecentApplication2)
                UpdateSetting(ConfigurationKey.RecentApplication3, _RecentApplication3)
                UpdateSetting(ConfigurationKey.RecentApplication4, _RecentApplication4)
                UpdateSetting(ConfigurationKey.RecentApplication5, _RecentApplication5)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The getter's "" covers both no file and an absent key.
    ''' </summary>
    Private _LayoutFileLocation As String
    Public Property LayoutFileLocation() As String
        Get
            If IsNothing(_LayoutFileLocation) Then
                _LayoutFileLocation = ""
            End If
            Return _LayoutFileLocation
        End Get
        Set(ByVal Value As String)
            ' The literal placeholder "<Table Name>" is stored as an empty string, so the
            ' placeholder text itself never reaches the file.
            If Value = "<Table Name>" Then
                Value = ""
            End If
            _LayoutFileLocation = Value
            ' The placeholder check is an exact, case-sensitive string comparison, so "<table
            ' name>" is stored as typed.
            UpdateSetting(ConfigurationKey.LayoutFileLocation, Value)
        End Set
    End Property

    Private _ShowLineNumbers As Boolean = False
    Public Property ShowLineNumbers() As Boolean
        Get
            Return _ShowLineNumbers
        End Get
        Set(ByVal Value As Boolean)
            _ShowLineNumbers = Value
            UpdateSetting(ConfigurationKey.ShowLineNumbers, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Loaded as text with no default other than "" on first read, and saved as given.
    ''' </summary>
    Private _MachineKey As String
    Public Property MachineKey() As String
        Get
            If IsNothing(_MachineKey) Then
                _MachineKey = ""
            End If
            Return _MachineKey
        End Get
        Set(ByVal Value As String)
            _MachineKey = Value
            UpdateSetting(ConfigurationKey.MachineKey, Value)
        End Set
    End Property

#Region "Recent Applications menu"

    ''' <summary>
    ''' Has no initializer, so False is the fallback both with no file and for absent or unparsable
    ''' text.
    ''' </summary>
    Private _firstApplication As Boolean
    Public Property FirstApplication() As Boolean
        Get
            Return _firstApplication
        End Get
        Set(ByVal Value As Boolean)
            _firstApplication = Value
            UpdateSetting(ConfigurationKey.FirstApplication, Value.ToString)
        End Set
    End Property

    Private _RecentApplication1 As String
    ''' <summary>
    ''' Setting a slot changes memory only. The value reaches the file when UpdateRecentApplications
    ''' next rebuilds and rewrites all five slots from these fields.
    ''' </summary>
    Public Property RecentApplication1() As String
        Get
            ' Returns Nothing for a slot the loaded file lacked, "" for a slot blanked by a
            ' rebuild, and otherwise whatever was last assigned through this property.
            Return _RecentApplication1
        End Get
        Set(ByVal Value As String)
            _RecentApplication1 = Value
        End Set
    End Property

    Private _RecentApplication2 As String
    Public Property RecentApplication2() As String
        Get
            Return _RecentApplication2
        End Get
        Set(ByVal Value As String)
            _RecentApplication2 = Value
        End Set
    End Property

    Private _RecentApplication3 As String
    Public Property RecentApplication3() As String
        Get
            Return _RecentApplication3
        End Get
        Set(ByVal Value As String)
            _RecentApplication3 = Value
        End Set
    End Property

    Private _RecentApplication4 As String
    Public Property RecentApplication4() As String
        Get
            Return _RecentApplication4
        End Get
        Set(ByVal Value As String)
            _RecentApplication4 = Value
        End Set
    End Property

    Private _RecentApplication5 As String
    Public Property RecentApplication5() As String
        Get
            Return _RecentApplication5
        End Get
        Set(ByVal Value As String)
            _RecentApplication5 = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' ShowTableSearchable, EditTableSearchable and the two column-sort switches below all default
    ''' to True and load through GetBooleanSetting.
    ''' </summary>
    Private _ShowTableSearchable As Boolean = True
    Public Property ShowTableSearchable() As Boolean
        Get
            Return _ShowTableSearchable
        End Get
        Set(ByVal Value As Boolean)
            _ShowTableSearchable = Value
            UpdateSetting(ConfigurationKey.ShowTableSearchable, Value.ToString)
        End Set
    End Property

    Private _EditTableSearchable As Boolean = True
    Public Property EditTableSearchable() As Boolean
        Get
            Return _EditTableSearchable
        End Get
        Set(ByVal Value As Boolean)
            _EditTableSearchable = Value
            UpdateSetting(ConfigurationKey.EditTableSearchable, Value.ToString)
        End Set
    End Property

    Private _EnableColumnSortEdit As Boolean = True
    Public Property EnableColumnSortEdit() As Boolean
        Get
            Return _EnableColumnSortEdit
        End Get
        Set(ByVal Value As Boolean)
            _EnableColumnSortEdit = Value
            UpdateSetting(ConfigurationKey.EnableColumnSortEdit, Value.ToString)
        End Set
    End Property

    Private _EnableColumnSortShow As Boolean = True
    Public Property EnableColumnSortShow() As Boolean
        Get
            Return _EnableColumnSortShow
        End Get
        Set(ByVal Value As Boolean)
            _EnableColumnSortShow = Value
            UpdateSetting(ConfigurationKey.EnableColumnSortShow, Value.ToString)
        End Set
    End Property

    Private _StdPages As String
    Public Property StdPages() As String
        Get
            ' A comma-separated list. As with the other lazy defaults, it applies only when the
            ' key is absent, so a stored "" means no pages.
            If IsNothing(_StdPages) Then
                _StdPages = "AR,ET,ER,VR,VT"
            End If
            Return _StdPages
        End Get
        Set(ByVal Value As String)
            _StdPages = Value
            ' Stored as the given text. Nothing here splits or checks the comma-separated codes.
            UpdateSetting(ConfigurationKey.StdPages, Value)
        End Set
    End Property

    ''' <summary>
    ''' An absent key gives "p" on first read. A stored "" is kept, so an empty prefix is possible.
    ''' </summary>
    Private _StoredProcedurePrefix As String
    Public Property StoredProcedurePrefix() As String
        Get
            If IsNothing(_StoredProcedurePrefix) Then
                _StoredProcedurePrefix = "p"
            End If
            Return _StoredProcedurePrefix
        End Get
        Set(ByVal Value As String)
            _StoredProcedurePrefix = Value
            UpdateSetting(ConfigurationKey.StoredProcedurePrefix, Value)
        End Set
    End Property

    ''' <summary>
    ''' Theme's only default is "". Nothing here checks that a theme of that name exists.
    ''' </summary>
    Private _Theme As String
    Public Property Theme() As String
        Get
            If IsNothing(_Theme) Then
                _Theme = ""
            End If
            Return _Theme
        End Get
        Set(ByVal Value As String)
            _Theme = Value
            UpdateSetting(ConfigurationKey.Theme, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so tracing is on only when the file holds text that parses as True.
    ''' </summary>
    Private _TraceEnabled As Boolean = False
    Public Property TraceEnabled() As Boolean
        Get
            Return _TraceEnabled
        End Get
        Set(ByVal Value As Boolean)
            _TraceEnabled = Value
            UpdateSetting(ConfigurationKey.TraceEnabled, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, with "0" as the getter default when the key is absent. Nothing here parses it.
    ''' </summary>
    Private _TraceGenerations As String
    Public Property TraceGenerations() As String
        Get
            If IsNothing(_TraceGenerations) Then
                _TraceGenerations = "0"
            End If
            Return _TraceGenerations
        End Get
        Set(ByVal Value As String)
            _TraceGenerations = Value
            UpdateSetting(ConfigurationKey.TraceGenerations, Value)
        End Set
    End Property

    ''' <summary>
    ''' ViewAppExplorer, ViewLivePreview, ViewToolbox, ViewProperty and ViewConfigurator default to
    ''' True. ViewBuildDialog, ViewLayoutSource and ViewSeeAlso default to False. Each has its own
    ''' key.
    ''' </summary>
    Private _ViewAppExplorer As Boolean = True
    Public Property ViewAppExplorer() As Boolean
        Get
            Return _ViewAppExplorer
        End Get
        Set(ByVal Value As Boolean)
            _ViewAppExplorer = Value
            UpdateSetting(ConfigurationKey.ViewAppExplorer, Value.ToString)
        End Set
    End Property

    Private _ViewBuildDialog As Boolean = False
    Public Property ViewBuildDialog() As Boolean
        Get
            Return _ViewBuildDialog
        End Get
        Set(ByVal Value As Boolean)
            _ViewBuildDialog = Value
            UpdateSetting(ConfigurationKey.ViewBuildDialog, Value.ToString)
        End Set
    End Property

    Private _ViewLivePreview As Boolean = True
    Public Property ViewLivePreview() As Boolean
        Get
            Return _ViewLivePreview
        End Get
        Set(ByVal Value As Boolean)
            _ViewLivePreview = Value
            UpdateSetting(ConfigurationKey.ViewLivePreview, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _SortFieldsAlphabetically As Boolean = True
    Public Property SortFieldsAlphabetically() As Boolean
        Get
            Return _SortFieldsAlphabetically
        End Get
        Set(ByVal Value As Boolean)
            _SortFieldsAlphabetically = Value
            UpdateSetting(ConfigurationKey.SortFieldsAlphabetically, Value.ToString)
        End Set
    End Property

    Private _WebServicesForSPSelected As Boolean = True
    Public Property WebServicesForSPSelected() As Boolean
        Get
            Return _WebServicesForSPSelected
        End Get
        Set(ByVal Value As Boolean)
            _WebServicesForSPSelected = Value
            UpdateSetting(ConfigurationKey.WebServicesForSPSelected, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The "" initializer is replaced by Nothing when a file without this key is loaded, which is
    ''' why the getter also tests for Nothing.
    ''' </summary>
    Private _SecurityRolesSearchPattern As String = ""
    Public Property SecurityRolesSearchPattern() As String
        Get
            If IsNothing(_SecurityRolesSearchPattern) Then
                _SecurityRolesSearchPattern = ""
            End If
            Return _SecurityRolesSearchPattern
        End Get
        Set(ByVal Value As String)
            _SecurityRolesSearchPattern = Value
            UpdateSetting(ConfigurationKey.SecurityRolesSearchPattern, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _SecuritySelectedRolesOnly As Boolean = True
    Public Property SecuritySelectedRolesOnly() As Boolean
        Get
            Return _SecuritySelectedRolesOnly
        End Get
        Set(ByVal Value As Boolean)
            _SecuritySelectedRolesOnly = Value
            UpdateSetting(ConfigurationKey.SecuritySelectedRolesOnly, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Loading reads this text without the TryParse check the setter applies, so a non-numeric
    ''' value edited into the file is returned unchanged.
    ''' </summary>
    Private _SecurityRolesQty As String = ""
    Public Property SecurityRolesQty() As String
        Get
            If IsNothing(_SecurityRolesQty) Then
                _SecurityRolesQty = ""
            End If
            Return _SecurityRolesQty
        End Get
        Set(ByVal Value As String)
            Dim i As Integer
            ' Only text that parses as an Int32 is kept and saved. "12" is accepted, while "",
            ' "abc" and "3000000000" (too large) are silently ignored, leaving the previous value.
            If Integer.TryParse(Value, i) Then
                _SecurityRolesQty = Value
                UpdateSetting(ConfigurationKey.SecurityRolesQty, Value)
            End If
        End Set
    End Property

    Private _ViewLayoutSource As Boolean = False
    Public Property ViewLayoutSource() As Boolean
        Get
            Return _ViewLayoutSource
        End Get
        Set(ByVal Value As Boolean)
            _ViewLayoutSource = Value
            UpdateSetting(ConfigurationKey.ViewLayoutSource, Value.ToString)
        End Set
    End Property

    Private _ViewSeeAlso As Boolean = False
    Public Property ViewSeeAlso() As Boolean
        Get
            Return _ViewSeeAlso
        End Get
        Set(ByVal Value As Boolean)
            _ViewSeeAlso = Value
            UpdateSetting(ConfigurationKey.ViewSeeAlso, Value.ToString)
        End Set
    End Property

    Private _ViewToolbox As Boolean = True
    Public Property ViewToolbox() As Boolean
        Get
            Return _ViewToolbox
        End Get
        Set(ByVal Value As Boolean)
            _ViewToolbox = Value
            UpdateSetting(ConfigurationKey.ViewToolbox, Value.ToString)
        End Set
    End Property

    Private _ViewProperty As Boolean = True
    Public Property ViewProperty() As Boolean
        Get
            Return _ViewProperty
        End Get
        Set(ByVal Value As Boolean)
            _ViewProperty = Value
            UpdateSetting(ConfigurationKey.ViewProperty, Value.ToString)
        End Set
    End Property

    Private _ViewConfigurator As Boolean = True
    Public Property ViewConfigurator() As Boolean
        Get
            Return _ViewConfigurator
        End Get
        Set(ByVal Value As Boolean)
            _ViewConfigurator = Value
            UpdateSetting(ConfigurationKey.ViewConfigurator, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' An absent key gives "maximized". A stored "" is returned as "" rather than the default.
    ''' </summary>
    Private _WindowState As String
    Public Property WindowState() As String
        Get
            If IsNothing(_WindowState) Then
                ' Free text with no validation. "maximized" is used only when the key is absent.
                _WindowState = "maximized"
            End If
            Return _WindowState
        End Get
        Set(ByVal Value As String)
            _WindowState = Value
            UpdateSetting(ConfigurationKey.WindowState, Value)
        End Set
    End Property

    Private _WindowWidth As String
    ''' <summary>
    ''' Window size and position are kept as text. An absent value reads as "", not 0, so callers
    ''' must parse it and handle the empty case themselves.
    ''' </summary>
    Public Property WindowWidth() As String
        Get
            If IsNothing(_WindowWidth) Then
                _WindowWidth = ""
            End If
            Return _WindowWidth
        End Get
        Set(ByVal Value As String)
            _WindowWidth = Value
            UpdateSetting(ConfigurationKey.WindowWidth, Value)
        End Set
    End Property

    Private _WindowHeight As String
    Public Property WindowHeight() As String
        Get
            If IsNothing(_WindowHeight) Then
                _WindowHeight = ""
            End If
            Return _WindowHeight
        End Get
        Set(ByVal Value As String)
            _WindowHeight = Value
            UpdateSetting(ConfigurationKey.WindowHeight, Value)
        End Set
    End Property

    Private _WindowLocationX As String
    Public Property WindowLocationX() As String
        Get
            If IsNothing(_WindowLocationX) Then
                _WindowLocationX = ""
            End If
            Return _WindowLocationX
        End Get
        Set(ByVal Value As String)
            _WindowLocationX = Value
            UpdateSetting(ConfigurationKey.WindowLocationX, Value)
        End Set
    End Property

    Private _WindowLocationY As String
    Public Property WindowLocationY() As String
        Get
            If IsNothing(_WindowLocationY) Then
                _WindowLocationY = ""
            End If
            Return _WindowLocationY
        End Get
        Set(ByVal Value As String)
            _WindowLocationY = Value
            UpdateSetting(ConfigurationKey.WindowLocationY, Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter default applies only when the key is absent. A stored empty string is returned as
    ''' "".
    ''' </summary>
    Private _TraceURL As String
    Public Property TraceURL() As String
        Get
            If IsNothing(_TraceURL) Then
                _TraceURL = "http://trace.example/mktg/Reg/AddLogEntry.aspx"
            End If
            Return _TraceURL
        End Get
        Set(ByVal Value As String)
            _TraceURL = Value
            UpdateSetting(ConfigurationKey.TraceURL, Value)
        End Set
    End Property

    ''' <summary>
    ''' The default text is used only when no TrialVersion entry was loaded.
    ''' </summary>
    Private _TrialVersion As String
    Public Property TrialVersion() As String
        Get
            If IsNothing(_TrialVersion) Then
                _TrialVersion = "Enterprise"
            End If
            Return _TrialVersion
        End Get
        Set(ByVal Value As String)
            _TrialVersion = Value
            UpdateSetting(ConfigurationKey.TrialVersion, Value)
        End Set
    End Property

#Region "Deployment"

    ''' <summary>
    ''' The "" initializer and the getter default agree, so an absent key reads as "" in every case.
    ''' </summary>
    Private _DefaultDeploymentFolder As String = ""
    Public Property DefaultDeploymentFolder() As String
        Get
            If IsNothing(_DefaultDeploymentFolder) Then
                _DefaultDeploymentFolder = ""
            End If
            Return _DefaultDeploymentFolder
        End Get
        Set(ByVal Value As String)
            _DefaultDeploymentFolder = Value
            UpdateSetting(ConfigurationKey.DefaultDeploymentFolder, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False and, at load, keeps False unless the stored text parses as True.
    ''' </summary>
    Private _GenerateMSIInstaller As Boolean = False
    Public Property GenerateMSIInstaller() As Boolean
        Get
            Return _GenerateMSIInstaller
        End Get
        Set(ByVal Value As Boolean)
            _GenerateMSIInstaller = Value
            UpdateSetting(ConfigurationKey.GenerateMSIInstaller, Value.ToString)
        End Set
    End Property

#End Region

    Private _AspnetRegistrationChecked As Boolean = False
    ''' <summary>
    ''' Memory only, never written to the file. It starts False on every load and after
    ''' ReInitialize.
    ''' </summary>
    Public Property AspnetRegistrationChecked() As Boolean
        Get
            Return _AspnetRegistrationChecked
        End Get
        Set(ByVal Value As Boolean)
            _AspnetRegistrationChecked = Value
        End Set
    End Property

    ''' <summary>
    ''' EnablePopupForStringFields, GenerateIncrementDecrementButtons and EnablePopupForImageFields
    ''' default to True, with that value as the load fallback.
    ''' </summary>
    Private _EnablePopupForStringFields As Boolean = True
    Public Property EnablePopupForStringFields() As Boolean
        Get
            Return _EnablePopupForStringFields
        End Get
        Set(ByVal Value As Boolean)
            _EnablePopupForStringFields = Value
            UpdateSetting(ConfigurationKey.EnablePopupForStringFields, Value.ToString)
        End Set
    End Property

    Private _GenerateIncrementDecrementButtons As Boolean = True
    Public Property GenerateIncrementDecrementButtons() As Boolean
        Get
            Return _GenerateIncrementDecrementButtons
        End Get
        Set(ByVal Value As Boolean)
            _GenerateIncrementDecrementButtons = Value
            UpdateSetting(ConfigurationKey.GenerateIncrementDecrementButtons, Value.ToString)
        End Set
    End Property

    Private _EnablePopupForImageFields As Boolean = True
    Public Property EnablePopupForImageFields() As Boolean
        Get
            Return _EnablePopupForImageFields
        End Get
        Set(ByVal Value As Boolean)
            _EnablePopupForImageFields = Value
            UpdateSetting(ConfigurationKey.EnablePopupForImageFields, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' A threshold kept as text. The getter gives "100" when the key is absent, and nothing here
    ''' checks that stored text is numeric.
    ''' </summary>
    Private _PopupThreshold As String
    Public Property PopupThreshold() As String
        Get
            If IsNothing(_PopupThreshold) Then
                _PopupThreshold = "100"
            End If
            Return _PopupThreshold
        End Get
        Set(ByVal Value As String)
            _PopupThreshold = Value
            UpdateSetting(ConfigurationKey.PopupThreshold, Value)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule: "100" when the key is absent, otherwise the stored text unchanged.
    ''' </summary>
    Private _FieldMaxLength As String
    Public Property FieldMaxLength() As String
        Get
            If IsNothing(_FieldMaxLength) Then
                _FieldMaxLength = "100"
            End If
            Return _FieldMaxLength
        End Get
        Set(ByVal Value As String)
            _FieldMaxLength = Value
            UpdateSetting(ConfigurationKey.FieldMaxLength, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "20" as text when the key is absent.
    ''' </summary>
    Private _ImagePercentSize As String
    Public Property ImagePercentSize() As String
        Get
            If IsNothing(_ImagePercentSize) Then
                _ImagePercentSize = "20"
            End If
            Return _ImagePercentSize
        End Get
        Set(ByVal Value As String)
            _ImagePercentSize = Value
            UpdateSetting(ConfigurationKey.ImagePercentSize, Value)
        End Set
    End Property

    ''' <summary>
    ''' MaxGenItem and MinListItems both default to "100", and each is kept as text.
    ''' </summary>
    Private _MaxGenItem As String
    Public Property MaxGenItem() As String
        Get
            If IsNothing(_MaxGenItem) Then
                _MaxGenItem = "100"
            End If
            Return _MaxGenItem
        End Get
        Set(ByVal Value As String)
            _MaxGenItem = Value
            UpdateSetting(ConfigurationKey.MaxGenItem, Value)
        End Set
    End Property

    ''' <summary>
    ''' ShowTableSize and EditTableSize both default to "10" when their keys are absent.
    ''' </summary>
    Private _ShowTableSize As String
    Public Property ShowTableSize() As String
        Get
            If IsNothing(_ShowTableSize) Then
                _ShowTableSize = "10"
            End If
            Return _ShowTableSize
        End Get
        Set(ByVal Value As String)
            _ShowTableSize = Value
            UpdateSetting(ConfigurationKey.ShowTableSize, Value)
        End Set
    End Property

    Private _EditTableSize As String
    Public Property EditTableSize() As String
        Get
            If IsNothing(_EditTableSize) Then
                _EditTableSize = "10"
            End If
            Return _EditTableSize
        End Get
        Set(ByVal Value As String)
            _EditTableSize = Value
            UpdateSetting(ConfigurationKey.EditTableSize, Value)
        End Set
    End Property

    ''' <summary>
    ''' ShowDropDownFilter and EditDropDownFilter default to "AboveTable" when their keys are
    ''' absent, and they are saved independently.
    ''' </summary>
    Private _ShowDropDownFilter As String
    Public Property ShowDropDownFilter() As String
        Get
            If IsNothing(_ShowDropDownFilter) Then
                _ShowDropDownFilter = "AboveTable"
            End If
            Return _ShowDropDownFilter
        End Get
        Set(ByVal Value As String)
            _ShowDropDownFilter = Value
            ' Value must not be Nothing, because ToString is called on it.
            UpdateSetting(ConfigurationKey.ShowDropDownFilter, Value.ToString)
        End Set
    End Property

    Private _EditDropDownFilter As String
    Public Property EditDropDownFilter() As String
        Get
            If IsNothing(_EditDropDownFilter) Then
                _EditDropDownFilter = "AboveTable"
            End If
            Return _EditDropDownFilter
        End Get
        Set(ByVal Value As String)
            _EditDropDownFilter = Value
            UpdateSetting(ConfigurationKey.EditDropDownFilter, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The panel-style settings for tables, records and the menu all default to "DefaultToTheme"
    ''' when their keys are absent.
    ''' </summary>
    Private _ShowTablePanelStyle As String
    Public Property ShowTablePanelStyle() As String
        Get
            If IsNothing(_ShowTablePanelStyle) Then
                _ShowTablePanelStyle = "DefaultToTheme"
            End If
            Return _ShowTablePanelStyle
        End Get
        Set(ByVal Value As String)
            _ShowTablePanelStyle = Value
            UpdateSetting(ConfigurationKey.ShowTablePanelStyle, Value)
        End Set
    End Property

    Private _EditTablePanelStyle As String
    Public Property EditTablePanelStyle() As String
        Get
            If IsNothing(_EditTablePanelStyle) Then
                _EditTablePanelStyle = "DefaultToTheme"
            End If
            Return _EditTablePanelStyle
        End Get
        Set(ByVal Value As String)
            _EditTablePanelStyle = Value
            UpdateSetting(ConfigurationKey.EditTablePanelStyle, Value)
        End Set
    End Property

    ''' <summary>
    ''' The three detail-table counts are stored as words, with "Two" as the absent-key default.
    ''' Nothing here converts them to numbers.
    ''' </summary>
    Private _AddRecordDetailTablesNum As String
    Public Property AddRecordDetailTablesNum() As String
        Get
            If IsNothing(_AddRecordDetailTablesNum) Then
                _AddRecordDetailTablesNum = "Two"
            End If
            Return _AddRecordDetailTablesNum
        End Get
        Set(ByVal Value As String)
            _AddRecordDetailTablesNum = Value
            UpdateSetting(ConfigurationKey.AddRecordDetailTablesNum, Value)
        End Set
    End Property

    Private _EditRecordDetailTablesNum As String
    Public Property EditRecordDetailTablesNum() As String
        Get
            If IsNothing(_EditRecordDetailTablesNum) Then
                _EditRecordDetailTablesNum = "Two"
            End If
            Return _EditRecordDetailTablesNum
        End Get
        Set(ByVal Value As String)
            _EditRecordDetailTablesNum = Value
            UpdateSetting(ConfigurationKey.EditRecordDetailTablesNum, Value)
        End Set
    End Property

    Private _ShowRecordDetailTablesNum As String
    Public Property ShowRecordDetailTablesNum() As String
        Get
            If IsNothing(_ShowRecordDetailTablesNum) Then
                _ShowRecordDetailTablesNum = "Two"
            End If
            Return _ShowRecordDetailTablesNum
        End Get
        Set(ByVal Value As String)
            _ShowRecordDetailTablesNum = Value
            UpdateSetting(ConfigurationKey.ShowRecordDetailTablesNum, Value)
        End Set
    End Property

    Private _AddRecordPanelStyle As String
    Public Property AddRecordPanelStyle() As String
        Get
            If IsNothing(_AddRecordPanelStyle) Then
                _AddRecordPanelStyle = "DefaultToTheme"
            End If
            Return _AddRecordPanelStyle
        End Get
        Set(ByVal Value As String)
            _AddRecordPanelStyle = Value
            UpdateSetting(ConfigurationKey.AddRecordPanelStyle, Value)
        End Set
    End Property

    Private _EditRecordPanelStyle As String
    Public Property EditRecordPanelStyle() As String
        Get
            If IsNothing(_EditRecordPanelStyle) Then
                _EditRecordPanelStyle = "DefaultToTheme"
            End If
            Return _EditRecordPanelStyle
        End Get
        Set(ByVal Value As String)
            _EditRecordPanelStyle = Value
            UpdateSetting(ConfigurationKey.EditRecordPanelStyle, Value)
        End Set
    End Property

    Private _ShowRecordPanelStyle As String
    Public Property ShowRecordPanelStyle() As String
        Get
            If IsNothing(_ShowRecordPanelStyle) Then
                _ShowRecordPanelStyle = "DefaultToTheme"
            End If
            Return _ShowRecordPanelStyle
        End Get
        Set(ByVal Value As String)
            _ShowRecordPanelStyle = Value
            UpdateSetting(ConfigurationKey.ShowRecordPanelStyle, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "Multi-level" when the key is absent.
    ''' </summary>
    Private _MenuType As String
    Public Property MenuType() As String
        Get
            If IsNothing(_MenuType) Then
                _MenuType = "Multi-level"
            End If
            Return _MenuType
        End Get
        Set(ByVal Value As String)
            _MenuType = Value
            ' Value must not be Nothing, because ToString is called on it.
            UpdateSetting(ConfigurationKey.MenuType, Value.ToString)
        End Set
    End Property

    Private _MenuStyle As String
    Public Property MenuStyle() As String
        Get
            If IsNothing(_MenuStyle) Then
                _MenuStyle = "DefaultToTheme"
            End If
            Return _MenuStyle
        End Get
        Set(ByVal Value As String)
            _MenuStyle = Value
            UpdateSetting(ConfigurationKey.MenuStyle, Value)
        End Set
    End Property


    ''' <summary>
    ''' Defaults to "50", kept as text.
    ''' </summary>
    Private _MenuItems As String
    Public Property MenuItems() As String
        Get
            If IsNothing(_MenuItems) Then
                _MenuItems = "50"
            End If
            Return _MenuItems
        End Get
        Set(ByVal Value As String)
            _MenuItems = Value
            UpdateSetting(ConfigurationKey.MenuItems, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _AddRecordDropDown As Boolean = True
    Public Property AddRecordDropDown() As Boolean
        Get
            Return _AddRecordDropDown
        End Get
        Set(ByVal Value As Boolean)
            _AddRecordDropDown = value
            UpdateSetting(ConfigurationKey.AddRecordDropDown, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' ForeignKeyLinks and ShowRecordForeignKeyLinks both default to "ShowRecordPage". They are
    ''' separate keys and are set independently.
    ''' </summary>
    Private _ForeignKeyLinks As String
    Public Property ForeignKeyLinks() As String
        Get
            If IsNothing(_ForeignKeyLinks) Then
                _ForeignKeyLinks = "ShowRecordPage"
            End If
            Return _ForeignKeyLinks
        End Get
        Set(ByVal Value As String)
            _ForeignKeyLinks = Value
            UpdateSetting(ConfigurationKey.ForeignKeyLinks, Value)
        End Set
    End Property

    Private _ShowRecordForeignKeyLinks As String
    Public Property ShowRecordForeignKeyLinks() As String
        Get
            If IsNothing(_ShowRecordForeignKeyLinks) Then
                _ShowRecordForeignKeyLinks = "ShowRecordPage"
            End If
            Return _ShowRecordForeignKeyLinks
        End Get
        Set(ByVal Value As String)
            _ShowRecordForeignKeyLinks = Value
            UpdateSetting(ConfigurationKey.ShowRecordForeignKeyLinks, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so a stored "True" is needed to turn it on.
    ''' </summary>
    Private _SkipNavigationLink As Boolean = False
    Public Property SkipNavigationLink() As Boolean
        Get
            Return _SkipNavigationLink
        End Get
        Set(ByVal Value As Boolean)
            _SkipNavigationLink = Value
            UpdateSetting(ConfigurationKey.SkipNavigationLink, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' PrintButton, SelectTheme, SetLanguageButton, ShowRecordEditButton and
    ''' AddRecordSaveNNewButton all default to True, with that value as the load fallback.
    ''' </summary>
    Private _PrintButton As Boolean = True
    Public Property PrintButton() As Boolean
        Get
            Return _PrintButton
        End Get
        Set(ByVal Value As Boolean)
            _PrintButton = Value
            UpdateSetting(ConfigurationKey.PrintButton, Value.ToString)
        End Set
    End Property

    Private _SelectTheme As Boolean = True
    Public Property SelectTheme() As Boolean
        Get
            Return _SelectTheme
        End Get
        Set(ByVal Value As Boolean)
            _SelectTheme = Value
            UpdateSetting(ConfigurationKey.SelectTheme, Value.ToString)
        End Set
    End Property

    Private _SetLanguageButton As Boolean = True
    Public Property SetLanguageButton() As Boolean
        Get
            Return _SetLanguageButton
        End Get
        Set(ByVal Value As Boolean)
            _SetLanguageButton = Value
            UpdateSetting(ConfigurationKey.SetLanguageButton, Value.ToString)
        End Set
    End Property

    Private _ShowRecordEditButton As Boolean = True
    Public Property ShowRecordEditButton() As Boolean
        Get
            Return _ShowRecordEditButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowRecordEditButton = Value
            UpdateSetting(ConfigurationKey.ShowRecordEditButton, Value.ToString)
        End Set
    End Property

    Private _AddRecordSaveNNewButton As Boolean = True
    Public Property AddRecordSaveNNewButton() As Boolean
        Get
            Return _AddRecordSaveNNewButton
        End Get
        Set(ByVal Value As Boolean)
            _AddRecordSaveNNewButton = Value
            UpdateSetting(ConfigurationKey.AddRecordSaveNNewButton, Value.ToString)
        End Set
    End Property

    Private _MinListItems As String
    Public Property MinListItems() As String
        Get
            If IsNothing(_MinListItems) Then
                _MinListItems = "100"
            End If
            Return _MinListItems
        End Get
        Set(ByVal Value As String)
            _MinListItems = Value
            UpdateSetting(ConfigurationKey.MinListItems, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _SmoothPanelUpdate As Boolean = True
    Public Property SmoothPanelUpdate() As Boolean
        Get
            Return _SmoothPanelUpdate
        End Get
        Set(ByVal Value As Boolean)
            _SmoothPanelUpdate = Value
            UpdateSetting(ConfigurationKey.SmoothPanelUpdate, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _AddRecord As Boolean = True
    Public Property AddRecord() As Boolean
        Get
            Return _AddRecord
        End Get
        Set(ByVal Value As Boolean)
            _AddRecord = Value
            UpdateSetting(ConfigurationKey.AddRecord, Value.ToString)
        End Set
    End Property

    ' ********************Newly Introduced on Detail Record Table**********************

    Private _NewRecord As Boolean = True
    ''' <summary>
    ''' NewRecord, CopyRecord and ResetFilters default to True, and each is saved under its own key.
    ''' </summary>
    Public Property NewRecord() As Boolean
        Get
            Return _NewRecord
        End Get
        Set(ByVal Value As Boolean)
            _NewRecord = Value
            UpdateSetting(ConfigurationKey.NewRecord, Value.ToString)
        End Set
    End Property

    Private _CopyRecord As Boolean = True
    Public Property CopyRecord() As Boolean
        Get
            Return _CopyRecord
        End Get
        Set(ByVal Value As Boolean)
            _CopyRecord = Value
            UpdateSetting(ConfigurationKey.CopyRecord, Value.ToString)
        End Set
    End Property

    Private _ResetFilters As Boolean = True
    Public Property ResetFilters() As Boolean
        Get
            Return _ResetFilters
        End Get
        Set(ByVal Value As Boolean)
            _ResetFilters = Value
            UpdateSetting(ConfigurationKey.ResetFilters, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The field is named _EditResetFilters, while the property and its key are
    ''' EditPanelResetFilters. Loading reads that key into this field.
    ''' </summary>
    Private _EditResetFilters As Boolean = True
    Public Property EditPanelResetFilters() As Boolean
        Get
            Return _EditResetFilters
        End Get
        Set(ByVal Value As Boolean)
            _EditResetFilters = Value
            UpdateSetting(ConfigurationKey.EditPanelResetFilters, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The Edit and Show record switches come in pairs with separate keys. Setting one member of a
    ''' pair never touches the other.
    ''' </summary>
    Private _EditEditRecord As Boolean = True
    Public Property EditEditRecord() As Boolean
        Get
            Return _EditEditRecord
        End Get
        Set(ByVal Value As Boolean)
            _EditEditRecord = Value
            UpdateSetting(ConfigurationKey.EditEditRecord, Value.ToString)
        End Set
    End Property

    Private _ShowEditRecord As Boolean = True
    Public Property ShowEditRecord() As Boolean
        Get
            Return _ShowEditRecord
        End Get
        Set(ByVal Value As Boolean)
            _ShowEditRecord = Value
            UpdateSetting(ConfigurationKey.ShowEditRecord, Value.ToString)
        End Set
    End Property

    Private _EditDeleteRecord As Boolean = True
    Public Property EditDeleteRecord() As Boolean
        Get
            Return _EditDeleteRecord
        End Get
        Set(ByVal Value As Boolean)
            _EditDeleteRecord = Value
            UpdateSetting(ConfigurationKey.EditDeleteRecord, Value.ToString)
        End Set
    End Property

    Private _ShowDeleteRecord As Boolean = True
    Public Property ShowDeleteRecord() As Boolean
        Get
            Return _ShowDeleteRecord
        End Get
        Set(ByVal Value As Boolean)
            _ShowDeleteRecord = Value
            UpdateSetting(ConfigurationKey.ShowDeleteRecord, Value.ToString)
        End Set
    End Property

    Private _SaveRecord As Boolean = True
    Public Property SaveRecord() As Boolean
        Get
            Return _SaveRecord
        End Get
        Set(ByVal Value As Boolean)
            _SaveRecord = Value
            ' Written under the SaveButton key, which the constructor also reads. The SaveRecord
            ' key member is not used by this property.
            UpdateSetting(ConfigurationKey.SaveButton, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _EditRefreshRecord As Boolean = True
    Public Property EditRefreshRecord() As Boolean
        Get
            Return _EditRefreshRecord
        End Get
        Set(ByVal Value As Boolean)
            _EditRefreshRecord = Value
            UpdateSetting(ConfigurationKey.EditRefreshRecord, Value.ToString)
        End Set
    End Property


    Private _ShowRefreshRecord As Boolean = True
    Public Property ShowRefreshRecord() As Boolean
        Get
            Return _ShowRefreshRecord
        End Get
        Set(ByVal Value As Boolean)
            _ShowRefreshRecord = Value
            UpdateSetting(ConfigurationKey.ShowRefreshRecord, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The four export switches and Import all default to True, and each is saved under its own
    ''' key.
    ''' </summary>
    Private _ExportToPDF As Boolean = True
    Public Property ExportToPDF() As Boolean
        Get
            Return _ExportToPDF
        End Get
        Set(ByVal Value As Boolean)
            _ExportToPDF = Value
            UpdateSetting(ConfigurationKey.ExportToPDF, Value.ToString)
        End Set
    End Property

    Private _ExportToWord As Boolean = True
    Public Property ExportToWord() As Boolean
        Get
            Return _ExportToWord
        End Get
        Set(ByVal Value As Boolean)
            _ExportToWord = Value
            UpdateSetting(ConfigurationKey.ExportToWord, Value.ToString)
        End Set
    End Property

    Private _ExportToExcel As Boolean = True
    Public Property ExportToExcel() As Boolean
        Get
            Return _ExportToExcel
        End Get
        Set(ByVal Value As Boolean)
            _ExportToExcel = Value
            UpdateSetting(ConfigurationKey.ExportToExcel, Value.ToString)
        End Set
    End Property

    Private _ExportToCSV As Boolean = True
    Public Property ExportToCSV() As Boolean
        Get
            Return _ExportToCSV
        End Get
        Set(ByVal Value As Boolean)
            _ExportToCSV = Value
            UpdateSetting(ConfigurationKey.ExportToCSV, Value.ToString)
        End Set
    End Property

    Private _Import As Boolean = True
    Public Property Import() As Boolean
        Get
            Return _Import
        End Get
        Set(ByVal Value As Boolean)
            _Import = Value
            UpdateSetting(ConfigurationKey.Import, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _AutoTypeAhead As Boolean = True
    Public Property AutoTypeAhead() As Boolean
        Get
            Return _AutoTypeAhead
        End Get
        Set(ByVal Value As Boolean)
            _AutoTypeAhead = Value
            UpdateSetting(ConfigurationKey.AutoTypeAhead, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Kept as text and written unchanged. Nothing here checks that it is a number.
    ''' </summary>
    Private _AutoTypeAheadMinChars As String
    Public Property AutoTypeAheadMinChars() As String
        Get
            If IsNothing(_AutoTypeAheadMinChars) Then
                _AutoTypeAheadMinChars = "2"
            End If
            Return _AutoTypeAheadMinChars
        End Get
        Set(ByVal Value As String)
            _AutoTypeAheadMinChars = Value
            ' Value must not be Nothing, because ToString is called on it.
            UpdateSetting(ConfigurationKey.AutoTypeAheadMinChars, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Delay text, "700" when the key is absent, kept exactly as given.
    ''' </summary>
    Private _AutoTypeAheadDelay As String
    Public Property AutoTypeAheadDelay() As String
        Get
            If IsNothing(_AutoTypeAheadDelay) Then
                _AutoTypeAheadDelay = "700"
            End If
            Return _AutoTypeAheadDelay
        End Get
        Set(ByVal Value As String)
            _AutoTypeAheadDelay = Value
            UpdateSetting(ConfigurationKey.AutoTypeAheadDelay, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "10" when the key is absent.
    ''' </summary>
    Private _AutoTypeAheadListSize As String
    Public Property AutoTypeAheadListSize() As String
        Get
            If IsNothing(_AutoTypeAheadListSize) Then
                _AutoTypeAheadListSize = "10"
            End If
            Return _AutoTypeAheadListSize
        End Get
        Set(ByVal Value As String)
            _AutoTypeAheadListSize = Value
            UpdateSetting(ConfigurationKey.AutoTypeAheadListSize, Value)
        End Set
    End Property


    ''' <summary>
    ''' RTEHTMLThreshold and RTEThreshold both default to "500" and are kept as text.
    ''' </summary>
    Private _RTEHTMLThreshold As String
    Public Property RTEHTMLThreshold() As String
        Get
            If IsNothing(_RTEHTMLThreshold) Then
                _RTEHTMLThreshold = "500"
            End If
            Return _RTEHTMLThreshold
        End Get
        Set(ByVal Value As String)
            _RTEHTMLThreshold = Value
            UpdateSetting(ConfigurationKey.RTEHTMLThreshold, Value)
        End Set
    End Property

    Private _RTEThreshold As String
    Public Property RTEThreshold() As String
        Get
            If IsNothing(_RTEThreshold) Then
                _RTEThreshold = "500"
            End If
            Return _RTEThreshold
        End Get
        Set(ByVal Value As String)
            _RTEThreshold = Value
            UpdateSetting(ConfigurationKey.RTEThreshold, Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as the words "Yes" or "No", not Boolean text, and loaded with GetSetting.
    ''' Boolean.Parse rejects "Yes", so this value must stay out of GetBooleanSetting.
    ''' </summary>
    Private _RTERecordShowToolbar As String
    Public Property RTERecordShowToolbar() As String
        Get
            If IsNothing(_RTERecordShowToolbar) Then
                _RTERecordShowToolbar = "Yes"
            End If
            Return _RTERecordShowToolbar
        End Get
        Set(ByVal Value As String)
            _RTERecordShowToolbar = Value
            UpdateSetting(ConfigurationKey.RTERecordShowToolbar, Value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Yes/No text as RTERecordShowToolbar, but defaults to "No".
    ''' </summary>
    Private _RTETableShowToolbar As String
    Public Property RTETableShowToolbar() As String
        Get
            If IsNothing(_RTETableShowToolbar) Then
                _RTETableShowToolbar = "No"
            End If
            Return _RTETableShowToolbar
        End Get
        Set(ByVal Value As String)
            _RTETableShowToolbar = Value
            UpdateSetting(ConfigurationKey.RTETableShowToolbar, Value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the words "Rich text" when the key is absent.
    ''' </summary>
    Private _RTEHTMLEncode As String
    Public Property RTEHTMLEncode() As String
        Get
            If IsNothing(_RTEHTMLEncode) Then
                _RTEHTMLEncode = "Rich text"
            End If
            Return _RTEHTMLEncode
        End Get
        Set(ByVal Value As String)
            _RTEHTMLEncode = Value
            UpdateSetting(ConfigurationKey.RTEHTMLEncode, Value)
        End Set
    End Property

    ''' <summary>
    ''' The RTE sizes are text: 640 by 350 for records and 355 by 200 for tables when their keys are
    ''' absent.
    ''' </summary>
    Private _RTERecordWidth As String
    Public Property RTERecordWidth() As String
        Get
            If IsNothing(_RTERecordWidth) Then
                _RTERecordWidth = "640"
            End If
            Return _RTERecordWidth
        End Get
        Set(ByVal Value As String)
            _RTERecordWidth = Value
            UpdateSetting(ConfigurationKey.RTERecordWidth, Value)
        End Set
    End Property

    Private _RTERecordHeight As String
    Public Property RTERecordHeight() As String
        Get
            If IsNothing(_RTERecordHeight) Then
                _RTERecordHeight = "350"
            End If
            Return _RTERecordHeight
        End Get
        Set(ByVal Value As String)
            _RTERecordHeight = Value
            UpdateSetting(ConfigurationKey.RTERecordHeight, Value)
        End Set
    End Property


    Private _RTETableWidth As String
    Public Property RTETableWidth() As String
        Get
            If IsNothing(_RTETableWidth) Then
                _RTETableWidth = "355"
            End If
            Return _RTETableWidth
        End Get
        Set(ByVal Value As String)
            _RTETableWidth = Value
            UpdateSetting(ConfigurationKey.RTETableWidth, Value)
        End Set
    End Property

    Private _RTETableHeight As String
    Public Property RTETableHeight() As String
        Get
            If IsNothing(_RTETableHeight) Then
                _RTETableHeight = "200"
            End If
            Return _RTETableHeight
        End Get
        Set(ByVal Value As String)
            _RTETableHeight = Value
            UpdateSetting(ConfigurationKey.RTETableHeight, Value)
        End Set
    End Property


    ''' <summary>
    ''' AutoTypeAheadSearch and AutoTypeAheadDisplayFoundText hold option names as text. Their
    ''' defaults are used only when the keys are absent.
    ''' </summary>
    Private _AutoTypeAheadSearch As String
    Public Property AutoTypeAheadSearch() As String
        Get
            If IsNothing(_AutoTypeAheadSearch) Then
                _AutoTypeAheadSearch = "WordsStartingWithSearchString"
            End If
            Return _AutoTypeAheadSearch
        End Get
        Set(ByVal Value As String)
            _AutoTypeAheadSearch = Value
            UpdateSetting(ConfigurationKey.AutoTypeAheadSearch, Value)
        End Set
    End Property

    Private _AutoTypeAheadDisplayFoundText As String
    Public Property AutoTypeAheadDisplayFoundText() As String
        Get
            If IsNothing(_AutoTypeAheadDisplayFoundText) Then
                _AutoTypeAheadDisplayFoundText = "AtBeginningOfMatchedString"
            End If
            Return _AutoTypeAheadDisplayFoundText
        End Get
        Set(ByVal Value As String)
            _AutoTypeAheadDisplayFoundText = Value
            UpdateSetting(ConfigurationKey.AutoTypeAheadDisplayFoundText, Value)
        End Set
    End Property

    Private _AutoTypeAheadWordSeparators As String
    ''' <summary>
    ''' A regular-expression character class, stored as typed. The default treats any character
    ''' outside a-z, A-Z and 0-9 as a separator.
    ''' </summary>
    Public Property AutoTypeAheadWordSeparators() As String
        Get
            If IsNothing(_AutoTypeAheadWordSeparators) Then
                _AutoTypeAheadWordSeparators = "[^a-zA-Z0-9]"
            End If
            Return _AutoTypeAheadWordSeparators
        End Get
        Set(ByVal Value As String)
            _AutoTypeAheadWordSeparators = Value
            UpdateSetting(ConfigurationKey.AutoTypeAheadWordSeparators, Value)
        End Set
    End Property

    ''' <summary>
    ''' The row-action switches for the Edit and Show record pages all default to True and load
    ''' through GetBooleanSetting.
    ''' </summary>
    Private _EditRecordRowEdit As Boolean = True
    Public Property EditRecordRowEdit() As Boolean
        Get
            Return _EditRecordRowEdit
        End Get
        Set(ByVal Value As Boolean)
            _EditRecordRowEdit = Value
            UpdateSetting(ConfigurationKey.EditRecordRowEdit, Value.ToString)
        End Set
    End Property

    Private _ShowRecordRowEdit As Boolean = True
    Public Property ShowRecordRowEdit() As Boolean
        Get
            Return _ShowRecordRowEdit
        End Get
        Set(ByVal Value As Boolean)
            _ShowRecordRowEdit = Value
            UpdateSetting(ConfigurationKey.ShowRecordRowEdit, Value.ToString)
        End Set
    End Property

    Private _EditRecordRowShow As Boolean = True
    Public Property EditRecordRowShow() As Boolean
        Get
            Return _EditRecordRowShow
        End Get
        Set(ByVal Value As Boolean)
            _EditRecordRowShow = Value
            UpdateSetting(ConfigurationKey.EditRecordRowShow, Value.ToString)
        End Set
    End Property

    Private _ShowRecordRowShow As Boolean = True
    Public Property ShowRecordRowShow() As Boolean
        Get
            Return _ShowRecordRowShow
        End Get
        Set(ByVal Value As Boolean)
            _ShowRecordRowShow = Value
            UpdateSetting(ConfigurationKey.ShowRecordRowShow, Value.ToString)
        End Set
    End Property

    Private _EditRecordRowDelete As Boolean = True
    Public Property EditRecordRowDelete() As Boolean
        Get
            Return _EditRecordRowDelete
        End Get
        Set(ByVal Value As Boolean)
            _EditRecordRowDelete = Value
            UpdateSetting(ConfigurationKey.EditRecordRowDelete, Value.ToString)
        End Set
    End Property

    Private _ShowRecordRowDelete As Boolean = True
    Public Property ShowRecordRowDelete() As Boolean
        Get
            Return _ShowRecordRowDelete
        End Get
        Set(ByVal Value As Boolean)
            _ShowRecordRowDelete = Value
            UpdateSetting(ConfigurationKey.ShowRecordRowDelete, Value.ToString)
        End Set
    End Property

    Private _ShowRecordRowCopy As Boolean = True
    Public Property ShowRecordRowCopy() As Boolean
        Get
            Return _ShowRecordRowCopy
        End Get
        Set(ByVal Value As Boolean)
            _ShowRecordRowCopy = Value
            UpdateSetting(ConfigurationKey.ShowRecordRowCopy, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so a stored "True" is needed to turn it on.
    ''' </summary>
    Private _EncryptURL As Boolean = False
    Public Property EncryptURL() As Boolean
        Get
            Return _EncryptURL
        End Get
        Set(ByVal Value As Boolean)
            _EncryptURL = Value
            UpdateSetting(ConfigurationKey.EncryptURL, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The side and top label switches are separate Booleans, saved independently. Nothing here
    ''' keeps them mutually exclusive, so a file can hold True for both.
    ''' </summary>
    Private _ShowRecordLabelOnSide As Boolean = True
    Public Property ShowRecordLabelOnSide() As Boolean
        Get
            Return _ShowRecordLabelOnSide
        End Get
        Set(ByVal Value As Boolean)
            _ShowRecordLabelOnSide = Value
            UpdateSetting(ConfigurationKey.ShowRecordLabelOnSide, Value.ToString)
        End Set
    End Property

    Private _ShowRecordLabelOnTop As Boolean = False
    Public Property ShowRecordLabelOnTop() As Boolean
        Get
            Return _ShowRecordLabelOnTop
        End Get
        Set(ByVal Value As Boolean)
            _ShowRecordLabelOnTop = Value
            UpdateSetting(ConfigurationKey.ShowRecordLabelOnTop, Value.ToString)
        End Set
    End Property

    Private _ShowSelectRecord As Boolean = True
    Public Property ShowSelectRecord() As Boolean
        Get
            Return _ShowSelectRecord
        End Get
        Set(ByVal Value As Boolean)
            _ShowSelectRecord = Value
            UpdateSetting(ConfigurationKey.ShowSelectRecord, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' ShowTable defaults to True and ShowTableScrolling to False, each with its own key.
    ''' </summary>
    Private _ShowTable As Boolean = True
    Public Property ShowTable() As Boolean
        Get
            Return _ShowTable
        End Get
        Set(ByVal Value As Boolean)
            _ShowTable = Value
            UpdateSetting(ConfigurationKey.ShowTable, Value.ToString)
        End Set
    End Property

    Private _ShowTableScrolling As Boolean = False
    Public Property ShowTableScrolling() As Boolean
        Get
            Return _ShowTableScrolling
        End Get
        Set(ByVal Value As Boolean)
            _ShowTableScrolling = Value
            UpdateSetting(ConfigurationKey.ShowTableScrolling, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and keeps that value unless the stored text parses as False.
    ''' </summary>
    Private _TableInsideTable As Boolean = True
    Public Property TableInsideTable() As Boolean
        Get
            Return _TableInsideTable
        End Get
        Set(ByVal Value As Boolean)
            _TableInsideTable = Value
            UpdateSetting(ConfigurationKey.TableInsideTable, Value.ToString)
        End Set
    End Property


    ''' <summary>
    ''' The Add record label pair follows the same scheme as the Show record pair: side True, top
    ''' False, saved independently.
    ''' </summary>
    Private _AddRecordLabelOnSide As Boolean = True
    Public Property AddRecordLabelOnSide() As Boolean
        Get
            Return _AddRecordLabelOnSide
        End Get
        Set(ByVal Value As Boolean)
            _AddRecordLabelOnSide = Value
            UpdateSetting(ConfigurationKey.AddRecordLabelOnSide, Value.ToString)
        End Set
    End Property

    Private _AddRecordLabelOnTop As Boolean = False
    Public Property AddRecordLabelOnTop() As Boolean
        Get
            Return _AddRecordLabelOnTop
        End Get
        Set(ByVal Value As Boolean)
            _AddRecordLabelOnTop = Value
            UpdateSetting(ConfigurationKey.AddRecordLabelOnTop, Value.ToString)
        End Set
    End Property

    Private _EditRecordLabelOnSide As Boolean = True
    Public Property EditRecordLabelOnSide() As Boolean
        Get
            Return _EditRecordLabelOnSide
        End Get
        Set(ByVal Value As Boolean)
            _EditRecordLabelOnSide = Value
            UpdateSetting(ConfigurationKey.EditRecordLabelOnSide, Value.ToString)
        End Set
    End Property

    Private _EditRecordLabelOnTop As Boolean = False
    Public Property EditRecordLabelOnTop() As Boolean
        Get
            Return _EditRecordLabelOnTop
        End Get
        Set(ByVal Value As Boolean)
            _EditRecordLabelOnTop = Value
            UpdateSetting(ConfigurationKey.EditRecordLabelOnTop, Value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' EditTableScrolling defaults to False and EditTable to True.
    ''' </summary>
    Private _EditTableScrolling As Boolean = False
    Public Property EditTableScrolling() As Boolean
        Get
            Return _EditTableScrolling
        End Get
        Set(ByVal Value As Boolean)
            _EditTableScrolling = Value
            UpdateSetting(ConfigurationKey.EditTableScrolling, Value.ToString)
        End Set
    End Property

    Private _EditTable As Boolean = True
    Public Property EditTable() As Boolean
        Get
            Return _EditTable
        End Get
        Set(ByVal Value As Boolean)
            _EditTable = Value
            UpdateSetting(ConfigurationKey.EditTable, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' BlankPage, PageWithHeaderAndMenu and ScrollingContentPage default to False, while WebReport
    ''' defaults to True. Each is a separate key, so several can be True at once.
    ''' </summary>
    Private _BlankPage As Boolean = False
    Public Property BlankPage() As Boolean
        Get
            Return _BlankPage
        End Get
        Set(ByVal Value As Boolean)
            _BlankPage = Value
            UpdateSetting(ConfigurationKey.BlankPage, Value.ToString)
        End Set
    End Property

    Private _PageWithHeaderAndMenu As Boolean = False
    Public Property PageWithHeaderAndMenu() As Boolean
        Get
            Return _PageWithHeaderAndMenu
        End Get
        Set(ByVal Value As Boolean)
            _PageWithHeaderAndMenu = Value
            UpdateSetting(ConfigurationKey.PageWithHeaderAndMenu, Value.ToString)
        End Set
    End Property

    Private _ScrollingContentPage As Boolean = False
    Public Property ScrollingContentPage() As Boolean
        Get
            Return _ScrollingContentPage
        End Get
        Set(ByVal Value As Boolean)
            _ScrollingContentPage = Value
            UpdateSetting(ConfigurationKey.ScrollingContentPage, Value.ToString)
        End Set
    End Property

    Private _WebReport As Boolean = True
    Public Property WebReport() As Boolean
        Get
            Return _WebReport
        End Get
        Set(ByVal Value As Boolean)
            _WebReport = Value
            UpdateSetting(ConfigurationKey.WebReport, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The panel heading, column heading and pagination switches for the Show and Edit tables all
    ''' default to True.
    ''' </summary>
    Private _ShowTablePanelHeading As Boolean = True
    Public Property ShowTablePanelHeading() As Boolean
        Get
            Return _ShowTablePanelHeading
        End Get
        Set(ByVal Value As Boolean)
            _ShowTablePanelHeading = Value
            UpdateSetting(ConfigurationKey.ShowTablePanelHeading, Value.ToString)
        End Set
    End Property

    Private _ShowTableColumnHeadings As Boolean = True
    Public Property ShowTableColumnHeadings() As Boolean
        Get
            Return _ShowTableColumnHeadings
        End Get
        Set(ByVal Value As Boolean)
            _ShowTableColumnHeadings = Value
            UpdateSetting(ConfigurationKey.ShowTableColumnHeadings, Value.ToString)
        End Set
    End Property

    Private _ShowTablePaginationControl As Boolean = True
    Public Property ShowTablePaginationControl() As Boolean
        Get
            Return _ShowTablePaginationControl
        End Get
        Set(ByVal Value As Boolean)
            _ShowTablePaginationControl = Value
            UpdateSetting(ConfigurationKey.ShowTablePaginationControl, Value.ToString)
        End Set
    End Property

    Private _EditTablePanelHeading As Boolean = True
    Public Property EditTablePanelHeading() As Boolean
        Get
            Return _EditTablePanelHeading
        End Get
        Set(ByVal Value As Boolean)
            _EditTablePanelHeading = Value
            UpdateSetting(ConfigurationKey.EditTablePanelHeading, Value.ToString)
        End Set
    End Property

    Private _EditTableColumnHeadings As Boolean = True
    Public Property EditTableColumnHeadings() As Boolean
        Get
            Return _EditTableColumnHeadings
        End Get
        Set(ByVal Value As Boolean)
            _EditTableColumnHeadings = Value
            UpdateSetting(ConfigurationKey.EditTableColumnHeadings, Value.ToString)
        End Set
    End Property

    Private _EditTablePaginationControl As Boolean = True
    Public Property EditTablePaginationControl() As Boolean
        Get
            Return _EditTablePaginationControl
        End Get
        Set(ByVal Value As Boolean)
            _EditTablePaginationControl = Value
            UpdateSetting(ConfigurationKey.EditTablePaginationControl, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The fields _pageFooter and _pageHeader start with lower case, but the file keys are
    ''' PageFooter and PageHeader.
    ''' </summary>
    Private _pageFooter As Boolean = True
    Public Property PageFooter() As Boolean
        Get
            Return _pageFooter
        End Get
        Set(ByVal value As Boolean)
            _pageFooter = value
            UpdateSetting(ConfigurationKey.PageFooter, value.ToString)
        End Set
    End Property

    Private _pageHeader As Boolean = True
    Public Property PageHeader() As Boolean
        Get
            Return _pageHeader
        End Get
        Set(ByVal value As Boolean)
            _pageHeader = value
            UpdateSetting(ConfigurationKey.PageHeader, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' The key member is spelled CheckBox while this property uses Checkbox. The file entry follows
    ''' the key.
    ''' </summary>
    Private _EditTableRowSelectionCheckbox As Boolean = True
    Public Property EditTableRowSelectionCheckbox() As Boolean
        Get
            Return _EditTableRowSelectionCheckbox
        End Get
        Set(ByVal Value As Boolean)
            _EditTableRowSelectionCheckbox = Value
            UpdateSetting(ConfigurationKey.EditTableRowSelectionCheckBox, Value.ToString)
        End Set
    End Property

    Private _ShowTableRowSelectionCheckbox As Boolean = True
    Public Property ShowTableRowSelectionCheckbox() As Boolean
        Get
            Return _ShowTableRowSelectionCheckbox
        End Get
        Set(ByVal Value As Boolean)
            _ShowTableRowSelectionCheckbox = Value
            UpdateSetting(ConfigurationKey.ShowTableRowSelectionCheckBox, Value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and is the last value loaded by the constructor.
    ''' </summary>
    Private _MenuControl As Boolean = True
    Public Property MenuControl() As Boolean
        Get
            Return _MenuControl
        End Get
        Set(ByVal value As Boolean)
            _MenuControl = value
            UpdateSetting(ConfigurationKey.MenuControl, value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' EditSelectRecord, ShowSearchPage and EditSearchPage default to True, with that value as the
    ''' load fallback.
    ''' </summary>
    Private _EditSelectRecord As Boolean = True
    Public Property EditSelectRecord() As Boolean
        Get
            Return _EditSelectRecord
        End Get
        Set(ByVal value As Boolean)
            _EditSelectRecord = value
            UpdateSetting(ConfigurationKey.EditSelectRecord, value.ToString)
        End Set
    End Property

    Private _ShowSearchPage As Boolean = True
    Public Property ShowSearchPage() As Boolean
        Get
            Return _ShowSearchPage
        End Get
        Set(ByVal value As Boolean)
            _ShowSearchPage = value
            UpdateSetting(ConfigurationKey.ShowSearchPage, value.ToString)
        End Set
    End Property

    Private _EditSearchPage As Boolean = True
    Public Property EditSearchPage() As Boolean
        Get
            Return _EditSearchPage
        End Get
        Set(ByVal value As Boolean)
            _EditSearchPage = value
            UpdateSetting(ConfigurationKey.EditSearchPage, value.ToString)
        End Set
    End Property

#Region "New Constructor to handle opening, updating, and saving the Designer.config file"

    ''' <summary>
    ''' Private, so instances come only from the shared _Current initializer and from ReInitialize.
    ''' Each run first overwrites the shared _filePath.
    ''' </summary>
    Private Sub New()
        ' All settings live in one Designer.config, found through GetDesignerPath.
        _filePath = SharedUtils.GetDesignerPath("", "Designer.config")

        ' A missing file leaves every field at its initializer except the framework version, and
        ' nothing is written.
        If File.Exists(_filePath) Then
            Try
                ' Fields are read one by one. If any read throws, the fields read before it keep
                ' their loaded values and the rest keep their initializers. The editor is then
                ' dropped, so the next setter reopens the file through UpdateSetting.
                _appSettingsEditor = New AppSettingsEditor(_filePath)

                ' An absent key gives Nothing here, which the getter treats as empty and answers
                ' with a theme-folder scan.
                _CameleonSelectedColor = GetSetting(ConfigurationKey.CameleonSelectedColor)

                ' No default exists for these three, so they stay Nothing when absent.
                _ActivateURL = GetSetting(ConfigurationKey.ActivateURL)
                _ActivateOfflineURL = GetSetting(ConfigurationKey.ActivateOfflineURL)
                _ActivateTrialURL = GetSetting(ConfigurationKey.ActivateTrialURL)
                ' Passing the field itself as the fallback works because instance field
                ' initializers have already run before the constructor body starts. A missing or
                ' unparsable entry therefore keeps the initializer value (False here).
                _ShowCategoryFilter = GetBooleanSetting(ConfigurationKey.ShowCategoryFilter, _ShowCategoryFilter)
                _EditCategoryFilter = GetBooleanSetting(ConfigurationKey.EditCategoryFilter, _EditCategoryFilter)

                ' Enum.Parse is case-sensitive here, so "csharp" fails and the CSharp default
                ' stays. An empty or absent value skips parsing altogether.
                If Not IsNothing(GetSetting(ConfigurationKey.CodeLanguage)) Then
                    ' The same key is looked up three times. All three calls see the same entries,
                    ' because nothing between them writes.
                    If GetSetting(ConfigurationKey.CodeLanguage).Length > 0 Then
                        Try
                            _CodeLanguage = CType(System.Enum.Parse(GetType(CodeLanguage), GetSetting(ConfigurationKey.CodeLanguage)), CodeLanguage)
                        Catch
                        End Try
                    End If
                End If

                ' GetAppTypeNum must accept whatever GetAppTypeString writes in the
                ' ApplicationType setter. Anything it cannot map, and an empty or absent key,
                ' falls back to WebApplicationForDotNet.
                If Not IsNothing(GetSetting(ConfigurationKey.ApplicationType)) AndAlso GetSetting(ConfigurationKey.ApplicationType).Length > 0 Then
                    Try
                        ' Any exception from GetAppTypeNum is swallowed, and the catch assigns
                        ' WebApplicationForDotNet instead.
                        _ApplicationType = SharedUtils.GetAppTypeNum(GetSetting(ConfigurationKey.ApplicationType))
                    Catch exc As Exception
                        _ApplicationType = SharedUtils.ApplicationProjectType.WebApplicationForDotNet
                    End Try
                Else
                    _ApplicationType = SharedUtils.ApplicationProjectType.WebApplicationForDotNet
                End If

                _CreateStdPagesOnLink = GetBooleanSetting(ConfigurationKey.CreateStdPagesOnLink, _CreateStdPagesOnLink)

                If Not IsNothing(GetSetting(ConfigurationKey.DatabaseType)) Then
                    Try
                        If System.Enum.IsDefined(GetType(WhichDatabaseTypeValue), GetSetting(ConfigurationKey.DatabaseType)) Then
                            _DatabaseType = CType(System.Enum.Parse(GetType(WhichDatabaseTypeValue), GetSetting(ConfigurationKey.DatabaseType)), WhichDatabaseTypeValue)
                        Else
                            ' Reached for stored text that is present but is not an exact member
                            ' name, such as "SqlServer".
                            _DatabaseType = WhichDatabaseTypeValue.MSSQLServer
                        End If
                    Catch
                    End Try
                Else
                    ' The DatabaseType key is absent in this branch, so DeleteSetting only forces
                    ' a save. Save errors are swallowed so that a read-only file does not abort
                    ' the load.
                    Try
                        _DatabaseType = WhichDatabaseTypeValue.MSAccess
                        DeleteSetting(ConfigurationKey.DatabaseType.ToString)
                    Catch
                    End Try
                End If

                If Not IsNothing(GetSetting(ConfigurationKey.AutoPopulateADConnectionStrings)) Then
                    Try
                        ' Boolean.TryParse writes False into the field when parsing fails. The
                        ' next line restores True, so bad text does not turn the option off.
                        If Not Boolean.TryParse(GetSetting(ConfigurationKey.AutoPopulateADConnectionStrings), _AutoPopulateADConnectionStrings) Then
                            _AutoPopulateADConnectionStrings = True
                        End If
                    Catch e As Exception
                    End Try
                End If

                ' A missing key keeps 566 from the initializer. Text that is not an integer gets
                ' 516 instead, assigned below after TryParse has already zeroed the field.
                If Not IsNothing(GetSetting(ConfigurationKey.AppWizardHeight)) Then
                    Try
                        If Not Integer.TryParse(GetSetting(ConfigurationKey.AppWizardHeight), _AppWizardHeight) Then
                            _AppWizardHeight = 516
                        End If
                    Catch e As Exception
                    End Try
                End If

                ' A missing key keeps 1003 from the initializer. Text that is not an integer gets
                ' 950, assigned below after TryParse has already zeroed the field.
                If Not IsNothing(GetSetting(ConfigurationKey.AppWizardWidth)) Then
                    Try
                        If Not Integer.TryParse(GetSetting(ConfigurationKey.AppWizardWidth), _AppWizardWidth) Then
                            _AppWizardWidth = 950
                        End If
                    Catch e As Exception
                    End Try
                End If

                ' Only a file with no FrameworkVersion key reaches this point. The default depends
                ' on whether VS2008 is detected, and it is written to the file immediately. The
                ' v2_0 branch does not set the field here; the Select below reads the value just
                ' added and sets it.
                If IsNothing(GetSetting(ConfigurationKey.FrameworkVersion)) Then
                    If SharedUtils.IsVS2008Installed() Then
                        UpdateSetting(ConfigurationKey.FrameworkVersion, WhichFrameworkVersion.v3_5.ToString)
                        ' The v3_5 branch sets the field directly, and the Select below then
                        ' assigns the same value again from the text just added.
                        _FrameworkVersion = WhichFrameworkVersion.v3_5
                    Else
                        UpdateSetting(ConfigurationKey.FrameworkVersion, WhichFrameworkVersion.v2_0.ToString)
                    End If
                End If

                ' Both v1_0 and v1_1 load as v1_1. Any other text leaves the field at v1_0, the
                ' enum's zero value, because the field has no initializer.
                Select Case GetSetting(ConfigurationKey.FrameworkVersion)
                    Case WhichFrameworkVersion.v3_5.ToString
                        _FrameworkVersion = WhichFrameworkVersion.v3_5
                    Case WhichFrameworkVersion.v2_0.ToString
                        _FrameworkVersion = WhichFrameworkVersion.v2_0
                    Case WhichFrameworkVersion.v1_1.ToString, WhichFrameworkVersion.v1_0.ToString
                        _FrameworkVersion = WhichFrameworkVersion.v1_1
                End Select

                ' Text that matches no member name leaves the DEVENV default from the initializer.
                If Not IsNothing(GetSetting(ConfigurationKey.CompilerValue)) Then
                    Select Case GetSetting(ConfigurationKey.CompilerValue)
                        Case WhichCompilerValue.DEVENV.ToString
                            _CompilerValue = WhichCompilerValue.DEVENV
                        Case WhichCompilerValue.Framework.ToString
                            _CompilerValue = WhichCompilerValue.Framework
                    End Select
                End If

                ' String settings are assigned straight from GetSetting, so an absent key leaves
                ' the field Nothing. That makes the property getter supply its own default on
                ' first read. Any initializer value on these fields is replaced by that Nothing.
                _ImagePercentSize = GetSetting(ConfigurationKey.ImagePercentSize)
                ' ImagePercentSize, FieldMaxLength and PopupThreshold load as raw text. Their
                ' numeric defaults live only in the getters.
                _FieldMaxLength = GetSetting(ConfigurationKey.FieldMaxLength)
                _PopupThreshold = GetSetting(ConfigurationKey.PopupThreshold)
                _DefaultDirectory = GetSetting(ConfigurationKey.DefaultDirectory)
                _GenerateIncrementDecrementButtons = GetBooleanSetting(ConfigurationKey.GenerateIncrementDecrementButtons, _GenerateIncrementDecrementButtons)
                _DefaultSearchAndOneToMany = GetBooleanSetting(ConfigurationKey.DefaultSearchAndOneToMany, _DefaultSearchAndOneToMany)
                _DocumentationLevel = GetSetting(ConfigurationKey.DocumentationLevel)
                _EnablePopupForStringFields = GetBooleanSetting(ConfigurationKey.EnablePopupForStringFields, _EnablePopupForStringFields)
                _EnablePopupForImageFields = GetBooleanSetting(ConfigurationKey.EnablePopupForImageFields, _EnablePopupForImageFields)
                _SmoothPanelUpdate = GetBooleanSetting(ConfigurationKey.SmoothPanelUpdate, _SmoothPanelUpdate)
                _ShowDropDownFilter = GetSetting(ConfigurationKey.ShowDropDownFilter)
                _EditDropDownFilter = GetSetting(ConfigurationKey.EditDropDownFilter)
                _GenerateDateSelector = GetBooleanSetting(ConfigurationKey.GenerateDateSelector, _GenerateDateSelector)
                _ShowSignInStatus = GetBooleanSetting(ConfigurationKey.ShowSignInStatus, _ShowSignInStatus)
                _GenerateLargeListSelector = GetBooleanSetting(ConfigurationKey.GenerateLargeListSelector, _GenerateLargeListSelector)
                _GenerateOnCreate = GetBooleanSetting(ConfigurationKey.GenerateOnCreate, _GenerateOnCreate)
                _GenerateOnRun = GetBooleanSetting(ConfigurationKey.GenerateOnRun, _GenerateOnRun)
                _RunAfterBuild = GetBooleanSetting(ConfigurationKey.RunAfterBuild, _RunAfterBuild)
                _OverrideReadOnly = GetBooleanSetting(ConfigurationKey.OverrideReadOnly, _OverrideReadOnly)
                _BuildDialogAutoClose = GetBooleanSetting(ConfigurationKey.BuildDialogAutoClose, _BuildDialogAutoClose)
                _UsePreCompilation = GetBooleanSetting(ConfigurationKey.UsePreCompilation, _UsePreCompilation)
                _RunUsingIIS = GetBooleanSetting(ConfigurationKey.RunUsingIIS, _RunUsingIIS)
                ' The "-1" initializer is overwritten with Nothing when the key is absent. The
                ' getter then restores "-1".
                _DevelopmentServerPort = GetSetting(ConfigurationKey.DevelopmentServerPort)
                _GenerateStoredProcedures = GetBooleanSetting(ConfigurationKey.GenerateStoredProcedures, _GenerateStoredProcedures)
                _GenerateEntityFramework = GetBooleanSetting(ConfigurationKey.GenerateEntityFramework, _GenerateEntityFramework)
                ' Assigned directly rather than through the setter, so loading never reorders the
                ' recent list or saves the file.
                _LastOpenApplication = GetSetting(ConfigurationKey.LastOpenApplication)
                _SharePointServerAndDatabases = GetSetting(ConfigurationKey.SharePointServerAndDatabases)
                _LayoutFileLocation = GetSetting(ConfigurationKey.LayoutFileLocation)
                _ShowLineNumbers = GetBooleanSetting(ConfigurationKey.ShowLineNumbers, _ShowLineNumbers)
                _MachineKey = GetSetting(ConfigurationKey.MachineKey)
                _firstApplication = GetBooleanSetting(ConfigurationKey.FirstApplication, _firstApplication)
                ' Slots missing from the file load as Nothing. UpdateRecentApplications treats
                ' Nothing as an empty slot.
                _RecentApplication1 = GetSetting(ConfigurationKey.RecentApplication1)
                _RecentApplication2 = GetSetting(ConfigurationKey.RecentApplication2)
                _RecentApplication3 = GetSetting(ConfigurationKey.RecentApplication3)
                _RecentApplication4 = GetSetting(ConfigurationKey.RecentApplication4)
                _RecentApplication5 = GetSetting(ConfigurationKey.RecentApplication5)
                _ShowTableSearchable = GetBooleanSetting(ConfigurationKey.ShowTableSearchable, _ShowTableSearchable)
                _EditTableSearchable = GetBooleanSetting(ConfigurationKey.EditTableSearchable, _EditTableSearchable)
                _EnableColumnSortEdit = GetBooleanSetting(ConfigurationKey.EnableColumnSortEdit, _EnableColumnSortEdit)
                _EnableColumnSortShow = GetBooleanSetting(ConfigurationKey.EnableColumnSortShow, _EnableColumnSortShow)
                ' An absent StdPages entry loads as Nothing, which the getter turns into its
                ' default list.
                _StdPages = GetSetting(ConfigurationKey.StdPages)
                _StoredProcedurePrefix = GetSetting(ConfigurationKey.StoredProcedurePrefix)
                _Theme = GetSetting(ConfigurationKey.Theme)
                _TraceEnabled = GetBooleanSetting(ConfigurationKey.TraceEnabled, _TraceEnabled)
                _TraceGenerations = GetSetting(ConfigurationKey.TraceGenerations)
                ' Window state, size and position load raw. An absent size or position stays
                ' Nothing until its getter turns it into "".
                _WindowState = GetSetting(ConfigurationKey.WindowState)
                _WindowWidth = GetSetting(ConfigurationKey.WindowWidth)
                _WindowHeight = GetSetting(ConfigurationKey.WindowHeight)
                _WindowLocationX = GetSetting(ConfigurationKey.WindowLocationX)
                _WindowLocationY = GetSetting(ConfigurationKey.WindowLocationY)
                _TraceURL = GetSetting(ConfigurationKey.TraceURL)
                _TrialVersion = GetSetting(ConfigurationKey.TrialVersion)
                _DefaultDeploymentFolder = GetSetting(ConfigurationKey.DefaultDeploymentFolder)
                _ViewAppExplorer = GetBooleanSetting(ConfigurationKey.ViewAppExplorer, _ViewAppExplorer)
                _ViewBuildDialog = GetBooleanSetting(ConfigurationKey.ViewBuildDialog, _ViewBuildDialog)
                _ViewLivePreview = GetBooleanSetting(ConfigurationKey.ViewLivePreview, _ViewLivePreview)
                _SortFieldsAlphabetically = GetBooleanSetting(ConfigurationKey.SortFieldsAlphabetically, _SortFieldsAlphabetically)
                _WebServicesForSPSelected = GetBooleanSetting(ConfigurationKey.WebServicesForSPSelected, _WebServicesForSPSelected)
                ' Loaded without the Int32 check the setter applies, so any stored text is
                ' accepted here.
                _SecurityRolesQty = GetSetting(ConfigurationKey.SecurityRolesQty)
                _SecurityRolesSearchPattern = GetSetting(ConfigurationKey.SecurityRolesSearchPattern)
                _SecuritySelectedRolesOnly = GetBooleanSetting(ConfigurationKey.SecuritySelectedRolesOnly, _SecuritySelectedRolesOnly)
                _ViewLayoutSource = GetBooleanSetting(ConfigurationKey.ViewLayoutSource, _ViewLayoutSource)
                _ViewSeeAlso = GetBooleanSetting(ConfigurationKey.ViewSeeAlso, _ViewSeeAlso)
                _ViewToolbox = GetBooleanSetting(ConfigurationKey.ViewToolbox, _ViewToolbox)
                _ViewProperty = GetBooleanSetting(ConfigurationKey.ViewProperty, _ViewProperty)
                _ViewConfigurator = GetBooleanSetting(ConfigurationKey.ViewConfigurator, _ViewConfigurator)
                ' Passes a literal False as the fallback instead of the field, which matches the
                ' field's own initializer.
                _GenerateMSIInstaller = GetBooleanSetting(ConfigurationKey.GenerateMSIInstaller, False)
                _AutoTypeAhead = GetBooleanSetting(ConfigurationKey.AutoTypeAhead, _AutoTypeAhead)
                _AutoTypeAheadMinChars = GetSetting(ConfigurationKey.AutoTypeAheadMinChars)
                _AutoTypeAheadDelay = GetSetting(ConfigurationKey.AutoTypeAheadDelay)
                _AutoTypeAheadListSize = GetSetting(ConfigurationKey.AutoTypeAheadListSize)
                _AutoTypeAheadSearch = GetSetting(ConfigurationKey.AutoTypeAheadSearch)
                _AutoTypeAheadDisplayFoundText = GetSetting(ConfigurationKey.AutoTypeAheadDisplayFoundText)
                _RTEHTMLEncode = GetSetting(ConfigurationKey.RTEHTMLEncode)
                _RTERecordHeight = GetSetting(ConfigurationKey.RTERecordHeight)
                _RTERecordWidth = GetSetting(ConfigurationKey.RTERecordWidth)
                _RTETableHeight = GetSetting(ConfigurationKey.RTETableHeight)
                _RTETableWidth = GetSetting(ConfigurationKey.RTETableWidth)
                _RTEThreshold = GetSetting(ConfigurationKey.RTEThreshold)
                _RTEHTMLThreshold = GetSetting(ConfigurationKey.RTEHTMLThreshold)
                _RTERecordShowToolbar = GetSetting(ConfigurationKey.RTERecordShowToolbar)
                _RTETableShowToolbar = GetSetting(ConfigurationKey.RTETableShowToolbar)
                _MenuType = GetSetting(ConfigurationKey.MenuType)
                _MenuStyle = GetSetting(ConfigurationKey.MenuStyle)
                _MenuItems = GetSetting(ConfigurationKey.MenuItems)
                _EncryptURL = GetBooleanSetting(ConfigurationKey.EncryptURL, _EncryptURL)


                ' Reused for each TryParse. TryParse sets it to 0 on failure, so it never carries
                ' a value over from the previous setting.
                Dim num As Integer

                ' Integer.TryParse returns False for Nothing, so an absent key behaves like bad
                ' text, and each splitter distance falls back to its default (230, 756, 500).
                If Integer.TryParse(GetSetting(ConfigurationKey.SplitterDistance1), num) Then
                    ' Any Int32 text is accepted, including 0 and negative values. Only the
                    ' fallback values are fixed.
                    _SplitterDistance1 = num
                Else
                    _SplitterDistance1 = 230
                End If

                If Integer.TryParse(GetSetting(ConfigurationKey.SplitterDistance2), num) Then
                    _SplitterDistance2 = num
                Else
                    _SplitterDistance2 = 756
                End If

                If Integer.TryParse(GetSetting(ConfigurationKey.SplitterDistance3), num) Then
                    _SplitterDistance3 = num
                Else
                    _SplitterDistance3 = 500
                End If

                ' The three directives-editor sizes keep their initializers (632, 684, 263) unless
                ' the file holds a valid integer.
                If Integer.TryParse(GetSetting(ConfigurationKey.DirectivesEditorPanelHeight), num) Then
                    _DirectivesEditorPanelHeight = num
                End If

                If Integer.TryParse(GetSetting(ConfigurationKey.DirectivesEditorPanelWidth), num) Then
                    _DirectivesEditorPanelWidth = num
                End If

                If Integer.TryParse(GetSetting(ConfigurationKey.DirectivesEditorSplitterDistance), num) Then
                    _DirectivesEditorSplitterDistance = num
                End If

                ' The remaining page and table options use the same two patterns:
                ' GetBooleanSetting with the field as fallback, or raw GetSetting text.
                _AddRecordDropDown = GetBooleanSetting(ConfigurationKey.AddRecordDropDown, _AddRecordDropDown)
                _SkipNavigationLink = GetBooleanSetting(ConfigurationKey.SkipNavigationLink, _SkipNavigationLink)
                _EditTablePanelStyle = GetSetting(ConfigurationKey.EditTablePanelStyle)
                _EditTableSize = GetSetting(ConfigurationKey.EditTableSize)
                _AddRecord = GetBooleanSetting(ConfigurationKey.AddRecord, _AddRecord)
                _EditEditRecord = GetBooleanSetting(ConfigurationKey.EditEditRecord, _EditEditRecord)
                _EditDeleteRecord = GetBooleanSetting(ConfigurationKey.EditDeleteRecord, _EditDeleteRecord)
                ' The SaveRecord property is read from the SaveButton key, the same key its setter
                ' writes. The two must change together.
                _SaveRecord = GetBooleanSetting(ConfigurationKey.SaveButton, _SaveRecord)
                _EditRefreshRecord = GetBooleanSetting(ConfigurationKey.EditRefreshRecord, _EditRefreshRecord)
                ' The EditPanelResetFilters key fills the field named _EditResetFilters.
                _EditResetFilters = GetBooleanSetting(ConfigurationKey.EditPanelResetFilters, _EditResetFilters)
                _EditRecordRowShow = GetBooleanSetting(ConfigurationKey.EditRecordRowShow, _EditRecordRowShow)
                _EditRecordRowEdit = GetBooleanSetting(ConfigurationKey.EditRecordRowEdit, _EditRecordRowEdit)
                _EditRecordRowDelete = GetBooleanSetting(ConfigurationKey.EditRecordRowDelete, _EditRecordRowDelete)
                _ShowTablePanelStyle = GetSetting(ConfigurationKey.ShowTablePanelStyle)
                _ShowTableSize = GetSetting(ConfigurationKey.ShowTableSize)
                _ForeignKeyLinks = GetSetting(ConfigurationKey.ForeignKeyLinks)
                _NewRecord = GetBooleanSetting(ConfigurationKey.NewRecord, _NewRecord)
                _ShowEditRecord = GetBooleanSetting(ConfigurationKey.ShowEditRecord, _ShowEditRecord)
                _CopyRecord = GetBooleanSetting(ConfigurationKey.CopyRecord, _CopyRecord)
                _ShowDeleteRecord = GetBooleanSetting(ConfigurationKey.ShowDeleteRecord, _ShowDeleteRecord)
                _ExportToPDF = GetBooleanSetting(ConfigurationKey.ExportToPDF, _ExportToPDF)
                _ExportToWord = GetBooleanSetting(ConfigurationKey.ExportToWord, _ExportToWord)
                _ExportToExcel = GetBooleanSetting(ConfigurationKey.ExportToExcel, _ExportToExcel)
                _ExportToCSV = GetBooleanSetting(ConfigurationKey.ExportToCSV, _ExportToCSV)
                _Import = GetBooleanSetting(ConfigurationKey.Import, _Import)
                _ShowRefreshRecord = GetBooleanSetting(ConfigurationKey.ShowRefreshRecord, _ShowRefreshRecord)
                _ResetFilters = GetBooleanSetting(ConfigurationKey.ResetFilters, _ResetFilters)
                _ShowRecordRowShow = GetBooleanSetting(ConfigurationKey.ShowRecordRowShow, _ShowRecordRowShow)
                _ShowRecordRowEdit = GetBooleanSetting(ConfigurationKey.ShowRecordRowEdit, _ShowRecordRowEdit)
                _ShowRecordRowCopy = GetBooleanSetting(ConfigurationKey.ShowRecordRowCopy, _ShowRecordRowCopy)
                _ShowRecordRowDelete = GetBooleanSetting(ConfigurationKey.ShowRecordRowDelete, _ShowRecordRowDelete)
                _AddRecordPanelStyle = GetSetting(ConfigurationKey.AddRecordPanelStyle)
                _AddRecordDetailTablesNum = GetSetting(ConfigurationKey.AddRecordDetailTablesNum)
                _AddRecordSaveNNewButton = GetBooleanSetting(ConfigurationKey.AddRecordSaveNNewButton, _AddRecordSaveNNewButton)
                _EditRecordPanelStyle = GetSetting(ConfigurationKey.EditRecordPanelStyle)
                _EditRecordDetailTablesNum = GetSetting(ConfigurationKey.EditRecordDetailTablesNum)
                _ShowRecordPanelStyle = GetSetting(ConfigurationKey.ShowRecordPanelStyle)
                _ShowRecordDetailTablesNum = GetSetting(ConfigurationKey.ShowRecordDetailTablesNum)
                _ShowRecordEditButton = GetBooleanSetting(ConfigurationKey.ShowRecordEditButton, _ShowRecordEditButton)
                _ShowRecordForeignKeyLinks = GetSetting(ConfigurationKey.ShowRecordForeignKeyLinks)
                _SetLanguageButton = GetBooleanSetting(ConfigurationKey.SetLanguageButton, _SetLanguageButton)
                _SelectTheme = GetBooleanSetting(ConfigurationKey.SelectTheme, _SelectTheme)
                _PrintButton = GetBooleanSetting(ConfigurationKey.PrintButton, _PrintButton)
                _MaxGenItem = GetSetting(ConfigurationKey.MaxGenItem)
                _AutoTypeAheadWordSeparators = GetSetting(ConfigurationKey.AutoTypeAheadWordSeparators)
                _MinListItems = GetSetting(ConfigurationKey.MinListItems)
                _ShowRecordLabelOnSide = GetBooleanSetting(ConfigurationKey.ShowRecordLabelOnSide, _ShowRecordLabelOnSide)
                _ShowRecordLabelOnTop = GetBooleanSetting(ConfigurationKey.ShowRecordLabelOnTop, _ShowRecordLabelOnTop)
                _ShowSelectRecord = GetBooleanSetting(ConfigurationKey.ShowSelectRecord, _ShowSelectRecord)
                _ShowSearchPage = GetBooleanSetting(ConfigurationKey.ShowSearchPage, _ShowSearchPage)
                _ShowTable = GetBooleanSetting(ConfigurationKey.ShowTable, _ShowTable)
                _ShowTableScrolling = GetBooleanSetting(ConfigurationKey.ShowTableScrolling, _ShowTableScrolling)
                _TableInsideTable = GetBooleanSetting(ConfigurationKey.TableInsideTable, _TableInsideTable)
                _AddRecordLabelOnSide = GetBooleanSetting(ConfigurationKey.AddRecordLabelOnSide, _AddRecordLabelOnSide)
                _AddRecordLabelOnTop = GetBooleanSetting(ConfigurationKey.AddRecordLabelOnTop, _AddRecordLabelOnTop)
                _EditRecordLabelOnSide = GetBooleanSetting(ConfigurationKey.EditRecordLabelOnSide, _EditRecordLabelOnSide)
                _EditRecordLabelOnTop = GetBooleanSetting(ConfigurationKey.EditRecordLabelOnTop, _EditRecordLabelOnTop)
                _EditSelectRecord = GetBooleanSetting(ConfigurationKey.EditSelectRecord, _EditSelectRecord)
                _EditSearchPage = GetBooleanSetting(ConfigurationKey.EditSearchPage, _EditSearchPage)
                _EditTableScrolling = GetBooleanSetting(ConfigurationKey.EditTableScrolling, _EditTableScrolling)
                _EditTable = GetBooleanSetting(ConfigurationKey.EditTable, _EditTable)
                _WebReport = GetBooleanSetting(ConfigurationKey.WebReport, _WebReport)
                _BlankPage = GetBooleanSetting(ConfigurationKey.BlankPage, _BlankPage)
                _PageWithHeaderAndMenu = GetBooleanSetting(ConfigurationKey.PageWithHeaderAndMenu, _PageWithHeaderAndMenu)
                _ScrollingContentPage = GetBooleanSetting(ConfigurationKey.ScrollingContentPage, _ScrollingContentPage)
                _ShowTablePanelHeading = GetBooleanSetting(ConfigurationKey.ShowTablePanelHeading, _ShowTablePanelHeading)
                _ShowTableColumnHeadings = GetBooleanSetting(ConfigurationKey.ShowTableColumnHeadings, _ShowTableColumnHeadings)
                _ShowTablePaginationControl = GetBooleanSetting(ConfigurationKey.ShowTablePaginationControl, _ShowTablePaginationControl)
                _EditTablePanelHeading = GetBooleanSetting(ConfigurationKey.EditTablePanelHeading, _EditTablePanelHeading)
                _EditTableColumnHeadings = GetBooleanSetting(ConfigurationKey.EditTableColumnHeadings, _EditTableColumnHeadings)
                _EditTablePaginationControl = GetBooleanSetting(ConfigurationKey.EditTablePaginationControl, _EditTablePaginationControl)
                ' Both row-selection keys are read by their CheckBox spelling, matching what the
                ' setters write.
                _EditTableRowSelectionCheckbox = GetBooleanSetting(ConfigurationKey.EditTableRowSelectionCheckBox, _EditTableRowSelectionCheckbox)
                _ShowTableRowSelectionCheckbox = GetBooleanSetting(ConfigurationKey.ShowTableRowSelectionCheckBox, _ShowTableRowSelectionCheckbox)
                _pageHeader = GetBooleanSetting(ConfigurationKey.PageHeader, _pageHeader)
                _pageFooter = GetBooleanSetting(ConfigurationKey.PageFooter, _pageFooter)
                ' MenuControl is the last entry read. A failure on any earlier line skips it, and
                ' it keeps True from its initializer.
                _MenuControl = GetBooleanSetting(ConfigurationKey.MenuControl, _MenuControl)

            Catch ex As Exception
                ' If we catch any type of file access error, just
                ' revert to using the defaults which are set at 
                ' member definition time.
                _appSettingsEditor = Nothing
            End Try
        Else
            ' With no file, nothing is written here. The version chosen from VS2008 detection only
            ' reaches the file when some setter first creates it.
            If SharedUtils.IsVS2008Installed() Then
                _FrameworkVersion = WhichFrameworkVersion.v3_5
            Else
                _FrameworkVersion = WhichFrameworkVersion.v2_0
            End If
        End If
    End Sub

#End Region

End Class
