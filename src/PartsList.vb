' Loads a parts catalogue from two comma-separated text files beside the executable into one array
' of PartListData records, indexes it by part code, and shows it in a DataGridView.
' PartsListDataRead fills the array from partslist5.txt first. PartsListDataReadMivanex then
' appends records from partslistMivanex53.txt, continuing after the current highest index. Both
' add each record's part code to mcolParts as a key pointing at its array index, and
' PartNosForPartName uses that for every lookup by code. PartsListDisplay writes the filtered rows
' to a grid and records in mcolUnsortedRowToPart which array index each grid row came from.
' CnvUnsortedRowToPartNos later turns a row back into a part, which leads to its datasheet PDF or
' 3D model path.
Imports Microsoft.VisualBasic.Compatibility

Module PartsList


#Region "Enumerations"
    ''' <summary>
    ''' Each value equals an item number passed to PartsGridHeader, PartsGridColWidth and
    ''' PartsGridContentz, and it is what Parts3DModelFile and Parts3DModelFileOld compare nCol
    ''' with. The grid column index for an item is its value minus one, so enPLC_3DStep (7) sits in
    ''' grid column 6 and enPLC_SubType (1) in column 0.
    ''' </summary>
    Public Enum PartListCols
        enPLC_Row = 0
        enPLC_SubType = 1
        enPLC_PartNamez = 2
        enPLC_PartCode = 3
        enPLC_PartCodeRalvefen = 4
        enPLC_Statusz = 5
        enPLC_PDF = 6
        enPLC_3DStep = 7
        enPLC_3DParaSolid = 8
    End Enum
