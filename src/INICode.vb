''' <summary>
''' The program's settings file: a plain text file of [section] lines followed by key=value lines.
''' Section and key names match without regard to case, as in a Windows INI file. Booleans are
''' stored as "-1"/"0" (INIBoolToIntStr) and enums as their numbers.
''' The folder of the file is kept like the program's other paths: cached for the run and saved
''' under the application title with SaveSetting (compare Model3DFilePathLocal).
''' </summary>
Module INICode

    ''' <summary>The settings file in the INIFilePath folder.</summary>
    Public Const INI_FILE_NAME As String = "ValteLix.ini"
    ''' <summary>The folder made for the settings file in the user's application-data folder.</summary>
    Private Const INI_FOLDER_DEFAULT As String = "ValteLix"

    Private Const REG_SECT_INI As String = "Settings"
    Private Const REG_KEY_INI_PATH As String = "INI Path"

    Private Const INI_SECT_REQS As String = "Requirements"
    Private Const INI_SECT_SHOW_HIDE As String = "ShowHide"
    Private Const INI_KEY_SHOW_COL As String = "ShowColType"
    Private Const INI_SECT_UI As String = "UIChoices"
    Private Const INI_KEY_TAB_SETUP As String = "TabSetup"
    Private Const INI_KEY_TAB_DRGS As String = "TabDrgs"
    Private Const INI_KEY_COST_GRID As String = "ShowCostGrid"
    Private Const INI_KEY_USA_PART_NOS As String = "ShowUSAPartNos"
    Private Const INI_SECT_PROJECT As String = "Project"
    Private Const INI_KEY_DESIGNER As String = "Designer"
    ''' <summary>Switches for the hidden setups; nothing writes them, so they are off unless set by hand.</summary>
    Private Const INI_SECT_OPTIONS As String = "Options"
    Private Const INI_KEY_HIDDEN_STANDARD As String = "HiddenSystemStandardShow"
    Private Const INI_KEY_HIDDEN_BASIC As String = "HiddenSystemBasicShow"

    Private mszINIPath As String = ""
    Private mszProjectDesigner As String = Nothing

#Region "Settings file path"

    ''' <summary>
    ''' The folder of the settings file, always ending in "\". Read once a run from the saved
    ''' setting; the default is ValteLix in the user's application-data folder.
    ''' </summary>
    Public Function INIFilePath() As String
        If mszINIPath.Trim = "" Then
            mszINIPath = GetSetting(My.Application.Info.Title, REG_SECT_INI, REG_KEY_INI_PATH, INIFilePathDefault())
        End If
        Return Models3DMultiple.FolderCorrectEnd(mszINIPath)
    End Function

    Public Function INIFilePathDefault() As String
        Return Models3DMultiple.FolderCorrectEnd(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & INI_FOLDER_DEFAULT)
    End Function

    ''' <summary>
    ''' Uses the settings file in this folder for the rest of the run. The file is not moved: a
    ''' folder that already holds a settings file (for example one with customisation data) is
    ''' read as it is.
    ''' </summary>
    Public Sub INIFilePathSet(ByVal szPath As String)
        mszINIPath = Models3DMultiple.FolderCorrectEnd(szPath)
        mszProjectDesigner = Nothing
    End Sub

    ''' <summary>Sets the folder and saves it so the next run uses it too.</summary>
    Public Sub INIPathSetAsDefault(ByVal szPath As String)
        INIFilePathSet(szPath)
        SaveSetting(My.Application.Info.Title, REG_SECT_INI, REG_KEY_INI_PATH, INIFilePath())
    End Sub

    Private Function INIFileName() As String
        Return INIFilePath() & INI_FILE_NAME
    End Function

#End Region

