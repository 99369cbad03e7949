' Prices, describes and draws the parts of a magnifier system, and keeps the list of
' camera-adapter part codes that fit each tube lens. The cost helpers funnel into
' MX_GetCostGrXItem, which adds each part to a running total and a tab-separated parts text. The
' adapter table is a grid of Collections indexed by tube-lens ID and adapter type, with one
' current selection per cell. It is built lazily by Gr5CATypesAllPartCodeSetDefNew, and
' Gr5CASubsetPrep must run before the list-index helpers that read the prepared subset.
' MX_DrawSystem draws one column per part group, and column 1 runs from the camera adapter to the
' objective.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Collections.ObjectModel


Partial Module SystemMagXConfiguration

#Region "MagX Definitions - Costs"

    ''' <summary>
    ''' With bX95 set, the X95 carrier is costed only when Gr6MountX95Carrier is on, otherwise the
    ''' part code stays empty and the call still goes through. Without bX95, the part code comes
    ''' from the current mount adapter type.
    ''' </summary>
    Private Function MX_GetCostGr6MountAny(ByVal lSystem As Long, ByVal bX95 As Boolean, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single
        Dim szModelPartNos As String
        szModelPartNos = ""
        If (bX95) Then
            If (Gr6MountX95Carrier) Then
                szModelPartNos = MAGX_MOUNT_X95_CARRIER
            End If
        Else
            szModelPartNos = PartCodeForOrderGr6Mount(Gr6MountAdaptType)
        End If
        MX_GetCostGr6MountAny = MX_GetCostGrXItem(lSystem, szModelPartNos, 1, sCostCuml, szDesc, sz3DModel)
    End Function
    ''' <summary>
    ''' Costs misc item 2, which is the same code that MX_DrawCAToObj draws for the DIC case.
    ''' </summary>
    Private Function MX_GetCostGr7DIC(ByVal lSystem As Long, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single
        Dim szModelPartNos As String
        szModelPartNos = PartCodeForOrderGr7Misc(2)
        MX_GetCostGr7DIC = MX_GetCostGrXItem(lSystem, szModelPartNos, 1, sCostCuml, szDesc, sz3DModel)
    End Function
    Private Function MX_GetCostGr7Item(ByVal lSystem As Long, ByVal nGr4Item As OrderGr7Misc, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single
        Dim szModelPartNos As String
        szModelPartNos = PartCodeForOrderGr7Misc(nGr4Item)
        MX_GetCostGr7Item = MX_GetCostGrXItem(lSystem, szModelPartNos, 1, sCostCuml, szDesc, sz3DModel)
    End Function
    ''' <summary>
    ''' Adds nQuantity times the unit cost to sCostCuml but returns only the unit cost. For example,
    ''' quantity 2 at 10 adds 20 and returns 10. szDesc is appended to, but sz3DModel is overwritten
    ''' with this part's model.
    ''' </summary>
    Private Function MX_GetCostGrXItem(ByVal lSystem As Long, ByVal szPartNos As String, ByVal nQuantity As Integer, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single
        Dim szDescForSys As String
        Dim sCostForSystem As Single
        Dim szPartsText As String
        szDescForSys = MagX_PartDesc(szPartNos)
        sCostForSystem = RelCost.GetCost(szPartNos)
        szPartsText = ""
        sCostCuml = sCostCuml + (nQuantity * sCostForSystem)
        ' Only quantities 1 and 2 get a count text. Any other quantity leaves the count column
        ' empty while the total still uses the full quantity.
        Select Case nQuantity
            Case 1
                szPartsText = "1x"
            Case 2
                szPartsText = "2x"
        End Select

        ' One row per part: part code, description, count and currency-prefixed unit cost,
        ' separated by tabs and ended by CR+LF. This matches the trailing characters that
        ' MX_SplitCostCleanup strips.
        szDesc = szDesc & szPartNos & vbTab & szDescForSys & vbTab & szPartsText _
                    & vbTab & RelCost.GetCurrSymb() & sCostForSystem & vbCrLf
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return (sCostForSystem)
    End Function
    ''' <summary>
    ''' Trim only removes spaces, so the loop then drops trailing characters with codes below 15,
    ''' such as tab, LF and CR. For example, "abc" &amp; vbCrLf becomes "abc", but "abc " &amp; vbCr
    ''' becomes "abc " because the space was hidden behind the CR when Trim ran. Empty input returns
    ''' "".
    ''' </summary>
    Private Function MX_SplitCostCleanup(ByRef szIn As String) As String
        Dim siAsc As Short
        Dim nLen As Short
        Dim szBuild As String

        szBuild = VB.Trim(szIn)
        nLen = Len(szBuild)

        Do While (nLen > 0)
            siAsc = Asc(VB.Right(szBuild, 1))
            If (siAsc < 15) Then
                szBuild = VB.Left(szBuild, nLen - 1)
            Else
                Exit Do
            End If
            nLen = Len(szBuild)
        Loop

        MX_SplitCostCleanup = szBuild
    End Function
#End Region

#Region "MagX Definitions - Common Grid Functions"
    ''' <summary>
    ''' Column widths follow the same index order as MX_PartsGridHeader. Indexes outside 0 to 4 fall
    ''' through and return 0.
    ''' </summary>
    Public Function MX_GridPartsColWidth(ByRef nItem As Short) As Integer
        Select Case nItem
            Case 0 : MX_GridPartsColWidth = 180
            Case 1 : MX_GridPartsColWidth = 90
            Case 2 : MX_GridPartsColWidth = 20
            Case 3
                ' A width of 0 hides the cost column when no cost data is loaded, while its header
                ' text still exists.
                If (RelCost.HasCosts()) Then
                    MX_GridPartsColWidth = 50
                Else
                    MX_GridPartsColWidth = 0
                End If
            Case 4 : MX_GridPartsColWidth = 70
        End Select
    End Function

    Public Function MX_PartsGridHeader(ByRef nItem As Short) As String

        Select Case nItem

            Case 0 : MX_PartsGridHeader = "Component"
            Case 1 : MX_PartsGridHeader = "Part number"
            Case 2 : MX_PartsGridHeader = "#"
            Case 3 : MX_PartsGridHeader = "Cost"
            Case 4 : MX_PartsGridHeader = "3DModels " & VB.UCase(Models3DSingle.Model3DTypeNameCurrMagX())
            Case Else : MX_PartsGridHeader = ""
        End Select

    End Function


#End Region

    ''' <summary>
    ''' Works out the tube lens from the second half of the system code, then reports whether the
    ''' candidate table has at least one adapter part code for that tube lens and adapter type. It
    ''' reads the table directly and does not build it, so Gr5CATypesAllPartCodeSetDefNew must
    ''' already have run.
    ''' </summary>
    Public Function IsLensOKForCameraAdapter_MagX(ByVal nCameraAdapter As Integer, ByVal szPartCodeMagXSystem As String) As Boolean
        Dim nTypesNos As Integer
        Dim nTubeLensID As Gr5CATubeLensID
        Dim szPartCodeTubeLens As String
        szPartCodeTubeLens = PartCodeLensTubeForSystem(szPartCodeMagXSystem)
        nTubeLensID = Gr5TubeLensIDFromPartCode(szPartCodeTubeLens)

        nTypesNos = Gr5CATypePartCodesNos(nTubeLensID, CType(nCameraAdapter, CyneTiaCameraAdapt))

        If (nTypesNos > 0) Then
            IsLensOKForCameraAdapter_MagX = True
        Else
            IsLensOKForCameraAdapter_MagX = False
        End If

    End Function

    ''' <summary>
    ''' System codes have the form "objective/tube lens". Only the objective half decides the result
    ''' here, so "G192-012-000/G192-034-000" gives MAGX_LENS_OBJ_5X. Any unlisted code falls back to
    ''' the 2x objective.
    ''' </summary>
    Private Function PartCodeLensObjForSystem(ByVal szPartCodeSys As String) As String
        Select Case szPartCodeSys
            Case "G192-011-000/G192-031-000", _
                 "G192-011-000/G192-034-000", _
                 "G192-011-000/G192-032-000"
                PartCodeLensObjForSystem = MAGX_LENS_OBJ_2X

            Case "G192-012-000/G192-031-000", _
                 "G192-012-000/G192-034-000", _
                 "G192-012-000/G192-032-000"
                PartCodeLensObjForSystem = MAGX_LENS_OBJ_5X

            Case "4401-552-830-00/G192-031-000", _
                 "4401-552-830-00/G192-034-000", _
                 "4401-552-830-00/G192-032-000"
                PartCodeLensObjForSystem = MAGX_LENS_OBJ_8X

            Case Else
                PartCodeLensObjForSystem = MAGX_LENS_OBJ_2X
        End Select

    End Function
    ''' <summary>
    ''' Only the tube-lens half decides the result here, so "G192-012-000/G192-034-000" gives
    ''' MAGX_LENS_TUBE_1_7X. Any unlisted code falls back to the 1x tube lens.
    ''' </summary>
    Private Function PartCodeLensTubeForSystem(ByVal szPartCodeSys As String) As String
        Select Case szPartCodeSys
            Case "G192-011-000/G192-031-000", _
                 "G192-012-000/G192-031-000", _
                 "4401-552-830-00/G192-031-000"
                PartCodeLensTubeForSystem = MAGX_LENS_TUBE_1X

            Case "G192-011-000/G192-034-000", _
                 "G192-012-000/G192-034-000", _
                 "4401-552-830-00/G192-034-000"
                PartCodeLensTubeForSystem = MAGX_LENS_TUBE_1_7X

            Case "G192-011-000/G192-032-000", _
                 "G192-012-000/G192-032-000", _
                 "4401-552-830-00/G192-032-000"
                PartCodeLensTubeForSystem = MAGX_LENS_TUBE_2_25X

            Case Else
                PartCodeLensTubeForSystem = MAGX_LENS_TUBE_1X
        End Select

    End Function
    Private Function Gr5CATubeLensIDForPartcode(ByVal szCTPartNos As String) As Gr5CATubeLensID
        Select Case szCTPartNos
            Case MAGX_LENS_TUBE_1X
                Gr5CATubeLensIDForPartcode = Gr5CATubeLensID.enGr5TL_1p0x
            Case MAGX_LENS_TUBE_1_7X
                Gr5CATubeLensIDForPartcode = Gr5CATubeLensID.enGr5TL_1p7x
            Case MAGX_LENS_TUBE_2_25X
                Gr5CATubeLensIDForPartcode = Gr5CATubeLensID.enGr5TL_2p25x
            ' An unknown part code leaves the function result at the enum's default zero value.
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Points the temporary subset at the table's Collection for the current tube lens and adapter,
    ''' so it is the same object and not a copy. It then resets that cell's current selection to the
    ''' first candidate. Indexing item 1 raises an error when that cell has no candidates, for
    ''' example the 1.0x tube lens with any adapter that has no entry below.
    ''' </summary>
    Public Sub Gr5CASubsetPrep(ByVal lSystem As Long)
        Dim nTubeLensID As Gr5CATubeLensID
        Dim nAdapterCurr As CyneTiaCameraAdapt
        Dim szLensPartCodes As String
        szLensPartCodes = Systems.GetSysDataLensPartNos(lSystem)
        nTubeLensID = TubeLensCurrID()
        nAdapterCurr = ReqsGetLINOCameraAdapter()
        mcolGr5CATypesTempSubsett = mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr)
        ' ** Be sure there is something
        mszGr5CATypePartCodeCurr(nTubeLensID, nAdapterCurr) = mcolGr5CATypesTempSubsett(1)

    End Sub
    Public Sub Gr5CASubsetPrep_Old(ByVal lSystem As Long)
    End Sub
    ''' <summary>
    ''' Every tube lens from 1.0x to 2.25x is paired with adapter indexes from enCA_CMount to 9.
    ''' Each pair gets a fresh empty Collection and an empty current code, so cells without
    ''' candidates exist and report a count of 0.
    ''' </summary>
    Public Sub Gr5CATypesAllPartCodeSetDefNew()
        Dim nTubeLensID As Gr5CATubeLensID
        Dim nAdapterCurr As CyneTiaCameraAdapt


        ' ** Set up the cols
        For nTubeLensID = Gr5CATubeLensID.enGr5TL_1p0x To Gr5CATubeLensID.enGr5TL_2p25x
            For nAdapterCurr = CyneTiaCameraAdapt.enCA_CMount To 9
                mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr) = New Collection
                mszGr5CATypePartCodeCurr(nTubeLensID, nAdapterCurr) = ""
            Next nAdapterCurr
        Next nTubeLensID

        ' ** Set up the 1.0x candidates
        nTubeLensID = Gr5CATubeLensID.enGr5TL_1p0x
        nAdapterCurr = CyneTiaCameraAdapt.enCA_CMount
        ' Each code is added with itself as key, so Contains and lookup by code work in
        ' Gr5CATypePartCodeSet and GetListItemFromPartCodeGr5CAType. Adding the same code twice to
        ' one cell would raise a duplicate-key error.
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p0x_CMTyy, Key:=MAGX_CA_1p0x_CMTyy)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_FMount
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p0x_FMT, Key:=MAGX_CA_1p0x_FMT)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M42
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p0x_M42_od11, Key:=MAGX_CA_1p0x_M42_od11)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p0x_M42_od12, Key:=MAGX_CA_1p0x_M42_od12)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M58
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p0x_M58_od12, Key:=MAGX_CA_1p0x_M58_od12)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M72
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p0x_M72_od_0d22, Key:=MAGX_CA_1p0x_M72_od_0d22)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M90
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p0x_M90_od12, Key:=MAGX_CA_1p0x_M90_od12)

        ' ** Set up the 1.7x candidates
        nTubeLensID = Gr5CATubeLensID.enGr5TL_1p7x
        nAdapterCurr = CyneTiaCameraAdapt.enCA_FMount
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_FMT, Key:=MAGX_CA_1p7x_FMT)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M42
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M42x1p0_od12, Key:=MAGX_CA_1p7x_M42x1p0_od12)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M72
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M72_od_06, Key:=MAGX_CA_1p7x_M72_od_06)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M72_od_10, Key:=MAGX_CA_1p7x_M72_od_10)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M72_od_12, Key:=MAGX_CA_1p7x_M72_od_12)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M72_od_19p5, Key:=MAGX_CA_1p7x_M72_od_19p5)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M72_od_19p6, Key:=MAGX_CA_1p7x_M72_od_19p6)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M72_od_22, Key:=MAGX_CA_1p7x_M72_od_22)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M90
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_1p7x_M90_12, Key:=MAGX_CA_1p7x_M90_12)

        ' ** Set up the 2.25x candidates
        nTubeLensID = Gr5CATubeLensID.enGr5TL_2p25x
        nAdapterCurr = CyneTiaCameraAdapt.enCA_FMount
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_FMT, Key:=MAGX_CA_2p3x_FMT)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M42
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M42_od12, Key:=MAGX_CA_2p3x_M42_od12)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M58
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M58_od11, Key:=MAGX_CA_2p3x_M58_od11)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M58_od12, Key:=MAGX_CA_2p3x_M58_od12)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M58_od20, Key:=MAGX_CA_2p3x_M58_od20)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M72
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M72_od07, Key:=MAGX_CA_2p3x_M72_od07)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M72_od09, Key:=MAGX_CA_2p3x_M72_od09)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M72_od10, Key:=MAGX_CA_2p3x_M72_od10)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M72_od12, Key:=MAGX_CA_2p3x_M72_od12)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M72_od19, Key:=MAGX_CA_2p3x_M72_od19)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M72_od22, Key:=MAGX_CA_2p3x_M72_od22)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M90
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M90_od12, Key:=MAGX_CA_2p3x_M90_od12)
        nAdapterCurr = CyneTiaCameraAdapt.enCA_M95
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M95_od09, Key:=MAGX_CA_2p3x_M95_od09)
        mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Add(Item:=MAGX_CA_2p3x_M95_od12, Key:=MAGX_CA_2p3x_M95_od12)

        ' ** Set initial))
        For nTubeLensID = Gr5CATubeLensID.enGr5TL_1p0x To Gr5CATubeLensID.enGr5TL_2p25x
            ' The first candidate added becomes the default. For example, 1.7x with M72 holds six
            ' codes and starts on MAGX_CA_1p7x_M72_od_06, while 1.7x with C-mount has none and
            ' keeps "".
            For nAdapterCurr = CyneTiaCameraAdapt.enCA_CMount To 9
                If (mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr).Count > 0) Then
                    mszGr5CATypePartCodeCurr(nTubeLensID, nAdapterCurr) = mcolGr5CATypesAllPartCodesNew(nTubeLensID, nAdapterCurr)(1)
                End If
            Next nAdapterCurr
        Next nTubeLensID


        ' ** Hence ...
        mbGr5CATypesAllPartCodeDef = True

    End Sub
    Public Sub Gr5CATypesAllPartCodeSetDef_Old()
    End Sub
    Public Sub Gr5CATypesAllPartCodeSetDef_vOld()
    End Sub

    ''' <summary>
    ''' Changes the selection only for the current tube lens, and only when the code is one of that
    ''' cell's candidates. An unknown code is ignored and no error is raised.
    ''' </summary>
    Public Sub Gr5CATypePartCodeSet(ByVal nCAType As CyneTiaCameraAdapt, ByVal szPartCodeCA As String)
        Dim nTubeLensID As Gr5CATubeLensID
        If (mbGr5CATypesAllPartCodeDef = False) Then
            Gr5CATypesAllPartCodeSetDefNew()
        End If

        nTubeLensID = TubeLensCurrID()
        If (mcolGr5CATypesAllPartCodesNew(nTubeLensID, nCAType).Contains(szPartCodeCA)) Then
            mszGr5CATypePartCodeCurr(nTubeLensID, nCAType) _
                        = mcolGr5CATypesAllPartCodesNew(nTubeLensID, nCAType)(szPartCodeCA)
        End If

    End Sub

    Private Function Gr5CATypePartCode() As String
        Dim nAdapterCurr As Integer
        ' The adapter type comes from the requirements, so the drawn adapter follows that setting
        ' rather than a parameter.
        nAdapterCurr = ReqsGetLINOCameraAdapter()
        Return Gr5CATypePartCodeSelected(CType(nAdapterCurr, CyneTiaCameraAdapt))

    End Function

    Public Function Gr5CATypePartCodeSelected(ByVal nCAType As CyneTiaCameraAdapt) As String
        If (mbGr5CATypesAllPartCodeDef = False) Then
            Gr5CATypesAllPartCodeSetDefNew()
        End If
        ' Returns "" for tube-lens and adapter pairs that have no candidates.
        Return (mszGr5CATypePartCodeCurr(TubeLensCurrID(), nCAType))
    End Function

    Public Function Gr5CATypePartCodesNos(ByVal nCAType As CyneTiaCameraAdapt) As Integer
        Return (Gr5CATypePartCodesNos(TubeLensCurrID(), nCAType))
    End Function
    ''' <summary>
    ''' Same derivation as IsLensOKForCameraAdapter_MagX: the tube lens comes from the system code
    ''' instead of the current tube lens. bDummy is not read.
    ''' </summary>
    Public Function Gr5CATypePartCodesNos(ByVal szPartCodeSystem As String, ByVal nCAType As CyneTiaCameraAdapt, ByVal bDummy As Boolean) As Integer
        Dim nTubeLensID As Gr5CATubeLensID
        Dim szPartCodeTubeLens As String
        szPartCodeTubeLens = PartCodeLensTubeForSystem(szPartCodeSystem)
        nTubeLensID = Gr5TubeLensIDFromPartCode(szPartCodeTubeLens)
        Return (Gr5CATypePartCodesNos(nTubeLensID, nCAType))
    End Function
    Private Function Gr5CATypePartCodesNos(ByVal nTubeLensID As Gr5CATubeLensID, ByVal nCAType As CyneTiaCameraAdapt) As Integer
        Return (mcolGr5CATypesAllPartCodesNew(nTubeLensID, nCAType).Count)
    End Function

    Public Function Gr5CATypePartCodesSubSetNos() As String
        ' The Integer count is converted to String on return, so 6 candidates come back as "6".
        Return (mcolGr5CATypesTempSubsett.Count())
    End Function


    ''' <summary>
    ''' nItemInList is converted to the one-based Collection position. It reads the subset prepared
    ''' by Gr5CASubsetPrep, and nCAType is not read. A position outside the list, such as -1 for no
    ''' selection, returns "".
    ''' </summary>
    Public Function GetPartCodeForListItemGr5CAType(ByVal nCAType As CyneTiaCameraAdapt, ByVal nItemInList As Integer) As String
        Dim nsInCol As Integer
        Dim szPartCodeForItem As String
        nsInCol = nItemInList + CNV_INDEX_LIST_TO_VBCOL
        With mcolGr5CATypesTempSubsett
            If (nsInCol >= 1 AndAlso nsInCol <= .Count) Then
                szPartCodeForItem = .Item(nsInCol)
            Else
                szPartCodeForItem = ""
            End If
        End With
        GetPartCodeForListItemGr5CAType = szPartCodeForItem

    End Function
    ''' <summary>
    ''' nCAType is not read. Contains tests the key, and because every key equals its item, the
    ''' linear scan then finds the one-based position and converts it to a list index. -1 means the
    ''' code is not in the prepared subset.
    ''' </summary>
    Public Function GetListItemFromPartCodeGr5CAType(ByVal nCAType As CyneTiaCameraAdapt, ByVal szPartCode As String) As Integer
        Dim nsIndexInCol As Integer
        Dim nIndexInList As Integer
        Dim nsColCount As Integer
        Dim ns As Integer
        With mcolGr5CATypesTempSubsett
            If (.Contains(szPartCode)) Then
                nsColCount = .Count
                For ns = 1 To nsColCount
                    If (.Item(ns) = szPartCode) Then
                        nsIndexInCol = ns
                        nIndexInList = nsIndexInCol + CNV_INDEX_VBCOL_TO_LIST
                        Return (nIndexInList)
                    End If
                Next ns
            End If
        End With
        Return (-1)
    End Function
#Region "MagX Definitions - Drawings Functions"
    ''' <summary>
    ''' Maps the three discontinued base units to the standard filter base unit and returns any
    ''' other code unchanged.
    ''' </summary>
    Private Function ReplaceDisconUnits(ByVal szPartNos As String) As String
        Select Case szPartNos

            Case MAGX_BASE_UNIT_NO_TURRET_DISCONT, MAGX_BASE_UNIT_TURRET_AUTO_DISCONT, MAGX_BASE_UNIT_TURRET_MAN_DISCONT
                Return (MAGX_BASE_UNIT_STANDARD_FILTER)

            Case Else
        End Select

        Return (szPartNos)

    End Function

    ''' <summary>
    ''' Draws column 1 from the camera adapter to the objective, then the light chain in column 2
    ''' and the filter pair in column 3. The X95 mount items are drawn last, using the same column-1
    ''' offset as the first group.
    ''' </summary>
    Private Sub MX_DrawSystem(ByRef lSystem As Integer, ByVal sSF As Single, ByVal nXMid As Integer, _
                    ByVal nYTop As Integer, ByRef nOffsetCol1Upper As Integer, ByRef nOffsetCol2 As Integer, ByRef nOffsetCol3 As Integer, _
                     ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)
        Dim szSysPartCode As String

        szSysPartCode = Systems.GetSysDataLensPartNos(lSystem)

        ' Bicubic interpolation is set once here, before any item is drawn, so every scaled part
        ' image in every column uses it.
        objGraphicsPartsDrg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        MX_DrawCAToObj(szSysPartCode, sSF, nXMid, nOffsetCol1Upper, _
        objGraphicsPartsDrg, objBrush, objFont)

        MX_DrawGr2LightChain(sSF, nXMid, nOffsetCol2, _
                objGraphicsPartsDrg, objBrush, objFont)

        MX_DrawGr3FilterPair(sSF, nXMid, nOffsetCol3, _
                objGraphicsPartsDrg, objBrush, objFont)

        MX_DrawGr6MountX95Items(sSF, nXMid, nOffsetCol1Upper, _
                objGraphicsPartsDrg, objBrush, objFont)


    End Sub
    ''' <summary>
    ''' Draws column 1 in a fixed order: camera adapter, tube lens, base unit, optional objective
    ''' adapter, optional DIC, optional mover actuator, objective and optional dark-field item. The
    ''' order of these calls is the order the items are drawn in.
    ''' </summary>
    Private Sub MX_DrawCAToObj(ByVal szSysPartCode As String, ByVal sSF As Single, ByVal nXMid As Integer, _
                        ByRef nOffsetCol1Upper As Integer, _
                            ByVal objGraphicsPartsDrg As System.Drawing.Graphics, _
                            ByVal objBrush As System.Drawing.Brush, ByVal objFont As System.Drawing.Font)

        Dim nsItem As Short
        Dim szPartCode As String = ""
        Dim szPartNos As String
        Dim szDesc As String = ""

        ' The adapter code is the current selection for the current tube lens and the adapter type
        ' from the requirements. It can be "" when that pair has no candidates.
        szPartCode = Gr5CATypePartCode()
        MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
        nXMid, nOffsetCol1Upper, _
                    objGraphicsPartsDrg, objBrush, objFont, False)

        szPartCode = PartCodeLensTubeForSystem(szSysPartCode)
        MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
        nXMid, nOffsetCol1Upper, _
                    objGraphicsPartsDrg, objBrush, objFont, False)

        szPartCode = Gr1BaseUnit
        ' The base unit takes the upper column-1 offset only when mbDraw_Col1UpperIncBase is set,
        ' otherwise it gets 0 like every item drawn after it.
        If Not (mbDraw_Col1UpperIncBase) Then
            MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
                nXMid, 0, _
                        objGraphicsPartsDrg, objBrush, objFont, False)
        Else
            MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
                nXMid, nOffsetCol1Upper, _
                        objGraphicsPartsDrg, objBrush, objFont, False)
        End If

        If (RuleBaseUnitNeedsAdapterStd()) Then
            szPartCode = MAGX_BASE_UNIT_OBJ_ADPT
            MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
            nXMid, 0, _
                        objGraphicsPartsDrg, objBrush, objFont, False)
        End If

        ' Both conditions are evaluated because And does not short-circuit. The DIC is drawn only
        ' when the base unit allows it for this system and misc item 2 is in use.
        If ((RuleBaseUnitAllowGr7DIC(Gr1BaseUnit, szSysPartCode)) And (Gr7ItemsUsed(2))) Then
            szPartCode = PartCodeForOrderGr7Misc(2)
            MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
            nXMid, 0, _
                        objGraphicsPartsDrg, objBrush, objFont, False)
        End If

        If ((RuleBaseUnitAllowGr4MoverAct(Gr1BaseUnit)) _
                            And (Gr4MoverActuator <> OrderGr4MoverAct.ORDER_MOVE_ACT_0_NONE)) Then
            szPartCode = PartCodeForOrderGr4MoverAct(Gr4MoverActuator)

            ' When the actuator has a separate controller, the controller's description and part
            ' code are added as a "+ ..." caption on the actuator item rather than drawn as their
            ' own item.
            If (Gr4MoverActHasSepController()) Then
                szPartNos = PartCodeForOrderGr4MoverCtrl()
                szDesc = "+ " & MagX_PartDesc(szPartNos) & " " & szPartNos
            End If

            MX_DrawOneItem(szPartCode, sSF, szDesc, nsItem, _
                nXMid, 0, _
                            objGraphicsPartsDrg, objBrush, objFont, False)
            If (Gr4MoverActHasSepController()) Then
                szDesc = ""
            End If
        End If

        ' The objective comes from the first half of the system code, with the 2x objective as
        ' fallback for unlisted systems.
        szPartCode = PartCodeLensObjForSystem(szSysPartCode)
        MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
        nXMid, 0, _
                    objGraphicsPartsDrg, objBrush, objFont, False)

        ' Misc item 1 is drawn only when the base unit allows dark field and that item is in use.
        If ((RuleBaseUnitAllowGr7DarkField(Gr1BaseUnit)) And (Gr7ItemsUsed(1))) Then
            szPartCode = PartCodeForOrderGr7Misc(1)
            MX_DrawOneItem(szPartCode, sSF, "", nsItem, _
            nXMid, 0, _
                        objGraphicsPartsDrg, objBrush, objFont, False)
        End If

    End Sub

#End Region

End Module
