Option Explicit On

Imports System.Windows.Forms.DialogResult
Imports System.Math

Public Class frmAfocalLimits

    ''' <summary>
    ''' True from construction until the end of Load, so the SelectedIndexChanged and Resize events
    ''' raised while InitializeComponent and SyncCtrls fill the controls do not change
    ''' mtAfocalLimits, enable OK or draw the plot early.
    ''' </summary>
    Private Shadows mbDuringLoad As Boolean
    Private mbUpdate As Boolean

    Private Shadows msMagTarg As Single
    Private Shadows msFWDTarg As Single
    Private Shadows mtAfocalLimits As PlotMagFWDAfocal.AfocalConstraints

    Private m_BitmapPartsDrg As Bitmap          'to store parts of plot drawing when drawing selection series

    ''' <summary>
    ''' Step value, one above the index in cmbMivanexSensorSizeScaling, e.g. step 3 is index 2, "15%
    ''' [default]". With ten items, steps 1 to 10 map to an entry; 0 gives index -1 (no selection),
    ''' above 10 throws ArgumentOutOfRangeException.
    ''' </summary>
    Private mnCTImageSizeAllowStep As Integer

    Const STEP_SIZE_CMB_OFFSET = 1             'offset in combo box [zero-based]

    Public Sub New()
        MyBase.New()

        ' Set before InitializeComponent, because setting ClientSize there can raise Resize before
        ' any limits exist.
        mbDuringLoad = True
        mbUpdate = False
        msMagTarg = 0.0
        msFWDTarg = 0.0
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Targets and limits must be set before ShowDialog, since Load calculates and plots from them.
    ''' </summary>
    Public Shadows Function Display(ByVal sMagTarg As Single, _
                                    ByVal sFWDTarg As Single) As Boolean

        mbDuringLoad = True

        msMagTarg = sMagTarg
        msFWDTarg = sFWDTarg

        mtAfocalLimits = PlotMagFWDAfocal.LimValues     'Get current limits to work with
        'Get display image size scaling factor
        mnCTImageSizeAllowStep = SystemMivanex.CTImageSizeAllowStep

        ' ShowDialog blocks until OK or Cancel closes the form, so mbUpdate is read only after the
        ' dialog ends.
        Me.ShowDialog()

        Return mbUpdate

    End Function

    Private Sub SyncCtrls()

        ' nLimFWDType is used directly as the list index, so its values must follow the item
        ' order: data file values, mm, %.
        cmbLimFWDType.SelectedIndex = mtAfocalLimits.nLimFWDType

        'Show current FWD values for current limit type
        PlotMagFWDAfocal.FillCombosFWD(cmbLimFWDMin, cmbLimFWDMax, mtAfocalLimits)

        'Show current MAG % value
        PlotMagFWDAfocal.FillComboMag(cmbLimMagPercent, mtAfocalLimits)

        PlotMagFWDAfocal.FillComboAfocalMaxNos(cmbAfocalMaxNos, mtAfocalLimits)

        'Optems only checkbox
        If PlotMagFWDAfocal.SystemsAfocalMaxOptemsOnly() Then
            chkAfocalMaxNosMivanex.CheckState = CheckState.Checked
        Else
            chkAfocalMaxNosMivanex.CheckState = CheckState.Unchecked
        End If

        'set step-wise display image size scale factor to current
        '[convert step size to to zero-based list offset]
        cmbMivanexSensorSizeScaling.SelectedIndex = mnCTImageSizeAllowStep - STEP_SIZE_CMB_OFFSET


    End Sub

    'Sync FWD limits controls to current FWD type
    Private Sub SyncFWDs()
        ' In the default type both FWD limit combos are disabled, so their handlers only see user
        ' changes for the mm or % types.
        Dim bFWDOptionActive As Boolean = True

        'Disable this control if we are using 'default' FWD values..
        If mtAfocalLimits.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_DEFAULT Then
            bFWDOptionActive = False
        End If

        cmbLimFWDMin.Enabled = bFWDOptionActive

        cmbLimFWDMax.Enabled = bFWDOptionActive


    End Sub

    ''' <summary>
    ''' OK starts disabled and is enabled only here, after a limit has actually changed.
    ''' </summary>
    Private Sub UpdateResOK()

        comOK.Enabled = True
        lblCaption2.ForeColor = Drawing.Color.Black

        UpdateRes()

    End Sub

    'Plot and calc current values
    Private Sub UpdateRes()

        'Get possible config for this mag/FWD & current limits..
        PlotMagFWDAfocal.CalcSysInLimits(msMagTarg, msFWDTarg, mtAfocalLimits)

        ' The plot, limits label and solutions list are drawn after CalcSysInLimits has run for
        ' the current limits.
        PlotMagFWDAfocal.PlotAfocalMagFWD(Me.picFWDvMag, m_BitmapPartsDrg, _
                                          msMagTarg, msFWDTarg, _
                                          mtAfocalLimits)
        PlotMagFWDAfocal.AfocalMagFWDLimsDisplay(lblResCurrLimits, _
                                                 msMagTarg, msFWDTarg, _
                                                 mtAfocalLimits)

        PlotMagFWDAfocal.AfocalSolutionsDisplay(lstResCurrSys, mtAfocalLimits)

    End Sub

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click

        ' Limits go to the session store only on OK; Cancel stores nothing.
        mbUpdate = True

        'Store limit setting temporarily for this program run
        PlotMagFWDAfocal.LimValuesTempStore(mtAfocalLimits)
        'Store setting for image display scaling without affecting program state
        SystemMivanex.CTImageSizeAllowStep() = mnCTImageSizeAllowStep

        Me.Close()

    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click

        mbUpdate = False

        Me.Close()

    End Sub

    Private Sub frmAfocalLimits_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Icon = frmMain.Icon

        FormFormat.ExUIUpdt_ReStyleFormCtrls(Me, True, True)

        ' Must run before SyncFWDs, which reads the FWD type these controls were set from.
        SyncCtrls()

        SyncFWDs()          'Disable FWD controls not in use

        UpdateRes()

        ' Cleared last, so only user changes after this point count as edits.
        mbDuringLoad = False

    End Sub

    Private Sub frmAfocalLimits_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Resize covers maximize and restore, where ResizeEnd is not raised.
        If Not mbDuringLoad Then
            PlotMagFWDAfocal.PlotAfocalMagFWD(Me.picFWDvMag, m_BitmapPartsDrg, _
                                                msMagTarg, msFWDTarg, _
                                                mtAfocalLimits)
        End If
    End Sub

    Private Sub frmAfocalLimits_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If mbDuringLoad Then Exit Sub

        PlotMagFWDAfocal.PlotAfocalMagFWD(Me.picFWDvMag, m_BitmapPartsDrg, _
                                            msMagTarg, msFWDTarg, _
                                            mtAfocalLimits)
    End Sub

    Private Sub chkAfocalMaxNosMivanex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfocalMaxNosMivanex.CheckedChanged
        If mbDuringLoad Then Exit Sub

        If chkAfocalMaxNosMivanex.CheckState = CheckState.Checked Then
            mtAfocalLimits.bAfocalMaxNosMivanexOnly = True
        Else
            mtAfocalLimits.bAfocalMaxNosMivanexOnly = False
        End If

        UpdateResOK()

    End Sub

    Private Sub cmbAfocalMaxNos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAfocalMaxNos.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        ' The stored value is the list index, not a count; comparing first keeps a reselection of
        ' the same item from enabling OK.
        If mtAfocalLimits.nAfocalMaxNos <> cmbAfocalMaxNos.SelectedIndex Then

            mtAfocalLimits.nAfocalMaxNos = cmbAfocalMaxNos.SelectedIndex

            UpdateResOK()

        End If

    End Sub

    Private Sub cmbLimFWDType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLimFWDType.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        If mtAfocalLimits.nLimFWDType <> cmbLimFWDType.SelectedIndex Then

            ' The type is stored first, because FillCombosFWD and SyncFWDs both read it.
            mtAfocalLimits.nLimFWDType = cmbLimFWDType.SelectedIndex

            PlotMagFWDAfocal.FillCombosFWD(cmbLimFWDMin, cmbLimFWDMax, mtAfocalLimits)
            SyncFWDs()        'Disable values as necessary

            UpdateResOK()

        End If

    End Sub

    Private Sub cmbLimFWDMin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLimFWDMin.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        ' Any type other than mm, the default type included, writes to the % field.
        If mtAfocalLimits.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM Then
            If mtAfocalLimits.nLimFWDMinMM <> cmbLimFWDMin.SelectedIndex Then
                mtAfocalLimits.nLimFWDMinMM = cmbLimFWDMin.SelectedIndex
                UpdateResOK()
            End If
        Else
            If mtAfocalLimits.nLimFWDMinPC <> cmbLimFWDMin.SelectedIndex Then
                mtAfocalLimits.nLimFWDMinPC = cmbLimFWDMin.SelectedIndex
                UpdateResOK()
            End If
        End If

    End Sub

    Private Sub cmbLimFWDMax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLimFWDMax.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub


        If mtAfocalLimits.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM Then
            If mtAfocalLimits.nLimFWDMaxMM <> cmbLimFWDMax.SelectedIndex Then
                mtAfocalLimits.nLimFWDMaxMM = cmbLimFWDMax.SelectedIndex
                UpdateResOK()
            End If
        Else
            If mtAfocalLimits.nLimFWDMaxPC <> cmbLimFWDMax.SelectedIndex Then
                mtAfocalLimits.nLimFWDMaxPC = cmbLimFWDMax.SelectedIndex
                UpdateResOK()
            End If
        End If


    End Sub

    Private Sub cmbLimMagPercent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLimMagPercent.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        If mtAfocalLimits.nLimMAG <> cmbLimMagPercent.SelectedIndex Then
            mtAfocalLimits.nLimMAG = cmbLimMagPercent.SelectedIndex
            UpdateResOK()
        End If

    End Sub

    Private Sub cmbMivanexSensorSizeScaling_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMivanexSensorSizeScaling.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        Dim nVal As Integer

        'convert zero-based list offset to actual step size
        nVal = cmbMivanexSensorSizeScaling.SelectedIndex + STEP_SIZE_CMB_OFFSET

        'Only allow a change in value for mnCTImageSizeAllowStep
        If mnCTImageSizeAllowStep <> nVal Then
            'image display size scale step set to step size value..
            mnCTImageSizeAllowStep = nVal
            UpdateResOK()
        End If

    End Sub

    'Check for control press in case user clicked a Plot control button
    Private Sub picFWDvMag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFWDvMag.MouseUp

        'only redraw if state has changed..
        If PlotMagFWDAfocal.PlotHitCheckButtons(e.X, e.Y) Then
            'redraw after button press
            PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, _
                                                msMagTarg, msFWDTarg, _
                                                mtAfocalLimits)
        End If


    End Sub

    ''' <summary>
    ''' One shared owner-draw handler for every combo box on the form.
    ''' </summary>
    Private Sub cmbosExcelUI_DrawItem(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DrawItemEventArgs) _
                Handles cmbLimFWDType.DrawItem, _
                cmbAfocalMaxNos.DrawItem, _
                cmbLimMagPercent.DrawItem, _
                cmbLimFWDMin.DrawItem, _
                cmbLimFWDMax.DrawItem, _
                cmbMivanexSensorSizeScaling.DrawItem

        FormFormat.ExUIUpdt_OwnerDraw_Combo(sender, e)
    End Sub

End Class
