''' <summary>
''' A version of the program set up for another company (a distributor): its name, addresses,
''' texts, logo, its own part numbers shown beside ours, and which lens families and focus types it
''' offers. The data is read from the settings file's [Customisation] section; the program is
''' customised only when that section names a company (CompanyName=...). Otherwise, and for any key
''' left out, the program's own values are used and nothing is hidden.
''' Keys: CompanyName, WebAddress, EmailAddress, AboutAddress, AboutTel, AboutFax, AboutEmail,
''' AboutWeb, AboutTwitter, AboutTraining, PrintCompanyAddress, PrintContact, PrintMessage,
''' Logo and AboutBackground (image files, relative to the settings file's folder or full paths),
''' AboutTextBlack (-1/0), LensFamilies and FocusTypes (lists of the numbers offered, e.g. "0,1,4"),
''' HideUnmatchedParts (-1/0: hide lenses and parts that have no customer part number).
''' The part numbers are in [CustomisationPartNos] as PartNo1=OURCODE,CUSTOMERCODE, PartNo2=...
''' </summary>
Module Customisation

    Public Enum CustomData
        CD_AboutTel
        CD_AboutFax
        CD_AboutEmail
        CD_AboutWeb
        CD_AboutTwitter
        CD_AboutTraining
        CD_CustPrintCompanyAddr
        CD_CustPrintContact
        CD_CustPrintMessage
    End Enum

    Private Const COMPANY_NAME As String = "Ralvefen"
    ''' <summary>Plain values for the company's own web and e-mail addresses, which the code does not name.</summary>
    Private Const COMPANY_WEB_ADDRESS As String = "http://www.vendor.example"
    Private Const COMPANY_EMAIL_ADDRESS As String = "info@vendor.example"
    Private Const ABOUT_TRAINING_TEXT As String = "How to use ValteLix"

    Private Const CUST_SECT As String = "Customisation"
    Private Const CUST_SECT_PART_NOS As String = "CustomisationPartNos"
    Private Const CUST_KEY_PART_NO As String = "PartNo"
    Private Const CUST_KEY_COMPANY As String = "CompanyName"
    Private Const CUST_KEY_WEB As String = "WebAddress"
    Private Const CUST_KEY_EMAIL As String = "EmailAddress"
    Private Const CUST_KEY_ABOUT_ADDR As String = "AboutAddress"
    Private Const CUST_KEY_PRINT_ADDR As String = "PrintCompanyAddress"
    Private Const CUST_KEY_PRINT_CONTACT As String = "PrintContact"
    Private Const CUST_KEY_PRINT_MESSAGE As String = "PrintMessage"
    Private Const CUST_KEY_LOGO As String = "Logo"
    Private Const CUST_KEY_BACKGROUND As String = "AboutBackground"
    Private Const CUST_KEY_TEXT_BLACK As String = "AboutTextBlack"
    Private Const CUST_KEY_LENS_FAMILIES As String = "LensFamilies"
    Private Const CUST_KEY_FOCUS_TYPES As String = "FocusTypes"
    Private Const CUST_KEY_HIDE_UNMATCHED As String = "HideUnmatchedParts"

    ''' <summary>The about lines' labels and keys, by CustomData.</summary>
    Private ReadOnly maszAboutLabels() As String = {"Tel", "Fax", "E-mail", "Web", "Twitter", "Training"}
    Private ReadOnly maszAboutKeys() As String = {"AboutTel", "AboutFax", "AboutEmail", "AboutWeb", "AboutTwitter", "AboutTraining"}

    Private mbCustomised As Boolean = False
    Private mdictCustData As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private mdictPartNos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

#Region "Reading"

    ''' <summary>Reads the [Customisation] section; without a company name the program is not customised.</summary>
    Public Sub CustomisationDataRead()
        Dim aszKeys() As String = {CUST_KEY_COMPANY, CUST_KEY_WEB, CUST_KEY_EMAIL, CUST_KEY_ABOUT_ADDR, _
                                   CUST_KEY_PRINT_ADDR, CUST_KEY_PRINT_CONTACT, CUST_KEY_PRINT_MESSAGE, _
                                   CUST_KEY_LOGO, CUST_KEY_BACKGROUND, CUST_KEY_TEXT_BLACK, _
                                   CUST_KEY_LENS_FAMILIES, CUST_KEY_FOCUS_TYPES, CUST_KEY_HIDE_UNMATCHED}
        Dim szKey As String

        mdictCustData.Clear()
        mbCustomised = INICode.ReadFromINIString(CUST_SECT, CUST_KEY_COMPANY, "") <> ""
        If Not mbCustomised Then Exit Sub

        For Each szKey In aszKeys
            mdictCustData(szKey) = INICode.ReadFromINIString(CUST_SECT, szKey, "")
        Next
        For Each szKey In maszAboutKeys
            mdictCustData(szKey) = INICode.ReadFromINIString(CUST_SECT, szKey, "")
        Next
    End Sub

    ''' <summary>Reads the customer's part numbers, PartNo1, PartNo2, ... up to the first one missing.</summary>
    Public Sub CustomisationPartNosRead()
        Dim nPart As Integer = 1
        Dim aszPair() As String

        mdictPartNos.Clear()
        If Not mbCustomised Then Exit Sub

        aszPair = INICode.ReadFromINIString(CUST_SECT_PART_NOS, CUST_KEY_PART_NO & CStr(nPart), "").Split(","c)
        Do While aszPair.Length = 2
            mdictPartNos(aszPair(0).Trim) = aszPair(1).Trim
            nPart += 1
            aszPair = INICode.ReadFromINIString(CUST_SECT_PART_NOS, CUST_KEY_PART_NO & CStr(nPart), "").Split(","c)
        Loop
    End Sub

    ''' <summary>The customisation value, or szDefault when not customised or the key is empty.</summary>
    Private Function CustValue(ByVal szKey As String, ByVal szDefault As String) As String
        Dim szValue As String = ""
        If mdictCustData.TryGetValue(szKey, szValue) AndAlso szValue <> "" Then Return szValue
        Return szDefault
    End Function

    ''' <summary>An image file named by the key, looked for beside the settings file unless a full path.</summary>
    Private Function CustImageFile(ByVal szKey As String) As String
        Dim szFile As String = CustValue(szKey, "")
        If szFile <> "" AndAlso Not System.IO.Path.IsPathRooted(szFile) Then szFile = INICode.INIFilePath() & szFile
        If szFile <> "" AndAlso File.Exists(szFile) Then Return szFile
        Return ""
    End Function

    ''' <summary>True when szList ("0,1,4") is empty or holds nItem.</summary>
    Private Function CustListHas(ByVal szKey As String, ByVal nItem As Integer) As Boolean
        Dim szList As String = CustValue(szKey, "")
        Dim szItem As String
        If szList = "" Then Return True
        For Each szItem In szList.Split(","c)
            If szItem.Trim = CStr(nItem) Then Return True
        Next
        Return False
    End Function

