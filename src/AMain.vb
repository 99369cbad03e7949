''' <summary>
''' Start-up: what the old Sub Main did before the main form showed, now run from frmMain_Load.
''' </summary>
Module AMain

    ''' <summary>
    ''' Set once the main form has finished loading; forms opened later may then be refreshed from
    ''' the main form's changes.
    ''' </summary>
    Public gbFrmAllLoaded As Boolean = False

    ''' <summary>
    ''' Debug-only screens and columns show when a debugger is attached.
    ''' </summary>
    Public Function IsInDebugMode() As Boolean
        Return Debugger.IsAttached
    End Function

    ''' <summary>
    ''' Sets up the tables and reads the data files, each before the first reader of its data:
    ''' sensor formats and preset lists before the default requirements; lenses before the parts
    ''' lists and prices (prices.txt stores lens prices with the lenses); cameras before the main
    ''' form fills its camera combo; the mag.x and Mivanex part descriptions, drawing sizes, camera
    ''' adapter lists (read by the search's adapter test), a new Mivanex configuration and then its
    ''' coaxial light options, and the standard lens search settings, before the first search. Then a
    ''' project file (*.SPEC) named on the command line is opened and its name returned in
    ''' szFilePath for the caption; szFilePath is "" when none is named.
    ''' </summary>
    Public Sub Old_Main(ByRef szFilePath As String)
        Dim aszArgs(My.Application.CommandLineArgs.Count - 1) As String

        Requirements.SetupImgFormats()
        ValteLixConsts.SetupCofCPresetValues()
        ValteLixConsts.SetupDoFFn()
        ValteLixConsts.SetupMagScaleValues()
        Requirements.ReqsDefault()

        Lenses.LensDataRead()
        PartsList.PartsListDataRead()
        PartsList.PartsListDataReadMivanex()
        CameraData.CameraDataRead()
        RelCost.CostDataRead()
        RelCost.CostDataReadSYSALIOCam_MV54()
        RelCostMivanex.CostDataReadMivanex()

        SystemMagXConfiguration.MagX_PartDescDictionarySetup()
        SystemMagXConfiguration.MagX_SetupDrgDims()
        SystemMagXConfiguration.Gr5CATypesAllPartCodeSetDefNew()
        SystemMivanexConfiguration.Mivanex_PartDescDictionarySetup()
        SystemMivanexConfiguration.ConfigMakeNew()
        SystemMivanexConfigIllum532.InitMivanexLightOptionsCoax532()
        SystemStandardSetup.SLS_SearchParamsInit()

        My.Application.CommandLineArgs.CopyTo(aszArgs, 0)
        szFilePath = ProjectFileOpen(aszArgs)
    End Sub

    ''' <summary>
    ''' Opens the first command-line argument that names an existing file as a project file and
    ''' returns its file name (the title); returns "" when no argument names a file.
    ''' </summary>
    Friend Function ProjectFileOpen(ByVal aszArgs() As String) As String
        Dim szArg As String
        Dim szTitle As String
        Dim nFile As Short

        For Each szArg In aszArgs
            If System.IO.File.Exists(szArg) Then
                szTitle = System.IO.Path.GetFileName(szArg)
                nFile = FreeFile()
                FileOpen(nFile, szArg, OpenMode.Input)
                FileReadData(nFile, szTitle)
                FileClose(nFile)
                Return szTitle
            End If
        Next
        Return ""
    End Function

End Module
