' Builds a cost and 3D-model grid for a chosen optical system and works out the system's total
' price from prices read from text files. CostDataRead and CostDataReadSYSALIOCam_MV54 fill a
' part-number-to-price collection and the currency symbol, and GetCost looks prices up there.
' Until those readers run, every price is 0 and the cost column stays hidden. CostGridFill_MV52imf
' sorts the system into one of four layouts. Each GridCostSystem* routine then calls the
' per-component GetCost* functions in display order; each appends one tab-separated line to a
' shared string, which SplitCost turns into a grid row and then clears. GridCostTotal ends the
' grid with a spacer row and a total row, and the total comes from GetSystemCost, which adds up
' the matching CostSystem* set of components.
Imports VB = Microsoft.VisualBasic

Partial Module RelCost


    ''' <summary>
    ''' Maps a trimmed part number to its price as a Single. AddCostForItem fills it from the price
    ''' files and GetCost reads it; a part with no entry is priced at 0.
    ''' </summary>
    Private mcolCost As New Collection
    Private mcol3DModels As New Collection

    ''' <summary>
    ''' Both price file names are joined to the application's own folder, so the files are only
    ''' found beside the executable.
    ''' </summary>
    Private Const PRICES_FILE As String = "prices.txt"
    Private Const PRICES_FILE_CAM As String = "pricesSYSALIO.txt"
    ''' <summary>
    ''' Becomes True only after CostDataRead has read the whole general price file; the camera price
    ''' file does not change it. It controls the cost column's width and visibility and whether the
    ''' bottom row says "Total".
    ''' </summary>
    Private mbHasCostData As Boolean
    ''' <summary>
    ''' Set from the last character of the general price file's first line when that line contains
    ''' "Currency". It is put in front of every price shown.
    ''' </summary>
    Private mszCurrSymb As String

    Private Const ITEMNAME_GAP As String = " "
    ''' <summary>
    ''' Reset to one element at the start of each grid fill. Model3DGetStandardAll returns it whole,
    ''' and Model3DGetStandardSingle filters it.
    ''' </summary>
    Private mt3DModels() As Models3DMultiple.Model3DInfo

    Private Const EXT_TUBE_SHOW_54 As Boolean = True
    Private Const ALL_PARTNOS_54 As String = ""
    Public Const CAPT_CAMERA As String = "Camera"
    Public Const CAPT_CAMERA_ADAPTER As String = "Camera Adapter"

    ''' <summary>
    ''' Column positions in the cost grid. SplitCost, GridGetCostExtTubes and GridCostTotal fill
    ''' cells by position, so reordering these members also reorders what each column shows.
    ''' </summary>
    Public Enum CostCols
        enCC0_COMPONENT
        enCC1_PARTCODE
        enCC2_QUANTITY
        enCC3_COST
        enCC4_SOLIDMODEL
    End Enum

    '========================================================================================
    '   grid cost & models
    '========================================================================================

    Private Function CostGridColWidth(ByRef nItem As Short) As Integer
        ' Returns column widths in pixels. The cost column shrinks to 0 when no general price file
        ' was read, so the grid narrows instead of showing an empty column.
        Select Case nItem
            Case CostCols.enCC0_COMPONENT : Return 120
            Case CostCols.enCC1_PARTCODE : Return 120
            Case CostCols.enCC2_QUANTITY : Return 30
            Case CostCols.enCC3_COST : Return If(HasCosts, 50, 0)
            Case CostCols.enCC4_SOLIDMODEL : Return 70
        End Select
    End Function

    ''' <summary>
    ''' Uses the function name as the accumulator, which starts at 0. With costs the widths are
    ''' 120+120+30+50+70 = 390 and the result is 391; without costs the result is 341.
    ''' </summary>
    Public Function GridCostWidthTotal() As Integer
        For k As Short = 0 To 4
            GridCostWidthTotal += CostGridColWidth(k)
        Next

        Return (GridCostWidthTotal + 1)
    End Function

    Private Function CostGridHeader(ByRef nItem As Short) As String
        Select Case nItem
            Case CostCols.enCC0_COMPONENT : Return "Component"
            Case CostCols.enCC1_PARTCODE : Return "Part number"
            Case CostCols.enCC2_QUANTITY : Return "#"
            Case CostCols.enCC3_COST : Return "Cost"
            ' The header follows the currently selected 3D model type, upper-cased.
            ' CostGridFill_MV52imf rewrites it on every fill, so changing the type takes effect at
            ' the next fill.
            Case CostCols.enCC4_SOLIDMODEL : Return "3DModel " & UCase(Models3DSingle.Model3DTypeNameCurr)
            Case Else : Return ""
        End Select
    End Function


    '   ======================================================================================
    '	setup grid costs
    '   ======================================================================================
    Public Sub CostGridSetup(ByRef grdCostsNet As DataGridView)
        Const nCols As Short = 4
        ' Assumes the grid already has at least five columns in CostCols order; a missing column
        ' index throws. Sorting is turned off on every column set up here, so rows stay in the
        ' order the fill routines add them, with the spacer and total last.
        With grdCostsNet
            '   column headers
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            '           don't allow sort on col0
            With .Columns(CostCols.enCC0_COMPONENT)
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            '           align right partnos
            With .Columns(CostCols.enCC1_PARTCODE)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            '           don't allow sort on cost
            With .Columns(CostCols.enCC3_COST)
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            '           align right quantity, don't allow sort on col2
            With .Columns(CostCols.enCC2_QUANTITY)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            '           centre col4 (solidmodel)
            With .Columns(CostCols.enCC4_SOLIDMODEL)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.SelectionBackColor = Drawing.Color.Azure
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With

        End With
    End Sub


    '   ======================================================================================
    '	do grid costs & models, columns
    '   ======================================================================================
    Public Sub CostGridFill_MV52imf(ByRef grdCostsNet As DataGridView, ByRef lSystem As Integer)
        Dim bShowAdapters As Boolean = True
        Dim nCol As Short
        Dim lens As ValteLixConsts.CyneTiaLensType
        Dim ftype As ValteLixConsts.CyneTiaFocusType
        Dim szParts As String
        Dim szSolModelFilename As String = ""

        ' Both model stores are reset before any row is added, so the 3D model list only holds
        ' entries from this fill.
        mcol3DModels.Clear()
        ReDim mt3DModels(0)
        ' A system number of 0 or less means no system is selected; the Else branch only clears
        ' the rows and leaves the widths and header as they were.
        If (lSystem > 0) Then
            '   what optics go with this system
            lens = Systems.GetSysDataLensFamily(lSystem)
            ftype = Systems.GetSysDataFocusType(lSystem)
            szParts = Systems.GetSysDataLensPartNos(lSystem)
            '   add lens,mount,fud,cable for costs, from right to left
            If Systems.IsStandardOrder_MV52imf(lens, ftype, szParts) Then
                GridCostSystemStandard(lSystem, grdCostsNet)
            ElseIf Systems.IsdFineHRM_FocusClampCombo54(ftype, szParts) Then
                GridCostSystemFocusClampHRM54(lSystem, grdCostsNet)
            ElseIf Systems.IsdFineHR_FocusUnitCombo54(ftype, szParts) Then
                GridCostSystemFocusUnitHR54(lSystem, grdCostsNet)
            Else
                GridCostSystemM72(lSystem, grdCostsNet)
            End If

            '   make appropriate grid columns visible
            With grdCostsNet.Columns
                ' Widths are applied after the rows are filled. Only the cost column's visibility
                ' changes, following HasCosts, so every other column keeps whatever visibility it
                ' had.
                For nCol = 0 To CostCols.enCC4_SOLIDMODEL
                    .Item(nCol).Width = CostGridColWidth(nCol)
                    If nCol = CostCols.enCC3_COST Then
                        .Item(nCol).Visible = HasCosts()
                    End If
                Next
            End With

            ' Only the two lens families listed hide the bottom rows; every other family shows
            ' them.
            Select Case lens
                Case ValteLixConsts.CyneTiaLensType.enLI4_3get _
                                , ValteLixConsts.CyneTiaLensType.enLI5_3cmv
                    bShowAdapters = False
                Case Else : bShowAdapters = True
            End Select

            With grdCostsNet
                '               change header on buttoncol
                .Columns(CostCols.enCC4_SOLIDMODEL).HeaderText = CostGridHeader(CostCols.enCC4_SOLIDMODEL)
                ' GridCostTotal adds the spacer row and the "All files" row last, so these two
                ' indexes point at them. They are hidden or shown together, so no spacer is left
                ' alone.
                .Rows(.RowCount - 2).Visible = bShowAdapters
                .Rows(.RowCount - 1).Visible = bShowAdapters
            End With
        Else
            '   default grid
            grdCostsNet.Rows.Clear()
        End If
    End Sub

    '   ======================================================================================
    '	check if we have cost data
    '   ======================================================================================
    Public Function HasCosts() As Boolean
        ' Reflects only CostDataRead. If only the camera price file was read, this stays False and
        ' prices are hidden, even though GetCost can still return them.
        Return mbHasCostData
    End Function

    '   ======================================================================================
    '	load up collection of costs
    '   ======================================================================================
    Public Sub CostDataReadSYSALIOCam_MV54()

        Dim nFile As Short
        Dim szFile As String
        Dim szType As String = ""
        Dim szDesc As String = ""
        Dim szPartNos As String = ""
        Dim sCost As Single

        Dim szFirstLine As String

        ' FreeFile gives an unused file number. The error handler closes the same number if any
        ' later step fails.
        nFile = CShort(FreeFile())
        szFile = My.Application.Info.DirectoryPath
        If (VB.Right(szFile, 1) <> "\") Then szFile = szFile & "\"
        szFile = szFile & PRICES_FILE_CAM
        '   test for exists
        On Error GoTo NoPricingFile_Camera
        Dim szFileDir As String = Dir(szFile, FileAttribute.Normal)

        ' If the file is missing, Dir does not return this name, the comparison fails and nothing
        ' is read.
        If szFileDir = PRICES_FILE_CAM Then
            FileOpen(nFile, szFile, OpenMode.Input)
            ' The first line is a header and is skipped. Unlike CostDataRead, no currency symbol
            ' is taken from this file.
            szFirstLine = LineInput(nFile)
            While Not EOF(nFile)
                ' Each record has four comma-separated fields: type, description, part number,
                ' price. Only the part number and price are kept, and the part number is trimmed
                ' so stray spaces in the file do not become part of the key.
                Input(nFile, szType)
                Input(nFile, szDesc)
                Input(nFile, szPartNos)
                szPartNos = szPartNos.Trim
                Input(nFile, sCost)
                ' Every record goes to the general collection, whatever its type. A part number
                ' that is already loaded, for example from the general price file, keeps its first
                ' price, and AddCostForItem shows a message instead.
                AddCostForItem(szPartNos, sCost)
            End While
            FileClose(nFile)
        End If

        Exit Sub

NoPricingFile_Camera:
        FileClose(nFile)
    End Sub

    '   ======================================================================================
    '	load up collection of costs
    '   ======================================================================================
    Public Sub CostDataRead()

        Dim nFile As Short
        Dim szFile As String
        Dim szType As String = ""
        Dim szDesc As String = ""
        Dim szPartNos As String = ""
        Dim sCost As Single

        Dim szFirstLine As String

        nFile = CShort(FreeFile())
        szFile = My.Application.Info.DirectoryPath
        If (VB.Right(szFile, 1) <> "\") Then szFile = szFile & "\"
        szFile = szFile & PRICES_FILE
        '   test for exists
        On Error GoTo NoPricingFile
        Dim szFileDir As String = Dir(szFile, FileAttribute.Normal)

        ' If the file is missing, this block is skipped and mbHasCostData keeps its earlier value,
        ' which is False until a read succeeds.
        If szFileDir = PRICES_FILE Then
            FileOpen(nFile, szFile, OpenMode.Input)
            szFirstLine = LineInput(nFile)
            ' For example, a header "Currency $" stores "$". Only the final character is taken, so
            ' a symbol longer than one character keeps just its last character.
            If InStr(szFirstLine, "Currency") > 0 Then
                StoreCurrSymb(Right(szFirstLine, 1))
            End If
            While Not EOF(nFile)
                Input(nFile, szType)
                Input(nFile, szDesc)
                Input(nFile, szPartNos)
                szPartNos = szPartNos.Trim
                Input(nFile, sCost)
                ' Records whose type is exactly "lens" go to Lenses.LensCostSave instead of this
                ' collection, so GetCost never finds lens prices. All other types are stored here
                ' by part number.
                If szType = "lens" Then
                    Lenses.LensCostSave(szPartNos, sCost)
                Else
                    AddCostForItem(szPartNos, sCost)
                End If
            End While
            FileClose(nFile)
            ' Set only after the loop has finished. A failure part-way through goes to
            ' NoPricingFile and leaves it False, even though some prices were already added.
            mbHasCostData = True
        End If

        Exit Sub

' The handler runs for any error in the read, including a missing record field, and leaves costs
' reported as unavailable.
NoPricingFile:
        FileClose(nFile)
        mbHasCostData = False
    End Sub

    Public Sub StoreCurrSymb(ByRef szSymb As String)
        mszCurrSymb = szSymb
    End Sub

    Public Function GetCurrSymb() As String
        Return mszCurrSymb
    End Function

    '   ======================================================================================
    '	use this cost file
    '   ======================================================================================
    Public Function GetSystemCost(ByRef lSystem As Integer) As String
        Dim lens As Short
        Dim ftype As Short

        Dim szRet As String = ""
        Dim szReturnDataPerItem As String = ""
        Dim szLensPartNos As String

        ' Uses the same four-way classification and order as CostGridFill_MV52imf, so the total
        ' uses the same layout as the rows. The per-item text built alongside is thrown away here.
        ' For example, with symbol "$" and a sum of 1234.5 the result is "$1234.5"; with no system
        ' selected it is "---".
        If lSystem > 0 Then
            '   lens optics from syst
            lens = Systems.GetSysDataLensFamily(lSystem)
            ftype = Systems.GetSysDataFocusType(lSystem)
            szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)

            '   lens
            If Systems.IsStandardOrder_MV52imf(lens, ftype, szLensPartNos) Then
                szRet = GetCurrSymb() & CostSystemStandard(lSystem, szReturnDataPerItem)
            ElseIf Systems.IsdFineHRM_FocusClampCombo54(ftype, szLensPartNos) Then
                szRet = GetCurrSymb() & CostSystemFocusClampHRM54(lSystem, szReturnDataPerItem)
            ElseIf Systems.IsdFineHR_FocusUnitCombo54(ftype, szLensPartNos) Then
                szRet = GetCurrSymb() & CostSystemFocusUnitHR54(lSystem, szReturnDataPerItem)
            Else
                szRet = GetCurrSymb() & CostSystemM72(lSystem, szReturnDataPerItem)
            End If

            Return szRet
        Else
            Return "---"
        End If
    End Function

    '   ======================================================================================
    '	lens plus rings std catalog
    '   ======================================================================================
    Private Sub GridCostSystemStandard(ByRef lSystem As Integer, ByRef grdCostsNet As DataGridView)
        Dim nRow As Short
        Dim szCost As String
        Dim sz3DModel As String
        Dim szLensPartNos As String = ""
        Dim szPath3DRemote As String

        ' szCost carries each getter's text line into SplitCost, which clears it afterwards. A
        ' getter that finds no part adds no text, so SplitCost adds no row and a leftover
        ' sz3DModel from an earlier step is never shown.
        szCost = ""
        sz3DModel = ""
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        '       paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteStandard()

        '           lens plus rings std catalog
        grdCostsNet.Rows.Clear()
        ' nRow is passed by reference and moved on by SplitCost, GridGetCostExtTubes and
        ' GridCostTotal, so each new row index follows the last one written.
        nRow = 0

        '       InteriorModule
        GetCostPrismModule(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       lens from sys
        GetCostLens(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       retro ring
        GetCostRetroRing(lSystem, szLensPartNos, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       lens adapter
        GetCostLensAdapter_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       counter ring
        GetCostCounterRing(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       ext tubes, can be multiple (model not reqd)
        sz3DModel = ""
        GridGetCostExtTubes(lSystem, nRow, grdCostsNet)

        '       focuser
        GetCostFocuser_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       camera adapter adapter
        GetCostCameraAdapterAdapter(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       camera adapter
        GetCostCameraAdapter_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteCameraPCO()

        '       camera 
        GetCostCamera_MV54(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       all files / download all
        GridCostTotal(lSystem, nRow, grdCostsNet)
    End Sub

    '   ======================================================================================
    '	lens plus rings std catalog
    '   ======================================================================================
    Private Sub GridCostSystemM72(ByRef lSystem As Integer, ByRef grdCostsNet As DataGridView)
        ' Has the same parts as the standard layout but no counter ring, and the extension tubes
        ' come after the camera adapter, just before the camera.
        Dim nRow As Short
        Dim szCost As String
        Dim sz3DModel As String
        Dim szPath3DRemote As String
        Dim szLensPartNos As String = ""

        szCost = ""
        sz3DModel = ""
        '       paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteStandard()
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)

        grdCostsNet.Rows.Clear()
        nRow = 0

        '       InteriorModule
        GetCostPrismModule(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       lens from sys
        GetCostLens(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       retro ring
        GetCostRetroRing(lSystem, szLensPartNos, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       lens adapter
        GetCostLensAdapter_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       focuser
        GetCostFocuser_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       camera adapter adapter
        GetCostCameraAdapterAdapter(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       camera adapter
        GetCostCameraAdapter_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       ext tubes, can be multiple (model not reqd)
        sz3DModel = ""
        GridGetCostExtTubes(lSystem, nRow, grdCostsNet)

        '       paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteCameraPCO()

        '       camera always last
        GetCostCamera_MV54(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       all files / download all
        GridCostTotal(lSystem, nRow, grdCostsNet)
    End Sub

    '   ======================================================================================
    '	lens plus rings
    '   ======================================================================================
    Private Sub GridCostSystemFocusUnitHR54(ByRef lSystem As Integer, ByRef grdCostsNet As DataGridView)
        ' The shortest layout: prism module, lens, focuser, tubes, camera adapter, camera. The
        ' ring and lens-adapter getters are never called, so they add no rows here even when their
        ' rules would match.
        Dim nRow As Short
        Dim szCost As String
        Dim sz3DModel As String
        Dim szPath3DRemote As String
        Dim szLensPartNos As String = ""

        szCost = ""
        sz3DModel = ""
        '           paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteStandard()
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)

        grdCostsNet.Rows.Clear()
        nRow = 0

        '       InteriorModule
        GetCostPrismModule(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       lens from sys
        GetCostLens(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       no retro ring

        '       no lens adapter

        '       no counter ring

        '       focuser
        GetCostFocuser_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       no camera adapter adapter

        '       ext tubes, can be multiple (model not reqd)
        sz3DModel = ""
        GridGetCostExtTubes(lSystem, nRow, grdCostsNet)

        '       camera adapter (here a solid ring)  
        GetCostCameraAdapter_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteCameraPCO()

        '       camera 
        GetCostCamera_MV54(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       all files / download all
        GridCostTotal(lSystem, nRow, grdCostsNet)
    End Sub

    '   ======================================================================================
    '	lens plus rings
    '   ======================================================================================
    Private Sub GridCostSystemFocusClampHRM54( _
                                                ByRef lSystem As Integer _
                                                , ByRef grdCostsNet As DataGridView _
                                            )
        ' This layout has no prism module row; the list starts with the lens.
        Dim szLensPartNos As String = ""

        Dim bHasCamAdaptAdapter As Boolean
        Dim camAdapter As ValteLixConsts.CyneTiaCameraAdapt
        Dim nRow As Short
        Dim szCost As String
        Dim sz3DModel As String
        Dim szPath3DRemote As String

        szCost = ""
        sz3DModel = ""
        '       paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteStandard()
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)

        '           lens plus mount std catalog
        grdCostsNet.Rows.Clear()
        nRow = 0

        '       lens from sys
        GetCostLens(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       lens adapter (can be empty)
        GetCostLensAdapter_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       focuser
        GetCostFocuser_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       ext tubes, can be multiple (model not reqd)
        sz3DModel = ""
        camAdapter = Systems.GetSysDataCameraAdaptType(lSystem)
        ' When the camera adapter type passes IsCA_M72M90M95, the tube part 2408-006-103-00 is
        ' handled apart from the other tubes, and the tubes are listed in two blocks.
        bHasCamAdaptAdapter = Systems.IsCA_M72M90M95(camAdapter)
        If Not bHasCamAdaptAdapter Then
            ' Without that adapter type, all tubes are listed in one block after the focuser.
            GridGetCostExtTubes(lSystem, nRow, grdCostsNet)
        Else
            ' With a check part number and True, the filter in GridGetCostExtTubes shows only
            ' tubes whose part number equals it. So this call lists just the 2408-006-103-00 tube,
            ' ahead of the camera adapter rows.
            GridGetCostExtTubes(lSystem, nRow, grdCostsNet _
                                            , "2408-006-103-00" _
                                            , True)
        End If

        '       camera adapter adapter
        GetCostCameraAdapterAdapter(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       camera adapter
        GetCostCameraAdapter_MV52imf(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       INSERT TUBE BEFORE CAM
        If bHasCamAdaptAdapter Then
            ' With False, the filter shows every tube whose part number differs from the check
            ' value. So the other tubes come after the camera adapter, just before the camera, and
            ' each tube appears once across the two calls.
            GridGetCostExtTubes(lSystem, nRow, grdCostsNet _
                                            , "2408-006-103-00" _
                                            , False)
        End If

        '       paths to dir on remote server
        szPath3DRemote = Models3DMultiple.Model3DFilePathRemoteCameraPCO()

        '       camera always last
        GetCostCamera_MV54(lSystem, szCost, sz3DModel)
        SplitCost(nRow, grdCostsNet, szCost, sz3DModel, szPath3DRemote)

        '       all files / download all
        GridCostTotal(lSystem, nRow, grdCostsNet)
    End Sub

    '   ======================================================================================
    '	download all available 3DModel files for this solution
    '   ======================================================================================
    Private Sub GridCostTotal(ByRef lSystem As Integer _
                                    , ByRef nRow As Short _
                                    , ByRef grdCostsNet As DataGridView _
                                    )
        With grdCostsNet
            Const nCols As Short = 6
            Dim cols(nCols - 1) As String
            ' SetValues writes to Rows(nRow), so nRow must equal the number of rows added since
            ' the grid was cleared. The empty array makes this first row a blank spacer.
            .Rows.Add()
            .Rows(nRow).SetValues(cols)
            nRow = CShort(nRow + 1)

            '               total cost at bottom
            If HasCosts() Then
                ' The word "Total" appears only when the general price file was read.
                cols(0) = "All files / Total"
            Else
                cols(0) = "All files"
            End If
            cols(1) = ""
            cols(2) = ""
            ' The figure comes from GetSystemCost's own sum, for example "$1234.5", not from
            ' adding up the rows above.
            cols(3) = GetSystemCost(lSystem)
            cols(4) = "All Files"
            .Rows.Add()
            .Rows(nRow).SetValues(cols)
            ' The spacer row is set to a fifth of the total row's height. For example, a 22-pixel
            ' total row gives CInt(4.4) = 4 pixels.
            .Rows(nRow - 1).Height = CInt(0.2 * .Rows(nRow).Height)

            '               tooltip
            With .Rows(nRow).Cells(CostCols.enCC4_SOLIDMODEL)
                ' Only the tooltip is set here. The cell's Tag stays unset, unlike component rows,
                ' whose Tag holds the model file name.
                .ToolTipText = "Download all available 3DModel files for this solution"
            End With
            nRow = CShort(nRow + 1)
        End With
    End Sub

    '   ======================================================================================
    '	ext tubes, can be multiple (model not reqd)
    '   ======================================================================================
    Private Sub GridGetCostExtTubes(ByRef lSystem As Integer _
                                    , ByRef nRow As Short _
                                    , ByRef grdCostsNet As DataGridView _
                                    )
        ' An empty check part number turns the filter off, so every tube of the system is listed.
        GridGetCostExtTubes(lSystem, nRow, grdCostsNet _
                                            , "" _
                                            , True)
    End Sub

    Private Sub GridGetCostExtTubes(ByRef lSystem As Integer _
                                    , ByRef nRow As Short _
                                    , ByRef grdCostsNet As DataGridView _
                                    , ByVal szPartNosChk54 As String _
                                    , ByVal bShow54 As Boolean _
                                    )
        Dim exttubes(1) As PrintData.ExtTubeDesc
        Dim nTubes As Short
        Dim i As Short
        Dim lens As Short
        Dim focus As Short
        Dim ccd As Short
        Dim bShow As Boolean
        Dim szModel As String
        Dim szPartNos As String = ""
        Dim szParts(4) As String
        Dim szPathRemote As String
        Dim sImportCost As Single
        Dim szCustCost As String = ""

        '       ext tubes, can be multiple (model not reqd)
        lens = Systems.GetSysDataLensFamily(lSystem)
        focus = Systems.GetSysDataFocusType(lSystem)
        ccd = Systems.GetSysDataCameraAdaptType(lSystem)
        ' Fills nTubes and exttubes, which are read from index 1 to nTubes. If nTubes is 0 the
        ' loop does nothing and nRow does not change.
        Systems.SysCaptionExtTubesSorted(lSystem, nTubes, exttubes)
        For i = 1 To nTubes
            bShow = False

            szPartNos = exttubes(i).szPartNos
            ' Filter rules: an empty check value shows every tube. With a check value, bShow54
            ' True shows only the tube with that part number, and False shows only the tubes
            ' without it.
            If (szPartNosChk54 = "") Then
                bShow = True
            ElseIf (szPartNos = szPartNosChk54) Then
                If (bShow54) Then bShow = True
            Else
                If (Not bShow54) Then bShow = True
            End If

            ' The part code column shows the customised form of the part number, while the price
            ' and model lookups use the raw part number.
            szCustCost = Customisation.CustomPartNos_UIOnly(szPartNos)

            '           get cost
            '           model
            '           assume one partno per tube
            szModel = Trim(PartsList.PartListModel3D(szPartNos))
            ' Each tube's row shows its price times its unit count, so 2 units at 15 show 30. A
            ' part with no price shows 0.
            sImportCost = GetCost(szPartNos) * CInt(exttubes(i).nUnits)

            '           output cost
            szParts(0) = "Extension Tube"
            szParts(1) = szCustCost
            szParts(2) = CInt(exttubes(i).nUnits) & "x"
            ' The price is shown as the symbol followed by the Single, so a total of 30 shows as
            ' "$30" when the symbol is "$".
            szParts(3) = GetCurrSymb() & sImportCost
            If szModel = "" Then
                szParts(4) = ""
            Else
                szParts(4) = "Download"
            End If

            With grdCostsNet
                ' A tube that the filter hides is still priced above, but it gets no row, no model
                ' entry and no nRow step.
                If bShow Then
                    .Rows.Add()
                    With .Rows(nRow)
                        .SetValues(szParts)
                        With .Cells(CostCols.enCC4_SOLIDMODEL)
                            If szModel = "" Then
                                .Tag = ""
                                .ToolTipText = "no model file yet"

                            Else
                                .Tag = szModel
                                .ToolTipText = szModel

                            End If
                        End With
                    End With
                End If
            End With

            If bShow Then
                '               paths to dir on remote server
                szPathRemote = Models3DMultiple.Model3DFilePathRemoteStandard()
                ' Recorded with the standard remote folder whatever path the caller is using, with
                ' the customised part code and the caption "Extension Tube".
                Model3DInfoToDict(szParts(1), szParts(0), szModel, szPathRemote)
                nRow = CShort(nRow + 1)
            End If
        Next i
    End Sub

    '   ======================================================================================
    '	show last created desc as a row in grid , cleanup desc
    '   ======================================================================================
    Private Sub SplitCost(ByRef nRow As Short _
                        , ByRef grdCostsNet As DataGridView _
                        , ByRef szDesc As String _
                        , ByVal sz3DModel As String _
                        , ByVal szPath3DRemote As String _
                        )
        Dim szParts As String()
        Dim nParts(4) As String

        '       if szdesc blank resp cost is 0, dont update grid
        If Trim(szDesc) <> "" Then
            '           costs
            szParts = VB.Split(szDesc, vbTab)
            sz3DModel = Trim(sz3DModel)
            nParts(1) = szParts(0)
            ' The first two fields swap places here, because the grid shows the caption in column
            ' 0 and the part number in column 1.
            nParts(0) = szParts(1)
            nParts(2) = szParts(2)
            ' The price is the last field and still carries the CR LF line end; SplitCostCleanup
            ' removes it.
            nParts(3) = SplitCostCleanup(szParts(3))
            If sz3DModel = "" Then
                nParts(4) = ""
            Else
                nParts(4) = "Download"
            End If

            With grdCostsNet
                .Rows.Add()
                With .Rows(nRow)
                    .SetValues(nParts)
                    With .Cells(CostCols.enCC4_SOLIDMODEL)
                        If sz3DModel = "" Then
                            .Tag = ""
                            .ToolTipText = "no model file yet"

                        Else
                            .Tag = sz3DModel
                            .ToolTipText = sz3DModel

                        End If
                    End With
                End With
            End With

            ' The entry is recorded even when sz3DModel is blank, using the part number, caption,
            ' model file and the remote folder the caller passed.
            Model3DInfoToDict(nParts(1), nParts(0), sz3DModel, szPath3DRemote)

            '               next row
            nRow = CShort(nRow + 1)
        End If

        ' szDesc is passed by reference, so this clears the caller's szCost. The next getter's &=
        ' then starts from empty; without this, lines would pile up and later rows would keep
        ' reading the first, old line.
        szDesc = ""
    End Sub

    Public Function Model3DGetStandardAll() As Models3DMultiple.Model3DInfo()
        ' Returns the model list built during the last grid fill.
        Return (mt3DModels)
    End Function

    Public Function Model3DGetStandardSingle(ByVal szFile As String) As Models3DMultiple.Model3DInfo()
        ' Model3DGetSingle picks the entries for one file name out of the list built during the
        ' last fill.
        Return (Models3DSingle.Model3DGetSingle(mt3DModels, szFile))
    End Function

    '   ======================================================================================
    '	strip trailing control characters from cost text
    '   ======================================================================================
    Private Function SplitCostCleanup(ByRef szIn As String) As String
        Dim i As Short
        Dim szOut As String
        Dim nLen As Short

        ' Trims the text, then removes trailing characters with codes below 15, which covers tab,
        ' LF and CR. For example "$120" followed by CR LF becomes "$120". It stops at the first
        ' character with code 15 or more, so control codes inside the text stay, and empty input
        ' returns empty.
        szOut = Trim(szIn)
        nLen = CShort(Len(szOut))
        While (nLen > 0)
            i = Asc(Right(szOut, 1))
            If (i < 15) Then
                szOut = Left(szOut, nLen - 1)
            Else
                Exit While
            End If
            nLen = CShort(Len(szOut))
        End While

        Return (szOut)
    End Function

    '   ======================================================================================
    '	generate desc of a std system costs
    '   ======================================================================================
    Private Function CostSystemStandard(ByRef lSystem As Integer, ByRef szDesc As String) As Single
        ' Most getters return their price as text ("0" when nothing applies), which is turned into
        ' a number when added to the Single. The order only changes the description text, not the
        ' sum. The prism module row that the standard grid shows is not included in this sum.
        Dim sCost As Single
        Dim szLensPartNos As String

        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        '           lens plus rings std catalog
        sCost = GetCostLens(lSystem, szDesc)
        sCost = sCost + GetCostRetroRing(lSystem, szLensPartNos, szDesc)
        sCost = sCost + GetCostLensAdapter_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostCounterRing(lSystem, szDesc)
        sCost = sCost + GetCostExtTubes(lSystem, szDesc)
        sCost = sCost + GetCostFocuser_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostCameraAdapterAdapter(lSystem, szDesc)
        sCost = sCost + GetCostCameraAdapter_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostCamera_MV54(lSystem, szDesc)

        Return sCost
    End Function

    '   ======================================================================================
    '	generate desc of a std system costs
    '   ======================================================================================
    Private Function CostSystemM72(ByRef lSystem As Integer, ByRef szDesc As String) As Single
        ' The same sum as the standard layout without the counter ring. The tubes come after the
        ' camera adapter, matching the M72 grid order.
        Dim sCost As Single
        Dim szLensPartNos As String

        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        '           lens plus rings std catalog
        sCost = GetCostLens(lSystem, szDesc)
        sCost = sCost + GetCostRetroRing(lSystem, szLensPartNos, szDesc)
        sCost = sCost + GetCostLensAdapter_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostFocuser_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostCameraAdapterAdapter(lSystem, szDesc)
        sCost = sCost + GetCostCameraAdapter_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostExtTubes(lSystem, szDesc)
        sCost = sCost + GetCostCamera_MV54(lSystem, szDesc)

        Return sCost
    End Function

    '   ======================================================================================
    '	generate desc of a costs
    '   ======================================================================================
    Private Function CostSystemFocusClampHRM54(ByRef lSystem As Integer, ByRef szDesc As String) As Single
        ' Adds no retro ring or counter ring. All tubes are counted together here, whereas the
        ' grid splits them into two blocks.
        Dim sCost As Single
        Dim szLensPartNos As String
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)

        '           lens no rings no mount
        sCost = GetCostLens(lSystem, szDesc)
        sCost = sCost + GetCostLensAdapter_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostFocuser_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostExtTubes(lSystem, szDesc)
        sCost = sCost + GetCostCameraAdapterAdapter(lSystem, szDesc)
        sCost = sCost + GetCostCameraAdapter_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostCamera_MV54(lSystem, szDesc)
        Return sCost
    End Function

    '   ======================================================================================
    '	generate desc of a costs
    '   ======================================================================================
    Private Function CostSystemFocusUnitHR54(ByRef lSystem As Integer, ByRef szDesc As String) As Single
        ' Adds only lens, focuser, tubes, camera adapter and camera, the same parts as the
        ' focus-unit grid layout apart from the prism module.
        Dim sCost As Single
        Dim szLensPartNos As String

        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        '           lens no rings no mount
        sCost = GetCostLens(lSystem, szDesc)
        sCost = sCost + GetCostFocuser_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostExtTubes(lSystem, szDesc)
        sCost = sCost + GetCostCameraAdapter_MV52imf(lSystem, szDesc)
        sCost = sCost + GetCostCamera_MV54(lSystem, szDesc)

        Return sCost
    End Function

    '   ======================================================================================
    '   get lens costs
    '   ======================================================================================
    Public Function GetCostLens(ByRef lSystem As Integer _
                                , ByRef szDesc As String _
                                , Optional ByRef sz3DMOdel As String = "" _
                                ) As Single
        ' Price, text line and model name all come from Systems.GetSysDataLensCost, through the
        ' same by-reference arguments.
        Return Systems.GetSysDataLensCost(lSystem, szDesc, sz3DMOdel)
    End Function

    '   ======================================================================================
    '   get camera costs
    '   ======================================================================================
    Public Function GetCostCamera_MV54(ByRef lSystem As Integer _
                                , ByRef szDesc As String _
                                , Optional ByRef sz3DMOdel As String = "" _
                                ) As String
        Dim CamID As Integer
        Dim sCost As Single
        Dim szPartNos As String
        Dim szModelFile As String
        Dim szPathRemote As String

        ' Returns "0" and adds no text when the camera data options are off, or when no camera
        ' matches the part number and adapter.
        If Not (Requirements.ReqsGetCD_ActivateCameraDataOptions()) Then Return "0"

        '       ***
        '           camera
        '       find the cam from part no
        szPartNos = Requirements.GetCD_PartNos()
        CamID = CameraData.CameraForPartNos(Requirements.GetCD_PartNos(), Requirements.ReqsGetCD_CameraAdapter())
        If CamID = 0 Then Return "0"

        sCost = GetCost(szPartNos)
        ' Shows the raw part number, not the customised form the other getters use, with the fixed
        ' caption "Camera". A part missing from the price file still gets a line priced at 0.
        szDesc &= szPartNos & vbTab & "Camera" & vbTab & "1x" & vbTab & GetCurrSymb() & sCost & vbCrLf
        szModelFile = "" : szPathRemote = ""
        ' Only the model file name is passed back. The remote path from CameraData is dropped, and
        ' the grid layouts use the camera folder they set before this call.
        CameraData.Camera3DModelFile(CamID, szModelFile, szPathRemote)

        sz3DMOdel = szModelFile
        Return (CStr(sCost))
    End Function

    '   ======================================================================================
    '   get camera adapter costs
    '   ======================================================================================
    Public Function GetCostCameraAdapter_MV52imf(ByRef lSystem As Integer _
                                                , ByRef szDesc As String _
                                                , Optional ByRef sz3DMOdel As String = "" _
                                                ) As String
        Dim lens As Short
        Dim ftype As Short
        Dim adapter As Short
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescActualPartNos As String = ""

        lens = Systems.GetSysDataLensFamily(lSystem)
        ftype = Systems.GetSysDataFocusType(lSystem)
        adapter = Systems.GetSysDataCameraAdaptType(lSystem)
        Dim szLensPartNos As String = Systems.GetSysDataLensPartNos(lSystem)
        '           redirect cost if user has custom optics
        If Requirements.ReqsUseLINOCameraAdapt_MV52imf(lens, ftype, adapter, szLensPartNos) Then
            szPartNos = ValteLixConsts.GetCameraAdapterPartNos(lSystem, lens, adapter, ftype)
            '           remove all fs1s part no
            szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            ' The price is looked up by the raw part number, while the text line shows the
            ' customised form.
            sCost = GetCost(szPartNos)

            szDesc &= szDescActualPartNos & vbTab & "Camera Adapter" & vbTab & "1x" & vbTab & GetCurrSymb() & sCost & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            Return (CStr(sCost))
        Else
            Return "0"
        End If
    End Function

    '   ======================================================================================
    '   get camera adapter adapter costs
    '   ======================================================================================
    Public Function GetCostCameraAdapterAdapter(ByRef lSystem As Integer _
                                                , ByRef szDesc As String _
                                                , Optional ByRef sz3DMOdel As String = "" _
                                                ) As String
        Dim lens As Short
        Dim ftype As Short
        Dim adapter As Short
        Dim sCost As Single
        Dim hasCamAdaptAdaptor As Boolean
        Dim custadaptlen As Single
        Dim szCostDisplay As String = "---"
        Dim szSysCaptionType As String = ""
        Dim szSysCaptionLen As String = ""
        Dim szPartNos As String
        Dim szDescActualPartNos As String = ""
        Dim szDescDisplay As String

        lens = Systems.GetSysDataLensFamily(lSystem)
        ftype = Systems.GetSysDataFocusType(lSystem)
        adapter = Systems.GetSysDataCameraAdaptType(lSystem)
        hasCamAdaptAdaptor = Systems.GetSysDataHasCustomCameraAdaptorAdaptor(lSystem)
        '           redirect cost if user has custom optics
        If Requirements.ReqsUseLINOCameraAdaptAdapter(lens, hasCamAdaptAdaptor, adapter, ftype) Then
            szPartNos = ValteLixConsts.GetCameraAdapterAdapterPartNos(lens, hasCamAdaptAdaptor, adapter, ftype)
            ' Picks one of three captions: "Camera Adapter Adapter" by default, "Focus Clamp
            ' Adapter" for the focus clamp combination, or "Custom Adapter " with a length when a
            ' custom adapter is set.
            If Not hasCamAdaptAdaptor Then
                szSysCaptionType = "Camera Adapter Adapter"
                '                   hrm focus passes adapter to camera
                If Systems.IsdFineHRM_FocusClampCombo54(ftype, Systems.GetSysDataLensPartNos(lSystem)) Then
                    szSysCaptionType = "Focus Clamp Adapter"
                End If
            Else
                szSysCaptionType = "Custom Adapter "
                custadaptlen = Systems.GetSysDataCustomCameraAdaptorAdaptorLen(lSystem)
                ' The format puts a space first and keeps one to two decimals, so 12.5 becomes "
                ' 12.5mm" and 12.456 becomes " 12.46mm".
                szSysCaptionLen = Format(custadaptlen, " 0.0#mm")
            End If

            szPartNos = ValteLixConsts.GetCameraAdapterAdapterPartNos(lens, hasCamAdaptAdaptor, adapter, ftype)
            '           remove  fs1s part no
            szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            szDescDisplay = szDescActualPartNos
            sCost = GetCost(szPartNos)

            '           redirect desc if custom
            If Not hasCamAdaptAdaptor Then
                szCostDisplay = GetCurrSymb() & sCost
            Else
                szDescDisplay = "user"
            End If

            ' For a custom adapter the line reads, for example, "user 12.5mm", "Custom Adapter ",
            ' "1x", "---", separated by tabs.
            szDesc &= szDescDisplay & szSysCaptionLen & vbTab _
                    & szSysCaptionType & vbTab & "1x" & vbTab & szCostDisplay & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            Return (CStr(sCost))
        Else
            Return "0"
        End If
    End Function

    '   ======================================================================================
    '   get counter ring costs
    '   ======================================================================================
    Public Function GetCostCounterRing(ByRef lSystem As Integer _
                                        , ByRef szDesc As String _
                                        , Optional ByRef sz3DMOdel As String = "" _
                                        ) As String
        Dim lens As Short
        Dim ftype As Short
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescActualPartNos As String = ""

        lens = Systems.GetSysDataLensFamily(lSystem)
        ftype = Systems.GetSysDataFocusType(lSystem)
        '           redirect cost if user has custom optics
        If Requirements.ReqsUseLINOCounterRing(lens, ftype) Then
            szPartNos = ValteLixConsts.GetCounterRingPartNos(lens, ftype)
            '           remove all fs1s part no
            szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            sCost = GetCost(szPartNos)

            szDesc &= szDescActualPartNos & vbTab & "Counter Ring" & vbTab & "1x" & vbTab _
                    & GetCurrSymb() & sCost & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            Return (CStr(sCost))
        Else
            Return "0"
        End If
    End Function

    '   ======================================================================================
    '   get ext tubes costs - standard mod out
    '   ======================================================================================
    Public Function GetCostExtTubes(ByRef lSystem As Integer, ByRef szDesc As String) As String
        Dim sCost As Single
        Dim exttubes(1) As PrintData.ExtTubeDesc
        Dim nTubes As Short
        Dim i As Short
        Dim lens As Short
        Dim focus As Short
        Dim ccd As Short
        Dim szPartNos As String
        Dim szDescActualPartNos As String = ""

        '       ext tubes, can be multiple
        lens = Systems.GetSysDataLensFamily(lSystem)
        focus = Systems.GetSysDataFocusType(lSystem)
        ccd = Systems.GetSysDataCameraAdaptType(lSystem)
        ' Fills nTubes and exttubes, read from index 1. This version has no model output; the grid
        ' uses GridGetCostExtTubes, which finds each tube's model itself.
        Systems.SysCaptionExtTubesSorted(lSystem, nTubes, exttubes)
        ' Adds each tube's price times its unit count. For example, a tube at 10 with 1 unit and a
        ' tube at 25 with 2 units return "60" and add two lines, showing 10 and 50.
        For i = 1 To nTubes
            '           get cost
            szPartNos = exttubes(i).szPartNos
            '           remove all fs1s part no
            szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            '               assume one partno per tube
            sCost += GetCost(szPartNos) * CInt(exttubes(i).nUnits)

            '           output cost
            szDesc &= szDescActualPartNos _
                    & vbTab & "Extension Tube" & vbTab & CInt(exttubes(i).nUnits) & "x" _
                    & vbTab & GetCurrSymb() & (GetCost(szPartNos) * CInt(exttubes(i).nUnits)) & vbCrLf
        Next i

        Return (CStr(sCost))
    End Function

    '   ======================================================================================
    '   get focuser costs
    '   ======================================================================================
    Public Function GetCostFocuser_MV52imf(ByRef lSystem As Integer _
                                            , ByRef szDesc As String _
                                            , Optional ByRef sz3DMOdel As String = "" _
                                            ) As String
        Dim lens As Short
        Dim ftype As ValteLixConsts.CyneTiaFocusType
        Dim sCost As Single
        Dim szSysCaption As String = ""
        Dim szPartNos As String = ""
        Dim szDescActualPartNos As String = ""

        lens = Systems.GetSysDataLensFamily(lSystem)
        ftype = Systems.GetSysDataFocusType(lSystem)
        Dim szLensPartNos As String = Systems.GetSysDataLensPartNos(lSystem)
        '           redirect cost if user has custom optics
        If Requirements.ReqsUseLINOFocuser_MV52imf(lens, ftype, szLensPartNos) Then
            ' The caption and part number come back through the by-reference arguments. The line
            ' always uses the fixed caption "Focuser".
            Systems.SysCaptionFocuserPartNos(lSystem, lens, ftype, szSysCaption, szPartNos)
            '           remove all fs1s part no
            szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            sCost = GetCost(szPartNos)

            szDesc &= szDescActualPartNos _
                & vbTab & "Focuser" & vbTab & "1x" & vbTab & GetCurrSymb() & sCost & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            Return (CStr(sCost))
        Else
            Return "0"
        End If
    End Function

    '   ======================================================================================
    '   get lens adapter mounts costs - can be a ring, mount or ''
    '   ======================================================================================
    Public Function GetCostLensAdapter_MV52imf( _
                                                ByRef lSystem As Integer _
                                                , ByRef szDesc As String _
                                                , Optional ByRef sz3DMOdel As String = "" _
                                            ) _
                                            As String
        Dim lens As Short
        Dim ftype As Short
        Dim szLensName As String = ""
        Dim szLensPartNos As String = ""
        Dim bHasMount As Boolean = False
        Dim sCost As Single
        Dim szPartNos As String = ""
        Dim szDescActualPartNos As String = ""

        '           lens name and part number for the adapter rule
        szLensName = Systems.GetDataActual(lSystem, Systems.SysResCols.enSR_LensName)
        szLensPartNos = Systems.GetDataActual(lSystem, Systems.SysResCols.enSR_PartCode)

        lens = Systems.GetSysDataLensFamily(lSystem)
        ftype = Systems.GetSysDataFocusType(lSystem)
        ' Whether the system is reversed is passed to the rule as its mount flag.
        bHasMount = Systems.IsSystemReversed(lSystem)
        '           redirect cost if user has custom optics
        If Requirements.ReqsUseLINOLensAdapt_MV52imf(lens, ftype, szLensName, szLensPartNos, bHasMount) Then
            szPartNos = Systems.SysCaptionLensAdapterPartNos(lSystem)
            '           remove all fs1s part no
            szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)

            sCost = GetCost(szPartNos)
            szDesc &= szDescActualPartNos & vbTab & "Lens Adapter" & vbTab & "1x" & vbTab _
                    & GetCurrSymb() & sCost & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            Return (CStr(sCost))
        Else
            Return "0"
        End If
    End Function

    '   ======================================================================================
    '   get prism module costs
    '   ======================================================================================
    Public Function GetCostPrismModule(ByRef lSystem As Integer _
                                    , ByRef szDesc As String _
                                    , Optional ByRef sz3DMOdel As String = "" _
                                    ) As String
        Dim sCost As Single
        Dim szPrismCaption As String
        Dim szSysCaptionManu As String = ""
        Dim szPartNos As String
        Dim szDescActualPartNos As String = ""

        szPrismCaption = ""
        ' Only systems that report a prism module get a line; the others return "0".
        If Systems.GetSysHasPrismModule(lSystem) Then
            '           ***
            '           interior module
            '           name
            szSysCaptionManu = Systems.GetSysDataLensName(lSystem)
            ' The caption comes back through szPrismCaption and becomes the row's component text.
            szPartNos = Systems.GetSysPrismModulePartNos(lSystem, szPrismCaption)
            szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)

            sCost = GetCost(szPartNos)
            szDesc &= szDescActualPartNos _
                    & vbTab & szPrismCaption & vbTab & "1x" & vbTab _
                    & GetCurrSymb() & sCost & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            Return (CStr(sCost))
        Else
            Return "0"
        End If
    End Function

    '   ======================================================================================
    '   get retro ring costs
    '   ======================================================================================
    Public Function GetCostRetroRing(ByRef lSystem As Integer _
                                    , ByRef szLensPartNos As String _
                                    , ByRef szDesc As String _
                                    , Optional ByRef sz3DMOdel As String = "" _
                                    ) As String
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescActualPartNos As String = ""

        ' A line is added only when the system is reversed and the lens has a retro ring; in every
        ' other case it returns "0" with no text.
        If Systems.IsSystemReversed(lSystem) Then
            If ValteLixConsts.LensHasRetroRing(szLensPartNos) Then
                szPartNos = ValteLixConsts.GetRetroRingPartNos(szLensPartNos)
                '           remove all fs1s part no
                szDescActualPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)

                sCost = GetCost(szPartNos)
                szDesc &= szDescActualPartNos _
                        & vbTab & "RetroRing" & vbTab & "1x" & vbTab & GetCurrSymb() & sCost & vbCrLf
                sz3DMOdel = PartsList.PartListModel3D(szPartNos)
                Return (CStr(sCost))
            Else
                Return "0"
            End If
        Else
            Return "0"
        End If
    End Function

    '   ======================================================================================
    '	get costs from collection
    '   ======================================================================================
    Public Function GetCost(ByRef szKeyPartNos As String) As Single
        ' The Contains check comes first, so a missing part returns 0 instead of raising an error.
        ' The stored value is turned back into a Single.
        If (mcolCost.Contains(szKeyPartNos)) Then
            Return (mcolCost.Item(szKeyPartNos))
        End If

        Return (0)
    End Function

    '   ======================================================================================
    '	add costs to collection
    '   ======================================================================================
    Private Sub AddCostForItem(ByRef szKeyPartNos As String, ByRef sCost As Single)
        ' A part number that is already stored skips the add and goes straight to the message box
        ' showing the part number and price, so the first price loaded is kept.
        If (Not mcolCost.Contains(szKeyPartNos)) Then
            ' An error raised by Add also goes to the same message box, and no price is stored for
            ' that key.
            On Error GoTo CostErr
            mcolCost.Add(sCost, szKeyPartNos)
            Exit Sub
        End If
CostErr:
        MsgBox(szKeyPartNos & vbTab & sCost)
    End Sub

End Module
