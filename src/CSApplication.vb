''' <summary>
''' The program's own details (folder, title, version, copyright) and the saving of its windows'
''' positions, read from this assembly (ValteLix.vbproj: AssemblyTitle, Version).
''' </summary>
Public Class CSApplication

    Private Const REG_SECT_FORM_POSN As String = "Form Position "
    Private Const REG_KEY_LEFT As String = "Left"
    Private Const REG_KEY_TOP As String = "Top"
    Private Const REG_KEY_WIDTH As String = "Width"
    Private Const REG_KEY_HEIGHT As String = "Height"
    Private Const REG_KEY_MAXIMISED As String = "Maximised"

    Private ReadOnly mInfo As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(GetType(CSApplication).Assembly)

    ''' <summary>The program's folder, ending in "\".</summary>
    Public ReadOnly Property Path() As String
        Get
            Return Models3DMultiple.MyAppPath()
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Return mInfo.Title
        End Get
    End Property

    ''' <summary>"major.minor.build", e.g. "5.3.12"; VersionCheck compares it part by part as numbers.</summary>
    Public ReadOnly Property Version() As String
        Get
            With mInfo.Version
                Return .Major & "." & .Minor & "." & .Build
            End With
        End Get
    End Property

    ''' <summary>The title and major.minor version, e.g. "ValteLix 5.3".</summary>
    Public ReadOnly Property TitleVerShort() As String
        Get
            Return Title & " " & mInfo.Version.Major & "." & mInfo.Version.Minor
        End Get
    End Property

    ''' <summary>The start of the main window's caption.</summary>
    Public ReadOnly Property FormCaption() As String
        Get
            Return Title & " " & Version
        End Get
    End Property

    ''' <summary>The assembly's copyright, or the company's when the project sets none.</summary>
    Public ReadOnly Property Copyright() As String
        Get
            If mInfo.Copyright.Trim <> "" Then Return mInfo.Copyright
            Return "Copyright (c) " & Customisation.CompanyName()
        End Get
    End Property

    Public ReadOnly Property Author() As String
        Get
            Return Customisation.CompanyName()
        End Get
    End Property

#Region "Window positions"

    ''' <summary>
    ''' Puts the form where it was last closed (FormPosnSave), if it has been saved before.
    ''' bTab is kept for the callers; the main form's tabs are restored by INIUIChoicesRead.
    ''' </summary>
    Public Sub FormPosnGet(ByVal frm As Form, ByVal bTab As Boolean)
        Dim szSect As String = REG_SECT_FORM_POSN & frm.Name

        If GetSetting(Title, szSect, REG_KEY_WIDTH, "") = "" Then Exit Sub

        frm.StartPosition = FormStartPosition.Manual
        frm.Bounds = New Rectangle(CInt(GetSetting(Title, szSect, REG_KEY_LEFT, "0")), _
                                   CInt(GetSetting(Title, szSect, REG_KEY_TOP, "0")), _
                                   CInt(GetSetting(Title, szSect, REG_KEY_WIDTH, "0")), _
                                   CInt(GetSetting(Title, szSect, REG_KEY_HEIGHT, "0")))
        If CBool(GetSetting(Title, szSect, REG_KEY_MAXIMISED, "False")) Then frm.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Saves the form's normal (not minimised or maximised) bounds and whether it is maximised.
    ''' bTab and nTab are kept for the callers; the main form's tabs are saved by INIUIChoicesSave.
    ''' </summary>
    Public Sub FormPosnSave(ByVal frm As Form, ByVal bTab As Boolean, ByVal nTab As Integer)
        Dim szSect As String = REG_SECT_FORM_POSN & frm.Name
        Dim rectForm As Rectangle = frm.Bounds

        If frm.WindowState <> FormWindowState.Normal Then rectForm = frm.RestoreBounds
        SaveSetting(Title, szSect, REG_KEY_LEFT, CStr(rectForm.Left))
        SaveSetting(Title, szSect, REG_KEY_TOP, CStr(rectForm.Top))
        SaveSetting(Title, szSect, REG_KEY_WIDTH, CStr(rectForm.Width))
        SaveSetting(Title, szSect, REG_KEY_HEIGHT, CStr(rectForm.Height))
        SaveSetting(Title, szSect, REG_KEY_MAXIMISED, CStr(frm.WindowState = FormWindowState.Maximized))
    End Sub

#End Region

End Class
