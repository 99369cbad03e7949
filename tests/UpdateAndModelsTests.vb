''' <summary>
''' The update check's version comparison (VersionCheck.IsNewerVersion) and the remote
''' and local paths the program builds for a part's 3D model (Models3DSingle, Models3DMultiple,
''' PartsList.Parts3DModelFile). The download server is the stand-in folder stubs/downloads: its
''' files are looked up on disc at the address the program would ask for, nothing is fetched.
''' Each test uses a settings file in its own temporary folder.
''' </summary>
<Collection("LensData")>
Public Class UpdateAndModelsTests
    Implements IDisposable

    ''' <summary>The stand-in's address, as README.md has the settings file name it.</summary>
    Private Const SERVER_ROOT As String = "http://127.0.0.1:8000/"

    ''' <summary>
    ''' Temporary folder for this test instance. It ends in the directory separator, so file and
    ''' folder names are appended directly. Dispose deletes it together with everything under it.
    ''' </summary>
    Private ReadOnly mszFolder As String
    ''' <summary>
    ''' The settings-file path in force before the test. Dispose puts it back, so later tests in the
    ''' "LensData" collection read the same settings as before.
    ''' </summary>
    Private ReadOnly mszINIPathWas As String
    ''' <summary>
    ''' The local 3D model folder before the test. Two tests change it, and Dispose restores it
    ''' whether or not they pass.
    ''' </summary>
    Private ReadOnly mszModels3DPathWas As String

    ''' <summary>
    ''' Points the settings file at the new empty folder, so a "web" "ServerRoot" value exists only
    ''' if the test itself writes one.
    ''' </summary>
    Public Sub New()
        mszINIPathWas = INICode.INIFilePath()
        mszModels3DPathWas = Models3DMultiple.Model3DFilePathLocal()
        ' A fresh GUID per instance keeps the folders of separate tests and runs apart.
        mszFolder = Path.Combine(Path.GetTempPath(), "ValteLixModels_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(mszFolder)
        INICode.INIFilePathSet(mszFolder)
    End Sub

    ''' <summary>
    ''' The settings path is moved off the temporary folder before that folder is deleted, so
    ''' nothing is left pointing at a removed path.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        INICode.INIFilePathSet(mszINIPathWas)
        Models3DMultiple.Model3DFilePathLocalSet(mszModels3DPathWas)
        Directory.Delete(mszFolder, True)
    End Sub

    ''' <summary>
    ''' Reads both parts lists only when none are held yet, so the lists loaded by the other classes
    ''' of the collection are not read twice.
    ''' </summary>
    Private Shared Sub PartsDataLoad()
        If Not PartsList.HasPartsList() Then
            PartsList.PartsListDataRead()
            PartsList.PartsListDataReadMivanex()
        End If
        Assert.True(PartsList.HasPartsList(), "no accessories read: partslist5.txt must lie beside the test assembly")
    End Sub

    ''' <summary>
    ''' Searches every index from 0 to PartsListNos inclusive, comparing trimmed part codes. A code
    ''' that is not found fails the test, so the -1 never reaches a caller of a passing test.
    ''' </summary>
    Private Shared Function PartNosOfCode(ByVal szPartCode As String) As Short
        Dim nPart As Short

        ' PartsListNos is the highest index, not a count, so the bound itself is included.
        For nPart = 0 To CShort(PartsList.PartsListNos())
            If Trim(PartsList.PartListGet(nPart).szPartCode) = szPartCode Then Return nPart
        Next
        Assert.True(False, "part " & szPartCode & " not in the shipped parts lists")
        Return -1
    End Function

    ''' <summary>The stand-in folder, found above the test assembly's folder.</summary>
    Friend Shared Function StandInFolder() As String
        ' Climbs from the assembly's folder one parent at a time. Parent is Nothing above the
        ' root, which ends the loop in a failed assertion.
        Dim diFolder As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)

        Do While diFolder IsNot Nothing
            If Directory.Exists(Path.Combine(Path.Combine(diFolder.FullName, "stubs"), "downloads")) Then
                Return Path.Combine(Path.Combine(diFolder.FullName, "stubs"), "downloads")
            End If
            diFolder = diFolder.Parent
        Loop
        Assert.True(False, "stubs/downloads not found above " & AppDomain.CurrentDomain.BaseDirectory)
        Return ""
    End Function

    ''' <summary>The stand-in's file for an address below SERVER_ROOT.</summary>
    Private Shared Function StandInFile(ByVal szUrl As String) As String
        ' The part after SERVER_ROOT, with "/" turned into the platform separator, becomes a path
        ' below StandInFolder. For example, "models3d/standard/a.zip" maps to the folders
        ' models3d, standard and then the file a.zip.
        Assert.StartsWith(SERVER_ROOT, szUrl)
        Return Path.Combine(StandInFolder(), szUrl.Substring(SERVER_ROOT.Length).Replace("/"c, Path.DirectorySeparatorChar))
    End Function

    <Theory>
    <InlineData("5.3.14", True)>
    <InlineData("5.3.9", False)>
    Public Sub VersionCheck_ServedVersion_IsNewerOnlyWhenAbove(ByVal szServed As String, ByVal bNewer As Boolean)
        ' compared with the program's own version (5.3.12), part by part: 5.3.9 is older
        Assert.Equal("5.3.12", New CSApplication().Version)
        ' Parts are compared as numbers: 14 > 12 makes 5.3.14 newer, while 9 < 12 makes 5.3.9
        ' older even though "9" sorts after "12" as text.
        Assert.Equal(bNewer, VersionCheck.IsNewerVersion(szServed, New CSApplication().Version))
    End Sub

    <Fact>
    Public Sub WebServerUrl_NoSetting_KeepsTheCodesAddress()
        ' The settings file is new and empty, so the address falls back to the constant.
        Assert.Equal(Models3DSingle.WEB_URL_3D_MODELS_STANDARD, Models3DMultiple.Model3DFilePathRemoteStandard())
        Assert.Equal(Models3DSingle.WEB_SERVER_ROOT & "models3d/standard/0703-061_step.zip", _
                     Models3DSingle.Model3DRemotePathFileFromNameStandard("0703-061_step"))
    End Sub

    <Fact>
    Public Sub RemotePath_ServerRootSetting_MovesEveryFolder()
        ' Written into this test's own settings file, so the change ends when Dispose resets the
        ' path.
        INICode.WriteToINIString("web", "ServerRoot", SERVER_ROOT)

        Assert.Equal(SERVER_ROOT & "version_info/", Models3DSingle.WebServerUrl(Models3DSingle.WEB_URL_VERSION_INFO))
        Assert.Equal(SERVER_ROOT & "models3d/standard/", Models3DMultiple.Model3DFilePathRemoteStandard())
        Assert.Equal(SERVER_ROOT & "models3d/magx/", Models3DMultiple.Model3DFilePathRemoteMagX())
        Assert.Equal(SERVER_ROOT & "models3d/mivanex/", Models3DMultiple.Model3DFilePathRemoteMivanex())
        Assert.Equal(SERVER_ROOT & "models3d/pco/", Models3DMultiple.Model3DFilePathRemoteCameraPCO())
        ' ".zip" is added once; a blank name gives no address
        Assert.Equal(SERVER_ROOT & "models3d/standard/0703-061_step.zip", Models3DSingle.Model3DRemotePathFileFromNameStandard("0703-061_step"))
        ' The name already ends in ".zip", and the address keeps a single ".zip".
        Assert.Equal(SERVER_ROOT & "models3d/mivanex/35-08-00-000 OUTLINE.STEP.zip", Models3DSingle.Model3DRemotePathFileFromNameMivanex("35-08-00-000 OUTLINE.STEP.zip"))
        Assert.Equal("", Models3DSingle.Model3DRemotePathFileFromNameMagX(" "))
    End Sub

    <Theory>
    <InlineData("2408-009-000-42", CInt(PartsList.PartListCols.enPLC_3DStep), "models3d/standard/", "2408-009-000-42_step.zip")>
    <InlineData("G192-012-000", CInt(PartsList.PartListCols.enPLC_3DParaSolid), "models3d/magx/", "G192-012-000_para.zip")>
    <InlineData("35-08-00-000", CInt(PartsList.PartListCols.enPLC_3DStep), "models3d/mivanex/", "35-08-00-000 OUTLINE.STEP.zip")>
    Public Sub PartModel_RemoteAndLocalPaths_NameTheServedFile(ByVal szPartCode As String, ByVal nCol As Integer, _
                                                              ByVal szServerFolder As String, ByVal szModelExpected As String)
        Dim tPart As PartsList.PartListData
        Dim nPart As Short
        Dim szModel As String = ""
        Dim szRemotePath As String = ""

        PartsDataLoad()
        INICode.WriteToINIString("web", "ServerRoot", SERVER_ROOT)
        ' Given without a closing separator; the later check expects "3DModels\", so the path
        ' comes back with one added.
        Models3DMultiple.Model3DFilePathLocalSet(mszFolder & "3DModels")
        nPart = PartNosOfCode(szPartCode)
        tPart = PartsList.PartListGet(nPart)

        ' as frmParts.PartModel3DDownload, then frmDownload.StartNextDownload joins folder and file
        PartsList.Parts3DModelFile(nPart, nCol, tPart.nPartListTypeU, szModel, szRemotePath)

        Assert.Equal(szModelExpected, szModel)
        Assert.Equal(SERVER_ROOT & szServerFolder, szRemotePath)
        Assert.True(File.Exists(StandInFile(szRemotePath & szModel)), "the stand-in does not serve " & szRemotePath & szModel)
        Assert.Equal(mszFolder & "3DModels\" & szModelExpected, Models3DMultiple.Model3DFilePathLocal() & szModel)
    End Sub

    <Fact>
    Public Sub LocalPath_Default_Is3DModelsBesideTheProgram()
        Assert.Equal(Models3DMultiple.MyAppPath() & "3DModels\", Models3DMultiple.Model3DFilePathLocalDefault())
        ' Leading and trailing spaces are trimmed and a closing "\" is added, as the expected
        ' value below shows.
        Models3DMultiple.Model3DFilePathLocalSet(" " & mszFolder & "Models ")
        Assert.Equal(mszFolder & "Models\", Models3DMultiple.Model3DFilePathLocal())
    End Sub

End Class