#Region "Read and write"

    ''' <summary>
    ''' The value of the key in the section, without surrounding spaces. A missing file, section
    ''' or key gives szDefault; a key present with an empty value gives "".
    ''' </summary>
    Public Function ReadFromINIString(ByVal szSection As String, ByVal szKey As String, ByVal szDefault As String) As String
        Dim aszLines() As String = INIFileLines()
        Dim nLine As Integer = INIKeyLine(aszLines, INISectionLine(aszLines, szSection), szKey)

        If nLine < 0 Then Return szDefault
        Return aszLines(nLine).Substring(aszLines(nLine).IndexOf("="c) + 1).Trim(" "c)
    End Function

    ''' <summary>The key's value as a number; a missing key or a value that is not a number gives 0.</summary>
    Public Function ReadFromINIInt(ByVal szSection As String, ByVal szKey As String) As Integer
        Return CInt(Val(ReadFromINIString(szSection, szKey, "0")))
    End Function

    ''' <summary>
    ''' Replaces the key's line, or adds it at the end of its section; a missing section is added at
    ''' the end of the file, and a missing file or folder is made.
    ''' </summary>
    Public Sub WriteToINIString(ByVal szSection As String, ByVal szKey As String, ByVal szValue As String)
        Dim lstLines As New List(Of String)(INIFileLines())
        Dim aszLines() As String = lstLines.ToArray
        Dim nSection As Integer = INISectionLine(aszLines, szSection)
        Dim nLine As Integer = INIKeyLine(aszLines, nSection, szKey)
        Dim szLine As String = szKey & "=" & szValue

        If nLine >= 0 Then
            lstLines(nLine) = szLine
        ElseIf nSection >= 0 Then
            ' after the section's last non-blank line
            nLine = nSection
            Do While nLine + 1 < lstLines.Count AndAlso Not lstLines(nLine + 1).Trim.StartsWith("[")
                nLine += 1
            Loop
            Do While nLine > nSection AndAlso lstLines(nLine).Trim = ""
                nLine -= 1
            Loop
            lstLines.Insert(nLine + 1, szLine)
        Else
            If lstLines.Count > 0 Then lstLines.Add("")
            lstLines.Add("[" & szSection & "]")
            lstLines.Add(szLine)
        End If

        Directory.CreateDirectory(INIFilePath())
        File.WriteAllLines(INIFileName(), lstLines.ToArray)
    End Sub

    ''' <summary>True as "-1", False as "0", the numbers CBool reads back.</summary>
    Public Function INIBoolToIntStr(ByVal bVal As Boolean) As String
        Return CStr(CInt(bVal))
    End Function

    Private Function INIFileLines() As String()
        If File.Exists(INIFileName()) Then
            Return File.ReadAllLines(INIFileName())
        Else
            Return New String() {}
        End If
    End Function

    ''' <summary>The index of the "[section]" line, or -1.</summary>
    Private Function INISectionLine(ByVal aszLines() As String, ByVal szSection As String) As Integer
        Dim nLine As Integer
        For nLine = 0 To aszLines.Length - 1
            If String.Equals(aszLines(nLine).Trim, "[" & szSection & "]", StringComparison.OrdinalIgnoreCase) Then Return nLine
        Next
        Return -1
    End Function

    ''' <summary>The index of the key's line in the section that starts at nSection, or -1.</summary>
    Private Function INIKeyLine(ByVal aszLines() As String, ByVal nSection As Integer, ByVal szKey As String) As Integer
        Dim nLine As Integer
        Dim nEquals As Integer

        If nSection < 0 Then Return -1
        For nLine = nSection + 1 To aszLines.Length - 1
            If aszLines(nLine).Trim.StartsWith("[") Then Exit For
            nEquals = aszLines(nLine).IndexOf("="c)
            If nEquals > 0 AndAlso String.Equals(aszLines(nLine).Substring(0, nEquals).Trim, szKey, StringComparison.OrdinalIgnoreCase) Then Return nLine
        Next
        Return -1
    End Function

#End Region

#Region "Requirements (Recall)"

    ''' <summary>
    ''' The requirements of the last session (Recall, and start-up), then the mag.x, Mivanex and
    ''' standard lens setups. A missing key keeps the current value. The requirements come first:
    ''' INIMagXRead takes the camera adapter from them.
    ''' </summary>
    Public Sub INIReqsRead()
        Dim szKey As String

        For Each szKey In MVFileIO.ReqsKeys()
            MVFileIO.ReqsValueSet(szKey, ReadFromINIString(INI_SECT_REQS, szKey, MVFileIO.ReqsValueGet(szKey)))
        Next
        MVFileIO.ReqsValuesSetDone()

        SystemMagXConfiguration.INIMagXRead()
        SystemMivanexConfiguration.INIMivanexRead()
        SystemStandardSetup.INIStandardLensSetupRead()
    End Sub

    ''' <summary>Saves what INIReqsRead reads; called on closing the program.</summary>
    Public Sub INIReqsSave()
        Dim szKey As String

        For Each szKey In MVFileIO.ReqsKeys()
            WriteToINIString(INI_SECT_REQS, szKey, MVFileIO.ReqsValueGet(szKey))
        Next

        SystemMagXConfiguration.INIMagXSave()
        SystemMivanexConfiguration.INIMivanexSave()
        SystemStandardSetup.INIStandardLensSetupSave()
    End Sub

