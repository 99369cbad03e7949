''' <summary>
''' The settings file (INICode), the project file (MVFileIO), the recent-files list (CFileMenu) and
''' the customisation read from the settings file. Each test uses a settings file in its own
''' temporary folder. No display is needed.
''' Visual Basic file numbers belong to the assembly that opened the file, so a test cannot hand
''' FileSaveData or FileReadData a file it opened itself: project files are saved and opened by the
''' program's own code (MVFileIO.ProjectFileSave, AMain.ProjectFileOpen), or written here in
''' FileSaveData's layout.
''' </summary>
<Collection("MivanexConfig")>
Public Class SettingsAndProjectFileTests
    Implements IDisposable

    ''' <summary>
    ''' F-mount camera adapter part code. ConfigChange sets it at LVL1_CAMERA_ADAPTER of branch 0,
    ''' and ProjectWrite writes it as the key part record.
    ''' </summary>
    Private Const PART_MIVANEX_CA_FMOUNT As String = "25-60-24-000"
    ''' <summary>
    ''' The notes hold a comma, embedded quotes, a line break and a percent sign, and every round
    ''' trip must keep them unchanged.
    ''' </summary>
    Private Const NOTES As String = "Line one, ""2/3"" sensor" & vbCrLf & "Line two 100%"

    ''' <summary>
    ''' xUnit creates a new instance of this class for each test, so each test gets its own folder.
    ''' The folder path ends with a separator, so file names are appended to it directly.
    ''' </summary>
    Private ReadOnly mszFolder As String

    Public Sub New()
        mszFolder = Path.Combine(Path.GetTempPath(), "ValteLixTests_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(mszFolder)
        ' Every INICode read and write after this call uses the settings file in this folder.
        INICode.INIFilePathSet(mszFolder)

        ' the start-up state the project file and Recall work on (AMain.Old_Main, without the data files)
        Requirements.SetupImgFormats()
        ValteLixConsts.SetupCofCPresetValues()
        Requirements.ReqsDefault()
        SystemMagXConfiguration.Gr5CATypesAllPartCodeSetDefNew()
        SystemMivanexConfiguration.Mivanex_PartDescDictionarySetup()
        SystemMivanexConfiguration.ConfigMakeNew()
        MainWindowTests.Coax532SetUp()
    End Sub

    ''' <summary>
    ''' Runs after each test and removes the folder together with its settings file. With no
    ''' settings file left, reading the customisation again restores the uncustomised state.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mszFolder, True)
        ' no settings file now: back to uncustomised for the other tests
        Customisation.CustomisationDataRead()
        Customisation.CustomisationPartNosRead()
    End Sub

    Private Function SettingsFile() As String
        Return INICode.INIFilePath() & INICode.INI_FILE_NAME
    End Function

    ''' <summary>Opens a project file as the program does when one is named at start-up.</summary>
    Private Sub ProjectOpen(ByVal szFile As String)
        ' ProjectFileOpen takes the file names the way the command line gives them and returns the
        ' title of the opened file. The title is compared with the plain file name.
        Assert.Equal(Path.GetFileName(szFile), AMain.ProjectFileOpen({szFile}))
    End Sub

    ''' <summary>
    ''' A project file laid out as FileSaveData writes it: the requirement records, then the mag.x
    ''' and Mivanex records as FileSaveDataMagX and FileSaveDataMivanex write them (the values of
    ''' ConfigChange), each block closed by its end record.
    ''' </summary>
    Private Sub ProjectWrite(ByVal szFile As String)
        ' Records are written with VB WriteLine, which quotes strings and separates fields with
        ' commas. That is the form the program's reader expects.
        Dim nFile As Integer = FreeFile()

        FileOpen(nFile, szFile, OpenMode.Output)
        ' The requirement records come in ReqsKeys order, with the values currently set, and the
        ' block is closed by ReqsDataEnd.
        For Each szKey As String In MVFileIO.ReqsKeys()
            WriteLine(nFile, szKey, MVFileIO.ReqsValueGet(szKey))
        Next
        WriteLine(nFile, "ReqsDataEnd", "-1")
        ' These values match ConfigChange: filter pair 2, mover 2, X95 carrier True with adapter
        ' 1. The fourth flag of magxMiscv5 is Gr7ItemsUsed(3).
        WriteLine(nFile, "magxFilterPairv5", 2)
        WriteLine(nFile, "magxMover", 2, 0)
        WriteLine(nFile, "magxMount", True, 1)
        WriteLine(nFile, "magxMiscv5", False, False, False, True, False)
        WriteLine(nFile, "MagXConfigDataEnd", "-1")
        WriteLine(nFile, "mivanexConfigSysAnalysis", 2)
        WriteLine(nFile, "mivanexConfigSysLight", 2)
        WriteLine(nFile, "mivanexConfigSysZoomBr1", 2)
        WriteLine(nFile, "mivanexConfigKeyPart_BRONE_0", PART_MIVANEX_CA_FMOUNT)
        WriteLine(nFile, "mivanexConfigCTClampBr1", "-1")
        WriteLine(nFile, "MivanexConfigDataEnd", "-1")
        FileClose(nFile)
    End Sub

    ''' <summary>Every requirement record as key=value, as the files hold them.</summary>
    Private Function ReqsRecords() As List(Of String)
        ' Records are kept as key=value text, so a failed list comparison shows which record
        ' differs.
        Dim lstRecords As New List(Of String)
        For Each szKey As String In MVFileIO.ReqsKeys()
            lstRecords.Add(szKey & "=" & MVFileIO.ReqsValueGet(szKey))
        Next
        Return lstRecords
    End Function

    ''' <summary>
    ''' Sets values of each kind the files hold: Short codes, Single values such as 123.45 and
    ''' 17.526, a lens flag, and multi-line notes.
    ''' </summary>
    Private Sub ReqsChange()
        Requirements.ReqsSetSpecCongType(1S)
        Requirements.ReqsSetSpecCongVal(123.45!)
        Requirements.ReqsSetSpecObjType(1S)
        Requirements.ReqsSetSpecObjSizeVal(0.3!)
        Requirements.ReqsSetSpecImgSizeCustHeight(3.3!)
        Requirements.ReqsSetSpecImgSizeTypeVal(0S)
        Requirements.ReqsSetLINOCameraAdapter(2S)
        Requirements.SetCameraBodyCustLenVal(17.526!)
        Requirements.ReqsSetResOptMagScale(2.5!)
        Requirements.ReqsSetLensFlag(LensFlags.enLFg_02Prism, False)
        Requirements.SetProjectNotes(NOTES)
    End Sub

    ''' <summary>
    ''' Changes both mag.x and Mivanex settings. ConfigAssertChanged checks each of them after a
    ''' read.
    ''' </summary>
    Private Sub ConfigChange()
        SystemMagXConfiguration.Gr3FilterPair = CType(2, SystemMagXConfiguration.MAGX_FILTERS_POL)
        SystemMagXConfiguration.Gr4MoverActuator = CType(2, SystemMagXConfiguration.OrderGr4MoverAct)
        SystemMagXConfiguration.Gr6MountX95Carrier = True
        SystemMagXConfiguration.Gr6MountAdaptType = CType(1, SystemMagXConfiguration.OrderGr6MountAdapter)
        SystemMagXConfiguration.Gr7ItemsUsed(3) = True
        SystemMivanexConfiguration.ConfigTypeAnalysis = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
        SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
        SystemMivanexConfiguration.ConfigTypeZoom(0) = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
        SystemMivanexConfiguration.CameraTubeClamp(0) = True
        SystemMivanexConfiguration.LvlPartNosSet(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, PART_MIVANEX_CA_FMOUNT)
    End Sub

    ''' <summary>
    ''' Puts the mag.x values back to 0 or False and rebuilds the Mivanex configuration. The values
    ''' asserted afterwards must then come from the file that was read.
    ''' </summary>
    Private Sub ConfigReset()
        SystemMagXConfiguration.Gr3FilterPair = CType(0, SystemMagXConfiguration.MAGX_FILTERS_POL)
        SystemMagXConfiguration.Gr4MoverActuator = CType(0, SystemMagXConfiguration.OrderGr4MoverAct)
        SystemMagXConfiguration.Gr6MountX95Carrier = False
        SystemMagXConfiguration.Gr6MountAdaptType = CType(0, SystemMagXConfiguration.OrderGr6MountAdapter)
        SystemMagXConfiguration.Gr7ItemsUsed(3) = False
        SystemMivanexConfiguration.ConfigMakeNew()
    End Sub

    Private Sub ConfigAssertChanged()
        Assert.Equal(CType(2, SystemMagXConfiguration.MAGX_FILTERS_POL), SystemMagXConfiguration.Gr3FilterPair)
        Assert.Equal(CType(2, SystemMagXConfiguration.OrderGr4MoverAct), SystemMagXConfiguration.Gr4MoverActuator)
        Assert.True(SystemMagXConfiguration.Gr6MountX95Carrier)
        Assert.Equal(CType(1, SystemMagXConfiguration.OrderGr6MountAdapter), SystemMagXConfiguration.Gr6MountAdaptType)
        Assert.True(SystemMagXConfiguration.Gr7ItemsUsed(3))
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION, SystemMivanexConfiguration.ConfigTypeAnalysis)
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT, SystemMivanexConfiguration.ConfigTypeLighting)
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12, SystemMivanexConfiguration.ConfigTypeZoom(0))
        Assert.True(SystemMivanexConfiguration.CameraTubeClamp(0))
        Assert.Equal(PART_MIVANEX_CA_FMOUNT, SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER))
    End Sub

#Region "Jobs"

    <Fact>
    Public Sub J5_ProjectDesignerIsRememberedInTheSettingsFile()
        ' The designer is written, then the same folder is set again, as at a restart. The name
        ' must come back from the file.
        INICode.SetProjectDesigner("A. Designer")

        INICode.INIFilePathSet(mszFolder)   ' as at the next start
        Assert.Equal("A. Designer", INICode.GetProjectDesigner())
    End Sub

    <Fact>
    Public Sub J7_RecallGivesTheSpecificationAndConfigurationSavedAtTheLastClose()
        ' The records are captured before INIReqsSave. Defaults and a reset configuration are then
        ' read back over, and the read must restore both.
        ReqsChange()
        ConfigChange()
        Dim lstSaved As List(Of String) = ReqsRecords()
        INICode.INIReqsSave()

        Requirements.ReqsDefault()
        ConfigReset()
        INICode.INIReqsRead()

        Assert.Equal(lstSaved, ReqsRecords())
        ' A Single is compared exactly, so 123.45 must survive the text round trip bit for bit.
        Assert.Equal(123.45!, Requirements.ReqsGetSpecCongVal())
        Assert.Equal(NOTES, CStr(Requirements.GetProjectNotes()))
        ConfigAssertChanged()
    End Sub

    <Fact>
    Public Sub J9_AnOpenedProjectGivesTheSpecificationAndConfigurationOfTheFile()
        ' ConfigChange is not called here, so the configuration asserted below comes only from the
        ' literal records that ProjectWrite puts in the file.
        Dim szFile As String = mszFolder & "Test.SPEC"

        ReqsChange()
        Dim lstSaved As List(Of String) = ReqsRecords()
        ProjectWrite(szFile)

        Requirements.ReqsDefault()
        ConfigReset()
        ProjectOpen(szFile)

        Assert.Equal(lstSaved, ReqsRecords())
        Assert.Equal(NOTES, CStr(Requirements.GetProjectNotes()))
        ' Opening sets the file title to the file's name.
        Assert.Equal("Test.SPEC", Requirements.ReqsGet().szFileTitle)
        ConfigAssertChanged()
    End Sub

    <Fact>
    Public Sub J10_AProjectSavedAndOpenedAgainGivesTheSameSpecificationAndConfiguration()
        ' Saved by the program's own ProjectFileSave, with the title passed alongside the path.
        Dim szFile As String = mszFolder & "Saved.SPEC"

        ReqsChange()
        ConfigChange()
        Dim lstSaved As List(Of String) = ReqsRecords()
        MVFileIO.ProjectFileSave(szFile, "Saved.SPEC")

        Requirements.ReqsDefault()
        ConfigReset()
        ProjectOpen(szFile)

        Assert.Equal(lstSaved, ReqsRecords())
        Assert.Equal(NOTES, CStr(Requirements.GetProjectNotes()))
        Assert.Equal("Saved.SPEC", Requirements.ReqsGet().szFileTitle)
        ConfigAssertChanged()
    End Sub

    <Fact>
    Public Sub J9_OpenedAndSavedFilesGoToTheTopOfTheRecentFilesList()
        Dim cFileMenu As New CFileMenu

        ' The list read from the new settings file starts empty. Each AddFile puts its file at
        ' File1, so B, the newest, is above A.
        cFileMenu.GetFilesFromINI()
        cFileMenu.AddFile("C:\UserData\A.SPEC")
        cFileMenu.AddFile("C:\UserData\B.SPEC")

        Assert.Equal("C:\UserData\B.SPEC", INICode.ReadFromINIString("RecentFiles", "File1", ""))
        Assert.Equal("C:\UserData\A.SPEC", INICode.ReadFromINIString("RecentFiles", "File2", ""))
    End Sub

    <Fact>
    Public Sub J36_ColumnAndPartNumberChoicesAreSavedAndReadBack()
        ' Four flags are written and read into a four-element array, indexes 0 to 3.
        Dim abSaved() As Boolean = {True, False, True, True}
        Dim abRead(3) As Boolean

        INICode.INIShowHideSave(abSaved)
        INICode.INIShowHideRead(abRead)

        Assert.Equal(abSaved, abRead)
    End Sub

#End Region

#Region "Settings file rules"

    <Fact>
    Public Sub ReadGivesTheDefaultWithoutFileSectionOrKey()
        ' With no settings file yet, the default comes back.
        Assert.Equal("dflt", INICode.ReadFromINIString("Sect", "Key", "dflt"))

        INICode.WriteToINIString("Sect", "Other", "1")
        Assert.Equal("dflt", INICode.ReadFromINIString("Sect", "Key", "dflt"))
        Assert.Equal("dflt", INICode.ReadFromINIString("NoSect", "Other", "dflt"))
        ' A missing key reads as 0 through ReadFromINIInt.
        Assert.Equal(0, INICode.ReadFromINIInt("Sect", "Key"))
    End Sub

    <Fact>
    Public Sub AnEmptyValueIsReadAsEmptyNotAsTheDefault()
        ' An empty value that is present is returned as empty, unlike a missing key.
        INICode.WriteToINIString("Sect", "Key", "")
        Assert.Equal("", INICode.ReadFromINIString("Sect", "Key", "dflt"))
    End Sub

    <Fact>
    Public Sub WritingAKeyAgainReplacesItsValueAndKeepsTheOtherSections()
        INICode.WriteToINIString("First", "Key", "1")
        INICode.WriteToINIString("Second", "Key", "2")
        INICode.WriteToINIString("First", "Key", "3")
        INICode.WriteToINIString("First", "More", "4")

        Assert.Equal("3", INICode.ReadFromINIString("First", "Key", ""))
        Assert.Equal("4", INICode.ReadFromINIString("First", "More", ""))
        Assert.Equal("2", INICode.ReadFromINIString("Second", "Key", ""))
        ' Writing a key again replaces its line, so the old value is not left in the file.
        Assert.DoesNotContain("Key=1", File.ReadAllLines(SettingsFile()))
    End Sub

    <Fact>
    Public Sub SectionsAndKeysMatchWithoutRegardToCase()
        ' The spaces around key and value are trimmed, and section and key names match regardless
        ' of case.
        File.WriteAllLines(SettingsFile(), {"[magxConfiguration]", " magxFilterPairv5 = 2 "})

        Assert.Equal(2, INICode.ReadFromINIInt("MAGXCONFIGURATION", "MagXFilterPairV5"))
    End Sub

#End Region

#Region "Recent files rules"

    <Fact>
    Public Sub AFileOpenedAgainMovesToTheTopWithoutBeingListedTwice()
        Dim cFileMenu As New CFileMenu

        ' Paths compare regardless of case. The later spelling takes the top place, leaving two
        ' entries and an empty File3.
        cFileMenu.AddFile("C:\A.SPEC")
        cFileMenu.AddFile("C:\B.SPEC")
        cFileMenu.AddFile("c:\a.spec")

        Assert.Equal("c:\a.spec", INICode.ReadFromINIString("RecentFiles", "File1", ""))
        Assert.Equal("C:\B.SPEC", INICode.ReadFromINIString("RecentFiles", "File2", ""))
        Assert.Equal("", INICode.ReadFromINIString("RecentFiles", "File3", ""))
    End Sub

    <Fact>
    Public Sub TheOldestFileDropsOffPastEight()
        Dim cFileMenu As New CFileMenu
        Dim nFile As Integer

        ' Nine files are added and the list keeps eight: F9 is at File1 and F2 at File8. F1 has
        ' dropped off, so File9 is empty.
        For nFile = 1 To 9
            cFileMenu.AddFile("C:\F" & nFile & ".SPEC")
        Next

        Assert.Equal("C:\F9.SPEC", INICode.ReadFromINIString("RecentFiles", "File1", ""))
        Assert.Equal("C:\F2.SPEC", INICode.ReadFromINIString("RecentFiles", "File8", ""))
        Assert.Equal("", INICode.ReadFromINIString("RecentFiles", "File9", ""))
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeOpenedIsDroppedAndTheListIsReadBack()
        Dim cFileMenu As New CFileMenu
        Dim cFileMenuNext As New CFileMenu

        cFileMenu.AddFile("C:\A.SPEC")
        cFileMenu.AddFile("C:\B.SPEC")
        cFileMenu.AddFile("C:\C.SPEC")
        ' After B is removed, C and A close up. A second instance reads that list and puts D on
        ' top.
        cFileMenu.DelFile("C:\B.SPEC")

        ' the next run reads the list and adds to it
        cFileMenuNext.GetFilesFromINI()
        cFileMenuNext.AddFile("C:\D.SPEC")

        Assert.Equal("C:\D.SPEC", INICode.ReadFromINIString("RecentFiles", "File1", ""))
        Assert.Equal("C:\C.SPEC", INICode.ReadFromINIString("RecentFiles", "File2", ""))
        Assert.Equal("C:\A.SPEC", INICode.ReadFromINIString("RecentFiles", "File3", ""))
        Assert.Equal("", INICode.ReadFromINIString("RecentFiles", "File4", ""))
    End Sub

#End Region

#Region "Project file rules"

    <Fact>
    Public Sub ARecordWithAnUnknownKeyIsSkipped()
        Dim szFile As String = mszFolder & "Unknown.SPEC"
        ' The record with an unknown key and extra fields is skipped, and the record after it is
        ' still read, giving 250.
        Dim nFile As Integer = FreeFile()

        FileOpen(nFile, szFile, OpenMode.Output)
        WriteLine(nFile, "reqFromANewerVersion", 1, 2, "three")
        WriteLine(nFile, "reqSpecCongVal", "250")
        FileClose(nFile)
        ProjectOpen(szFile)

        Assert.Equal(250.0!, Requirements.ReqsGetSpecCongVal())
    End Sub

    <Fact>
    Public Sub ACameraNoLongerInTheCameraListIsNotUsedAfterOpening()
        Dim szFile As String = mszFolder & "Camera.SPEC"

        ' The flags are set before ProjectWrite, so the file records camera data as in use. After
        ' opening, both flags must be off because that camera cannot be found.
        Requirements.ReqsSetCD_HasSpecificCameraData(True)
        Requirements.ReqsSetCD_ActivateCameraDataOptions(True)
        ProjectWrite(szFile)
        ProjectOpen(szFile)

        Assert.False(Requirements.ReqsGetCD_UseCameraData())
        Assert.False(Requirements.ReqsGetCD_ActivateCameraDataOptions())
    End Sub

#End Region

#Region "Customisation"

    <Fact>
    Public Sub WithoutCustomisationDataNothingIsChangedOrHidden()
        ' There is no Customisation section in the file. The company name equals the default, part
        ' numbers pass through unchanged, the Mivanex family is allowed and parts are not hidden.
        Customisation.CustomisationDataRead()
        Customisation.CustomisationPartNosRead()

        Assert.False(Customisation.IsCustomised())
        Assert.Equal(Customisation.CompanyName(), Customisation.CustCompanyName())
        Assert.Equal("1234-567-000-00", Customisation.CustomPartNos_UIOnly("1234-567-000-00"))
        Assert.True(Customisation.CustCanUseLensFamily(CyneTiaLensType.enLT_Mivanex))
        Assert.True(Customisation.CustCanShowPartsWithNoEquivPartNos("1234-567-000-00"))
    End Sub

    <Fact>
    Public Sub CustomisationDataInTheSettingsFileIsUsed()
        ' The family list leaves out MagX but keeps Mivanex. HideUnmatchedParts -1 is VB True, so
        ' 9999-999-000-00, which has no PartNo entry, is hidden. PartNo1 maps a code to its
        ' displayed number, and AboutTel is shown with a "Tel: " prefix and CRLF.
        INICode.WriteToINIString("Customisation", "CompanyName", "Example Optics")
        INICode.WriteToINIString("Customisation", "AboutTel", "+00 0000")
        INICode.WriteToINIString("Customisation", "LensFamilies", "0,1,2,3,5")
        INICode.WriteToINIString("Customisation", "HideUnmatchedParts", "-1")
        INICode.WriteToINIString("CustomisationPartNos", "PartNo1", "1234-567-000-00,EX-100")
        Customisation.CustomisationDataRead()
        Customisation.CustomisationPartNosRead()

        Assert.True(Customisation.IsCustomised())
        Assert.Equal("Example Optics", Customisation.CustCompanyName())
        Assert.Equal("Tel: +00 0000" & vbCrLf, Customisation.CustAbout(Customisation.CustomData.CD_AboutTel))
        Assert.Equal("EX-100", Customisation.CustomPartNos_UIOnly("1234-567-000-00"))
        Assert.Equal("9999-999-000-00", Customisation.CustomPartNos_UIOnly("9999-999-000-00"))
        Assert.False(Customisation.CustCanUseLensFamily(CyneTiaLensType.enLT_MagX))
        Assert.True(Customisation.CustCanUseLensFamily(CyneTiaLensType.enLT_Mivanex))
        Assert.True(Customisation.CustCanShowPartsWithNoEquivPartNos("1234-567-000-00"))
        Assert.False(Customisation.CustCanShowPartsWithNoEquivPartNos("9999-999-000-00"))
    End Sub

#End Region

End Class
