Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The custom width and height fields can be edited only when camera data options are off and
    ''' sensor type 0 is chosen. In every other case the frame shows the values of the standard
    ''' sensor or of the camera.
    ''' </summary>
    Private Sub SyncCustImgDimCtrls()

        Dim bStdSensorSize As Boolean
        Dim bSpecImgSizeCustEnabled As Boolean
        Dim nStdSensorSize As Short
        Dim sFrameCaption As String

        sFrameCaption = "Custom sensor value"

        'set the dimension ctrls once
        If Not ReqsGetCD_ActivateCameraDataOptions() Then
            cmbSpecImgSize.Enabled = True
            If ReqsGetSpecImgSizeType() = 0 Then
                bStdSensorSize = True
            Else
                bStdSensorSize = False
                sFrameCaption = "Standard sensor value"
            End If
        Else
            cmbSpecImgSize.Enabled = False
            bStdSensorSize = False
        End If

        lbl_fraSpecImgSizeCustom.Text = sFrameCaption
        pnlSpecImgSizeCustom.Enabled = bStdSensorSize

        txtSpecImgSizeCustWidth.Enabled = bStdSensorSize
        lblSpecImgSizeCustWidth.Enabled = bStdSensorSize
        lblSpecImgSizeCustWidth_.Enabled = bStdSensorSize
        chkSpecImgSizeLineSensor.Enabled = bStdSensorSize

        'individual case where this ctrl is not shown
        If Not ReqsGetCD_ActivateCameraDataOptions() Then
            If ReqsGetSpecImgSizeType() = 0 Then
                chkSpecImgSizeLineSensor.Visible = True
            Else
                ' For a standard sensor, the line sensor box is shown only if that sensor is
                ' linear.
                nStdSensorSize = ReqsGetSpecImgSizeType()
                chkSpecImgSizeLineSensor.Visible = _
                    IsStandardSensorLinear(nStdSensorSize)
            End If
        Else
            chkSpecImgSizeLineSensor.Visible = True
        End If

        ShowSpecImgLineSensor()

        'only the height ctrls are enabled/ disabled dynamically
        '(these ctrls are disabled for line sensors only)
        If bStdSensorSize Then
            ' A line scan sensor has no usable height, so the height fields stay disabled while
            ' line scan is set.
            bSpecImgSizeCustEnabled = ReqsGetSpecImgIsLineScan() = False
            txtSpecImgSizeCustHeight.Enabled = bSpecImgSizeCustEnabled
            lblSpecImgSizeCustHeight.Enabled = bSpecImgSizeCustEnabled
            lblSpecImgSizeCustHeight_.Enabled = bSpecImgSizeCustEnabled
        Else
            txtSpecImgSizeCustHeight.Enabled = bStdSensorSize
            lblSpecImgSizeCustHeight.Enabled = bStdSensorSize
            lblSpecImgSizeCustHeight_.Enabled = bStdSensorSize
        End If

        'displaying values
        ShowSpecImgSizeCustWidth()
        ShowSpecImgSizeCustHeight()

    End Sub

    Private Sub SyncSpecCongToolTip()
        'implemented for the txtSpecCongVal tooltip
        'these are NOT on a toolbar!
        Select Case ReqsGetSpecCongType()
            ' Type 0 is free working distance and type 1 is total working distance. Any other type
            ' leaves the old tooltip in place.
            Case 0
                ToolTip1.SetToolTip(txtSpecCongVal, "Enter free working" & Chr(13) & Chr(10) _
                                                    & " distance in mm")
            Case 1
                ToolTip1.SetToolTip(txtSpecCongVal, "Enter total working distance in mm")
        End Select

    End Sub

    Private Sub SyncCameraAdaptorCtrls()

        Dim nDispItem As Integer
        Dim nReqCA As Integer

        'sync the main variables first
        'note that this now only pends upon the ReqsSetCD_ActivateCameraDataOptions control
        '- that way the ctrl is disabled only if the custom camera body option is chosen
        nReqCA = ReqsGetLINOCameraAdapter()
        ' The stored adapter value is mapped to its position in the list. The list is locked while
        ' camera data options are active.
        nDispItem = CAAdapterToDisplayOrder(nReqCA)

        With lstLINOCameraAdapter
            .Enabled = ReqsGetCD_ActivateCameraDataOptions() = False
            .SelectedIndex = nDispItem
        End With

    End Sub

    Private Sub SyncCtrls()

        'sync the main screen input controls with the
        'stored requirements set for all appropriate controls

        'synchronize the textboxes and trackbars input ctrls
        ShowSpecCongVal()
        ShowSpecObjSizeVal()
        ShowSpecImgSizeCustWidth()
        ShowSpecImgSizeCustHeight()
        ShowSpecImgLineSensor()

        '(do before SyncCtrlsForCameraData)
        'sync the dimension ctrls first
        SyncCustImgDimCtrls()

        'sync the camera adaptor ctrls second
        SyncCameraAdaptorCtrls()

        SyncCtrlsForCustCameraBody()

        SyncCtrlsForCameraData()

        SyncCtrlsLensFlags()

        SyncCtrlsCheckBox()

        ShowProjectDesigner()
        ShowProjectNotes()

    End Sub

    ''Sync both menu and toolstrip items
    Private Sub SyncMenus()

        'Set Items
        mcFileMenu.MenuSync(tlbsplOpen)
    End Sub

    Private Sub SyncLists()
        'sync the selections of all of the combo ctrls with the requirements structure

        Dim nDispItem As Integer

        'main variables - first part
        Dim rec As Requirements.Reqs
        ' rec is read once. Values written back by SyncComboCofC and SyncComboMagScale do not show
        ' up in rec.
        rec = ReqsGet()

        SyncCombo(Me.cmbSpecCong, rec.nSpecCongType)
        SyncCombo(Me.cmbSpecObjType, rec.nSpecObjType)
        SyncCombo(Me.cmbSpecObjSizeDim, rec.nSpecObjSizeDim)

        ' The ItemData of cmbSpecImgSize holds the display position, not the raw sensor type, so
        ' the type is mapped first.
        nDispItem = SensorItemToDisplayOrder(rec.nSpecImgSizeType)
        SyncCombo(Me.cmbSpecImgSize, nDispItem)
        'done to avoid excess code for a sim case - resync (cmbSpecImgSize does not actually
        'use a requirement) when switching from CD to no CD - the first part sets
        'std sensor to what the machine choose as std sensor and then this code
        '"re-sets" the combobox to the non-CD selection "custom"
        If (ReqsGetCD_ActivateCameraDataOptions() = True) Then
            Me.cmbSpecImgSize.SelectedIndex = SensorItemToDisplayOrder(0)
        End If

        SyncCombo(Me.cmbResOptDoFFn, rec.nResOptDoFFn)
        SyncCombo(Me.cmbResOptEFL, rec.nResOptEFL)
        SyncComboCofC(Me.cmbSpecCofC, rec.sSpecCircOfConf)
        SyncComboMagScale(Me.cmbResOptMagScale, rec.sResOptMagScale)
        SyncCombo(Me.cmbResOptNosSolnsExtra, rec.nResOptNosSolnExtra)

        nDispItem = CAAdapterToDisplayOrder(rec.nLINOCameraAdapter)
        SyncList(Me.lstLINOCameraAdapter, nDispItem)

        SyncComboCamera(Me.cmbCameraType, rec.DCamera.PartNos)


    End Sub

    Private Sub SyncWarnings()

        'show the warning fld
        If ReqsGetResOptMagScale() > 1 Then
            lblResOptMagScale.Visible = True
        Else
            lblResOptMagScale.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' If several items carry nVal in ItemData, the last one is selected. If none do, the current
    ''' selection is left as it is.
    ''' </summary>
    Private Sub SyncCombo(ByRef cmbToSync As System.Windows.Forms.ComboBox, _
                ByRef nVal As Short)
        'sync combos with active combo state defined by the CA value
        Dim index As Short
        Dim nMax As Short

        With cmbToSync
            nMax = .Items.Count - 1
            For index = 0 To nMax
                'testing the value at the current index
                If VB6.GetItemData(cmbToSync, index) = nVal Then
                    .SelectedIndex = index
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Item 0 is the custom entry, and item n shows preset CofCPresetValue(n - 1). Matching needs
    ''' exact Single equality, so a value that differs only by rounding falls through to the custom
    ''' entry.
    ''' </summary>
    Private Sub SyncComboCofC(ByRef cmbToSync As System.Windows.Forms.ComboBox, _
                      ByRef sCofCReq As Single)
        'sync combos with active combo state defined by the CA value
        Dim distance As Single
        Dim nIndex As Short
        Dim index As Short
        Dim nMax As Short
        Dim sCofCReqTemp As Single     'For Best Fit Value

        'setting an initial value for the closest fit
        sCofCReqTemp = 100

        With cmbToSync
            nMax = .Items.Count - 1

            'testing each element of the array
            For index = 1 To nMax 'index = 1 skipping the first custom item

                nIndex = index - 1
                distance = System.Math.Abs(sCofCReq - CofCPresetValue(nIndex))

                'if in the array
                If distance = 0 Then
                    .SelectedIndex = index
                    ShowSpecCofCCustom(False)
                    Exit Sub
                End If

            Next

            'no custom value set - store the default preset value
            If sCofCReq = 0 Then
                ReqsSetSpecCircOfConf(CofCPresetValue(CofCValueDefItem()))
            End If

            'if not in the array then set the value
            ShowSpecCofCCustom(True)
            .SelectedIndex = 0

        End With

    End Sub

    ''' <summary>
    ''' Picks the preset nearest to sMagScaleReq, assuming MagScaleValue(index) follows the combo's
    ''' item order. An exact match only selects the item. Otherwise the nearest preset is selected
    ''' and written back, so the stored scale snaps to a preset. With presets 0.5, 1 and 2 and a
    ''' request of 1.3, the gaps are 0.8, 0.3 and 0.7, so 1 is selected and stored. On a tie the
    ''' first item wins, because the test is strict.
    ''' </summary>
    Private Sub SyncComboMagScale(ByRef cmbToSync As System.Windows.Forms.ComboBox, _
                          ByRef sMagScaleReq As Single)
        'limit of two decimal places
        Dim nMinIndex As Short
        Dim index As Short
        Dim nMax As Short
        Dim sOffSetBetweenDiffs As Single
        Dim sDiff As Single

        'initial value in the loop
        sOffSetBetweenDiffs = 100

        'set the combo to the min val
        With cmbToSync
            nMax = .Items.Count - 1

            'testing each element of the array
            For index = 0 To nMax
                sDiff = System.Math.Abs(sMagScaleReq - MagScaleValue(index))

                'if in the array
                If sDiff = 0 Then
                    .SelectedIndex = index
                    Exit Sub
                ElseIf sDiff < sOffSetBetweenDiffs Then
                    nMinIndex = index
                    sOffSetBetweenDiffs = sDiff
                End If

            Next

            ' nMinIndex starts at 0, so item 0 is used if no gap is below 100.
            .SelectedIndex = nMinIndex
            ReqsSetResOptMagScale(MagScaleValue(.SelectedIndex))

        End With

    End Sub

    Private Sub SyncComboCamera(ByVal cmbCameraType As System.Windows.Forms.ComboBox, _
                            ByVal szCD_PartNos As String)

        Dim nCameraIndex As Integer
        Dim szMessage As String = ""

        If ReqsGetCD_ActivateCameraDataOptions() = False Then
            cmbCameraType.SelectedIndex = 0
        Else
            ' The adapter is passed as the text of its integer value. A result of 0 together with
            ' a non-blank part number means the stored camera was not found.
            nCameraIndex = CameraData.CameraForPartNos(GetCD_PartNos(), _
                CStr(CInt(ReqsGetCD_CameraAdapter())))

            'bug 1546
            'test if not in current db -- if whacked out value > crashes program
            'so reset it to first cam body and dont let it crash!
            If nCameraIndex = 0 And szCD_PartNos.Trim <> "" Then
                'reset flag
                ReqsSetCD_ActivateCameraDataOptions(False)

                'message user
                szMessage = "Camera  '" & szCD_PartNos & "' is not in your camera lists." & vbCrLf & vbCrLf
                szMessage &= "ValteLix will display the manual camera data option."
                MsgBox(szMessage, MsgBoxStyle.Exclamation)
            End If

            cmbCameraType.SelectedIndex = nCameraIndex
        End If

        'matched the radio button - ie: which camera body option is chosen - active combo choice
        If ReqsGetCD_ActivateCameraDataOptions() = False Then
            'manual camera data is chosen
            cmbSpecImgSideCtrl54.SelectedIndex = 0
            cmbCameraType.Visible = False
        Else
            cmbSpecImgSideCtrl54.SelectedIndex = 1
            cmbCameraType.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' Follows the same rule as SyncCombo: the last match wins, and with no match nothing changes.
    ''' </summary>
    Private Sub SyncList(ByRef lstToSync As System.Windows.Forms.ListBox, _
                       ByRef nVal As Short)
        'similar proc to SyncCombo - used for both lists and combos as appropriate
        Dim index As Short
        Dim nMax As Short

        With lstToSync
            nMax = .Items.Count - 1
            For index = 0 To nMax
                'testing the value at the current index
                If VB6.GetItemData(lstToSync, index) = nVal Then
                    .SelectedIndex = index
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' TrackBar.Value throws ArgumentOutOfRangeException if nSldVal lies outside Minimum..Maximum.
    ''' </summary>
    Private Sub SyncTrackBar(ByRef tbar As System.Windows.Forms.TrackBar, _
                     ByVal nSldVal As Short)

        'does not draw the slider as multiple collisions occur - even if the property is set
        tbar.Value = nSldVal

    End Sub

    ''' <summary>
    ''' Action codes: 3 is the working distance slider, 7 the object size slider, 9 the
    ''' magnification slider, and 34 or 35 all three. For these, the slider position is saved and
    ''' reset to 0, and the reference value is re-read from the requirements, so later moves are
    ''' taken relative to the new value. Codes 4, 8 and 10 record the current trackbar position and
    ''' keep the previous one as backup. Code 5 only redraws the object slider.
    ''' </summary>
    Private Sub SliderBkup(ByRef nAction As Short)

        Select Case nAction
            Case 1
                msSpecCongRefVal = ReqsGetSpecCongVal()
                msSpecObjSizeRefVal(0) = ReqsGetSpecObjSizeVal()
                msSpecObjSizeRefVal(1) = ReqsGetSpecObjSize_Mag()
            Case 3
                mnSpecCongSldValBkup = mnSpecCongSldVal
                mnSpecCongSldVal = 0
                SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                msSpecCongRefValBkup = msSpecCongRefVal
                msSpecCongRefVal = ReqsGetSpecCongVal()
            Case 7
                mnSpecObjSizeSldValBkup(0) = mnSpecObjSizeSldVal(0)
                mnSpecObjSizeSldVal(0) = 0
                SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                msSpecObjSizeRefValBkup(0) = msSpecObjSizeRefVal(0)
                msSpecObjSizeRefVal(0) = ReqsGetSpecObjSizeVal()
            Case 9
                mnSpecObjSizeSldValBkup(1) = mnSpecObjSizeSldVal(1)
                mnSpecObjSizeSldVal(1) = 0
                SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                msSpecObjSizeRefValBkup(1) = msSpecObjSizeRefVal(1)
                msSpecObjSizeRefVal(1) = ReqsGetSpecObjSize_Mag()
            Case 34, 35
                mnSpecCongSldValBkup = mnSpecCongSldVal
                mnSpecObjSizeSldValBkup(0) = mnSpecObjSizeSldVal(0)
                mnSpecObjSizeSldValBkup(1) = mnSpecObjSizeSldVal(1)
                mnSpecCongSldVal = 0
                mnSpecObjSizeSldVal(0) = 0
                mnSpecObjSizeSldVal(1) = 0
                SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                ' One trackbar serves two uses. Index 0 holds the size position (object type 0)
                ' and index 1 the magnification position, and only the one for the current type is
                ' drawn.
                If ReqsGetSpecObjType() = 0 Then
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
                msSpecCongRefValBkup = msSpecCongRefVal
                msSpecObjSizeRefValBkup(0) = msSpecObjSizeRefVal(0)
                msSpecObjSizeRefValBkup(1) = msSpecObjSizeRefVal(1)
                msSpecCongRefVal = ReqsGetSpecCongVal()
                msSpecObjSizeRefVal(0) = ReqsGetSpecObjSizeVal()
                msSpecObjSizeRefVal(1) = ReqsGetSpecObjSize_Mag()
            Case 4
                mnSpecCongSldValBkup = mnSpecCongSldVal
                mnSpecCongSldVal = CShort(tbarSpecCongVal.Value)
            Case 8
                mnSpecObjSizeSldValBkup(0) = mnSpecObjSizeSldVal(0)
                mnSpecObjSizeSldVal(0) = CShort(tbarSpecObjSize.Value)
            Case 10
                mnSpecObjSizeSldValBkup(1) = mnSpecObjSizeSldVal(1)
                mnSpecObjSizeSldVal(1) = CShort(tbarSpecObjSize.Value)
            Case 5
                If ReqsGetSpecObjType() = 0 Then
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
        End Select

    End Sub

    ''' <summary>
    ''' These swaps exchange the backup and current values, so running the same undo twice restores
    ''' the state it started from.
    ''' </summary>
    Private Sub SliderUndo(ByRef nAction As Short)

        Select Case nAction
            Case 3
                Swap_int(mnSpecCongSldValBkup, mnSpecCongSldVal)
                SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                Swap_sng(msSpecCongRefValBkup, msSpecCongRefVal)
            Case 7
                Swap_int(mnSpecObjSizeSldValBkup(0), mnSpecObjSizeSldVal(0))
                SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Swap_sng(msSpecObjSizeRefValBkup(0), msSpecObjSizeRefVal(0))
            Case 9
                Swap_int(mnSpecObjSizeSldValBkup(1), mnSpecObjSizeSldVal(1))
                SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                Swap_sng(msSpecObjSizeRefValBkup(1), msSpecObjSizeRefVal(1))
            Case 34, 35
                Swap_int(mnSpecCongSldValBkup, mnSpecCongSldVal)
                Swap_int(mnSpecObjSizeSldValBkup(0), mnSpecObjSizeSldVal(0))
                Swap_int(mnSpecObjSizeSldValBkup(1), mnSpecObjSizeSldVal(1))
                SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                If ReqsGetSpecObjType() = 0 Then
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
                Swap_sng(msSpecCongRefValBkup, msSpecCongRefVal)
                Swap_sng(msSpecObjSizeRefValBkup(0), msSpecObjSizeRefVal(0))
                Swap_sng(msSpecObjSizeRefValBkup(1), msSpecObjSizeRefVal(1))
            Case 4
                Swap_int(mnSpecCongSldValBkup, mnSpecCongSldVal)
                SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
            Case 8
                Swap_int(mnSpecObjSizeSldValBkup(0), mnSpecObjSizeSldVal(0))
                SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
            Case 10
                Swap_int(mnSpecObjSizeSldValBkup(1), mnSpecObjSizeSldVal(1))
                SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
            Case 5
                If ReqsGetSpecObjType() = 0 Then
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
        End Select

    End Sub

    Private Sub SetupNoCAWarning()

        SetupNoCBDTextDraw()

    End Sub

    Private Function ShowGridCosts() As Boolean

        ShowGridCosts = mbShowCostGrd

    End Function

    Private Sub ShowZALTANOCameraBodyLen()

        txtLINOCameraBodyCustVal.Text = VB6.Format(GetCameraBodyLen(), "0.0#mm")

    End Sub

    Private Sub ShowFileTitle(ByRef szFileTitle As String)

        Dim clsApp As New CSApplication

        ' A blank or all-space title gets the default caption suffix.
        If Trim(szFileTitle) <> "" Then
            'change the caption to reflect that
            Me.Text = clsApp.FormCaption & " - " & szFileTitle
        Else
            Me.Text = clsApp.FormCaption & " - Lens Selector "
        End If

    End Sub

    Private Sub ShowProjectNotes()

        'notes control is shown here
        txtProjNotes.Text = GetProjectNotes()

    End Sub

    Private Sub ShowProjectDesigner()

        'just show the project desinger that is loaded from file
        txtProjDesigner.Text = GetProjectDesigner()

    End Sub

    Private Sub ShowSpecCongVal()

        'note no metric conversion values or strings exist anymore
        ReqsSpecCongValShow(txtSpecCongVal)

    End Sub

    Private Sub ShowSpecImgSizeCustHeight()

        Dim aResult As Single

        With Me.txtSpecImgSizeCustHeight
            aResult = GetSpecImgSizeCustForDisplay(0)
            ' Index 0 is height and index 1 is width. For a standard sensor type, the standard
            ' value replaces the custom text. "0.0#mm" shows one or two decimals, so 6.4 becomes
            ' "6.4mm" and 6.456 becomes "6.46mm".
            .Text = Format(CnvHalfHeightToDispSize(aResult), "0.0#mm")
            'displays std text only, if necessary
            If ReqsGetSpecImgSizeType() <> 0 Then
                aResult = GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeType, 0)

                .Text = Format(CnvHalfHeightToDispSize(aResult), "0.0#mm")
            End If

        End With

    End Sub

    Private Sub ShowSpecImgSizeCustWidth()

        'note no metric conversions exist anymore
        Dim aResult As Single

        With Me.txtSpecImgSizeCustWidth
            aResult = GetSpecImgSizeCustForDisplay(1)
            .Text = Format(CnvHalfHeightToDispSize(aResult), "0.0#mm")

            'displays std text only, if necessary
            If ReqsGetSpecImgSizeType() <> 0 Then
                aResult = GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeType, 1)
                .Text = Format(CnvHalfHeightToDispSize(aResult), "0.0#mm")
            End If

        End With

    End Sub

    Private Sub ShowSpecCofCCustom(ByVal bShow As Boolean)

        'either clear this field or set a value in the box:
        If bShow = False Then
            Me.txtSpecCofCCustom.Text = ""
            Me.txtSpecCofCCustom.Enabled = False
        Else
            'show and set the ctrl val
            Me.txtSpecCofCCustom.Text = CofCValueFormated(ReqsGetSpecCircOfConf())
            Me.txtSpecCofCCustom.Enabled = True
        End If

    End Sub

    Private Sub ShowSpecImgLineSensor()


        With chkSpecImgSizeLineSensor
            If ReqsGetSpecImgIsLineScan() Then
                .CheckState = System.Windows.Forms.CheckState.Checked
            Else
                .CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End With

    End Sub

    Private Sub ShowSpecObjSizeVal()

        Dim sTemp As String
        Dim CurrentMM As Single

        'Condition:  Height or Width
        If ReqsGetSpecObjType() = 0 Then
            CurrentMM = ReqsGetSpecObjSizeVal()
            sTemp = VB6.Format(CnvHalfHeightToDispSize(CurrentMM), "0.0#mm")
        Else
            ' Object type 0 is shown as a size in mm, and any other type as a magnification with
            ' up to four decimals, so 0.25 shows as "0.25x".
            sTemp = VB6.Format(ReqsGetSpecObjSize_Mag(), "0.0###x")
        End If

        'display the value
        Me.txtSpecObjSizeVal.Text = sTemp

    End Sub

    ''' <summary>
    ''' mnSelectedSys is clamped to the range 1 to TotalSystemsGood(). With no good systems, row 0
    ''' is selected and nSysSelCodeIndex stays 0, and that 0 is what the drawing, data and cost
    ''' routines receive.
    ''' </summary>
    Private Sub SystemDisplay(ByRef bForcetoOne As Boolean)

        Dim nSysSelCodeIndex As Integer
        Dim nRowSelected As Short

        'range between 1 and Systems.TotalSystemsGood  - set based on the total systems good
        If mnSelectedSys < 1 Then
            mnSelectedSys = 1
        ElseIf mnSelectedSys > TotalSystemsGood() Then
            mnSelectedSys = TotalSystemsGood()
        End If

        With Me.grdResNET
            .MultiSelect = False

            If .RowCount > 1 Then
                'retain the current body selected so we dont lose it - try to match
                'the exact grid row for the body selected
                If Not MatchedRow(nRowSelected) Then
                    nRowSelected = RowForSys(mnSelectedSys)
                End If
            Else
                nRowSelected = 0
            End If

            'make the row selection only if there are any systems
            If TotalSystemsGood() = 0 Then
                nRowSelected = 0
            End If

            If .RowCount > 0 Then
                .Rows(nRowSelected).Selected = True
            End If

            'get the system code from the displayed row in the grid
            'if there is no solution - no good system selected and therefore 0 total
            If (TotalSystemsGood() > 0) Then
                nSysSelCodeIndex = FindSystemForItem(mnSelectedSys)
            End If
        End With

        On Error GoTo 0
        SchematicSelDraw2008(nSysSelCodeIndex)

        'Bring up the Graphic Selected Vignette
        UpdateGraphicsVignet(nSysSelCodeIndex)

        'update upper data fields for proposed systems
        SystemSelSysDataDisp(nSysSelCodeIndex, nRowSelected, lblDataOne)
        SystemSelSysDraw2008(nSysSelCodeIndex, picPartsDrg, hscrPartsDrg.Value, _
            hscrPartsDrg.Height)

        'write the code to the cost columns of the Res grid
        CostGridFill_MV52imf(grdCostsNET, nSysSelCodeIndex)

        CurrSysPDFPreviewRefresh()

    End Sub

    ''' <summary>
    ''' A match on the full system code is tried first, then a match on the short code, and the
    ''' fallback is system 1. nRow and mnSelectedSys are both written as side effects.
    ''' </summary>
    Private Function MatchedRow(ByRef nRow As Integer) As Boolean

        'this is set based on the Results Grid - use the current row selected on a match
        '      change the selected system

        'we need to get the code for all of the good systems and find the max index
        'of a loop to get it
        'within the loop if the code from that index equals the system
        'that we have, then set the selected system, along with the row.

        Dim nMaxIndex As Integer
        Dim nMaxIndexTemp As Integer
        Dim sCodeCurr As String
        Dim sCodeCurrShort As String
        Dim index As Integer

        'get the size of the total systems for the loop
        nMaxIndexTemp = TotalSystemsGood()

        For index = 1 To nMaxIndexTemp

            'if i is the selected values, then use that as the match and exit the proc,
            'if not, then continue to next item
            nMaxIndex = FindSystemForItem(index)
            sCodeCurr = GetSystemCode(nMaxIndex)

            If mszSelectedSysCode = sCodeCurr Then
                'we got it
                nRow = RowForSys(index)
                mnSelectedSys = index
                Return True
            End If

        Next

        'use the short code here
        For index = 1 To nMaxIndexTemp

            nMaxIndex = FindSystemForItem(index)
            sCodeCurrShort = GetSystemCodeShort(nMaxIndex)
            If mszSelectedSysCodeShort = sCodeCurrShort Then
                'we got it
                nRow = RowForSys(index)
                mnSelectedSys = index
                Return True
            End If
        Next
        'no match - selected system = 1
        nRow = RowForSys(1)
        mnSelectedSys = 1
        Return True

    End Function

    ''' <summary>
    ''' System n is on grid row n + 1, so system 1 is on row 2 and system 3 is on row 4.
    ''' </summary>
    Private Function RowForSys(ByVal nSelectedSys As Int16) As Int64

        'due to offset between the system and row var
        Return nSelectedSys + 2S - 1

    End Function

    ''' <summary>
    ''' The steps run in order: the best systems are found, the grid is rebuilt, and then a row is
    ''' selected and drawn. SystemDisplay depends on the grid already being filled.
    ''' </summary>
    Private Sub UpdateResults()
        'the systems class methods call each other - don't add to this proc,
        'add to the proc in the system class

        Systems.SystemsFindBest()

        SystemsDisplay2008()

        SystemDisplay(True)
    End Sub

    Private Sub chkResShowAllExt_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkResShowAllExt.CheckStateChanged

        'say that not an option
        If StateMachine.SMGet() = 1 Then
            Exit Sub
        Else
            'update properties flag to avoid loops
            StateMachine.SMSet(1)
        End If

        'update global property
        If chkResShowAllExt.CheckState = CheckState.Checked Then
            SysResShowExtSolnsSet(True)
        Else
            SysResShowExtSolnsSet(False)
        End If

        'enable/ disable the combobox control
        cmbResOptNosSolnsExtra.Enabled = SysResShowExtSolns()

        'update the grid to show user controls on results
        SystemsDisplay2008()
        SystemDisplay(True)

        'reset bit flag so events can be processed by users
        StateMachine.SMSet(0)

    End Sub

    Private Sub chkResShowCols_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkResShowCols.CheckStateChanged
        ' The index of the box that changed, within the control array, comes from the sender.
        Dim Index As Short = chkResShowCols.GetIndex(eventSender)

        If chkResShowCols.Item(Index).CheckState = CheckState.Checked Then
            mbShowColType(Index) = True
        Else
            mbShowColType(Index) = False
        End If

        'refresh data
        SystemsDisplay2008()
        SystemDisplay(True)

    End Sub

    Private Sub chkResShowUSAParts_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkResShowUSAParts.CheckStateChanged

        'update global property
        If chkResShowUSAParts.CheckState = System.Windows.Forms.CheckState.Checked Then
            SysResShowUSAPartSet(True)
        Else
            SysResShowUSAPartSet(False)
        End If

        'don't refresh if loading
        If mbDuringLoad Then
            Exit Sub
        End If

        'refresh data
        SystemDisplay(True)
        ' frmLenses is updated only after all forms have loaded.
        If (gbFrmAllLoaded = True) Then
            My.Forms.frmLenses.ForceUpdate()
        End If

    End Sub

    Private Sub chkSpecImgSizeLineSensor_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSpecImgSizeLineSensor.CheckedChanged

        'exit if the action is on the machine
        If StateMachine.SMGet() = 1 Then
            Exit Sub
        Else
            StateMachine.SMSet(1)
        End If

        'backup state
        BackupReqs(11)


        'process
        With chkSpecImgSizeLineSensor

            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                ReqsSetSpecImgSizeLineSensor(True)
            Else
                ReqsSetSpecImgSizeLineSensor(False)
            End If

        End With


        'update dimensions for custom widths and image sizes
        ReqsSetSpecImgSizeDimRefresh()

        'refresh sensor control and lens results sheet
        SyncCustImgDimCtrls()
        'recalc graph
        UpdateResults()

        'reset ui bit flag
        StateMachine.SMSet(0)

    End Sub
    Private Sub _chkResShowCols_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _chkResShowCols_0.CheckedChanged
        ' Passes this box's fixed index, since the handler is bound to one control.
        Dim Index As Integer = 0
        CheckResColsChanged(Index, _chkResShowCols_0.CheckState)
    End Sub
    Private Sub _chkResShowCols_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _chkResShowCols_1.CheckedChanged
        Dim Index As Integer = 1
        CheckResColsChanged(Index, _chkResShowCols_1.CheckState)
    End Sub


End Class