#End Region

#Region "Screen and UI choices"

    ''' <summary>Which extra result columns are shown; a missing key keeps the value passed in.</summary>
    Public Sub INIShowHideRead(ByVal abShow() As Boolean)
        Dim nCol As Integer
        For nCol = 0 To UBound(abShow)
            abShow(nCol) = CBool(ReadFromINIString(INI_SECT_SHOW_HIDE, INI_KEY_SHOW_COL & CStr(nCol), INIBoolToIntStr(abShow(nCol))))
        Next
    End Sub

    Public Sub INIShowHideSave(ByVal abShow() As Boolean)
        Dim nCol As Integer
        For nCol = 0 To UBound(abShow)
            WriteToINIString(INI_SECT_SHOW_HIDE, INI_KEY_SHOW_COL & CStr(nCol), INIBoolToIntStr(abShow(nCol)))
        Next
    End Sub

    ''' <summary>
    ''' Whether the cost grid is shown, and the main form's selected setup and drawing tabs as they
    ''' were at the last close.
    ''' </summary>
    Public Sub INIUIChoicesRead(ByRef bShowCostGrd As Boolean)
        bShowCostGrd = CBool(ReadFromINIString(INI_SECT_UI, INI_KEY_COST_GRID, INIBoolToIntStr(bShowCostGrd)))

        With frmMain
            .tabSetupNET.SelectedIndex = CInt(ReadFromINIString(INI_SECT_UI, INI_KEY_TAB_SETUP, CStr(.tabSetupNET.SelectedIndex)))
            .tabDrgsNet.SelectedIndex = CInt(ReadFromINIString(INI_SECT_UI, INI_KEY_TAB_DRGS, CStr(.tabDrgsNet.SelectedIndex)))
        End With
    End Sub

    Public Sub INIUIChoicesSave(ByVal nTabSetup As Integer, ByVal nTabDrgs As Integer, ByVal bShowCostGrd As Boolean)
        WriteToINIString(INI_SECT_UI, INI_KEY_TAB_SETUP, CStr(nTabSetup))
        WriteToINIString(INI_SECT_UI, INI_KEY_TAB_DRGS, CStr(nTabDrgs))
        WriteToINIString(INI_SECT_UI, INI_KEY_COST_GRID, INIBoolToIntStr(bShowCostGrd))
    End Sub

    ''' <summary>The "show USA part numbers" choice, read before the screen is filled.</summary>
    Public Sub INIPartNosUSARead()
        SysResShowUSAPartSet(CBool(ReadFromINIString(INI_SECT_UI, INI_KEY_USA_PART_NOS, INIBoolToIntStr(SysResShowUSAPart()))))
    End Sub

    Public Sub INIPartNosUSASave()
        WriteToINIString(INI_SECT_UI, INI_KEY_USA_PART_NOS, INIBoolToIntStr(SysResShowUSAPart()))
    End Sub

#End Region

#Region "Project designer"

    ''' <summary>The designer's name: not part of a project file, so it is kept in the settings file.</summary>
    Public Function GetProjectDesigner() As String
        If mszProjectDesigner Is Nothing Then
            mszProjectDesigner = ReadFromINIString(INI_SECT_PROJECT, INI_KEY_DESIGNER, "")
        End If
        Return mszProjectDesigner
    End Function

    Public Sub SetProjectDesigner(ByVal szDesigner As String)
        If szDesigner = GetProjectDesigner() Then Exit Sub
        mszProjectDesigner = szDesigner
        WriteToINIString(INI_SECT_PROJECT, INI_KEY_DESIGNER, szDesigner)
    End Sub

#End Region

#Region "Hidden setups"

    ''' <summary>Saves and reads the standard lens setup only when set in the settings file.</summary>
    Public Function HiddenSystemStandardShow() As Boolean
        Return CBool(ReadFromINIString(INI_SECT_OPTIONS, INI_KEY_HIDDEN_STANDARD, "0"))
    End Function

    ''' <summary>The "setup from basics" menu item and dialog; off unless set in the settings file.</summary>
    Public Function HiddenSystemBasicShow() As Boolean
        Return CBool(ReadFromINIString(INI_SECT_OPTIONS, INI_KEY_HIDDEN_BASIC, "0"))
    End Function

#End Region

End Module