#End Region

    ''' <summary>
    ''' The numeric value is taken straight from the first field of each file line. enPLT_ALL_TYPES
    ''' acts as the "show everything" filter in PartsListDisplay and matches no branch when choosing
    ''' remote 3D paths.
    ''' </summary>
    Public Enum PartListTypes
        enPLT_ALL_TYPES = 0
        enPLT_STANDARD
        enPLT_MAGX
        enPLT_MIVANEX
    End Enum


#Region "Statics"
    ''' <summary>
    ''' Set False at the start of PartsListDataRead, and True once either file has been read to the
    ''' end without an exception; HasPartsList reports it.
    ''' </summary>
    Private mbHasPartData As Boolean

#End Region

#Region "Member Data"
    ''' <summary>
    ''' Returned by PartNosForPartName for a code that is not in mcolParts; callers test for it
    ''' before indexing mtPartList.
    ''' </summary>
    Const NO_PART As Integer = -1
    ''' <summary>
    ''' Appended to CSApplication's Path when PDFs are looked up; the trailing backslash lets the
    ''' file name be joined on directly.
    ''' </summary>
    Const DIR_DATASHEETS As String = "datasheets\"

    ''' <summary>
    ''' The Mivanex weight and length fields are filled only from the Mivanex file and stay 0 for other
    ''' parts. A 3D subfolder is "" when the model sits in its type's top folder.
    ''' </summary>
    Public Structure PartListData
        Public nPartListTypeU As PartListTypes
        Public szSubType As String
        Public szDesc As String
        Public szPartCode As String
        ''' <summary>
        ''' This holds only a file name, which is looked up under the datasheets folder. The main
        ''' file stores it untrimmed, so the PDF routines trim it before use.
        ''' </summary>
        Public szPDF As String
        ''' <summary>
        ''' This holds the model file name after processPart3DName has split off and trimmed any
        ''' folder part. An empty string means there is no model, and the grid then shows no
        ''' "Download" text for it.
        ''' </summary>
        Public sz3DModelStep As String
        Public sz3DModelPara As String
        Public sMivanexWeight As Single
        Public sMivanexLen As Single
        Public sMivanexLenCT As Single
        Public sz3DModelStepSubFolder As String
        Public sz3DModelParaSubFolder As String
        ''' <summary>
        ''' This is True only for the five FocusAdapt codes read from partslist5.txt. The grid's
        ''' status column shows "by request" for these rows.
        ''' </summary>
        Public bOldPart As Boolean
    End Structure

    ' These must match Partslist5.txt first col
    Public Const PCP_Focuser_ModFocus As String = "2408-009-000-42"
    Public Const PCP_Focuser_SmartFocus As String = "2408-021-000-43"
    Public Const PCP_Focuser_SmartFocus_HRM54 As String = "2408-021-000-46"
    Public Const PCP_Focuser_FocusUnit_80 As String = "2408-012-000-23"
    Public Const PCP_Focuser_FocusUnit_105 As String = "2408-012-000-28"
    Public Const PCP_Focuser_FocusUnit_135 As String = "2408-012-000-29"

    Public Const PCP_Focuser_FocusUnit_80_Spec As String = "2408-012-000-35" ' needed for options PCP_LensAdaptor_M32, PCP_ExtnTube_ModFocus_25
    Public Const PCP_Focuser_FocusUnit_105_Spec As String = "2408-012-000-36"
    Public Const PCP_Focuser_FocusUnit_135_Spec As String = "2408-012-000-37"

    Public Const PCP_Focuser_FocusTube_M72_InspecL_for_mgt_0p6 As String = "2408-012-000-30"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_for_mlt_0p65 As String = "2408-012-000-31"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_3p5_5x As String = "2408-012-000-33"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_4_3p0x As String = "2408-012-000-47"

    Public Const PCP_Focuser_FocusTube_M72_InspecL_5p6_mag0p6_0p9_retro As String = "2408-012-000-38"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_5p6_mag0p4_0p65_retro_DUMMY As String = "2408-012-000-39"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_5p6_mag0p25_0p45_retro_DUMMY As String = "2408-012-000-40"


    Public Const PCP_Focuser_FocusTube_M95_InspecL_for_mgt_0p6 As String = "2408-012-000-43"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_for_mlt_0p65 As String = "2408-012-000-41"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_3p5_5x As String = "2408-012-000-45"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_4_3p0x As String = "2408-012-000-46"

    Public Const PCP_Focuser_FocusTube_M95_InspecL_5p6_mag0p6_0p9_retro As String = "2408-012-000-48"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_5p6_mag0p4_0p65_retro_DUMMY As String = "2408-012-000-49"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_5p6_mag0p25_0p45_retro_DUMMY As String = "2408-012-000-50*"

    Public Const PCP_Focuser_FocusTube_M72_dFineHR_3p33 As String = "2408-012-000-52"
    Public Const PCP_Focuser_FocusTube_M90_dFineHR_3p33 As String = "2408-012-000-51"
    Public Const PCP_Focuser_FocusTube_M95_dFineHR_3p33 As String = "2408-012-000-50"


    Public Const PCP_CamaraAdaptor_CMount As String = "2408-009-106-00"
    Public Const PCP_CamaraAdaptor_FMount As String = "2408-009-142-00"
    Public Const PCP_CamaraAdaptor_SLR_M42 As String = "2408-009-119-00"
    Public Const PCP_CamaraAdaptor_M72 As String = "2408-009-134-00"

    Public Const PCP_CamaraAdaptor_M58 As String = "2408-009-132-00"
    Public Const PCP_CamaraAdaptor_M95 As String = "2408-009-155-00"
    Public Const PCP_CamaraAdaptor_M90 As String = "2408-009-166-00"
    Public Const PCP_CamaraAdaptor_M35TFL As String = "2408-009-174-00"
    Public Const PCP_CamaraAdaptor_M48 As String = "2408-009-148-00"

    Public Const PCP_LensAdaptor_M32 As String = "2408-009-111-00"
    Public Const PCP_LensAdaptor_M39_Specials As String = "2408-009-112-00"

    Public Const PCP_LensAdaptor_M39 As String = "2408-009-118-00"
    Public Const PCP_LensAdaptor_VGroove As String = "2408-009-147-00"
    Public Const PCP_LensAdaptor_M42Float120 As String = "2408-009-173-00"
    Public Const PCP_LensAdaptor_M50 As String = "2408-009-157-00"
    Public Const PCP_LensAdaptor_VGroove_SmartFocus_HRM54 As String = "2408-009-177-00"
    Public Const PCP_LensAdaptor_VGroove_FocusClamp_HRM54 As String = "2408-009-XXX-00"

    Public Const PCP_LensAdaptor_M52_HRM54 As String = "2408-009-176-00"

    Public Const PCP_ExtnTube_ModFocus_M72 As String = "2408-009-135-00"
    Public Const PCP_ExtnTube_ModFocus_M90 As String = "2408-009-167-00"
    Public Const PCP_ExtnTube_ModFocus_M95 As String = "2408-009-156-00"

    Public Const PCP_ExtnTube_ModFocus_25 As String = "2408-009-113-00"
    Public Const PCP_ExtnTube_ModFocus_60 As String = "2408-009-123-00"
    Public Const PCP_ExtnTube_ModFocus_87 As String = "2408-009-122-00"

    Public Const PCP_ExtnTube_SmartFocus_12 As String = "2408-021-108-00"
    Public Const PCP_ExtnTube_SmartFocus_24 As String = "2408-021-109-00"
    Public Const PCP_ExtnTube_SmartFocus_48 As String = "2408-021-110-00"
    Public Const PCP_ExtnTube_SmartFocus_120 As String = "2408-021-111-00"

    Public Const PCP_ExtnTube_SmartFocus_12_HRM54 As String = "2408-021-117-00"
    Public Const PCP_ExtnTube_SmartFocus_24_HRM54 As String = "2408-021-118-00"
    Public Const PCP_ExtnTube_SmartFocus_48_HRM54 As String = "2408-021-119-00"

    Public Const PCP_RetroRing As String = "2408-009-158-00"

    Public Const PCP_RetroRing_APO_ROD_HR As String = "2408-009-152-00"

    Public Const PCP_LensAdaptor_FocusAdapt As String = "2408-005-101-00"
    Public Const PCP_CounterRing_FocusAdapt As String = "2408-005-102-00"
    Public Const PCP_CamaraAdaptorAdaptor As String = "2408-005-104-00"
    Public Const PCP_CamaraAdaptor_CMount_FocusAdapt As String = "2408-005-105-00"
    Public Const PCP_ExtnTube_FocusAdapt As String = "2408-005-106-00"

    Public Const PCP_Focuser_FocusClamp_HRM54 As String = "2408-006-820-00"
    Public Const PCP_ExtnTube_FocusClamp_HRM54 As String = "2408-006-103-00"
    Public Const PCP_AdapterAdaptor_FocusClamp_HRM54 As String = "2408-006-102-00"

    Public Const PCP_Focuser_FocusUnit_HRM54 As String = "2408-025-000-20"
    Public Const PCP_ExtnTube_FocusUnit_HRM54_20 As String = "2408-025-106-00"
    Public Const PCP_ExtnTube_FocusUnit_HRM54_50 As String = "2408-025-107-00"
    Public Const PCP_ExtnTube_FocusUnit_HRM54_100 As String = "2408-025-108-00"
    Public Const PCP_ExtnTube_FocusUnit_HRM54_200 As String = "2408-025-109-00"
    Public Const PCP_CameraAdapter_FocusUnit_HRM54_M58 As String = "2408-025-117-00"
    Public Const PCP_CameraAdapter_FocusUnit_HRM54_M72 As String = "2408-025-111-00"
    Public Const PCP_CameraAdapter_FocusUnit_HRM54_M90 As String = "2408-025-113-00"
    Public Const PCP_CameraAdapter_FocusUnit_HRM54_M95 As String = "2408-025-115-00"


    Public Const PCP_PrismModule As String = "0703-107-824-00" 'note only title...rest is added on
    Public Const PCP_PrismModule_dfine_HR As String = "0703-130-823-00" ' added for prism module
    Public Const PCP_PrismModule_dfine_HR_ALT As String = "0703-130-825-00" ' added for prism module

    ' These must match the first columns in PartsListUSA.txt but used in xref.txt
    ' and since not compared to Partslist5.txt & PartsListUSA.txt are the same will
    ' be same as above.
    Public Const PCP_ExtnTube_Pentax_05 As String = "Ext. Ring 0.5mm"
    Public Const PCP_ExtnTube_Pentax_1 As String = "Ext. Ring 1mm"
    Public Const PCP_ExtnTube_Pentax_5 As String = "Ext. Ring 5mm"
    Public Const PCP_ExtnTube_Pentax_10 As String = "Ext. Ring 10mm"
    Public Const PCP_ExtnTube_Pentax_20 As String = "Ext. Ring 20mm"
    Public Const PCP_ExtnTube_Pentax_40 As String = "Ext. Ring 40mm"

    Public Const PCP_CamaraAdaptorAdaptorCustFix As String = "user made" ' in own xref file
    Public Const PCP_CamaraAdaptorAdaptorCustVar As String = "user made" ' in own xref file

    ''' <summary>
    ''' Holds every record from both files in read order. The array index is the part number used by
    ''' every other routine here, and the array stays Nothing until the first record is read.
    ''' </summary>
    Private mtPartList() As PartListData

    ''' <summary>
    ''' Only read and written through FClampHRBigCA in this module.
    ''' </summary>
    Private mbDebugFClampSepM72M90M95 As Boolean

#End Region

#Region "Public Methods"
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Keyed by part code, with the array index as the value. VB Collection keys compare without
    ''' regard to case, so two codes that differ only in case count as duplicates and make Add throw
    ''' during loading.
    ''' </summary>
    Private mcolParts As New Collection
    ''' <summary>
    ''' Filled by PartsListDisplay in the order rows are added. Each key is the 0-based row number
    ''' as text and each value is the part's array index, so collection position n+1 holds grid row
    ''' n.
    ''' </summary>
    Private mcolUnsortedRowToPart As New Collection
    ''' <summary>
    ''' Only stored and returned through DisplayType. PartsListDisplay takes its filter as a
    ''' parameter and does not read this.
    ''' </summary>
    Private mnPartsDisplayType As PartListTypes = PartListTypes.enPLT_STANDARD

    Public Property DisplayType() As PartListTypes
        Get
            Return mnPartsDisplayType
        End Get
        Set(ByVal value As PartListTypes)
            mnPartsDisplayType = value
        End Set
    End Property
    Public Function HasPartsList() As Boolean
        Return mbHasPartData
    End Function

    Public Function PartsListNos() As Integer
        Try
            ' This is the highest index, not a count, and callers loop 0 To this value inclusive.
            ' When nothing has been loaded the array is Nothing, and the Catch returns -1.
            Return mtPartList.GetUpperBound(0)
        Catch
            Return -1
        End Try
    End Function


    ' from +1 nUnsortedRow to partsno
    Public Function CnvUnsortedRowToPartNos(ByVal nUnsortedRow As Integer) As Integer
        ' Collection positions start at 1 while grid rows start at 0, hence the +1: grid row 0
        ' reads item 1, which is the first part PartsListDisplay added. The mapping follows the
        ' order rows were added, not any later re-sort of the grid. A row beyond the collection
        ' throws rather than returning NO_PART.
        Return CInt(mcolUnsortedRowToPart(nUnsortedRow + 1))
    End Function

    ''' <summary>
    ''' Chooses the STEP or Parasolid name according to Models3DSingle.ModelType3D. An unknown code,
    ''' any other model type or an exception all give "".
    ''' </summary>
    Public Function PartListModel3D(ByVal szPartCode As String) As String
        Dim nPartNos As Integer

        nPartNos = PartNosForPartName(szPartCode)
        If nPartNos = NO_PART Then
            Return ("")
        End If

        Try
            With mtPartList(nPartNos)
                Select Case Models3DSingle.ModelType3D
                    Case Models3DSingle.Model3DType.enM3D_Step
                        Return (.sz3DModelStep)
                    Case Models3DSingle.Model3DType.enM3D_Parasolid
                        Return .sz3DModelPara
                    Case Else
                        Return ""
                End Select
            End With
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same as PartListModel3D but driven by Models3DSingle.ModelType3DMagX, so the two can pick
    ''' different model formats for the same part.
    ''' </summary>
    Public Function PartListModel3DMagX(ByVal szPartCode As String) As String
        Dim nPartNos As Integer

        nPartNos = PartNosForPartName(szPartCode)
        If nPartNos = NO_PART Then
            Return ("")
        End If

        Try
            With mtPartList(nPartNos)
                Select Case Models3DSingle.ModelType3DMagX
                    Case Models3DSingle.Model3DType.enM3D_Step
                        Return (.sz3DModelStep)
                    Case Models3DSingle.Model3DType.enM3D_Parasolid
                        Return .sz3DModelPara
                    Case Else
                        Return ""
                End Select
            End With
        Catch
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Lookup is by collection key, so the match ignores case as the loaders' keys do.
    ''' </summary>
    Public Function PartListContains(ByVal szPartNos As String) As Boolean
        Return mcolParts.Contains(szPartNos)
    End Function

    ''' <summary>
    ''' There is no range check, so nPartNos must lie from 0 to PartsListNos(). Indexing throws
    ''' otherwise, and also when nothing is loaded. PartListData is a Structure, so the caller gets
    ''' a copy, and changing it leaves the stored record alone.
    ''' </summary>
    Public Function PartListGet(ByRef nPartNos As Short) As PartListData
        Return mtPartList(nPartNos)
    End Function

    Public Function PartListGetName(ByRef szPartNos As String) As PartListData
        Dim nPartNoIndex As Integer
        nPartNoIndex = PartNosForPartName(szPartNos)
        If nPartNoIndex = NO_PART Then
            ' An unknown code gives a default record: strings Nothing, numbers 0, type
            ' enPLT_ALL_TYPES and bOldPart False.
            Return New PartListData
        End If

        Return mtPartList(nPartNoIndex)
    End Function

    ''' <summary>
    ''' With bDuringLoad True the eight columns are rebuilt first. Rows and the row-to-part map are
    ''' always cleared and refilled. When nothing is loaded PartsListNos() is -1, so the loop does
    ''' not run and the grid is left empty.
    ''' </summary>
    Public Sub PartsListDisplay(ByVal bDuringLoad As Boolean, ByVal grdPartsNET As DataGridView, ByVal nTypeToShow As PartListTypes)
        Dim szHead As String = ""
        Dim szFormat As String = ""
        Dim nWidth As Integer
        Dim nAlignment As Integer
        Dim bFloatPoint As Boolean
        Dim bVisible As Boolean
        Dim szFontName As String = ""
        Dim nFontsize As Integer = 8
        Dim nFontStyle As Drawing.FontStyle = Drawing.FontStyle.Regular
        Dim nColIndex As Short
        Dim szGridData As String = ""
        Dim szGridData2 As String = ""

        Dim n As Short
        Dim nIndex As Short
        Dim nItem As Integer

        Dim ncol1 As Short
        Dim ncol2 As Short
        Dim sGriDataz(8) As Object
        Dim nRowGrid As Short
        Dim nPartNos As Short
        Dim cmp As PartListData

        Dim nPartsCount As Short
        Dim xx As Short
        Dim gcolt As DataGridViewRowCollection

        Dim gcols As DataGridViewColumnCollection

        Dim nPartsType As PartListTypes

        nPartsCount = CShort(PartsListNos())
        nIndex = 0
        If bDuringLoad Then
            With grdPartsNET
                .AllowUserToAddRows = False
                .ColumnHeadersDefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                gcols = .Columns
                gcols.Clear()
                ' Each pass takes fresh defaults from PartsDisplayColDefaults, which resets font
                ' style and visibility. The overrides below therefore affect only their own item:
                ' item 2 (description) is bold, item 4 is visible only when customised, and item 6
                ' (PDF name) is hidden.
                For n = 1 To 8
                    PartsDisplayColDefaults(n, szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontsize, nFontStyle)

                    Select Case n
                        Case 2
                            nFontStyle = FontStyle.Bold
                        Case 4
                            bVisible = Customisation.IsCustomised
                        Case 6
                            bVisible = False
                    End Select

                    Select Case n
                        ' Items 7 and 8 become link columns. Their cell text, "Download" or blank,
                        ' comes from PartsGridContentz.
                        Case 7, 8
                            gcols.Add(DataGridViewRoutines.DGV_CreateColLink(PartsGridHeader(n), nWidth, nAlignment, bVisible, szFontName, nFontsize, nFontStyle))
                        Case Else
                            gcols.Add(DataGridViewRoutines.DGV_CreateCol(PartsGridHeader(n), szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontsize, nFontStyle))
                    End Select
                Next

                gcols = Nothing

                .ColumnHeadersDefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
                .RowHeadersWidth = 60
            End With
        End If

        ' The map and the rows are cleared together so collection positions stay in step with the
        ' grid rows added below.
        mcolUnsortedRowToPart.Clear()
        nRowGrid = -1
        With grdPartsNET
            gcolt = .Rows

            gcolt.Clear()
            For nPartNos = 0 To nPartsCount
                cmp = PartListGet(nPartNos)
                nPartsType = cmp.nPartListTypeU

                ' And binds tighter than Or, so this means ALL_TYPES Or (not ALL_TYPES And the
                ' type matches). For example, filter enPLT_MAGX shows only records typed
                ' enPLT_MAGX, while enPLT_ALL_TYPES shows all of them.
                If nTypeToShow = PartListTypes.enPLT_ALL_TYPES Or Not (nTypeToShow = PartListTypes.enPLT_ALL_TYPES) And nTypeToShow = nPartsType Then
                    ncol1 = 0
                    ncol2 = 3
                    ' Item 3 gives the record's part code; PartsGridContentz ignores the row
                    ' argument for that item.
                    szGridData = PartsGridContentz(ncol1, nPartNos, ncol2)
                    ' A row is added only when Customisation accepts this part code. A skipped
                    ' record takes no grid row and no map entry, so grid rows and array indexes
                    ' drift apart: if record 0 is skipped, record 1 becomes grid row 0.
                    If Customisation.CustCanShowPartsWithNoEquivPartNos(szGridData) Then
                        gcolt.Add()
                        nRowGrid = CShort(nRowGrid + 1)
                        mcolUnsortedRowToPart.Add(nPartNos, CStr(nRowGrid))

                        ' The row header shows the 1-based row number, one more than the map key.
                        gcolt(nRowGrid).HeaderCell.Value = CStr(nRowGrid + 1)

                        ' Item n goes into element n-1 of sGriDataz, and SetValues writes elements
                        ' 0 to 7 to grid columns 0 to 7 in order.
                        For n = 1 To 8
                            nColIndex = CShort(n - 1)

                            Select Case n
                                Case 3
                                    ' The visible part number goes through
                                    ' Customisation.CustomPartNos_UIOnly before
                                    ' Lenses.LensCodeDotted. Item 4 dots the stored code
                                    ' unchanged.
                                    szGridData2 = Customisation.CustomPartNos_UIOnly(szGridData)
                                    sGriDataz(nColIndex) = Lenses.LensCodeDotted(szGridData2)
                                Case 4
                                    sGriDataz(nColIndex) = Lenses.LensCodeDotted(PartsGridContentz(nRowGrid, nPartNos, n))
                                Case 0
                                    sGriDataz(nColIndex) = PartsGridContentz(nRowGrid, nPartNos, n)
                                Case 5
                                    sGriDataz(nColIndex) = PartsGridContentz(nRowGrid, nPartNos, n)
                                Case Else
                                    sGriDataz(nColIndex) = PartsGridContentz(0, nPartNos, n)
                            End Select
                        Next

                        With gcolt(nRowGrid)
                            .SetValues(sGriDataz)
                            .ReadOnly = True
                        End With
                    End If
                End If
            Next
            gcolt = Nothing
        End With
    End Sub

    ' moved here out of lenses module which should not have a reference to partslist table
    Private Sub PartsDisplayColDefaults(ByVal nCol As Integer, ByRef szFormat As String, ByRef nWidth As Integer, ByRef nAlignment As Integer, ByRef bFloatPoint As Boolean, ByRef bVisible As Boolean, ByRef szFontName As String, ByRef nFontsize As Integer, ByRef nFontStyle As Drawing.FontStyle)
        ' Every column starts visible, in Arial 8 regular with no format string; only the width
        ' varies by item.
        bVisible = True
        nAlignment = 16
        bFloatPoint = False
        szFormat = ""

        nWidth = PartsGridColWidth(nCol)

        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = Drawing.FontStyle.Regular
    End Sub

    ''' <summary>
    ''' Item 3's header takes its prefix from Customisation.CustCompanyName, so it follows the
    ''' customisation in force when the columns are built.
    ''' </summary>
    Private Function PartsGridHeader(ByRef nItem As Short) As String
        Select Case nItem
            Case 0
                Return ("     ")
            Case 1
                Return (" Type ")
            Case 2
                Return ("Description")
            Case 3
                Return Customisation.CustCompanyName & " Part Number"
            Case 4
                Return ("Ralvefen Part Number")
            Case 5
                Return (" Status")
            Case 6
                Return ("PDF")
            Case 7
                Return ("3DModel: STEP")
            Case 8
                Return ("3DModel: PARASOLID")
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Any item not listed, including 0, gets 100.
    ''' </summary>
    Private Function PartsGridColWidth(ByRef nItem As Short) As Short
        Select Case nItem
            Case 1
                Return (140)
            Case 2
                Return (200)
            Case 3
                Return (110)
            Case 4
                Return (110)
            Case 5
                Return (70)
            Case 6
                Return (140)
            Case 7
                Return (70)
            Case 8
                Return (70)
            Case Else
                Return (100)
        End Select
    End Function
    ''' <summary>
    ''' Returns the grid text for one record and item. A part index outside 0 to PartsListNos()
    ''' gives "" instead of throwing. nRow is used only for item 0, where it is formatted as a whole
    ''' number. Items 7 and 8 give "Download" when a model name exists, never the name itself.
    ''' </summary>
    Private Function PartsGridContentz(ByRef nRow As Short, ByRef nPart As Short, ByRef nItem As Short) As String
        Dim nIndex As Integer
        If nPart < 0 Or nPart > PartsListNos() Then
            Return ("")
        End If

        nIndex = nPart
        Select Case nItem
            Case 0
                Return VB6.Format(nRow, "0")
            Case 1
                Return (mtPartList(nIndex).szSubType)
            Case 2
                Return (mtPartList(nIndex).szDesc)
            Case 3, 4
                If Not SysResShowUSAPart() Then
                    Return (mtPartList(nIndex).szPartCode)
                Else
                    Return (mtPartList(nIndex).szPartCode)
                End If
            Case 5
                ' Only the five FocusAdapt records flagged in PartsListDataRead show a status
                ' text.
                If mtPartList(nIndex).bOldPart Then
                    Return ("by request")
                Else
                    Return ("")
                End If
            Case 6
                Return (mtPartList(nIndex).szPDF)
            Case 7
                If Trim(mtPartList(nIndex).sz3DModelStep) <> "" Then
                    Return "Download"
                Else
                    Return ""
                End If
            Case 8
                If Trim(mtPartList(nIndex).sz3DModelPara) <> "" Then
                    Return "Download"
                Else
                    Return ""
                End If
            Case Else
                Return ("")
        End Select
    End Function

    ''' <summary>
    ''' Returns True and navigates the browser only when the record has a PDF name and Dir finds
    ''' that file in the datasheets folder. Otherwise it hides the browser and returns False. szFile
    ''' receives the trimmed name in both cases.
    ''' </summary>
    Public Function PartPDFPreview(ByVal nPart As Integer, ByVal browserToUse As WebBrowser, ByRef szFile As String) As Boolean
        Dim lObj As New CSApplication
        Dim szDir As String
        Dim szPathFile As String
        Dim szField As String
        Dim cmp As PartListData
        Dim nPartsType As PartListTypes
        Dim nPartNos As Short

        ' For an index outside 0 to PartsListNos() the function exits at once and returns False,
        ' the Boolean default. The browser and szFile are left unchanged.
        If nPart <= PartsListNos() And nPart >= 0 Then
            nPartNos = CShort(nPart)
            cmp = PartListGet(nPartNos)
            nPart = nPartNos
            nPartsType = cmp.nPartListTypeU
            With mtPartList(nPart)

                szDir = lObj.Path & DIR_DATASHEETS
                szFile = Trim(mtPartList(nPart).szPDF)
                szPathFile = szDir & szFile
                If Trim(szFile) = "" Then
                    browserToUse.Visible = False
                    Return (False)
                Else
                    ' Dir gives back the file name when the file exists and "" when it does not.
                    szField = Dir(szPathFile)
                    If szField <> "" Then

                        browserToUse.Navigate(szPathFile)
                        browserToUse.Visible = True
                        Return (True)
                    Else
                        browserToUse.Visible = False
                        Return (False)
                    End If
                End If
            End With
        Else
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Opens the record's PDF from the datasheets folder in the program associated with .pdf. It
    ''' shows a message box when the file is missing or cannot be opened, and does nothing for an
    ''' out-of-range index.
    ''' </summary>
    Public Sub PartsListPDFLoad(ByVal nPart As Integer)
        Dim lObj As New CSApplication
        Dim nResp As Integer
        Dim szDir As String
        Dim szFile As String
        Dim szPathFile As String
        Dim nItem As Integer
        Dim cmp As PartListData
        Dim nPartsType As PartListTypes
        Dim nPartNos As Short

        If nPart <= PartsListNos() And nPart >= 0 Then
            nPartNos = CShort(nPart)
            cmp = PartListGet(nPartNos)
            nPart = nPartNos
            nPartsType = cmp.nPartListTypeU
            nItem = nPart
            With mtPartList(nItem)

                szDir = lObj.Path & DIR_DATASHEETS
                szFile = Trim(mtPartList(nItem).szPDF)
                szPathFile = szDir & szFile
                ' An empty szPDF makes this the folder path itself, for which Dir returns the
                ' folder's first file, so it is reported as missing below.
                If szFile <> "" AndAlso Dir(szPathFile) <> "" Then


                    ' With the "open" verb, the file opens in the program associated with .pdf. A
                    ' show value of 1 asks for a normal window. ShellExecute returns a value above
                    ' 32 on success and an error code of 32 or less on failure.
                    nResp = ShellExecute(0, "open", szPathFile, "", "", 1)

                    If nResp <= 32 Then
                        ' something has gone wrong
                        MsgBox("unable to load " & mtPartList(nItem).szPDF & " from " & szDir, vbInformation)
                    End If

                Else
                    ' This branch covers both a blank PDF name and a name whose file is not in the
                    ' folder.
                    MsgBox("PDF for Part " & mtPartList(nItem).szPartCode & " is not in " & szDir & " folder", vbInformation)
                End If

            End With
        End If
    End Sub

    ' returns model & download path to be used: generally should be the remote max details
    ' but will return the local one if that is all we have.
    Public Function Parts3DModelFileOld(ByVal nPart As Short, ByVal nCol As Integer, ByVal partListType As PartListTypes) As String
        Dim szPartName As String = ""
        Dim szFile As String = ""
        Dim szFilePath As String = ""

        Select Case partListType
            Case PartListTypes.enPLT_STANDARD
                szFilePath = Models3DSingle.Model3DRemotePathFileFromNameStandard(szPartName)
            Case PartListTypes.enPLT_MAGX
                szFilePath = Models3DSingle.Model3DRemotePathFileFromNameMagX(szPartName)
            Case PartListTypes.enPLT_MIVANEX
                szFilePath = Models3DSingle.Model3DRemotePathFileFromNameMivanex(szPartName)
        End Select

        ' The result is the Models3DSingle remote path for the record's type, built from the
        ' trimmed STEP or Parasolid name that nCol selects. A blank name, any other column or
        ' enPLT_ALL_TYPES returns "". nPart is not range-checked.
        Select Case nCol
            Case PartListCols.enPLC_3DStep
                szPartName = Trim(mtPartList(nPart).sz3DModelStep)
                If szPartName <> "" Then
                    Select Case partListType
                        Case PartListTypes.enPLT_STANDARD
                            szFile = Models3DSingle.Model3DRemotePathFileFromNameStandard(szPartName)
                        Case PartListTypes.enPLT_MAGX
                            szFile = Models3DSingle.Model3DRemotePathFileFromNameMagX(szPartName)
                        Case PartListTypes.enPLT_MIVANEX
                            szFile = Models3DSingle.Model3DRemotePathFileFromNameMivanex(szPartName)
                    End Select
                End If
            Case PartListCols.enPLC_3DParaSolid
                szPartName = Trim(mtPartList(nPart).sz3DModelPara)
                If szPartName <> "" Then
                    Select Case partListType
                        Case PartListTypes.enPLT_STANDARD
                            szFile = Models3DSingle.Model3DRemotePathFileFromNameStandard(szPartName)
                        Case PartListTypes.enPLT_MAGX
                            szFile = Models3DSingle.Model3DRemotePathFileFromNameMagX(szPartName)
                        Case PartListTypes.enPLT_MIVANEX
                            szFile = Models3DSingle.Model3DRemotePathFileFromNameMivanex(szPartName)
                    End Select
                End If
            Case Else
                szFile = ""
        End Select
        Return (szFile)
    End Function

    ' NB sets szModel to the model, szRemotePath to where it is to be downloaded from
    Public Sub Parts3DModelFile(ByVal nPart As Short, ByVal nCol As PartListCols, ByVal partListType As PartListTypes, ByRef szModel As String, ByRef szRemotePath As String)
        ' The remote folder depends only on the part type, and enPLT_ALL_TYPES leaves it "".
        szRemotePath = ""
        Select Case partListType
            Case PartListTypes.enPLT_STANDARD
                szRemotePath = Models3DMultiple.Model3DFilePathRemoteStandard()
            Case PartListTypes.enPLT_MAGX
                szRemotePath = Models3DMultiple.Model3DFilePathRemoteMagX()
            Case PartListTypes.enPLT_MIVANEX
                szRemotePath = Models3DMultiple.Model3DFilePathRemoteMivanex()
        End Select

        ' szModel is assigned only for the two 3D columns; for any other column the caller's value
        ' is kept. The stored names were already trimmed at load by processPart3DName.
        Select Case nCol
            Case PartListCols.enPLC_3DStep
                szModel = Models3DSingle.Model3DFileName(Trim(mtPartList(nPart).sz3DModelStep))
            Case PartListCols.enPLC_3DParaSolid
                szModel = Models3DSingle.Model3DFileName(mtPartList(nPart).sz3DModelPara)
        End Select

    End Sub

    Public Sub PartsListPDFLoad_old(ByRef szPartNos As String)
        Dim lObj As New CSApplication
        Dim nResp As Integer
        Dim szPart As String
        Dim szDir As String
        Dim szFile As String
        Dim szField As String
        Dim szPathFile As String

        ' Spaces become underscores and a wildcard is added, so "AB 12" searches for "AB_12*.pdf".
        ' Dir returns the first match, and only that file is opened.
        szPart = Replace(szPartNos, " ", "_")
        szDir = lObj.Path & DIR_DATASHEETS
        szFile = szDir & szPart & "*.pdf"
        szField = Dir(szFile)
        If Trim(szField) <> "" Then
            szPathFile = szDir & szField

            nResp = ShellExecute(0, "open", szDir & szField, "", "", 1)

            If nResp <= 32 Then
                ' something has gone wrong
                MsgBox("unable to load " & szField & " from " & szDir, vbInformation)
            End If
        Else
            MsgBox("PDF for Part " & szPartNos & " is not in " & szDir & " folder", vbInformation)
        End If

    End Sub

    ''' <summary>
    ''' Reads partslist5.txt from the executable's folder. Each line after the first must contain a
    ''' comma and split into exactly seven fields: type, subtype, description, part code, PDF, STEP
    ''' model and Parasolid model. Other lines are skipped silently. This must run before
    ''' PartsListDataReadMivanex, which appends after the highest index left here.
    ''' </summary>
    Public Sub PartsListDataRead()
        Dim freeIndex As Short
        Dim szField As String
        Dim nPos As Integer = -1

        Dim szLine, szBit As String
        Dim szParts() As String
        Dim nColz(), n As Integer

        Dim szDir As String

        Dim szBit1 As String = ""
        Dim szBit2 As String = ""
        Dim szBit3 As String = ""
        Dim szBit4 As String = ""

        ' Cleared first so that a missing file or a failed read leaves HasPartsList False.
        mbHasPartData = False
        freeIndex = CShort(FreeFile()) ' Get unused file number.

        szDir = My.Application.Info.DirectoryPath
        If Right(szDir, 1) <> "\" Then
            szDir = szDir & "\"
        End If

        szDir = szDir & "partslist5.txt"
        szField = Dir(szDir)
        ' When the file is absent nothing is read, the array and collection keep their contents,
        ' and mbHasPartData stays False.
        If szField <> "" Then
            nPos = -1
            Try
                FileOpen(freeIndex, szDir, OpenMode.Input)

                ' The first line is read and discarded as a header.
                szLine = LineInput(freeIndex)

                Do While Not EOF(freeIndex)
                    szLine = LineInput(freeIndex)

                    If InStr(szLine, ",") > 0 Then
                        ' Tabs become spaces before splitting. Only the part code is trimmed here,
                        ' so subtype, description and PDF name keep any surrounding spaces.
                        szLine = Replace(szLine, vbTab, " ")
                        ' The split is on every comma with no quoting, so a comma inside a
                        ' description adds a field and makes the line fail the seven-field check.
                        szParts = szLine.Split(CType(",", Char))

                        If szParts.GetUpperBound(0) = 6 Then
                            nPos = nPos + 1
                            ' The array grows by one per accepted line and keeps the earlier
                            ' records; nPos is the new record's index.
                            ReDim Preserve mtPartList(nPos)

                            With mtPartList(nPos)
                                ' The first field must be the numeric PartListTypes value: 1
                                ' Standard, 2 MagX, 3 Mivanex.
                                .nPartListTypeU = CType(CInt(szParts(0)), PartListTypes)
                                .szSubType = szParts(1)
                                .szDesc = szParts(2)
                                .szPartCode = Trim(szParts(3)) ' NOT Ralvefen partcode
                                .szPDF = szParts(4)
                                processPart3DName(.nPartListTypeU, szParts(5), .sz3DModelStep, .sz3DModelStepSubFolder)
                                processPart3DName(.nPartListTypeU, szParts(6), .sz3DModelPara, .sz3DModelParaSubFolder)

                                ' added to avoid duplicates of these appearing twice (once magX & once Standard)
                                Select Case mtPartList(nPos).szPartCode
                                    Case PartsList.PCP_LensAdaptor_FocusAdapt, PartsList.PCP_CounterRing_FocusAdapt,
                                         PartsList.PCP_CamaraAdaptorAdaptor,
                                         PartsList.PCP_CamaraAdaptor_CMount_FocusAdapt,
                                         PartsList.PCP_ExtnTube_FocusAdapt
                                        mtPartList(nPos).bOldPart = True
                                    Case Else
                                        mtPartList(nPos).bOldPart = False
                                End Select
                            End With
                            ' The index is stored under the part code. A code already present,
                            ' even in another case, makes Add throw and ends the read in the Catch
                            ' below.
                            mcolParts.Add(nPos, mtPartList(nPos).szPartCode)
                        End If
                    End If
                Loop
                ReDim nColz(0)
                nColz(0) = freeIndex

                FileClose(nColz)
                mbHasPartData = True
            Catch
                FileClose(freeIndex)
                MsgBox(If(nPos >= 0, mtPartList(nPos).szPartCode, "") & ": duplicate item in file partslist5.txt")
                Exit Sub
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Splits a model entry into file name and subfolder: "sub/dir/part.stp" gives name "part.stp"
    ''' and subfolder "sub/dir/", keeping the trailing slash. An entry without "/" has no subfolder,
    ''' and a blank entry gives two empty strings.
    ''' </summary>
    Private Sub processPart3DName(ByVal nType As PartListTypes, ByVal szNameSubFolder As String,
                                  ByRef sz3DModelName As String, ByRef sz3DModelSubFolder As String)
        Dim toks() As String
        Dim aa As String = szNameSubFolder.Trim
        If aa = "" Then
            sz3DModelName = aa
            sz3DModelSubFolder = ""
        ElseIf aa.Contains("/") Then
            toks = aa.Split("/"c)
            sz3DModelName = toks(toks.Length - 1)
            sz3DModelSubFolder = Left(aa, aa.Length - sz3DModelName.Length)
        Else
            sz3DModelName = aa
            sz3DModelSubFolder = ""
        End If

        ' A subfolder that is just the type's own top folder is cleared, compared without case.
        ' For example, "Standard/a.step" on an enPLT_STANDARD record leaves subfolder "", while on
        ' an enPLT_MAGX record it stays "Standard/".
        If sz3DModelSubFolder <> "" Then
            Select Case nType ' if we are set to look in the main locations no need to set sub folder
                Case PartListTypes.enPLT_STANDARD
                    If sz3DModelSubFolder.ToLower.Equals("standard/") Then
                        sz3DModelSubFolder = ""
                    End If
                Case PartListTypes.enPLT_MIVANEX
                    If sz3DModelSubFolder.ToLower.Equals("mivanex/") Then
                        sz3DModelSubFolder = ""
                    End If
                Case PartListTypes.enPLT_MAGX
                    If sz3DModelSubFolder.ToLower.Equals("magx/") Then
                        sz3DModelSubFolder = ""
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reads partslistMivanex53.txt from the executable's folder and appends those records to the
    ''' same array and index collection.
    ''' </summary>
    Public Sub PartsListDataReadMivanex()
        Dim freeIndex As Short
        Dim szField As String
        Dim nPos As Integer
        Dim szLine, szBit As String
        Dim szParts() As String
        Dim nColz(), n As Integer

        Dim szDir As String

        Dim szBit1 As String = ""
        Dim szBit2 As String = ""
        Dim szBit3 As String = ""
        Dim szBit4 As String = ""

        Dim aaa As String
        Dim bbb As String

        freeIndex = CShort(FreeFile()) ' Get unused file number.

        szDir = My.Application.Info.DirectoryPath
        If Right(szDir, 1) <> "\" Then
            szDir = szDir & "\"
        End If


        ' The file is looked for beside the executable. If it is missing, nothing changes,
        ' including mbHasPartData.
        szDir = szDir & "partslistMivanex53.txt"
        szField = Dir(szDir)
        If szField <> "" Then
            nPos = PartsListNos() ' continue after the records read from the main parts file.
            Try
                FileOpen(freeIndex, szDir, OpenMode.Input)

                ' The first line is a header and is skipped, as in the main file.
                szLine = LineInput(freeIndex)

                Do While Not EOF(freeIndex)
                    szLine = LineInput(freeIndex)

                    If InStr(szLine, ",") > 0 Then
                        szLine = Replace(szLine, vbTab, " ")
                        szParts = szLine.Split(CType(",", Char))

                        ' Mivanex lines need exactly 10 fields, so upper bound 9. Other counts are
                        ' skipped without notice.
                        If szParts.GetUpperBound(0) = 9 Then
                            nPos = nPos + 1
                            ReDim Preserve mtPartList(nPos)

                            ' bOldPart is not set here; slots added by ReDim Preserve start at
                            ' default values, so these records are False and never show "by
                            ' request".
                            With mtPartList(nPos)
                                .nPartListTypeU = CType(CInt(szParts(0)), PartListTypes)
                                .szSubType = szParts(1)
                                .szDesc = CStr(Trim(szParts(2)))
                                .szDesc = .szDesc.Replace("Fluoresent", "Fluorescent") ' typos in data used for lookups!!!
                                .szPartCode = Trim(szParts(3)) ' NOT Ralvefen partcode

                                ' Val reads a leading number with a period as the decimal point
                                ' whatever the culture, and gives 0 when the text does not start
                                ' with one. For example, "12.5mm" becomes 12.5 and "n/a" becomes
                                ' 0.
                                .sMivanexWeight = CSng(Val(Trim(szParts(4))))
                                .sMivanexLen = CSng(Val(Trim(szParts(5))))
                                .sMivanexLenCT = CSng(Val(Trim(szParts(6))))

                                .szPDF = Trim(szParts(7))

                                processPart3DName(.nPartListTypeU, szParts(8), .sz3DModelStep, .sz3DModelStepSubFolder)
                                processPart3DName(.nPartListTypeU, szParts(9), .sz3DModelPara, .sz3DModelParaSubFolder)

                                aaa = .szPDF.Replace(" OUTLINE.PDF", "")
                                bbb = .sz3DModelStep.Replace(" OUTLINE.STEP", "")
                            End With
                            ' The same key collection is used, so a code already loaded from
                            ' partslist5.txt makes Add throw here and ends this read.
                            mcolParts.Add(nPos, mtPartList(nPos).szPartCode)
                        End If
                    End If
                Loop
                ReDim nColz(0)
                nColz(0) = freeIndex

                FileClose(nColz)
                ' This is set True even when partslist5.txt was absent, so HasPartsList can be
                ' True with only these records loaded.
                mbHasPartData = True
            Catch
                ' Unlike the main read, the flag is not reset on failure. It keeps the value
                ' PartsListDataRead left, and records appended before the failure stay loaded.
                FileClose(freeIndex)
                MsgBox(If(nPos >= 0, mtPartList(nPos).szPartCode, "") & ": duplicate item in file partslistMivanex53.txt")
                Exit Sub
            End Try
        End If


    End Sub

    ''' <summary>
    ''' The collection holds the index as an Object, hence CInt. Any code not loaded gives NO_PART,
    ''' so callers never index with a missing key.
    ''' </summary>
    Private Function PartNosForPartName(ByVal szPartCode As String) As Integer
        If PartListContains(szPartCode) Then
            Return CInt(mcolParts.Item(szPartCode))
        Else
            Return (NO_PART)
        End If
    End Function

    Private Function temp(ByVal szLensPartNos As String) As String
        Dim sz As String = ""
        Return (sz)
    End Function

    ''' <summary>
    ''' A plain get/set of the flag; nothing else in this module reads it.
    ''' </summary>
    Public Property FClampHRBigCA() As Boolean
        Get
            Return mbDebugFClampSepM72M90M95
        End Get
        Set(ByVal value As Boolean)
            mbDebugFClampSepM72M90M95 = value
        End Set
    End Property

#End Region
End Module
