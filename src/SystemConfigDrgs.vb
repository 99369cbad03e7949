Imports System.Math
Module SystemConfigDrgs

    ' SYSTEM DIAGRAMATIC INFORMATION FOR MACHINE VISION GEOMETRY MANAGEMENT
    '
    ' CONTENTS:
    ' ab<> Module code        Code for Diagram Handling
    '
    ' Version etc
    ' 040111 frmXX to include picFrame, all used to hide the picture box during loading
    ' 290210 add GrStand() versions
    ' 191009 reflect changes from last overall project (I can alwayy recover that if wanted)
    ' 220210 Remove Coll mccolDrgsEleStand (part code/filename), now using str$ (missing object errors)
    '        Remove all, especially MX_DrawEleGraphicStandard() all associated variables

    Public Function MX_DrawEleGraphicFind(ByVal szPartNos As String, ByRef objCompPic As System.Drawing.Image) As Boolean

        Dim szDrgKey As String                          ' element diagram key
        Dim bResourcePresent As Boolean         ' to help with try loading

        ' The lookup order is individual drawing, then grouped drawing, then the no-picture
        ' fallback. True means objCompPic holds one of these.
        szDrgKey = SystemMivanexConfiguration.MX_DrgKeyEleGIndiv(szPartNos)       ' tries for individual drg first
        ' In VB, a String compared with Nothing also counts an empty key as Nothing, so an empty
        ' key goes straight to the fallback.
        bResourcePresent = szDrgKey <> Nothing  ' check that somehing present

        If bResourcePresent Then
            ' GetObject returns Nothing for an unknown key. A resource that is not an Image makes
            ' CType throw InvalidCastException.
            objCompPic = CType((My.Resources.ResourceManager.GetObject(szDrgKey)), Drawing.Image)        ' objCompPic is ByRef, System.Drawing.Image, returned here
            bResourcePresent = objCompPic IsNot Nothing

            If bResourcePresent Then
                Return True                                                                 ' got it, return, well done etc
            Else
                ' look at grouped version
                szDrgKey = SystemMivanexConfiguration.MX_DrgKeyEleGrouped(szPartNos)          ' tries for an optics type related drg
                objCompPic = CType((My.Resources.ResourceManager.GetObject(szDrgKey)), Drawing.Image)
                bResourcePresent = objCompPic IsNot Nothing

                If bResourcePresent Then
                    Return True                   ' got it, return
                Else
                    ' last thing, put in a fall back position:
                    Return MX_DrawEleGraphicFindFallBack(objCompPic)
                End If
            End If
        Else
            Return MX_DrawEleGraphicFindFallBack(objCompPic)
        End If

    End Function

    ''' <summary>
    ''' Returns False only when the no-picture resource itself is missing, and then objCompPic is
    ''' left as Nothing.
    ''' </summary>
    Private Function MX_DrawEleGraphicFindFallBack(ByRef objCompPic As System.Drawing.Image) As Boolean

        Dim szDrgKey As String                          ' element diagram key
        Dim bResourcePresent As Boolean         ' to help with try loading

        szDrgKey = "t99_NoPic175"   ' 175mm diag of 'no pic' jpg
        objCompPic = CType((My.Resources.ResourceManager.GetObject(szDrgKey)), Drawing.Image)
        bResourcePresent = objCompPic IsNot Nothing

        If bResourcePresent Then
            Return True         ' got it, return
        Else
            Return False        ' failed, done supensei
        End If

    End Function
    ''' <summary>
    ''' Fits the image inside TargetWidth x TargetHeight and keeps the aspect ratio: it sizes to the
    ''' height first, then to the width if the result is too wide. For example, 400x300 into a 150 x
    ''' 150 box gives 150 wide and 112.5 high, which rounds to 112.
    ''' </summary>
    Public Function ScaleImage(ByVal OldImage As Drawing.Image, _
ByVal TargetHeight As Integer, _
ByVal TargetWidth As Integer) As Drawing.Image

        Dim NewHeight As Integer = TargetHeight
        ' Here / is floating-point division, and the assignment to Integer rounds halves to even.
        Dim NewWidth As Integer = NewHeight / OldImage.Height * OldImage.Width

        If NewWidth > TargetWidth Then
            NewWidth = TargetWidth
            NewHeight = NewWidth / OldImage.Width * OldImage.Height
        End If

        ' Returns a new Bitmap. OldImage is not disposed and stays the caller's to handle.
        Return New Drawing.Bitmap(OldImage, NewWidth, NewHeight)

    End Function
    ''' <summary>
    ''' Scales to TargetWidth with no height limit. For example, 400x300 at width 200 gives 200x150.
    ''' </summary>
    Public Function ScaleImage(ByVal OldImage As Drawing.Image, _
    ByVal TargetWidth As Integer) As Drawing.Image

        Dim NewHeight As Integer
        Dim NewWidth As Integer = TargetWidth

        NewHeight = OldImage.Height * TargetWidth / OldImage.Width

        Return New Drawing.Bitmap(OldImage, NewWidth, NewHeight)

    End Function
    Public Function MX_DrawChkResourcePresent(ByVal szDrgKey As String) As Boolean

        ' returns false for failure to find resource in this assembly
        ' returns TRUE IF RESOURCE PRESENT (RESOURCE DOESN'T NEED TO BE KEPT)

        Dim objCompPic As System.Drawing.Image = Nothing

        ' The image that the other overload loads is released there and never reaches here,
        ' because its objCompPic parameter is ByVal.
        Return MX_DrawChkResourcePresent(szDrgKey, objCompPic)

    End Function
    ''' <summary>
    ''' objCompPic is ByVal, so the loaded image never reaches the caller and only presence is
    ''' reported.
    ''' </summary>
    Public Function MX_DrawChkResourcePresent(ByVal szDrgKey As String, ByVal objCompPic As System.Drawing.Image) As Boolean

        ' returns false for failure to find resource in this assembly
        ' returns TRUE IF RESOURCE PRESENT

        objCompPic = CType((My.Resources.ResourceManager.GetObject(szDrgKey)), Drawing.Image)

        If objCompPic IsNot Nothing Then
            objCompPic.Dispose()
            Return True         ' got it, return
        Else
            Return False        ' failed, done
        End If

    End Function
    ''' <summary>
    ''' lWidth and lHeight are written only when the resource exists. On failure they keep the
    ''' caller's values.
    ''' </summary>
    Public Function MX_DrawEleGraphicFindSize(ByVal szDrgKey As String, ByRef objCompPic As System.Drawing.Image, ByRef lWidth As Integer, ByRef lHeight As Integer) As Boolean

        ' returns false for failure to find resource in this assembly
        ' returns TRUE IF RESOURCE PRESENT and gives DIMENSIONS

        objCompPic = CType((My.Resources.ResourceManager.GetObject(szDrgKey)), Drawing.Image)

        If objCompPic IsNot Nothing Then

            With objCompPic     ' and do something with them
                lWidth = .Width
                lHeight = .Height
            End With

            Return True             ' got it, return
        Else
            Return False        ' failed, done
        End If

    End Function
    ''' <summary>
    ''' Draws into a 400 x 14 box placed so that lXCurr is its left edge, centre or right edge for
    ''' Near, Center or Far. For example, Far at x=300 uses a box from 100 to 300. Text that does
    ''' not fit the box is wrapped or clipped.
    ''' </summary>
    Public Sub MX_DrawText(ByVal szText As String, _
     ByVal objGraphics As System.Drawing.Graphics, _
     ByVal objFont As System.Drawing.Font, _
     ByVal objBrush As System.Drawing.Brush, _
     ByVal lXCurr As Integer, _
     ByVal lYCurr As Integer, _
     ByVal lAlignment As Drawing.StringAlignment)

        ' 300911 add

        Dim lHeight As Integer, lWidth As Integer    ' box sizes etc
        Dim objRect As Rectangle
        Dim objStringFormat As New System.Drawing.StringFormat

        lHeight = 14
        lWidth = 400    ' to ensure sufficient

        ' XCURR is the point left, line up in middle, 
        ' want to position it to print text with desired alignment
        Select Case lAlignment
            Case Drawing.StringAlignment.Far
                objRect = New Rectangle(lXCurr - lWidth, lYCurr, lWidth, lHeight)    ' right align, LH corner is at CURR - width
            Case Drawing.StringAlignment.Center
                objRect = New Rectangle(CType((lXCurr - lWidth / 2), Integer), lYCurr, lWidth, lHeight)   ' center align, LH corner is at CURR - width/2
            Case Drawing.StringAlignment.Near
                objRect = New Rectangle(lXCurr, lYCurr, lWidth, lHeight)             ' left align LH corner is CURRX
        End Select

        objStringFormat.Alignment = lAlignment
        objGraphics.DrawString(szText, objFont, objBrush, objRect, objStringFormat)
        ' StringFormat holds GDI+ resources, so it is released straight after drawing.
        objStringFormat.Dispose()

    End Sub

    Public Sub MX_DrawText(ByVal szText As String, _
 ByVal objGraphics As System.Drawing.Graphics, _
 ByVal objFont As System.Drawing.Font, _
 ByVal objBrush As System.Drawing.Brush, _
 ByVal objLayoutRect As Rectangle, _
 ByVal lAlignVert As Drawing.StringAlignment, _
 ByVal lAlignHoriz As System.Drawing.StringAlignment)

        ' Writes text of given font and brush into given background box in given way of alignemnt
        ' Call examples (System.Drawing.StringAlignment.Center * center, .Near * left, .Far * right)

        Dim objStringFormat As New System.Drawing.StringFormat
        ' lAlignVert feeds the horizontal Alignment and lAlignHoriz feeds the vertical
        ' LineAlignment.
        objStringFormat.Alignment = lAlignVert
        objStringFormat.LineAlignment = lAlignHoriz
        objGraphics.DrawString(szText, objFont, objBrush, objLayoutRect, objStringFormat)
        objStringFormat.Dispose()

    End Sub

End Module
