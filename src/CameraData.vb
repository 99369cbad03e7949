''' <summary>
''' Loads camera records from the Camera*.csv files in a configurable folder into a module-level
''' collection, then serves them to a grid, a combo box, datasheet viewers and lookup functions.
''' CameraDataRead must run first. It fills the collection, the per-adaptor counts, and the
''' single-maker and datasheet flags that the display and lookup routines read later. The folder
''' comes from CameraFilePathCSVs, which caches a value from the registry settings or falls back to
''' the application folder. CameraFilePathCSVsSetAsDefault copies the CSVs and the camera_datasheets
''' subfolder to a new folder, backing up what is already there, before it switches and saves the
''' path. Cameras are addressed throughout by their 1-based position in load order.
''' </summary>
Module CameraData

    ' PURPOSE: Stores data about cameras used in the Camera-Lens graphic
    Public Const CAMERA_DATA_MANUAL As Integer = 0

    ''' <summary>
    ''' Holds every accepted Camera, 1-based in load order and keyed by CameraKey. Collection keys
    ''' compare without regard to case, so keys that differ only in case count as duplicates.
    ''' </summary>
    Dim mColCameras As Collection = New Collection
    ''' <summary>
    ''' Set once CameraDataRead has scanned the folder, even when no file matched the pattern.
    ''' </summary>
    Dim mbDataCheckedFor As Boolean = False
    ''' <summary>
    ''' True while every camera added so far shares the maker in mszMakerOne; once cleared it stays
    ''' False for the rest of the load.
    ''' </summary>
    Dim mbSingleMaker As Boolean = False
    ''' <summary>
    ''' Trimmed, upper-cased maker of the first camera added, compared against each later camera.
    ''' </summary>
    Dim mszMakerOne As String = ""
    ''' <summary>
    ''' Becomes True if any accepted camera reports a datasheet; records rejected as duplicates
    ''' never affect it.
    ''' </summary>
    Dim mbHasDataSheets As Boolean = False

    ''' <summary>
    ''' Bare folder name used to build backup names such as Bkup1camera_datasheets, while
    ''' DIR_DATASHEETS_FOLDER is the same name with a trailing backslash for appending file names.
    ''' </summary>
    Private Const DIR_DATASHEET_NAME As String = "camera_datasheets"

    Private Const CAMERA_FILE As String = "Camera.csv"
    ''' <summary>
    ''' Matches Camera.csv and any Camera&lt;suffix&gt;.csv. Backups made by CopyCameraFileCSVs
    ''' start with Bkup_, so they never match and are not read back as camera data.
    ''' </summary>
    Private Const CAMERA_FILE_WILDCARD As String = "Camera*.csv"
    Private Const DIR_DATASHEETS_FOLDER As String = "camera_datasheets\"

    ''' <summary>
    ''' Section and key, under the application title, where the chosen CSV folder is written by
    ''' SaveSetting and read back by GetSetting.
    ''' </summary>
    Private Const REG_SECT_CAMERA As String = "Camera"
    Private Const REG_KEY_CAMERA_PATH As String = "Data Path"

    ''' <summary>
    ''' Cache of the CSV folder; while it is blank, CameraFilePathCSVs resolves it from the settings
    ''' or the default.
    ''' </summary>
    Dim mszCameraFilesPath As String = ""

    ''' <summary>
    ''' Number of records read for each CameraAdaptor value, indexed 0 to 9; an adaptor value
    ''' outside that range raises an exception during the read.
    ''' </summary>
    Dim mnCamerasForCA(9) As Integer

    ''' <summary>
    ''' Maps combo rows to camera numbers: each value is a 1-based camera index, keyed by the combo
    ''' item count just after that camera's item was added.
    ''' </summary>
    Dim mcolCamInCombo As Collection = New Collection


    '---------------------------------------------------------------------------------------
    ' Procedure : CameraDataRead
    '---------------------------------------------------------------------------------------
    Public Sub CameraDataRead()
        ' One file number is shared by every CSV, which works because each file is closed before
        ' the next one is opened.
        Dim nFreeFile As Short = FreeFile()
        Dim szApplnCamera As String
        Dim szFolder As String

        szFolder = CameraFilePathCSVs()
        If Right(szFolder, 1) <> "\" Then
            szFolder &= "\"
        End If
        ' Only the top level of the folder is searched, and the order GetFiles returns fixes the
        ' 1-based camera numbers. The collection is not cleared first, so on a repeat call every
        ' record matches an existing key and is reported as a duplicate.
        For Each szApplnCamera In My.Computer.FileSystem.GetFiles(szFolder, FileIO.SearchOption.SearchTopLevelOnly, CAMERA_FILE_WILDCARD)
            CameraDataReadFileOne(szApplnCamera, nFreeFile, mbHasDataSheets)
        Next
        mbDataCheckedFor = True
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : CameraDataReadFileOne
    '---------------------------------------------------------------------------------------
    Private Sub CameraDataReadFileOne(ByVal szAppPath As String, ByVal nFreeFile As Short, ByRef bDataSheets As Boolean)
        Dim dChecksum As Date
        Dim szData As String = ""
        Dim sCamera As Camera
        Dim nItem As Integer
        Dim szRecnType As String = ""
        ' Dir returns an empty string for a missing file, so a file that vanished after the
        ' listing is skipped without raising.
        If Dir(szAppPath) <> "" Then
            FileOpen(nFreeFile, szAppPath, OpenMode.Input)
            ' The first two lines are discarded as header rows; records start on the third line.
            szRecnType = LineInput(nFreeFile)
            szRecnType = LineInput(nFreeFile)
            Do Until EOF(nFreeFile)
                sCamera = New Camera
                ' ReadData reads from the already open file number; when it returns False the
                ' camera is dropped and none of the counts or flags below change.
                If sCamera.ReadData(dChecksum, nFreeFile) Then
                    nItem = sCamera.CameraAdaptor
                    ' The adaptor count rises for every record ReadData accepts, before the
                    ' duplicate check, so duplicate records are counted too.
                    mnCamerasForCA(nItem) += 1
                    If Not mColCameras.Contains(sCamera.CameraKey) Then
                        bDataSheets = bDataSheets Or sCamera.HasDataSheet
                        mColCameras.Add(sCamera, sCamera.CameraKey)
                        ' The first camera sets the maker and the flag, and each later camera
                        ' clears the flag on a mismatch after trimming and upper-casing. Example:
                        ' makers " abc", "ABC", "xyz" leave the flag True, True, then False for
                        ' good.
                        If TotalCameras() = 1 Then
                            mszMakerOne = Trim(UCase(sCamera.Maker))
                            mbSingleMaker = True
                        ElseIf mbSingleMaker Then
                            If Trim(UCase(sCamera.Maker)) <> mszMakerOne Then
                                mbSingleMaker = False
                            End If
                        End If
                    Else
                        ' A duplicate key is reported and the new record is discarded, so the
                        ' first one read is kept.
                        MsgBox("duplicate camera" & sCamera.CameraName & vbTab & sCamera.CameraKey, , "CameraData::CameraDataReadfileOne")
                    End If
                End If
            Loop
            FileClose(nFreeFile)
        End If
    End Sub


    ''' <summary>
    ''' Creates the new folder if needed, copies the Camera*.csv files, moves any camera_datasheets
    ''' subfolder already in the target aside and copies the current one in, then stores the new
    ''' path in memory and in the settings. An exception stops the sequence and shows szError plus
    ''' the exception text under the current szMsg title; if it comes before CameraFilePathCSVsSet,
    ''' the path stays unchanged.
    ''' </summary>
    Public Sub CameraFilePathCSVsSetAsDefault(ByVal szCSVPathNew As String)
        Dim szCSVPathOld As String = CameraFilePathCSVs()
        Dim szError As String
        Dim szMsg As String = "Unable to change Camera CSV's path"
        szError = ""

        ' This first error text names the two CSV folders; it is replaced by the datasheet folders
        ' once the CSV copy has finished.
        szError = szMsg & ": " & vbCrLf
        szError &= "Current path: " & szCSVPathOld & vbCrLf
        szError &= "Desired path: " & szCSVPathNew & vbCrLf & vbCrLf

        ' The new path passes through the same FolderCorrectEnd call as the stored one, so the
        ' equality test and the concatenations below work on matching forms.
        szCSVPathNew = Models3DMultiple.FolderCorrectEnd(szCSVPathNew)

        ' String.Equals is case-sensitive, so a path that differs only in letter case is treated
        ' as a new folder.
        If szCSVPathOld.Equals(szCSVPathNew) Then
            '   should never happen
            Exit Sub
        End If
        Try
            With My.Computer.FileSystem
                If Not .DirectoryExists(szCSVPathNew) Then
                    '   need to create the folder first
                    .CreateDirectory(szCSVPathNew)
                End If
                ' If the folder is still absent after the create step, nothing below runs and the
                ' stored path stays as it was.
                If .DirectoryExists(szCSVPathNew) Then
                    '   can now copy camera CSV files (and camera datasheets)
                    Dim szPathDatasheetsOld As String = szCSVPathOld & DIR_DATASHEETS_FOLDER
                    Dim szPathDatasheetsNew As String = szCSVPathNew & DIR_DATASHEETS_FOLDER
                    ' szMsg becomes the message box title if a CSV copy throws.
                    szMsg = "Unable to copy camera CSV file[s] to selected folder"

                    '   copy camera CSV files
                    CopyCameraFileCSVs(szCSVPathOld, szCSVPathNew)

                    ' From here a failure is reported against the datasheet folders rather than
                    ' the CSV folders.
                    szMsg = "Unable to copy camera datasheet file[s] to selected sub folder"
                    szError = szMsg & ": " & vbCrLf
                    szError &= "Current path: " & szPathDatasheetsOld & vbCrLf
                    szError &= "Desired path: " & szPathDatasheetsNew & vbCrLf & vbCrLf
                    '   an existing camera_datasheets folder moves to a backup folder, as an existing
                    '   CSV file is renamed, so the datasheets copied follow the CSV files copied
                    If .DirectoryExists(szPathDatasheetsNew) Then .MoveDirectory(szPathDatasheetsNew, BkupFolderName(szCSVPathNew))
                    ' A camera folder without datasheets has none to copy.
                    If .DirectoryExists(szPathDatasheetsOld) Then .CopyDirectory(szPathDatasheetsOld, szPathDatasheetsNew)

                    '   Set 'global' variable we're using
                    CameraFilePathCSVsSet(szCSVPathNew)
                    ' The setting is written only after both copies have completed, under the same
                    ' section and key that CameraFilePathCSVs reads.
                    Dim szSectn As String = My.Application.Info.Title
                    SaveSetting(szSectn, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, CameraFilePathCSVs)
                End If
            End With
        Catch ex As Exception
            MsgBox(szError & "Error details: " & ex.Message, MsgBoxStyle.Exclamation, szMsg)
        End Try
    End Sub

    '-------------------------------------------------------------------------
    Private Function BkupFolderName(ByVal szCSVPathNew As String) As String
        Dim nBkupNumb As Integer
        ' Starts from the live camera_datasheets path and, while that name exists, tries
        ' Bkup1camera_datasheets, Bkup2camera_datasheets and so on; the first free name is created
        ' and returned. Example: with camera_datasheets and Bkup1camera_datasheets present, the
        ' loop tries 1, then 2, creates Bkup2camera_datasheets and returns that path.
        Dim szCamDSBkup As String = szCSVPathNew & DIR_DATASHEETS_FOLDER
        Dim bUnique As Boolean = False          ' assume failure
        Dim szCamDSNew As String

        With My.Computer.FileSystem
            Do While .DirectoryExists(szCamDSBkup)
                nBkupNumb += 1
                ' Unlike the starting path, the backup name carries no trailing backslash.
                szCamDSNew = "Bkup" & Format(nBkupNumb, "0") & DIR_DATASHEET_NAME
                '   try again
                szCamDSBkup = szCSVPathNew & szCamDSNew
                bUnique = True
            Loop
            ' If the starting folder does not exist, the loop never runs and the plain
            ' camera_datasheets path comes back uncreated. CameraFilePathCSVsSetAsDefault calls
            ' this only after confirming that folder exists, so there the loop runs at least once.
            If bUnique Then
                .CreateDirectory(szCamDSBkup)
            End If
        End With

        BkupFolderName = szCamDSBkup
    End Function

    '-------------------------------------------------------------------------
    Private Sub CopyCameraFileCSVs(ByVal szCSVPathOld As String, ByVal szCSVPathNew As String)
        Dim szCSVFile As String = ""
        Dim szFileFromName As String
        Dim szFileToName As String
        With My.Computer.FileSystem
            ' Both folder arguments must end with a separator, because the file name is appended
            ' directly to each.
            For Each szFoundFile As String In .GetFiles(szCSVPathOld, FileIO.SearchOption.SearchTopLevelOnly, CAMERA_FILE_WILDCARD)
                szCSVFile = .GetName(szFoundFile)
                szFileFromName = szCSVPathOld & szCSVFile
                szFileToName = szCSVPathNew & szCSVFile

                ' An existing target is kept as Bkup_<name>, replacing any older backup of that
                ' name, so one previous copy survives per file. Example: an existing Camera.csv
                ' becomes Bkup_Camera.csv before the new Camera.csv is copied in.
                If .FileExists(szFileToName) Then
                    Dim szBkupFile As String = "Bkup" & "_" & szCSVFile
                    Dim szBkupFilePath As String = szCSVPathNew & szBkupFile
                    If .FileExists(szBkupFilePath) Then
                        .DeleteFile(szBkupFilePath)
                    End If
                    .RenameFile(szFileToName, szBkupFile)
                End If
                .CopyFile(szFileFromName, szFileToName, True)
            Next
        End With
    End Sub

    '-------------------------------------------------------------------------
    Public Sub CameraFilePathCSVsSet(ByVal szPath As String)
        ' Changes only the in-memory path; CameraFilePathCSVsSetAsDefault is what also saves it to
        ' the settings.
        mszCameraFilesPath = Models3DMultiple.FolderCorrectEnd(szPath)

    End Sub

    '-------------------------------------------------------------------------
    Public Function CameraFilePathCSVs() As String
        ' The settings are read only while the cache is blank or whitespace, and the application
        ' folder is the default when nothing has been saved.
        If mszCameraFilesPath.Trim = "" Then
            Dim szSectn As String = My.Application.Info.Title
            Dim szDefault As String = CameraFilePathCSVsDefault()
            mszCameraFilesPath = GetSetting(szSectn, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, szDefault)
        End If
        ' Callers append file names and DIR_DATASHEETS_FOLDER directly onto this result.
        Return Models3DMultiple.FolderCorrectEnd(mszCameraFilesPath)
    End Function

    '-------------------------------------------------------------------------
    Public Function CameraFilePathCSVsDefault() As String
        Dim szPath As String = Models3DMultiple.FolderCorrectEnd(Models3DMultiple.MyAppPath())
        Return szPath
    End Function

    '-------------------------------------------------------------------------
    Public Function CameraFilesPathDataSheets() As String
        ' This always points at camera_datasheets under the current CSV path, never at a BkupN
        ' backup folder.
        CameraFilesPathDataSheets = CameraFilePathCSVs() & DIR_DATASHEETS_FOLDER
    End Function

    '' purpose:  load the specified .pdf data sheet from the ..camera_datasheets folder
    Public Function CameraPDFPreview(ByVal nPart As Integer, ByVal browserToUse As System.Windows.Forms.WebBrowser) As String
        Dim szDataSheetFolder As String
        Dim sCameraApp As CSApplication = New CSApplication
        Dim szDataSheet As String
        Dim szDatasheetPath As String
        ' Returns the full path when the PDF is shown in the browser, "missed - no pdf" when a
        ' datasheet is named but its file is absent, and an empty string for an out-of-range
        ' camera number or a blank datasheet name.
        CameraPDFPreview = ""
        If nPart <= TotalCameras() And nPart >= 1 Then
            With GetCamera(nPart)
                szDataSheetFolder = CameraFilesPathDataSheets()
                szDataSheet = .DataSheet
                szDatasheetPath = szDataSheetFolder & szDataSheet
            End With
            If Trim(szDataSheet) <> "" Then
                If Dir(szDatasheetPath) <> "" Then
                    ' The browser is made visible only on this path; the other outcomes leave it
                    ' as it was.
                    browserToUse.Navigate(szDatasheetPath)
                    browserToUse.Visible = True
                    CameraPDFPreview = szDatasheetPath
                Else
                    CameraPDFPreview = "missed - no pdf"
                End If
            End If
        End If

    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Sub CameraPDFLoad(ByVal nPart As Integer)
        Dim nRetcode As Integer
        Dim sCameraApp As CSApplication = New CSApplication
        Dim szDataSheetFolder As String
        If nPart <= TotalCameras() And nPart >= 1 Then
            With GetCamera(nPart)
                szDataSheetFolder = CameraFilesPathDataSheets()
                Dim szFile As String = szDataSheetFolder & Trim(.DataSheet)
                If Dir(szFile) <> "" Then
                    ' Hands the file to the shell's "open" verb so the program registered for that
                    ' file type shows it; the final 1 asks for a normal window.
                    nRetcode = ShellExecute(0, "open", szFile, "", "", 1)
                    ' ShellExecute returns values of 32 or less as error codes.
                    If nRetcode <= 32 Then
                        MsgBox("unable to load " & .DataSheet & " from " & szDataSheetFolder, MsgBoxStyle.Information)
                    End If
                Else
                    ' A missing file is reported with the camera name and folder, while an
                    ' out-of-range camera number shows nothing at all.
                    Dim szResponse As String = "PDF for Camera " & .CameraName & " is not in folder " & szDataSheetFolder & vbCrLf & vbCrLf & "Unable to display."
                    Dim szTitle As String = "Datasheet " & .DataSheet
                    MsgBox(szResponse, MsgBoxStyle.Information, szTitle)
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Each value is both a grid column index and an index into the row value array, so the order
    ''' must agree with CamerasDisplay, CameraGridHeader and CameraGridColWidth. enCDC_DataSheets
    ''' must stay last, because the loops run up to it.
    ''' </summary>
    Public Enum CameraDataCols As Integer
        enCDC_SysNos = 0
        enCDC_Maker = 1
        enCDC_CameraName = 2
        enCDC_Select = 3
        enCDC_PartCode = 4
        enCDC_CameraAdaptor = 5
        enCDC_LineScan = 6
        enCDC_CBD = 7
        enCDC_SensorHeight = 8
        enCDC_SensorWidth = 9
        enCDC_SensorDiag = 10
        enCDC_PixelWidth = 11
        enCDC_Price = 12
        enCDC_3DStep = 13
        enCDC_DataSheets = 14
    End Enum

    '-----------------------------------------------------------------------------------------------------
    Public Sub CamerasDisplay(ByVal grdCameraType As DataGridView)
        Dim szNumDecPl As String = ""
        Dim szColTitle As String = ""
        ' Sized 0 to 14, one slot per CameraDataCols value.
        Dim arValues(14) As Object
        Dim nThisCol As Short
        Dim nThisCamera As Short
        Dim szFontName As String = ""
        Dim nFontSize As Integer = 8
        Dim nFontStyle As FontStyle = FontStyle.Regular
        Dim nWidth As Short = 14
        Dim nMaxCameras As Short = TotalCameras()
        Dim nColWidth As Integer
        Dim nAlignment As Integer
        Dim bFloatPoint, bVisible As Boolean
        With grdCameraType
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            With .Columns
                .Clear()
                For nThisCol = 0 To CameraDataCols.enCDC_DataSheets
                    ' Defaults are reset for every column, so each Case below only overrides what
                    ' differs from visible, right-aligned, Arial 8 regular text with no format.
                    CamerasDisplayColDefaults(nThisCol, szNumDecPl, nColWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontSize, nFontStyle)
                    Select Case nThisCol
                        Case CameraDataCols.enCDC_SysNos 'Camera system index numbers should not be visible
                            bVisible = False
                        Case CameraDataCols.enCDC_CameraName
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                            nFontStyle = FontStyle.Bold
                        Case CameraDataCols.enCDC_Maker
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                            ' The maker column is hidden when all loaded cameras share one maker.
                            bVisible = Not CameraMakerIsUnique()
                        Case CameraDataCols.enCDC_PartCode
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                        Case CameraDataCols.enCDC_CBD, CameraDataCols.enCDC_SensorHeight, CameraDataCols.enCDC_SensorWidth, CameraDataCols.enCDC_SensorDiag
                            ' These columns are floating point with two decimals and an mm suffix;
                            ' their numbers come from CameraGridContentNum.
                            szNumDecPl = "0.00mm"
                            bFloatPoint = True
                        Case CameraDataCols.enCDC_PixelWidth
                            szNumDecPl = "0.00um"
                            bFloatPoint = True
                        Case CameraDataCols.enCDC_Price
                            bVisible = True
                        Case CameraDataCols.enCDC_3DStep
                            bVisible = True
                            nAlignment = DataGridViewContentAlignment.MiddleCenter
                        Case CameraDataCols.enCDC_DataSheets
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                            bVisible = True
                    End Select
                    ' Select gets a button column and 3DStep a link column; every other column is
                    ' a text column built with the format and flags chosen above.
                    Select Case nThisCol
                        Case CameraDataCols.enCDC_Select
                            .Add(DGV_CreateColButton(CameraGridHeader(nThisCol), nColWidth, bVisible))
                        Case CameraDataCols.enCDC_3DStep
                            .Add(DGV_CreateColLink(CameraGridHeader(nThisCol), nColWidth, nAlignment, bVisible, szFontName, nFontSize, nFontStyle))
                        Case Else
                            .Add(DGV_CreateCol(CameraGridHeader(nThisCol), szNumDecPl, nColWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontSize, nFontStyle))
                    End Select
                Next
            End With
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

            .RowHeadersWidth = 50
            With .Rows
                Dim nRowNo As Short
                ' One read-only row per camera: the row header shows the 1-based camera number,
                ' while row indexes are 0-based.
                For nThisCamera = 1 To nMaxCameras
                    .Add()
                    nRowNo = nThisCamera - 1
                    .Item(nRowNo).HeaderCell.Value = CStr(nThisCamera)
                    For nThisCol = 0 To CameraDataCols.enCDC_DataSheets
                        Select Case nThisCol
                            ' Columns 7 to 11 (body depth, sensor height, width and diagonal,
                            ' pixel width) receive numbers so the column formats apply; the rest
                            ' receive strings.
                            Case CameraDataCols.enCDC_CBD To CameraDataCols.enCDC_PixelWidth
                                arValues(nThisCol) = CameraGridContentNum(nThisCamera, nThisCol)
                            Case CameraDataCols.enCDC_3DStep
                                arValues(nThisCol) = CameraGridContent(nRowNo, nThisCamera, nThisCol)
                            Case Else
                                arValues(nThisCol) = CameraGridContent(nRowNo, nThisCamera, nThisCol)
                        End Select
                    Next
                    With .Item(nRowNo)
                        .SetValues(arValues)
                        .ReadOnly = True
                    End With
                Next
            End With
        End With
    End Sub

    ''' <summary>
    ''' Writes the baseline style into every ByRef argument; only the width depends on the column
    ''' number.
    ''' </summary>
    Private Sub CamerasDisplayColDefaults(ByVal nCol As Integer, _
                                          ByRef szFormat As String, ByRef nWidth As Integer, ByRef nAlignment As Integer, ByRef bFloatPoint As Boolean, ByRef bVisible As Boolean, _
                                          ByRef szFontName As String, ByRef nFontsize As Integer, ByRef nFontStyle As FontStyle)
        bVisible = True
        nAlignment = DataGridViewContentAlignment.MiddleRight
        bFloatPoint = False
        szFormat = ""
        nWidth = CameraGridColWidth(nCol)
        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = FontStyle.Regular

    End Sub

    '-------------------------------------------------------------------------
    Public Function CameraGridHeader(ByRef nItem As Short, ByVal szPostFix As String) As String
        ' Public overload that appends szPostFix to the header from the private version; for
        ' example, column 12 with " (x)" gives "Price (x)".
        Return CameraGridHeader(nItem) & szPostFix
    End Function

    '-------------------------------------------------------------------------
    Private Function CameraGridHeader(ByRef nItem As Short) As String
        ' Column numbers outside the enum get an empty header.
        Select Case nItem
            Case CameraDataCols.enCDC_SysNos : Return " # " ' camera system numbers
            Case CameraDataCols.enCDC_Maker : Return "Maker"
            Case CameraDataCols.enCDC_CameraName : Return "Camera Name" ' cameras' names
            Case CameraDataCols.enCDC_Select : Return "Select"
            Case CameraDataCols.enCDC_PartCode ' values reflect actual part codes
                Return "Part Number"
            Case CameraDataCols.enCDC_SensorHeight : Return "Sensor Height"
            Case CameraDataCols.enCDC_SensorWidth : Return "Sensor Width"
            Case CameraDataCols.enCDC_SensorDiag : Return "Sensor Diagonal"
            Case CameraDataCols.enCDC_PixelWidth : Return "Pixel Width"

            Case CameraDataCols.enCDC_LineScan : Return "Detector Type"
            Case CameraDataCols.enCDC_CameraAdaptor : Return "Camera Adapter"
            Case CameraDataCols.enCDC_CBD : Return "Camera Body Depth"
            Case CameraDataCols.enCDC_Price : Return "Price"
            Case CameraDataCols.enCDC_3DStep : Return "3D models"
            Case CameraDataCols.enCDC_DataSheets : Return "Datasheets"
            Case Else : Return ""
        End Select
    End Function

    '-------------------------------------------------------------------------
    Private Function CameraGridColWidth(ByRef nItem As Short) As Short
        ' Any column number not listed here gets a width of 50.
        Select Case nItem
            Case CameraDataCols.enCDC_SysNos : Return 20 ' camera system numbers
            Case CameraDataCols.enCDC_Maker : Return 90 ' camera maker companies
            Case CameraDataCols.enCDC_CameraName : Return 170 ' cameras' names
            Case CameraDataCols.enCDC_Select : Return 50
            Case CameraDataCols.enCDC_PartCode : Return 140 ' values reflect actual part codes
            Case CameraDataCols.enCDC_SensorHeight : Return 60
            Case CameraDataCols.enCDC_SensorWidth : Return 60
            Case CameraDataCols.enCDC_SensorDiag : Return 60
            Case CameraDataCols.enCDC_PixelWidth : Return 60 ' cameras' sensor dimensions
            Case CameraDataCols.enCDC_LineScan : Return 85 ' camera is either an area scan or line scan type
            Case CameraDataCols.enCDC_CBD : Return 60 ' cameras' body depth
            Case CameraDataCols.enCDC_CameraAdaptor : Return 90
            Case CameraDataCols.enCDC_Price : Return 50
            Case CameraDataCols.enCDC_3DStep : Return 70 ' link to 3D model download from website
            Case CameraDataCols.enCDC_DataSheets : Return 150
            Case Else : Return 50
        End Select
    End Function

    '-------------------------------------------------------------------------
    Public Function CameraGridContent(ByRef nRow As Short, ByRef nCamera As Short, ByRef nItem As Short) As String
        ' Gives the text for one cell of camera nCamera (1-based). An out-of-range number, or a
        ' column handled by CameraGridContentNum, yields an empty string; the Object type resolves
        ' the Camera members at run time.
        Dim sCamera As Object   'Camera
        If nCamera < 1 Or nCamera > TotalCameras() Then
            Return ""
        Else
            sCamera = mColCameras.Item(nCamera)
            Select Case nItem
                Case CameraDataCols.enCDC_SysNos
                    Return Format(nCamera, "0")
                Case CameraDataCols.enCDC_Maker : Return sCamera.Maker
                Case CameraDataCols.enCDC_CameraName : Return sCamera.CameraName
                Case CameraDataCols.enCDC_Select
                    ' "Now" is the caption shown on the Select button.
                    Return "Now"
                Case CameraDataCols.enCDC_PartCode
                    Return sCamera.PartNos
                Case CameraDataCols.enCDC_LineScan
                    If sCamera.IsLineScan = True Then
                        Return "Line Scan"
                    Else
                        Return "Area Detector"
                    End If

                Case CameraDataCols.enCDC_CameraAdaptor
                    With sCamera
                        Return GetCameraAdapterName(.CameraAdaptor)
                    End With
                Case CameraDataCols.enCDC_Price
                    ' The Price cell shows only the currency symbol from RelCost, not an amount.
                    Return RelCost.GetCurrSymb()
                Case CameraDataCols.enCDC_3DStep
                    ' "Download" appears only when a 3D model name is present, giving the link
                    ' column its text.
                    If Trim(sCamera.ThreeDModel) <> "" Then
                        Return "Download"
                    Else
                        Return ""
                    End If
                Case CameraDataCols.enCDC_DataSheets ' link to camera data sheet (individual .pdf - not included)
                    Return sCamera.DataSheet
            End Select
        End If
        Return ""
    End Function
    '-------------------------------------------------------------------------
    Public Function CameraGridContentNum(ByRef nCamera As Short, ByRef nItem As Short) As Single
        Dim X, nValue As Single
        ' There is no range check here, so nCamera must be 1 to TotalCameras or the collection
        ' lookup throws; columns not handled below return 0.
        Dim sCamera As Object = mColCameras(nCamera)
        Select Case nItem
            Case CameraDataCols.enCDC_CBD
                nValue = CSng(sCamera.CameraBodyDepth())
            Case CameraDataCols.enCDC_PixelWidth
                ' Scaled by 1000 to suit the um display format; for example, 0.0055 gives 5.5,
                ' shown as 5.50um.
                nValue = CSng(sCamera.PixelWidth * 1000.0)
            Case CameraDataCols.enCDC_SensorHeight
                nValue = CnvHalfHeightToDispSize(sCamera.SensorHalfHeight)
            Case CameraDataCols.enCDC_SensorWidth
                nValue = CnvHalfHeightToDispSize(sCamera.SensorHalfWidth)
            Case CameraDataCols.enCDC_SensorDiag
                ' Line-scan sensors use the half width as the half diagonal, while area sensors
                ' combine both halves by Pythagoras. For example, half width 3 and half height 4
                ' give 5, which is then converted like the other dimensions.
                If sCamera.IsLineScan = True Then
                    X = sCamera.SensorHalfWidth
                Else
                    X = Math.Sqrt((sCamera.SensorHalfWidth) ^ 2 + (sCamera.SensorHalfHeight) ^ 2) ' half diagonal
                End If
                nValue = CnvHalfHeightToDispSize(X)
            Case Else
                sCamera = Nothing
        End Select
        Return nValue

    End Function

