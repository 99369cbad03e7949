' Builds the texts and links used to contact the configured company and hands them to the desktop.
' One routine opens the company web address, another builds a mailto link from a subject and a
' body, and three functions build the head, the current-requirements block and the signature tail
' of a mail body. The body parts are plain strings joined with vbNewLine and carry no encoding;
' EmailEnquiry encodes whatever body it receives. Launch failures are swallowed, so a missing
' browser or mail client gives no message.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Module WebEmail '4/4/09 7/5/12

    ''' <summary>
    ''' Five spaces stand between a label and its value in the requirement lines, e.g. "     CBD: "
    ''' followed by five more spaces and then the length.
    ''' </summary>
    Public Const pseudo_tab As String = "     "

    Private Const SW_SHOWNORMAL As Short = 1
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" _
        (ByVal hwnd As Integer, _
        ByVal lpOperation As String, _
        ByVal lpFile As String, _
        ByVal lpParameters As String, _
        ByVal lpDirectory As String, _
        ByVal nShowCmd As Integer) As Integer

    Public Sub UrlMidabexMV()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow  '31/12/15
        '7/6/23
        Dim szCompanyWebSiteAddress As String = Customisation.CustCompanyWebAddress() '31/12/15
        ' Any failure to open the address is ignored, and the cursor is reset either way.
        Try
            System.Diagnostics.Process.Start(szCompanyWebSiteAddress)
        Catch ex As Exception
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default '31/12/15
    End Sub

    Public Sub EmailEnquiry(ByVal szSubject As String, ByVal szBody As String)
        Dim szWebEmailAddress As String = ""

        System.Windows.Forms.Cursor.Current = Cursors.Arrow  '31/12/15

        ' A blank or all-space subject is left out of the link. For example, subject "Lens quote"
        ' gives mailto:address?subject=Lens%20quote&body=..., while an empty subject gives
        ' mailto:address?body=....
        If Trim(szSubject) = "" Then
            szWebEmailAddress = "mailto:" & Customisation.CustCompanyEmailAddress()
        Else
            szWebEmailAddress = "mailto:" & Customisation.CustCompanyEmailAddress() & "?subject=" & System.Uri.EscapeDataString(szSubject)
        End If

        ' Line breaks, tabs and the link's own signs are percent-encoded so they survive in the
        ' mailto link, e.g. vbNewLine becomes %0D%0A and & becomes %26.
        szBody = System.Uri.EscapeDataString(szBody)
        ' This must test the same condition as above, so that the body is joined with & only when
        ' a subject has already opened the query with ?.
        If Trim(szSubject) = "" Then
            szWebEmailAddress = szWebEmailAddress & "?body=" & szBody
        Else
            szWebEmailAddress = szWebEmailAddress & "&body=" & szBody
        End If

        Try
            ' The mailto link goes to the desktop's default mail handler; any exception is dropped
            ' silently.
            System.Diagnostics.Process.Start(szWebEmailAddress)
        Catch ex As Exception
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default '31/12/15
    End Sub

    Public Function Email_CurrReqs(ByVal nLensFamily As ValteLixConsts.CyneTiaLensType) As String '28/7/11 26/2/13

        Dim szLens As String

        Dim nColHgt As Single
        Dim nColArea As Single

        Dim szObjectSize As String = ""

        Dim szFD As String = ""
        Dim szCong As String = "" '26/2/13 moved up string wihtin fn

        Dim nObjSizeDims As Short

        ' Type 0 labels the first line FWD and any other value labels it TWD. The value prints
        ' with one decimal, e.g. 12.34 gives 12.3mm.
        If Requirements.ReqsGetSpecCongType = 0 Then
            szCong = "     FWD: "
        Else
            szCong = "     TWD: "
        End If

        szLens = szCong & pseudo_tab & VB6.Format(Requirements.ReqsGetSpecCongVal(), "0.0") & "mm" & vbNewLine

        ' Object type 0 prints a size under its dimension name after conversion by
        ' Calcs.CnvHalfHeightToDispSize. Any other type prints the magnification with two to five
        ' decimals, e.g. 2.5 gives 2.50x.
        If Requirements.ReqsGetSpecObjType = 0 Then
            nObjSizeDims = Requirements.ReqsGetSpecObjSizeDim()
            szObjectSize = ValteLixConsts.GetNameSpecObjSizeDim(nObjSizeDims)
            nColHgt = Requirements.ReqsGetSpecObjSizeVal()
            nColHgt = Calcs.CnvHalfHeightToDispSize(nColHgt)
            szLens = szLens & "     Obj " & szObjectSize & ":      " & VB6.Format(nColHgt, "0.0") & "mm"
        Else
            nColHgt = Requirements.ReqsGetSpecObjSize_Mag()
            szLens = szLens & "     Mag:      " & VB6.Format(nColHgt, "0.00###x")
        End If
        szLens = szLens & vbNewLine

        ' The sensor line prints nColHgt and nColArea as they stand after this call, area scan as
        ' both joined by x, height first, e.g. 6.6x8.8mm for 2/3 inch.
        PrintData.getSensorDims(nColHgt, nColArea)
        If Requirements.ReqsGetSpecImgIsLineScan() = False Then
            szLens = szLens & "     Sensor:      " & VB6.Format(nColHgt, "0.0x") & VB6.Format(nColArea, "0.0") & "mm"
        Else
            szLens = szLens & "     LineSensor:      " & VB6.Format(nColHgt, "0.0") & "mm"
        End If
        szLens = szLens & vbNewLine

        ' The adapter and camera body lines are left out for the Mivanex family.
        If nLensFamily <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            szLens = szLens & "     Adapter: "    '23/5/13 was "     Adaptor: ", changed to avoid confusion with image stablisation options
            szLens = szLens & pseudo_tab & ValteLixConsts.GetCameraAdapterName(Requirements.ReqsGetLINOCameraAdapter)
            szLens = szLens & vbNewLine
            ' nColHgt is reused here for the camera body length, so the sensor value it held is
            ' overwritten after being printed.
            nColHgt = ValteLixConsts.GetCameraBodyLen()
            szLens = szLens & "     CBD: "  '16/9/11
            szLens = szLens & pseudo_tab & VB6.Format(nColHgt, "0.0") & "mm" '16/9/11
            szLens = szLens & vbNewLine
        End If

        Email_CurrReqs = szLens
    End Function

    Public Function Email_Tail() As String  '28/7/11
        Dim szLens As String = ""
        ' The tail begins with two line breaks to set it apart from the body, then signature lines
        ' that include the project designer name from INICode.
        szLens = szLens & vbNewLine & vbNewLine '29/3/21 18/7/19

        szLens = szLens & "With best regards" & vbNewLine '18/7/19
        szLens = szLens & INICode.GetProjectDesigner() & vbNewLine '29/3/21 18/7/19
        szLens = szLens & "[designer]" & vbNewLine '18/7/19
        szLens = szLens & "Phone:" & vbNewLine & vbNewLine '18/7/19 '19/5/13

        szLens = szLens & "------------------------------------------------------------------------------------" & vbNewLine '19/5/13
        szLens = szLens & "This e-mail is only intended for the person(s) to whom it is addressed and may contain confidential information. If you have received this e-mail in error, please notify us immediately by reply e-mail and then delete this message from your system. Please do not copy it or use it for any purposes, or disclose its contents to any other person. Thank you for your co-operation." & vbNewLine '19/5/13
        szLens = szLens & "------------------------------------------------------------------------------------" & vbNewLine '19/5/13

        Email_Tail = szLens
    End Function

    Public Function Email_Head(ByVal szMsg As String) As String '9/2/13
        Dim app As New CSApplication    '18/7/19
        ' The head is one bracketed line holding the program version, the trimmed message and the
        ' current time as weekday, month name, day, year and 12-hour clock with AM/PM, followed by
        ' a blank line.
        Dim szLens As String = "[ValteLix " & app.Version & " " & Trim(szMsg) & "  " & VB6.Format(Now, "dddd, mmmm dd, yyyy hh:mm AM/PM") & "]" & vbNewLine & vbNewLine '9/2/13 18/7/19
        Return szLens
    End Function

End Module