#End Region

#Region "Names, addresses and texts"

    Public Function IsCustomised() As Boolean
        Return mbCustomised
    End Function

    ''' <summary>Our own company: the maker of the lenses and the owner of the part numbers.</summary>
    Public Function CompanyName() As String
        Return COMPANY_NAME
    End Function

    Public Function CustCompanyName() As String
        Return CustValue(CUST_KEY_COMPANY, CompanyName())
    End Function

    Public Function CustCompanyWebAddress() As String
        Return CustValue(CUST_KEY_WEB, COMPANY_WEB_ADDRESS)
    End Function

    Public Function CustCompanyEmailAddress() As String
        Return CustValue(CUST_KEY_EMAIL, COMPANY_EMAIL_ADDRESS)
    End Function

    Public Function CustAboutAddr() As String
        Return CustValue(CUST_KEY_ABOUT_ADDR, CustCompanyName())
    End Function

    ''' <summary>One about-box line, "Label: value" and a line break (frmAbout splits it at the ':').</summary>
    Public Function CustAbout(ByVal nItem As CustomData) As String
        Dim szDefault As String = ""

        If nItem > CustomData.CD_AboutTraining Then Return ""
        Select Case nItem
            Case CustomData.CD_AboutEmail : szDefault = CustCompanyEmailAddress()
            Case CustomData.CD_AboutWeb : szDefault = CustCompanyWebAddress()
            Case CustomData.CD_AboutTraining : szDefault = ABOUT_TRAINING_TEXT
        End Select
        Return maszAboutLabels(nItem) & ": " & CustValue(maszAboutKeys(nItem), szDefault) & vbCrLf
    End Function

    ''' <summary>The printout's footer: address, contact line and message.</summary>
    Public Function CustomForPrintGet(ByVal nItem As CustomData) As String
        Select Case nItem
            Case CustomData.CD_CustPrintCompanyAddr
                Return CustValue(CUST_KEY_PRINT_ADDR, CustAboutAddr())
            Case CustomData.CD_CustPrintContact
                Return CustValue(CUST_KEY_PRINT_CONTACT, "E-mail: " & CustCompanyEmailAddress() & "    Web: " & CustCompanyWebAddress())
            Case CustomData.CD_CustPrintMessage
                Return CustValue(CUST_KEY_PRINT_MESSAGE, "")
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>The customer's part number for ours, for display only; ours when it has none.</summary>
    Public Function CustomPartNos_UIOnly(ByVal szPartNos As String) As String
        Dim szCustPartNos As String = ""
        If mdictPartNos.TryGetValue(Trim(szPartNos), szCustPartNos) Then Return szCustPartNos
        Return szPartNos
    End Function

#End Region

#Region "What a customised version offers"

    Public Function CustCanUseLensFamily(ByVal nFamily As CyneTiaLensType) As Boolean
        Return CustListHas(CUST_KEY_LENS_FAMILIES, nFamily)
    End Function

    Public Function CustCanUseFocusType(ByVal nFocusType As Short) As Boolean
        Return CustListHas(CUST_KEY_FOCUS_TYPES, nFocusType)
    End Function

    Public Function CustCanShowLensesWithNoEquivPartNos(ByVal tLens As Lenses.LensData) As Boolean
        Return CustCanShowPartsWithNoEquivPartNos(tLens.szPartNos)
    End Function

    ''' <summary>False only for a part with no customer part number when the customisation hides those.</summary>
    Public Function CustCanShowPartsWithNoEquivPartNos(ByVal szPartNos As String) As Boolean
        If Not CBool(CustValue(CUST_KEY_HIDE_UNMATCHED, "0")) Then Return True
        Return mdictPartNos.ContainsKey(Trim(szPartNos))
    End Function

