Imports System.Windows.Forms
Imports ValteLix.ValteLixConsts
Imports VB = Microsoft.VisualBasic
Imports System.math

Public Module SystemMagX

    ' SYSTEM LENS AND CAMERA ADAPTOR SELECTION FUNTIONS FOR INTERACTION WITH MACHINE VISION MAIN FORM FOR MAG.X SELECTION/SETUP
    '
    ' CONTENTS
    ' ab<> function       function name
    '

    ' Version etc
    ' 290113 Move GridAsList_MagXCameraAdapter, FillListMagXCameraAdapter, FixedLengthString, 
    '               GridAsList_MagXLenses, FillListMagXLenses, DisplayOrderToLens, DisplayOrderToLensMake,
    '               DisplayOrderToCameraAdapter, DisplayOrderToCameraAdaptorMake
    ' 251112 Add CheckChangeSensorDims(), needs updating mag.x content (new lens etc)
    '        Add SetSpecsForMagX(), clone of frmMain.mnuSysConfLens code
    ' 070312 Add FixedLengthString() and also DisplayOrderTo, etc for lens and camera
    Private mcolDisplayOrderToLens As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' This and the lens collection above map display index keys "0", "1", ... to lens array
    ''' indexes and camera adapter values. The lens map is built once and kept. The adapter map is
    ''' cleared and rebuilt for each part code.
    ''' </summary>
    Private mcolDisplayOrderToCAItem As New Microsoft.VisualBasic.Collection    ' direct clone of code in sysconfig except class level storage

    ''' <summary>
    ''' Returns False at the first failing check, with szFail and szFailTitle filled in. On success
    ''' both are left as passed in. Equal sensor and lens sizes pass.
    ''' </summary>
    Public Function CheckChangeSensorDims(ByVal nLens As Integer, ByVal nCameraAdapter As Integer, _
                                ByRef szFail As String, ByRef szFailTitle As String) As Boolean

        ' Function to test if changing sensor dimensions will mean that 
        ' 1) chosen lens/cam adaptor fail to correctly couple to internal sensor area, and
        ' 2) no other smart lens solutions can be used either
        ' If cannot do both, then ask user if wants to change the actual dimensions

        ' 271112 Needs review * extends beyound smartlens mode for all (N, not M, O) modes, smamlens makes sense for N (only solution) but
        '        M, O now already have smartlens functnality (default sensor size, changing lens etc to keep image ht)
        Dim bTestCamera As Boolean = False
        Dim bTestSmartlens As Boolean = False
        Dim sMaxSensorImageHMM As Single    ' Current sensor size, in HALF image height mm
        Dim sMaxLensImageHMM As Single      ' Current lens images size, in HALF image height mm
        Dim tLens As Lenses.LensData           ' Lens data
        Dim sSensorH As Single
        Dim nLensIndex As Short

        ' In camera data mode, the camera's adapter must match nCameraAdapter before the size
        ' check runs.
        If ReqsGetCD_ActivateCameraDataOptions() Then
            ' mode 'M' only tests lens/camera adaptor, smartlens tests lens with current camera mount custom (not implemented now)
            ' 1) cam/lens
            If ReqsGetLINOCameraAdapter() <> nCameraAdapter Then
                ' Camera adapter different
                szFail = "This camera uses a different camera adapter to your mag.x setup choice." & vbCrLf _
                            & "You will need to change one of them." & vbCrLf _
                            & "Current specification will not change!"
                szFailTitle = "Mag.x setup failure warning"
                Return False                    ' method fails
            Else
                bTestCamera = True
            End If
        Else
            ' Mode 'N' or 'O' and smartlens change option
            ' Only test smartlens holds when sensor is custom
            If ReqsGetSpecImgSizeType() <> SpecImgSize.enSIS_a_Cust Then
                ' Mode 'N' with a standard sensor: a failure asks for a smaller sensor to be selected,
                ' as in camera data mode
                bTestCamera = True
            End If
        End If

        ' 2) sensor change with smartlens (in modes N0r O) (same test')
        sSensorH = ReqsGetSpecSizeImgVal()
        sMaxSensorImageHMM = CnvHalfHeightToDispSize(sSensorH)
        ' CShort throws OverflowException if nLens is outside the Short range.
        nLensIndex = CShort(nLens)
        tLens = LensGet(nLensIndex)
        nLens = CInt(nLensIndex)
        sMaxLensImageHMM = tLens.sImgSizeDesign
        If sMaxSensorImageHMM > sMaxLensImageHMM Then
            ' can be smartlens change, or just custom factor size too small for lens
            If bTestCamera Then
                szFail = "Warning: maximum lens image size is too small for chosen sensor." & vbCrLf _
                            & "Select a smaller sensor in main form to see this mag.x lens as a solution. " & vbCrLf _
                            & "NB current specification will not be changed automatically!"
            Else
                szFail = "Warning: maximum lens image size is too small for your sensor dimensions." & vbCrLf _
                            & "Enter smaller sensor values in main form to see this mag.x lens as a solution. " & vbCrLf _
                            & "NB current specification will not be changed automatically!"
            End If
            szFailTitle = "Mag.x setup failure warning"
            Return False                    ' method fails
        End If

        ' Method did not fail and so ALL tests PASSED
        Return True

    End Function

    ''' <summary>
    ''' The custom body length is read only after the adapter has been set, because setting the
    ''' adapter changes the custom flange value.
    ''' </summary>
    Public Sub SetSpecsForMagX(ByVal nLens As Integer, ByVal nCameraAdapter As Integer)
        ' 251112 clone of frmMain.mnuSysConfLens where not using camera data mode
        Dim sSensorH As Single
        Dim nLensIndex As Short
        Dim tLens As Lenses.LensData           ' Lens data

        ' chosen lens

        nLensIndex = CShort(nLens)
        tLens = LensGet(nLensIndex)
        nLens = CInt(nLensIndex)

        ' Set constraint type and limits
        nLensIndex = 0  ' constraint type (Lens/Cam.Ad)
        ReqsSetSpecCongType(nLensIndex)
        ReqsSetSpecCongVal(tLens.tAfocal.sFWD)
        nLensIndex = 1  ' optics magnification
        ReqsSetSpecObjType(nLensIndex)
        ReqsSetSpecObjSize_Mag(tLens.sMagMin)

        ' chosen cam adaptor (setup for mag.x with camera data optioned off)

        ' Set new cam adaptor choice (which will set new custom flange value)
        ' NB turns camera data mode on, but this is not used/applied for mag.x functionality
        '    (where info is interrogated in part code based data
        ReqsSetLINOCameraAdapter(nCameraAdapter)

        ' Set custom cam adaptor if not set (to get tube lengths)
        sSensorH = GetCameraBodyCustLen()
        If sSensorH <= 0 Then SetCameraBodyCustLenVal(10)

    End Sub

    ''' <summary>
    ''' Each item's ItemData is the display index i0, which DisplayOrderToLens maps back to the lens
    ''' array index.
    ''' </summary>
    Public Sub FillListMagXLenses(ByRef lstLens As ListBox)

        ' Extract from project Image Solutions form (frmMain.vb, subs ImageSolutionDisplay_ValteLixion() etc)

        ' Add set of lenses to list
        Dim i0 As Short
        Dim sLensListItem As String
        Dim tLens As Lenses.LensData

        DisplayOrderToLensMake()                    ' make up lens collection

        With lstLens
            .Items.Clear()

            For i0 = 0 To mcolDisplayOrderToLens.Count - 1

                ' Lens array index nLens is obtained by calling DisplayOrder function
                ' nDisplayItem is item 1,2,3...(in display order), this is stored with the
                ' 0-based arrays after sorting in this routine
                ' eg  1,7,4,...  with 0 based lens array indexes in telescopic order of display
                ' lens data
                tLens = LensGet(DisplayOrderToLens(i0))

                sLensListItem = tLens.szPartNos.Trim & ": " & tLens.szName.Trim
                ' Padding to 45 characters lines up the tab-separated FWD column for shorter
                ' entries. Longer entries are not cut.
                If sLensListItem.Length < 45 Then sLensListItem = sLensListItem.PadRight(45)
                ' A FWD of 12.34 displays as " FWD:12.3mm".
                .Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sLensListItem & vbTab & Format(tLens.tAfocal.sFWD, " FWD:0.0mm"), i0))

            Next i0

        End With

    End Sub

    ''' <summary>
    ''' Returns one row per Mag.x lens and nCols+1 columns. Columns 0 to 3 are written, so nCols
    ''' must be at least 3. nRows receives the last row index, not the row count, and is -1 when no
    ''' lens matches.
    ''' </summary>
    Public Function GridAsList_MagXLenses(ByRef nRows As Integer, ByVal nCols As Integer) As String(,)

        ' Emulate dgcs_optimagfilt style grid for this item


        Dim i0 As Short
        Dim tLens As Lenses.LensData
        Dim sBuild(,) As String
        Dim sParts() As String
        Dim sMag1 As String
        Dim sMag2 As String


        DisplayOrderToLensMake()                    ' make up lens collection

        ' Lens data

        ReDim sBuild(mcolDisplayOrderToLens.Count() - 1, nCols)

        For i0 = 0 To mcolDisplayOrderToLens.Count() - 1

            tLens = LensGet(DisplayOrderToLens(i0))

            sBuild(i0, 0) = "   " & tLens.szPartNos.Trim
            sBuild(i0, 1) = tLens.szName.Trim.Replace("mag.x", "")      ' reduce to e.g. make and "1x"

            ' The part number must contain a "/", otherwise sParts(1) throws
            ' IndexOutOfRangeException. Column 2 shows the magnification of part 0 before that of
            ' part 1.
            sParts = Split(sBuild(i0, 0).Trim, "/", , CompareMethod.Binary)
            sMag2 = SystemMagXConfiguration.MX_MagForOpticsPart(sParts(0))      ' removes pixel/pressure alt parts
            sMag1 = SystemMagXConfiguration.MX_MagForOpticsPart(sParts(1))
            sBuild(i0, 2) = "[" & sMag2 & "/" & sMag1 & "]"

            sBuild(i0, 3) = Format(tLens.tAfocal.sFWD, "0.0mm")

        Next i0

        nRows = mcolDisplayOrderToLens.Count - 1
        GridAsList_MagXLenses = sBuild

    End Function

    ''' <summary>
    ''' ItemData is the display index i0, which maps back through DisplayOrderToCameraAdapter for
    ''' the same part code. A part count of zero shows the adapter name with no count text.
    ''' </summary>
    Public Sub FillListMagXCameraAdapter(ByVal szPartCodeSystem As String, ByRef lstCameraAdapter As ListBox)

        ' Given Mag.x Part code, fills up list with camcoupons, accessories nos etc for that code

        ' Extract from project Image Solutions form (frmMain.vb, subs ImageSolutionDisplay_ValteLixion() etc)


        Dim i0 As Short
        Dim nCA As Short                        ' of type ValteLixConsts.CyneTiaCameraAdapt
        Dim sAvailMsg As String = ""            ' List of camera adapters available (used in failed case too)
        Dim sCAListItem As String               ' Display line in adaptor listing
        Dim nCADispCount As Integer             ' Camera adaptor/kit count

        DisplayOrderToCameraAdaptorMake(szPartCodeSystem)   ' lens collection, p/code specific

        With lstCameraAdapter

            .Enabled = False
            .Items.Clear()

            For i0 = 0 To mcolDisplayOrderToCAItem.Count - 1
                ' DisplayOrderToCameraAdapter clears and rebuilds the adapter collection on every
                ' call. The For bound was read once, before the loop started.
                nCA = CShort(DisplayOrderToCameraAdapter(i0, szPartCodeSystem))

                ' Display info line
                sCAListItem = SystemMagX.FixedLengthString((GetCameraAdapterName(nCA)), 20, CChar(" ")) & vbTab
                nCADispCount = SystemMagXConfiguration.Gr5CATypePartCodesNos(szPartCodeSystem, CType(nCA, CyneTiaCameraAdapt), True)
                Select Case nCADispCount
                    Case 0
                        ' FAILURE CASE
                        sAvailMsg = ""
                    Case 1
                        sAvailMsg = "[1 camera adapter]"
                    Case Else
                        sAvailMsg = "[" & nCADispCount & " camera adapters]"
                End Select

                .Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sCAListItem & sAvailMsg, i0))

            Next

            .Enabled = True

        End With

    End Sub

    ''' <summary>
    ''' nCols must be at least 1. nRows receives the last row index, and is -1 when no adapter fits
    ''' the part code.
    ''' </summary>
    Public Function GridAsList_MagXCameraAdapter(ByVal szPartCodeSystem As String, ByRef nRows As Integer, ByVal nCols As Integer) As String(,)

        ' Emulate dgcs_optimagfilt style grid for this item, using above methods

        Dim i0 As Short
        Dim nCA As Short                        ' of type ValteLixConsts.CyneTiaCameraAdapt
        Dim sAvailMsg As String = ""            ' List of camera adapters available (used in failed case too)
        Dim sBuild(,) As String                 ' for return array of required grid data
        Dim nCADispCount As Integer             ' Camera adaptor/kit count


        DisplayOrderToCameraAdaptorMake(szPartCodeSystem)

        ReDim sBuild(mcolDisplayOrderToCAItem.Count - 1, nCols)


        For i0 = 0 To CType(mcolDisplayOrderToCAItem.Count - 1, Short)
            nCA = CShort(DisplayOrderToCameraAdapter(i0, szPartCodeSystem))

            ' Display info line

            sBuild(i0, 0) = "        " & GetCameraAdapterName(nCA)
            nCADispCount = SystemMagXConfiguration.Gr5CATypePartCodesNos(szPartCodeSystem, CType(nCA, CyneTiaCameraAdapt), True)
            Select Case nCADispCount
                Case 0
                    sAvailMsg = ""
                Case 1
                    sAvailMsg = "  1 camera adapter"
                Case Else
                    sAvailMsg = "  " & nCADispCount & " camera adapters"
            End Select

            sBuild(i0, 1) = sAvailMsg

        Next

        nRows = mcolDisplayOrderToCAItem.Count - 1          ' 0, 1, 2 * indexing 3-rows 0-2
        GridAsList_MagXCameraAdapter = sBuild

    End Function

    ''' <summary>
    ''' A null value throws NullReferenceException. For example, ("Abc", 5, "-") gives "Abc--", and
    ''' a 25-character value with totalLength 20 gives its first 20 characters.
    ''' </summary>
    Public Function FixedLengthString(ByVal value As String, ByVal totalLength As Integer, ByVal padding As Char) As String

        ' returns string with length totalLength, trimming or padding as required
        Dim initLen As Integer = value.Length

        If initLen > totalLength Then
            Return value.Substring(0, totalLength)
        Else
            Return value.PadRight(totalLength, padding)
        End If
    End Function

    ''' <summary>
    ''' A display index with no entry returns 0, which cannot be told apart from lens array index 0.
    ''' </summary>
    Public Function DisplayOrderToLens(ByVal nDisplayItem As Integer) As Integer

        ' Enables use of the displayed item number index to obtain the lens array index
        ' Thus solution index n in display list relates to shown order of lens array structure lenses

        Dim sDispItem As String

        ' If no Mag.x lens exists, the collection stays empty and the build runs again on every
        ' call.
        If mcolDisplayOrderToLens.Count() = 0 Then DisplayOrderToLensMake()    ' not yet initialised

        sDispItem = CStr(nDisplayItem)
        If mcolDisplayOrderToLens.Contains(sDispItem) Then

            DisplayOrderToLens = CInt(mcolDisplayOrderToLens.Item(sDispItem)) ' relates back to array index of lens

        Else

            DisplayOrderToLens = 0

        End If

    End Function

    ''' <summary>
    ''' The collection is private and never cleared, so after the early exit below it stays as first
    ''' built. For example, Mag.x lenses at array indexes 2, 4 and 5 give keys "0", "1" and "2" with
    ''' values 2, 4 and 5.
    ''' </summary>
    Private Sub DisplayOrderToLensMake()

        ' Establishes lens set for Mag.x orientated option, subset of all in system

        Dim i0 As Short, nLens As Short
        Dim nCount As Short                     ' of viable lens item
        Dim tLens As Lenses.LensData            ' Lens data


        nCount = Lenses.LensNos()   ' n=0 for reality

        If mcolDisplayOrderToLens.Count > 0 Then Exit Sub   ' initialised already

        ' Store lens array code Item(nLens) (key = "i0 number eg 0.." in new collection, NB with a key
        ' 0-based collection thus if 2,4,5 etc given, collection gives item 4 when asked for item i0
        nLens = -1

        ' The loop includes nCount, so LensNos is treated as the highest lens index rather than a
        ' count.
        For i0 = 0 To nCount
            tLens = LensGet(i0)

            If tLens.n_LensFamily = CyneTiaLensType.enLT_MagX Then

                nLens = nLens + 1
                mcolDisplayOrderToLens.Add(i0, CStr(nLens))    'We add an item with a key.
            End If

        Next i0

    End Sub

    ''' <summary>
    ''' A display index with no entry returns 0, which is also a CyneTiaCameraAdapt value.
    ''' </summary>
    Public Function DisplayOrderToCameraAdapter(ByVal nDisplayItem As Integer, ByVal szPartCode As String) As Integer

        ' Enables use of the displayed item number index to obtain the camera ardaptor of type LinOptics.CyneTiaCameraAdapt

        ' Thus solution index n in display list relates to shown order of camera adaptors

        Dim sDispItem As String

        DisplayOrderToCameraAdaptorMake(szPartCode)            ' loads up  mcolDisplayOrderToCAItem collection

        sDispItem = CStr(nDisplayItem)

        If mcolDisplayOrderToCAItem.Contains(sDispItem) Then

            DisplayOrderToCameraAdapter = CInt(mcolDisplayOrderToCAItem.Item(sDispItem)) ' relates back to camera adaptor of type LinOptics.CyneTiaCameraAdapt
            Exit Function

        End If

        DisplayOrderToCameraAdapter = 0

    End Function

    Private Sub DisplayOrderToCameraAdaptorMake(ByVal szPartCodeSystem As String)

        ' Establishes set of compatible camera adaptors for given part code
        ' Clone of main sysconfig, uses mcolDisplayOrderToCAItem instead of mcolDisplayOrderToCA

        Dim nCA As Short, nCount As Short, i0 As Short, nWork As Short


        ' Make collection of items to be shown in display order (which are same regardless of lens selected etc)
        ' Items are i0 (1 to 9) for camera adaptors in display order.
        ' Collection returns LinOptics enums for the sort (reverse lookup)...

        nCount = 9
        nWork = -1                       ' no camera 'None' required, 1 based

        ' Clearing first keeps out entries from a previous part code and stops Add from throwing
        ' on a repeated key.
        mcolDisplayOrderToCAItem.Clear()        ' in case re-called etc
        ' Keys run from "0" upwards with no gaps, in CADisplayOrderToAdapter order, and adapters
        ' that fail the part code check are skipped.
        For i0 = 0 To nCount      ' for all of the 10 camera adaptor types 0-9

            nCA = CShort(ValteLixConsts.CADisplayOrderToAdapter(i0))

            ' Only include in list if key native lens part exists for given C/M pixel size
            If SystemMagXConfiguration.IsLensOKForCameraAdapter_MagX(nCA, szPartCodeSystem) Then

                nWork = CShort(nWork + 1)
                mcolDisplayOrderToCAItem.Add(nCA, CStr(nWork))    'We add an item with a key.

            End If

        Next

    End Sub

End Module
