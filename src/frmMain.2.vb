' Runs frmMain's commands for the requirement specifications: undo, recall, new, opening and
' saving .SPEC files, the standard-lens setups, the view, help, update and options commands,
' quotation-request e-mails, and syncing some controls to the requirements. Most commands that
' change requirements follow one pattern. They set StateMachine to C_nStateUndo, snapshot the
' requirements with Undo.BackupReqs, make the change, then call SyncLists, SyncCtrls,
' SyncWarnings, a slider step and UpdateResults before setting C_nStateNormal again. The
' dialog-driven commands check SMGet first and do nothing while an undo is already in progress.
' E-mail text is built by EmailRFQ_Body, which calls per-family helpers for the extra
' configuration sections.
Option Strict Off
Option Explicit On

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets event handlers in this class bind to these controls through Handles clauses.
    ''' </summary>
    Public WithEvents pctMIDABEX_CBDMsg As System.Windows.Forms.PictureBox
    Public WithEvents cmbSpecObjType As System.Windows.Forms.ComboBox
    Public WithEvents cmbSpecObjSizeDim As System.Windows.Forms.ComboBox
    Public WithEvents cmbSpecCong As System.Windows.Forms.ComboBox
    Public WithEvents cmbResOptNosSolnsExtra As System.Windows.Forms.ComboBox
    Public WithEvents cmbResOptMagScale As System.Windows.Forms.ComboBox
    Public WithEvents chkResShowUSAParts As System.Windows.Forms.CheckBox
    Public WithEvents cmbResOptEFL As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The _chkResShowCols_n boxes mirror mbShowColType(n) through SyncCtrlsCheckBox, one box per
    ''' index.
    ''' </summary>
    Public WithEvents _chkResShowCols_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkResShowCols_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkResShowCols_1 As System.Windows.Forms.CheckBox
    Public WithEvents cmbSpecImgSize As System.Windows.Forms.ComboBox
    Public WithEvents cmbCameraType As System.Windows.Forms.ComboBox

#Region "Loot"
    ''' <summary>
    ''' Restores the last requirements snapshot and redraws the form from it. Unlike Do03Recall and
    ''' Do04New, it puts back the file title stored with the restored requirements instead of
    ''' clearing it.
    ''' </summary>
    Private Sub Do02Undo()
        Const nStateMode As Short = C_nStateUndo
        Dim nSaveMode As Short
        Dim nSave2Mode As Short

        ' Leaves before the state machine is touched, so a refused undo leaves the form in its
        ' current state.
        If Undo.ReadyForUndo = False Then
            'No undo possible here!
            Exit Sub
        Else
        End If

        'Get backup mode
        Undo.BackupTypeGet(nSaveMode, nSave2Mode)

        ' The undo state stays set until the last step, so the SMGet guards in the other commands
        ' refuse to start while this sync runs.
        StateMachine.SMSet(nStateMode)      'Undo in progress
        Undo.UndoReqs()
        ' The slider is restored with the backup mode read just above, so it matches the snapshot
        ' that UndoReqs brings back.
        SliderUndo(nSaveMode)
        SyncLists()
        SyncCtrls()
        SyncWarnings()
        UpdateResults()

        ShowFileTitle(Requirements.ReqsGet.szFileTitle)
        StateMachine.SMSet(C_nStateNormal)      'Back to Normal
    End Sub
    ''' <summary>
    ''' Replaces the requirements with those read from the INI file and first snapshots the current
    ''' ones so the recall can be undone.
    ''' </summary>
    Private Sub Do03Recall()
        StateMachine.SMSet(C_nStateUndo)        'Undo in progress

        Undo.BackupReqs(35)
        INICode.INIReqsRead()
        SyncLists()
        SyncCtrls()
        SyncWarnings()

        ' The slider is backed up only after the controls have been synced to the recalled
        ' requirements.
        SliderBkup(35)
        UpdateResults()

        'Changed
        ShowFileTitle("")
        StateMachine.SMSet(C_nStateNormal)        'Back to Normal
    End Sub
    ''' <summary>
    ''' Resets the requirements to their defaults, after a snapshot so the reset can be undone.
    ''' </summary>
    Private Sub Do04New()
        StateMachine.SMSet(C_nStateUndo)        'Undo in progress

        Undo.BackupReqs(36)
        Requirements.ReqsDefault()
        SyncLists()
        SyncCtrls()
        SyncWarnings()
        SliderBkup(34)
        UpdateResults()

        'Changed.....
        ShowFileTitle("")
        StateMachine.SMSet(C_nStateNormal)  'Back to Normal
    End Sub

    ''' <summary>
    ''' Offers the basic standard-lens setup, but only when HiddenSystemBasicShow allows it. The
    ''' requirements change only if the dialog is confirmed and no undo is already running.
    ''' </summary>
    Private Sub Standard_SetupBasic()
        Dim fBasicSetup As frmBasicSetup
        Dim nStateMode As Short

        If HiddenSystemBasicShow() = False Then Exit Sub

        fBasicSetup = New frmBasicSetup
        If fBasicSetup.Display = False Then Exit Sub
        fBasicSetup = Nothing

        ' The check comes after the dialog, so the dialog can still be shown during an undo, but
        ' its result is then dropped.
        If StateMachine.SMGet = C_nStateUndo Then Exit Sub  'already in an undo

        nStateMode = C_nStateUndo
        StateMachine.SMSet(nStateMode)      'Undo in progress

        Undo.BackupReqs(18)
        SystemStandardBasic.BLS_SetSpecsForStandardLenses()
        SyncLists()
        SyncCtrls()
        SyncWarnings()
        SliderBkup(34)
        UpdateResults()

        nStateMode = C_nStateNormal
        StateMachine.SMSet(nStateMode)          'Back to Normal
    End Sub
    ''' <summary>
    ''' Runs the single-lens standard setup dialog and then applies the standard lens specs, as in
    ''' Standard_SetupBasic.
    ''' </summary>
    Private Sub Standard_SetupSingleLens()
        Dim fStdSetup As frmStandardSetup
        Dim nStateMode As Short
        Dim lMax As Integer
        Dim lMin As Integer
        Dim sMsg As String
        Dim sTitle As String

        fStdSetup = New frmStandardSetup
        If fStdSetup.Display = False Then Exit Sub
        fStdSetup = Nothing


        sMsg = ""
        sTitle = ""
        ' The sensor-dimension check can veto the change. The values it returns through its ByRef
        ' arguments are not used here, and a False result aborts before any state or undo change.
        If SystemStandardSetup.SLS_CheckChangeSensorDims(lMax, lMin, sMsg, sTitle) = False Then Exit Sub

        If StateMachine.SMGet = C_nStateUndo Then Exit Sub  'already in an undo

        nStateMode = C_nStateUndo
        StateMachine.SMSet(nStateMode)      'Undo in progress

        Undo.BackupReqs(17)
        SystemStandardSetup.SLS_SetSpecsForStandardLenses()

        SyncLists()
        SyncCtrls()
        SyncWarnings()
        SliderBkup(34)
        UpdateResults()

        nStateMode = C_nStateNormal
        StateMachine.SMSet(nStateMode)          'Back to Normal
    End Sub
    ''' <summary>
    ''' Asks for a .SPEC file in the UserData folder, loads it into the requirements and updates the
    ''' form. It also updates the recent-file menu, which is why SyncMenus runs here, unlike in the
    ''' other commands.
    ''' </summary>
    Private Sub Do04Open()
        Const nStateMode As Short = C_nStateUndo
        Dim nHandle As Short
        Dim szDefExt As String
        Dim szTitle As String
        Dim szFilterName As String
        Dim szPath As String
        Dim szFileName As String = ""
        Dim cSA As CSApplication
        Dim nRF As Short

        cSA = New CSApplication

        szFilterName = "Test file (*.SPEC)|*.SPEC"
        nRF = 1
        szDefExt = "SPEC"
        szTitle = "Open specifications/options file from disk"
        szPath = cSA.Path & "UserData"

        If Dir(szPath) = "" Then
        Else
        End If

        ' FileRead returns False on cancel, and the command then ends before any snapshot is
        ' taken. Otherwise it fills szPath and szFileName through its ByRef arguments.
        If mcCMD.FileRead(szFilterName, nRF, szDefExt, szTitle, szPath, szFileName) = False Then
            Exit Sub
        End If
        StateMachine.SMSet(nStateMode)      'Undo in progress

        ' The snapshot is taken before the file is read, so the loaded file can be undone back to
        ' the previous requirements.
        Undo.BackupReqs(34)

        szFileName = Trim(szFileName)

        ' FreeFile provides an unused file number, which FileReadData reads from and FileClose
        ' releases.
        nHandle = FreeFile()
        ' The path and name are joined directly, so the opened file depends on what FileRead left
        ' in szPath.
        FileOpen(nHandle, szPath & szFileName, OpenMode.Input)

        '...FileReadData(Handle, Title):
        'Reads all the data from a file stream and sets all
        'the relevant data in memory; title is returned
        'Now in MVFileIO...
        FileReadData(nHandle, szFileName)

        FileClose(nHandle)

        Call mcFileMenu.AddFile(szPath & szFileName)

        SyncLists()
        SyncCtrls()
        SyncMenus()
        SyncWarnings()
        SliderBkup(34)
        UpdateResults()
        ShowFileTitle(szFileName)

        StateMachine.SMSet(C_nStateNormal)  'back to normal
    End Sub
    ''' <summary>
    ''' Loads a file chosen from the recent-file menu by its full path, with the same sequence as
    ''' Do04Open but without a dialog.
    ''' </summary>
    Private Sub Do04OpenFromMenu(ByVal szFilePathTitle As String)
        'All as does03open1 exc ask file
        Dim nSYSFile As Short
        Dim stringlist() As String
        Dim szFileName As String

        ' Splits on both the backslash and the platform separator, so the last element is the file
        ' name on either kind of path.
        stringlist = szFilePathTitle.Split("\"c, System.IO.Path.DirectorySeparatorChar)

        szFileName = ""

        StateMachine.SMSet(C_nStateUndo)        'Undo in progress

        Undo.BackupReqs(34)
        ' The last piece after the final backslash or system separator (the dialog's paths use the
        ' latter) is the file name; with neither the whole string is used.
        szFileName = stringlist(stringlist.Length - 1)

        ' Dir returns an empty string for a missing file, which sends control to the branch that
        ' drops the entry from the recent list.
        If Dir(szFilePathTitle) <> "" Then

            nSYSFile = FreeFile()
            FileOpen(nSYSFile, szFilePathTitle, OpenMode.Input)

            FileReadData(nSYSFile, szFileName)
            FileClose(nSYSFile)
            Call mcFileMenu.AddFile(szFilePathTitle)
            SyncLists()
            SyncCtrls()
            SyncMenus()
            SyncWarnings()

            SliderBkup(34)
            UpdateResults()

            ShowFileTitle(szFileName)
        Else
            'Error, file not there, remove from list
            Call mcFileMenu.DelFile(szFilePathTitle)
            Call SyncMenus()
            Call SyncWarnings()
        End If

        'Fininshed
        StateMachine.SMSet(C_nStateNormal)  'back to normal
    End Sub
    ''' <summary>
    ''' Saves the current requirements to a .SPEC file that the user chooses, then shows its name as
    ''' the title and adds it to the recent-file list.
    ''' </summary>
    Private Sub Do05SaveAs()
        Dim nSaveMode As Short
        Dim nReturn As Short
        Dim szDefExt As String
        Dim szTitle As String
        Dim szFilterName As String
        Dim szPath As String
        Dim szFileName As String
        Dim cSA As CSApplication


        cSA = New CSApplication

        ' Saving changes no requirements, so no snapshot is taken, and the state is set to
        ' C_nStateNoSlider instead of the undo state.
        nSaveMode = C_nStateNoSlider        'No slider op.
        StateMachine.SMSet(nSaveMode)


        szFileName = ""
        szPath = ""

        szFilterName = "Test file (*.SPEC)|*.SPEC"
        nReturn = 1
        szDefExt = "SPEC"
        szTitle = "Save specifications/options to disk for re-use"
        szPath = cSA.Path & "UserData"

        If mcCMD.FileSave(szFilterName, nReturn, szDefExt, szTitle, szPath, szFileName) = True Then
        Else
            'Cancelled
            Exit Sub
        End If

        ' so we know info may come from a file rather than a directly opened one
        szFileName = Trim(szFileName)

        ' From here on, any runtime error moves on to the next statement, so the title and
        ' recent-file steps still run after a failed MkDir or save.
        On Error Resume Next

        'set directory if doesn't exist
        If Dir(szPath) = "" Then
            ' Creates the UserData folder on the first save, when Dir finds no folder.
            MkDir(szPath)
        Else
        End If

        '...ProjectFileSave(Path, Title):
        'Writes all the global Requirements data to the file;
        'title is input
        ProjectFileSave(szPath & szFileName, szFileName)

        ShowFileTitle(szFileName)

        Call mcFileMenu.AddFile(szPath & szFileName)

        SyncMenus()
    End Sub
#End Region

#Region "View"
    ''' <summary>
    ''' Opens the PDF for the lens family and standard part code of the selected system, or shows a
    ''' message when there is no good system.
    ''' </summary>
    Private Sub Do06ViewPDF()
        Dim nLensFamily As CyneTiaLensType
        Dim lSystem As Integer
        Dim sBPCMinusOne As String

        'Catch situation where no real system but 'default screen units' - see RS(nn).
        If Systems.TotalSystemsGood() > 0 Then
            ' mnSelectedSys is turned into a system index, which both look-ups below need.
            lSystem = Systems.FindSystemForItem(mnSelectedSys)
        Else
            GoTo NoSys
        End If

        sBPCMinusOne = Systems.SystemPartCodeStandard(lSystem)
        nLensFamily = Systems.GetSysDataLensFamily(lSystem)
        Lenses.LensPDFLoad(sBPCMinusOne, nLensFamily, "PDF for Lens")
        Exit Sub
NoSys:
        MsgBox("No real system so no PDF!  You will need to change the specifications and get real solutions first.", MsgBoxStyle.Information, "PDF not available")
    End Sub
    ''' <summary>
    ''' Opens the lens list window.
    ''' </summary>
    Private Sub Do07ViewLenses()
        'Form Lens List
        frmLenses.Display()
    End Sub
    Private Sub Do07ViewParts()
        ' The accessories window opens only when the parts list has at least one entry. Otherwise
        ' a message is shown.
        If PartsList.PartsListNos > 0 Then
            frmParts.Display()
        Else
            MsgBox("Currently no Accessories to display", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick camera data and applies it to the requirements as an undoable change.
    ''' </summary>
    Private Sub Do07ViewCameras_MV54()
        Const nStateMode As Short = C_nStateUndo
        Dim nCameraCtrl As Integer


        ' Display returns False on cancel and returns the chosen entry in nCameraCtrl.
        If frmCamera.Display(nCameraCtrl) = False Then     'Start with current version
            'cancelled
            Exit Sub
        End If
        If StateMachine.SMGet() = C_nStateUndo Then Exit Sub    'already in an undo

        StateMachine.SMSet(nStateMode)      'Undo in progress

        Undo.BackupReqs(14)

        ' Zero means no camera entry, so camera data options are switched off. Any other value
        ' switches them on and is used as the list index.
        If nCameraCtrl = 0 Then
            'No particular control selected
            Requirements.ReqsSetCD_ActivateCameraDataOptions(False)
        Else
            Requirements.ReqsSetCD_ActivateCameraDataOptions(True)
            'Number will index array directly
            Requirements.SetCameraDataFromList(nCameraCtrl)
        End If
        SyncLists()
        SyncCtrls()
        UpdateResults()

        StateMachine.SMSet(C_nStateNormal)  'Back to Normal
    End Sub
#End Region

#Region "Help"
    ''' <summary>
    ''' Opens the help file in the platform's help viewer, with this form as its owner.
    ''' </summary>
    Private Sub Do08Help()
        Help.ShowHelp(Me, "valtelix.chm")
    End Sub
    Private Sub Do09About()
        AboutRalvefen()
    End Sub
    ''' <summary>
    ''' Checks for a newer version and closes the main form once the updater has started. A failed
    ''' check or a failed updater start leaves the form open.
    ''' </summary>
    Private Sub Do10Update()
        Dim cSA As CSApplication
        Dim szResult As String = ""
        Dim bCheckOK As Boolean

        cSA = New CSApplication

        'Note: All handling occurs internal to this function
        bCheckOK = UpdatesCheckFor(cSA, szResult)
        If bCheckOK Then
            If UpdaterStart(cSA, szResult) Then
                Me.Close()
            Else
            End If
        Else
            'Already dealt with the (null) result
        End If
    End Sub
#End Region

#Region "Options"
    ''' <summary>
    ''' Shows the options dialog with the current INI, 3D model and camera CSV paths. Only the paths
    ''' the user changed are stored as new defaults.
    ''' </summary>
    Private Sub Do11Options()
        Dim Options As New frmOptions
        Dim szINIPath As String
        Dim szModel3DFilepathLocal As String
        Dim szCameraCSVFilepath As String
        Dim szINIPathDef As String
        Dim szModel3DFilepathLocalDef As String
        Dim szCameraCSVFilepathDef As String

        ' Each path is kept twice, the default copy to compare with and the working copy that the
        ' dialog can change through its ByRef arguments.
        szINIPathDef = INIFilePath()
        szINIPath = szINIPathDef

        szModel3DFilepathLocalDef = Model3DFilePathLocal()
        szModel3DFilepathLocal = szModel3DFilepathLocalDef

        szCameraCSVFilepathDef = CameraFilePathCSVs()
        szCameraCSVFilepath = szCameraCSVFilepathDef


        'Show the form and set INIfilepath string 
        If Options.Display(szINIPath, szModel3DFilepathLocal, szCameraCSVFilepath) Then

            ' Comparing with the saved defaults skips the write when a path is unchanged, so
            ' confirming without edits stores nothing.
            If szINIPath <> szINIPathDef Then INIPathSetAsDefault(szINIPath)
            If szModel3DFilepathLocal <> szModel3DFilepathLocalDef Then Model3DFilePathLocalSetAsDefault(szModel3DFilepathLocal)
            If szCameraCSVFilepath <> szCameraCSVFilepathDef Then CameraFilePathCSVsSetAsDefault(szCameraCSVFilepath)
        Else
            'cancelled
        End If

        Options = Nothing
    End Sub
#End Region

#Region "Functions"
    'Mivanex customers to contact Mivanex
    Public Sub EmailRFQ(ByVal bFromMainForm As Boolean)
        ' Sends a quotation request for the selected system. With no good system it offers a
        ' custom-solution e-mail instead. For the enLT_Mivanex family started from the main form,
        ' it sends the user to the configurator instead.
        Dim sSubject As String = "Request for quotation"
        Dim lSystem As Integer
        Dim nLensFamily As CyneTiaLensType
        Dim sMessage As String

        If Systems.TotalSystemsGood() > 0 Then
            'The screen will warn if a real set of systems is not available
            lSystem = Systems.FindSystemForItem(mnSelectedSys)
            nLensFamily = Systems.GetSysDataLensFamily(lSystem)

        Else
            'No systems?
            sMessage = "There are no standard lens solutions to this set of requirements." & vbNewLine & vbNewLine
            sMessage = sMessage & "Do you want to discuss a custom solution with us?"
            If MsgBox(sMessage, MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Uses the same handler as the form's send-email button, which opens a general
                ' enquiry instead of a quotation.
                butSendEmail_Click(Me, New System.EventArgs())          'Low-level
            End If
            Exit Sub
        End If


        'Mivanex quotes come in through Mivanex
        If nLensFamily = CyneTiaLensType.enLT_Mivanex And bFromMainForm = True Then
            ' This redirect only applies when bFromMainForm is True. A call from elsewhere goes on
            ' to build the e-mail.
            sMessage = "Mivanex quotations must come from inside the Mivanex configurator"
            sMessage = sMessage & vbNewLine & vbNewLine & "Do you want to load the configurator now?"
            If MsgBox(sMessage, MsgBoxStyle.YesNo, "Quotation for an Mivanex system") = MsgBoxResult.Yes Then
                Mivanex_Configure()
            End If
            Exit Sub
        End If

        'Make sure correct Mivanex part numbers for body and camera data for code here
        If nLensFamily = CyneTiaLensType.enLT_Mivanex Then SystemMivanexConfiguration.InitialiseForSys(lSystem, False)
        ' Before the body is built, InitialiseForSys(lSystem, False) prepares the configuration
        ' for enLT_Mivanex systems, which EmailRFQ_Mivanex then reads.
        EmailEnquiry(sSubject, EmailRFQ_Body(lSystem, nLensFamily))
    End Sub

    ''' <summary>
    ''' The request's text for system lSystem: the items of the cost grid (or the mag.x or Mivanex
    ''' configuration) and the requirements they meet.
    ''' </summary>
    Private Function EmailRFQ_Body(ByVal lSystem As Integer, ByVal nLensFamily As CyneTiaLensType) As String
        ' Builds the body as header, an item list, the current requirements, an optional
        ' family-specific configuration section and a tail. For families other than enLT_Mivanex,
        ' the item list comes from the rows shown in grdCostsNET.
        Dim x As Integer, nMax As Integer
        Dim bPnmesg As String   'Message asking which ring is needed
        Dim sBody As String
        Dim grdCostsNET As DataGridView

        sBody = Email_Head("quotation request:")

        If nLensFamily <> CyneTiaLensType.enLT_Mivanex Then

            sBody = sBody & "Please would you quote for XXX sets of the following items:" & vbNewLine

            'List from mcCosts from grdCostsNET
            grdCostsNET = Me.grdCostsNET
            ' The last two grid rows are left out. With 6 rows, nMax is 3 and rows 0 to 3 are
            ' listed. With fewer than 3 rows, nMax is negative and no rows are listed.
            nMax = grdCostsNET.RowCount - 3
            For x = 0 To nMax
                With grdCostsNET.Rows(x).Cells
                    'Use same column list as grid

                    sBody = sBody & "     " & .Item(2).FormattedValue.ToString 'Usaim
                    sBody = sBody & "...." & .Item(1).FormattedValue.ToString   'PartCode
                    sBody = sBody & " [" & .Item(0).FormattedValue.ToString.Trim & "]"  'Name
                    sBody = sBody & vbNewLine
                End With
            Next

            grdCostsNET = Nothing

            'Do we need ring[s]?....
            If Systems.GetSysHasPentaxExtRings(lSystem) Then
                bPnmesg = "Be aware: Extension RINGS are NOT supplied by Ralvefen" & vbNewLine
                sBody = sBody & bPnmesg
            End If
        Else
            'Single item (3/2015) with Focus, LED, and adapters potentially
            sBody = sBody & "Please would you quote for XXX sets of the Mivanex Fusion system:" & vbNewLine
            sBody = sBody & "     " & Systems.GetSysDataLensName(lSystem).Trim
        End If

        ' Families 4 and 5 get a note in the list saying that full configuration details follow.
        ' The second Select Case below then appends those details after the requirements.
        Select Case nLensFamily
            Case 4 'full mag.x
                sBody = sBody & "     [mag.x full configuration details listed below]" & vbNewLine
            Case 5 'full our config
                sBody = sBody & "      - full configuration details listed below" & vbNewLine
        End Select

        sBody = sBody & vbNewLine

        'Display original requirements data
        sBody = sBody & "This is a solution for the following requirements:" & vbNewLine
        sBody = sBody & Email_CurrReqs(nLensFamily)

        Select Case nLensFamily
            Case 4 'full mag.x
                sBody = EmailRFQ_magx(sBody, lSystem)
            Case 5 'full our config
                sBody = EmailRFQ_Mivanex(sBody, lSystem)
        End Select

        sBody = sBody & Email_Tail()
        Return sBody
    End Function
    ''' <summary>
    ''' Appends the full enLT_Mivanex configuration: the optics line with vignetting text,
    ''' optomechanical parts, non-user-supplied lighting sub-systems, the stepper control and
    ''' miscellaneous parts.
    ''' </summary>
    Private Function EmailRFQ_Mivanex(ByVal szBody As String, ByVal lSystem As Integer) As String
        Dim szOptics As String
        Dim pbVignet() As SystemMivanex.MivanexVignetStatus
        Dim sVignetWarn() As String
        Dim sTmp As String

        sTmp = vbNewLine & vbNewLine & "Full Mivanex configuration data:" & vbNewLine

        'Optics section - Ugly but necessary 30/4/12
        ReDim sVignetWarn(1)
        ' The function returns its result through sVignetWarn. Its own return value is stored but
        ' not used in this function.
        pbVignet = SelSysData_ConfiguratorVigWarn(sVignetWarn, True)

        ' A single layout uses only sVignetWarn(0). Every other layout lists both branches.
        Select Case ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                szOptics = "Optical system" & vbNewLine & "      .." & sVignetWarn(0)
            Case Else
                szOptics = "Optical system - dual FOV" & vbNewLine
                szOptics = szOptics & vbTab & "      ..branch 1: " & sVignetWarn(0) & vbNewLine
                szOptics = szOptics & vbTab & "      ..branch 2: " & sVignetWarn(1) & vbNewLine
        End Select
        sTmp = sTmp & vbTab & szOptics & vbNewLine

        ' The optomechanical parts are all listed with a quantity of 1.
        sTmp = sTmp & EmailRFQ_ListAddListItems(SysOptoMechPartsGetAll(), 1) & vbNewLine

        ' A lighting sub-system is listed only if the system has lighting and that kit is not
        ' supplied by the user, checked separately for coaxial and ring lighting.
        If HasSysGotLighting() And SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.COAXIAL) = False Then
            sTmp = sTmp & "Coaxial Illumination sub-system" & vbNewLine
            sTmp = sTmp & EmailRFQ_ListAddListItems(SysLightPartsAllGet(MIVANEX_SYS_LIGHT.COAXIAL), 1) & vbNewLine
        End If
        If HasSysGotLighting() And SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING) = False Then
            sTmp = sTmp & "Ring Illumination sub-system" & vbNewLine
            sTmp = sTmp & EmailRFQ_ListAddListItems(SysLightPartsAllGet(MIVANEX_SYS_LIGHT.RING), 1) & vbNewLine
        End If

        sTmp = sTmp & EmailRFQ_MivanexCtrl(sTmp)

        If HasSysGotMisc() Then
            sTmp = sTmp & "Miscellaneous items" & vbNewLine
            sTmp = sTmp & EmailRFQ_ListAddListItems(SysMiscPartsAllGet(), 1) & vbNewLine
        End If


        Return szBody & sTmp
    End Function
    ''' <summary>
    ''' Lists the stepper control parts with the number of steppers as their quantity, or returns an
    ''' empty string when there is no stepper.
    ''' </summary>
    Private Function EmailRFQ_MivanexCtrl(ByVal szIn As String) As String
        Dim sTmp As String
        Dim nStepperNo As Integer
        Dim nQty As Integer
        Dim szQty As String
        Dim lstDefCode As List(Of String)
        Dim lstAccCode As List(Of String)
        Dim bOmit As Boolean

        sTmp = ""

        lstAccCode = New List(Of String)
        lstDefCode = New List(Of String)

        ' All four arguments are outputs: the default and accessory part codes, the omit flag and
        ' the stepper count.
        SysCtrlPartsAllGet(lstDefCode, lstAccCode, bOmit, nStepperNo)

        szQty = ""
        ' The quantity follows the stepper count: 1 stepper gives "1x" per default part and 2 give
        ' "2x". Any other count leaves nQty at 0.
        Select Case nStepperNo
            Case 0 : Return ""
            Case 1 : nQty = 1
            Case 2 : nQty = 2
        End Select

        If nStepperNo = 0 Then Return ""

        sTmp = "Stepper control sub-system" & vbNewLine
        ' When bOmit is True, the accessory codes come first, each with quantity 1, and the
        ' default parts follow.
        If bOmit = True Then
            sTmp = sTmp & EmailRFQ_ListAddListItems(lstAccCode, 1)
        End If
        sTmp = sTmp & EmailRFQ_ListAddListItems(lstDefCode, nQty) & vbNewLine

        Return sTmp
    End Function
    ''' <summary>
    ''' Formats each part code as quantity, code and description on its own line. Format with "0x"
    ''' writes the quantity with a literal x, so 2 becomes "2x".
    ''' </summary>
    Private Function EmailRFQ_ListAddListItems(ByVal tList As List(Of String), ByVal nQuantity As Integer) As String
        Dim szName As String
        Dim nX As Integer
        Dim szPartCode As String
        Dim sItem As String

        sItem = ""
        For nX = 0 To tList.Count - 1
            szPartCode = tList.Item(nX)
            szName = Mivanex_PartDesc(szPartCode)

            sItem = sItem & Format(nQuantity, "0x") & "     " & szPartCode & "     " & szName & vbNewLine

        Next
        Return sItem
    End Function
    ''' <summary>
    ''' Formats the structured part list from PrintData. Each line gets quantity, part code,
    ''' description, an optional SWIR or VISIBLE label and the level and structure in brackets.
    ''' </summary>
    Private Function EmailRFQ_ListAddListItems(ByVal tList As List(Of PrintData.MivanexPartPrint), ByVal nQuantity As Integer) As String
        Dim szName As String
        Dim nX As Integer
        Dim szPartCode As String
        Dim sItem As String
        Dim tLine As PrintData.MivanexPartPrint
        Dim szPC As String
        Dim sTmp As String


        sItem = ""
        For nX = 0 To tList.Count - 1

            'Expand to reqd. params if SWIR only to make call book/order easier etc. for customers & Mivanex (sign-off req.)
            tLine = tList.Item(nX)
            szPartCode = tLine.szPartCode
            sTmp = ""
            ' A part code of two spaces marks a line with no real part. It gets only the indented
            ' description, with no quantity or code.
            If szPartCode <> "  " Then
                ' When SWIR-only is off, every code is used as it stands. When it is on, each part
                ' is classified, and SWIR parts get their alternative code plus a label.
                If MivanexSWIROnly = False Then     'In sync with fact that SWIR-only system exists
                    szPC = szPartCode
                Else
                    Select Case MivanexSWIRCompStatus(szPartCode)
                        Case SystemMivanexSWIR.MivanexCompSVIRStatus.enOCSS_SWIR
                            szPC = MivanexSWIRPartCodeAlt(szPartCode, False)
                            sTmp = "  SWIR "
                        Case SystemMivanexSWIR.MivanexCompSVIRStatus.enOCSS_VIS
                            szPC = szPartCode       'VISIBLE Normal visible part no.
                            sTmp = "  VISIBLE "
                        Case Else
                            szPC = szPartCode
                    End Select
                End If

                ' The description is looked up from the original code even when the SWIR
                ' alternative code is printed.
                szName = Mivanex_PartDesc(szPartCode)
                sItem = sItem & Format(nQuantity, "0x") & "     " & szPC & "     " & szName
                If sTmp <> "" Then sItem = sItem & sTmp
                ' The bracket is added only when a structure is set. For example, level "2" in
                ' structure "A" gives " [2 in A]".
                If tLine.szStructure <> "" Then
                    sItem = sItem & " [" & tLine.szLevel
                    If tLine.szStructure <> "" Then sItem = sItem & " in " & tLine.szStructure
                    sItem = sItem & "]"
                End If
            Else
                sItem = sItem & "     " & Mivanex_PartDesc(szPartCode)
            End If

            sItem = sItem & vbNewLine
        Next
        Return sItem
    End Function
    ''' <summary>
    ''' Appends the three part groups of the configuration: key optomechanics always, and the light
    ''' chain and filter units only when their print functions return True.
    ''' </summary>
    Private Function EmailRFQ_magx(ByVal szBody As String, ByVal lSystem As Integer) As String
        Dim x As Integer
        Dim nMax As Integer
        Dim sSubBody As String
        Dim szPartNos() As String
        Dim szItemName() As String
        Dim sCost() As Single


        x = 0

        ReDim szPartNos(0)
        ReDim szItemName(0)
        ReDim sCost(0)

        '1 Key optomechanics-------------------------------------------------------
        PrintmagXPrepArrays(szPartNos, szItemName, sCost)
        SystemMagXConfiguration.PrintMagX_CAToObj(lSystem, szPartNos, szItemName, sCost)

        sSubBody = vbNewLine & vbNewLine & "Full mag.x configuration data:"
        sSubBody = sSubBody & vbTab & "mag.x key optomechanics" & vbNewLine
        ' The loop bound comes from the item-name array, so the part number array is indexed with
        ' the same range.
        nMax = UBound(szItemName)
        For x = 0 To nMax
            sSubBody = sSubBody & szPartNos(x) & "     " & szItemName(x) & vbNewLine
        Next

        '2 Illumination-------------------------------------------------------
        PrintmagXPrepArrays(szPartNos, szItemName, sCost)
        If SystemMagXConfiguration.PrintMagX_Gr2LightChain(lSystem, szPartNos, szItemName, sCost) Then
            sSubBody = sSubBody & vbNewLine & vbTab & "mag.x light chain" & vbNewLine
            nMax = UBound(szItemName)
            For x = 0 To nMax
                sSubBody = sSubBody & szPartNos(x) & "     " & szItemName(x) & vbNewLine
            Next
        End If

        '3 Filters-------------------------------------------------------
        PrintmagXPrepArrays(szPartNos, szItemName, sCost)
        If SystemMagXConfiguration.PrintMagX_Gr3FilterPair(lSystem, szPartNos, szItemName, sCost) = True Then
            sSubBody = sSubBody & vbNewLine & vbTab & "mag.x filter unit[s]" & vbNewLine
            nMax = UBound(szItemName)
            For x = 0 To nMax
                sSubBody = sSubBody & szPartNos(x) & "     " & szItemName(x) & vbNewLine
            Next
        End If

        Return szBody & sSubBody & vbNewLine
    End Function
    ''' <summary>
    ''' Called before each part group in EmailRFQ_magx.
    ''' </summary>
    Private Sub PrintmagXPrepArrays(ByVal szPartNos() As String, ByVal szItemName() As String, ByVal sCost() As Single)
        ReDim szPartNos(0)
        ReDim szItemName(0)
        ReDim sCost(0)
    End Sub
#End Region

#Region "FormCodeHere"

    ''' <summary>
    ''' Fills the option lists of the specification and result-option combos and the camera adapter
    ''' list. It does not select values, which SyncLists and SyncCtrls do.
    ''' </summary>
    Private Sub FillLists()
        Dim bRet As Boolean

        'Specifications Tab
        FillComboSpecCong(cmbSpecCong)
        FillComboSpecObjType(cmbSpecObjType)
        FillComboSpecObjSizeDim(cmbSpecObjSizeDim)
        FillComboSpecImgSize(cmbSpecImgSize)
        ' When the circle-of-confusion list cannot be filled, the custom value box is shown in its
        ' place.
        bRet = FillComboSpecCOfC(cmbSpecCofC)
        ShowSpecCofCCustom(Not bRet)
        FillListLINOCameraAdapter(lstLINOCameraAdapter)
        FillComboCameras(cmbCameraType)

        'Result Options tab
        FillComboResOptDoFFn(cmbResOptDoFFn)
        FillComboResOptEFL(cmbResOptEFL)
        FillComboResOptMagScale(cmbResOptMagScale)
        FillComboResOptNosExtraSoln(cmbResOptNosSolnsExtra)
    End Sub
    ''' <summary>
    ''' Sets the column-visibility, USA-parts and EFL-offset check boxes from the stored flags.
    ''' </summary>
    Private Sub SyncCtrlsCheckBox()

        SyncCtrlCheckBoxState(Me._chkResShowCols_0, mbShowColType(0))
        SyncCtrlCheckBoxState(Me._chkResShowCols_1, mbShowColType(1))
        SyncCtrlCheckBoxState(Me._chkResShowCols_2, mbShowColType(2))
        SyncCtrlCheckBoxState(Me._chkResShowCols_3, mbShowColType(3))

        SyncCtrlCheckBoxState(Me.chkResShowUSAParts, SysResShowUSAPart())

        SyncCtrlCheckBoxState(chkResOptHEFLOffset, ReqsGetResOptEFLOffset())
    End Sub
    ''' <summary>
    ''' Sets each lens-flag check box from its requirement flag. The SWIR box follows
    ''' MivanexSWIROnly, and the focus-unit box follows the focus-type setting.
    ''' </summary>
    Private Sub SyncCtrlsLensFlags()
        SyncCtrlCheckBoxState(Me.chkResLensFlag_Standard, ReqsGetLensFlag(LensFlags.enLFg_00Standard))
        SyncCtrlCheckBoxState(Me.chkResLensFlag_NIR, ReqsGetLensFlag(LensFlags.enLFg_01NIR))
        SyncCtrlCheckBoxState(Me.chkResLensFlag_Prism, ReqsGetLensFlag(LensFlags.enLFg_02Prism))
        SyncCtrlCheckBoxState(Me.chkResLensFlag_Redundant, ReqsGetLensFlag(LensFlags.enLFg_03Redundant))
        SyncCtrlCheckBoxState(Me.chkResLensFlag_Metal, ReqsGetLensFlag(LensFlags.enLFg_04Metal))
        SyncCtrlCheckBoxState(Me.chkResLensFlag_Azimuth, ReqsGetLensFlag(LensFlags.enLFg_05Azimuth))
        SyncCtrlCheckBoxState(Me.chkResLensFlag_YYY, ReqsGetLensFlag(LensFlags.enLFg_07spare2))
        SyncCtrlCheckBoxState(Me.chkResLensFlag_MivanexSWIR, MivanexSWIROnly)

        SyncCtrlCheckBoxState(Me.chkResFocusTypeFlag_FocusUnit, ReqsGetUseFocusType(CyneTiaFocusType.enFT_FocusUnit))


    End Sub
    ''' <summary>
    ''' Maps a Boolean to Checked or Unchecked, so the boxes never get the Indeterminate state.
    ''' </summary>
    Private Sub SyncCtrlCheckBoxState(ByVal chkBox As CheckBox, ByVal bVal As Boolean)
        If bVal Then
            chkBox.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkBox.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    ''' <summary>
    ''' When camera data options are active, the circle-of-confusion value cannot be edited, and a
    ''' disabled label showing it takes the place of the combo and custom box.
    ''' </summary>
    Private Sub SyncCtrlsForCameraData()

        If ReqsGetCD_ActivateCameraDataOptions() Then
            Me.cmbSpecCofC.Visible = False
            Me.txtSpecCofCCustom.Visible = False

            With Me.lblSpecCofC
                .Visible = True
                .Enabled = False
                ' The label takes the combo's location and size, so it sits exactly where the
                ' hidden combo was.
                .Location = Me.cmbSpecCofC.Location
                .Size = Me.cmbSpecCofC.Size
                .Text = CofCValueFormated(ReqsGetSpecCircOfConf)
            End With

        Else
            Me.lblSpecCofC.Visible = False
            Me.cmbSpecCofC.Visible = True
            Me.txtSpecCofCCustom.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Enables the custom camera-body input only when camera data options are off and a custom body
    ''' is selected. It shows the results grid only when the camera body length is above zero.
    ''' </summary>
    Private Sub SyncCtrlsForCustCameraBody()
        Dim bFlag As Boolean

        If ReqsGetCD_ActivateCameraDataOptions = False Then
            bFlag = ReqsUseLINOCameraBodyCustom()
        Else
            bFlag = False
        End If
        Me.txtLINOCameraBodyCustVal.Enabled = bFlag
        ShowZALTANOCameraBodyLen()
        pnlLINOCameraBodyCust.Enabled = bFlag

        ' A camera body length of zero or less hides the results grid and shows the message
        ' picture in its place.
        If GetCameraBodyLen() > 0 Then
            grdResNET.Visible = True
            pctMIDABEX_CBDMsg.Visible = False
        Else
            grdResNET.Visible = False
            pctMIDABEX_CBDMsg.Visible = True
        End If

    End Sub

#End Region

End Class