#Region "camera combo"

    Public Sub FillComboCameras(ByVal cmbCameraType As ComboBox)
        ' The row map is rebuilt together with the item list so the two stay in step.
        mcolCamInCombo.Clear()
        Dim nCamera As Integer
        Dim nTotalCameras As Integer = TotalCameras()
        Dim szComboCameraItem As String
        Dim nRowCtr As Integer

        With cmbCameraType
            .Items.Clear()
            szComboCameraItem = "Manual Camera Data"
            ' Index 0 is always the manual-entry item, the same value as CAMERA_DATA_MANUAL, so
            ' camera items start at index 1.
            .Items.Add(szComboCameraItem)
            If nTotalCameras > 0 Then
                For nCamera = 1 To nTotalCameras
                    With mColCameras(nCamera)
                        ' The maker prefix is left out when every camera shares one maker.
                        If mbSingleMaker Then
                            szComboCameraItem = .CameraName & " " & " " & GetCameraAdapterName(.CameraAdaptor)
                        Else
                            szComboCameraItem = .Maker & ": " & .CameraName & " " & GetCameraAdapterName(.CameraAdaptor)
                        End If
                    End With
                    .Items.Add(szComboCameraItem)
                    ' store the original camera # in the combo box
                    nRowCtr = cmbCameraType.Items.Count
                    ' The key is the item count after the add, which is the new item's index plus
                    ' one. For example, the first camera sits at index 1 and is stored under key 2
                    ' with value 1.
                    mcolCamInCombo.Add(nCamera, nRowCtr)
                Next
            Else
                ' With no cameras the combo is hidden, holding only the manual item.
                .Visible = False
            End If

        End With
    End Sub

    Public Sub Camera3DModelFile(ByVal nPart As Short, ByRef szModel As String, ByRef szRemotePath As String)
        ' Both results come back through ByRef arguments; nPart must be a valid 1-based camera
        ' number, because GetCamera does no range check.
        szRemotePath = Models3DMultiple.Model3DFilePathRemoteCameraPCO()
        szModel = Models3DSingle.Model3DFileName(Trim(GetCamera(nPart).ThreeDModel))
    End Sub

    Public Function GetCamera(ByVal nCamera As Integer) As Camera
        ' Takes a 1-based index in load order; an index outside 1 to TotalCameras makes the
        ' Collection throw.
        Return mColCameras(nCamera)
    End Function

    ' Purpose:  provide sensor dimensions for features rectangle anchored at a vertice of the projected FOV rectangle
    Public Function GetSensorSizeCamera(ByVal lCamera As Long, ByVal bLineSensor As Boolean, ByVal nReqsGetSpecObjSizeDim As Short) As Single
        Dim sCamera As Camera = CType(mColCameras(lCamera), Camera)
        ' For line sensors the requested dimension is ignored and the half width is always
        ' returned.
        If Not bLineSensor Then
            Return sCamera.ImageDimHalf(nReqsGetSpecObjSizeDim)
        Else
            Return sCamera.ImageDimHalf(ValteLixConsts.SpecObjSizeDim.enSOS_width)
        End If
    End Function
    '
    Public Function CameraMakerIsUnique() As Boolean
        Return mbSingleMaker
    End Function

    Public Function CameraMakerUniqueName() As String
        ' Supply the single maker's name when only one camera maker is detected
        Return mszMakerOne
    End Function


    Public Function CameraForPartNos(ByVal szCD_PartNos As String, ByVal szCD_Adaptor As String) As Integer
        Dim colMatchingCameras As New Collection
        Dim nCameraCandidate As Integer
        Dim nThisLensIdx As Integer
        Dim nTotalCameras As Integer = TotalCameras()
        Dim nTotalLenses As Integer

        For nCameraCandidate = 1 To nTotalCameras
            ' A camera matches when its CameraKey equals the part number followed directly by the
            ' adaptor text; for example, "P100" and "2" look for "P1002". The result is the
            ' 1-based index of the match, or 0 when none matches.
            If mColCameras.Item(nCameraCandidate).CameraKey = szCD_PartNos & szCD_Adaptor Then
                colMatchingCameras.Add(nCameraCandidate)
            End If
        Next
        nTotalLenses = colMatchingCameras.Count
        With colMatchingCameras
            Select Case nTotalLenses
                Case 1
                    Return CInt(colMatchingCameras(1))
                Case 0
                    Return 0
                Case Is > 1
                    For nThisLensIdx = 1 To nTotalLenses
                        nCameraCandidate = CInt(colMatchingCameras(nThisLensIdx))
                        If mColCameras.Item(nCameraCandidate).CameraAdaptor = szCD_Adaptor Then
                            Return nCameraCandidate
                        End If
                    Next
                    Return 0
                Case Else
                    Return 0
            End Select
        End With
    End Function

#End Region

    Public Function CameraDataSheetsAvailable() As Boolean
        ' Reflects only the files read by the last CameraDataRead call; it is never reset to False
        ' in this module.
        Return mbHasDataSheets
    End Function

    Public Function TotalCameras() As Long
        ' Counts the distinct cameras held; records rejected as duplicates are not included.
        Return mColCameras.Count
    End Function

    Public Function TotalCamerasForCA(ByVal nCAItem As Int32) As Integer
        ' The count includes duplicate records, and nCAItem must be 0 to 9.
        Return mnCamerasForCA(nCAItem)
    End Function

End Module