#End Region

#Region "Pictures and windows"

    ''' <summary>The customer's logo on the main form and the printout, and its web site as the tooltip.</summary>
    Public Sub LoadCustLogo(ByVal picMain As PictureBox, ByVal picPrint As PictureBox, ByVal tipMain As ToolTip)
        Dim szLogo As String = CustImageFile(CUST_KEY_LOGO)

        If szLogo = "" Then Exit Sub
        picMain.Image = Image.FromFile(szLogo)
        picPrint.Image = picMain.Image
        tipMain.SetToolTip(picMain, "Click to visit the " & CustCompanyName() & " website")
    End Sub

    ''' <summary>The customer's picture behind the about box; False when there is none.</summary>
    Public Function LoadCustBackground(ByVal frm As Form) As Boolean
        Dim szPicture As String = CustImageFile(CUST_KEY_BACKGROUND)

        If szPicture = "" Then Return False
        frm.BackgroundImage = Image.FromFile(szPicture)
        Return True
    End Function

    ''' <summary>Keep the about box's text black on the customer's background.</summary>
    Public Function CustTextColorBlackAbout() As Boolean
        Return CBool(CustValue(CUST_KEY_TEXT_BLACK, "0"))
    End Function

    ''' <summary>
    ''' For demonstration screenshots, in the main window's demo modes (F2) only: moves the parent to
    ''' the screen's top left corner and centres the child over the parent below nTop (e.g. the
    ''' parent's toolbar), keeping the child's top left corner on the screen.
    ''' </summary>
    Public Sub DemoModeCenterChild(ByVal frmParent As frmMain, ByVal nTop As Integer, ByVal frmChild As Form)
        If frmParent.mnVideoState = 0 Then Exit Sub
        frmParent.Location = New Point(0, 0)
        frmChild.Location = New Point(Math.Max(0, (frmParent.Width - frmChild.Width) \ 2), _
                                      Math.Max(0, nTop + (frmParent.Height - nTop - frmChild.Height) \ 2))
    End Sub

#End Region

End Module
