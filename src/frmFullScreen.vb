''' <summary>
''' Shows the camera previews on a window sized to the whole monitor that holds frmMain, laying out
''' the sixteen panels as one, four, nine or sixteen tiles. Load reads the menu caption from the
''' language file, and Init fills the panel and skin arrays that every layout and border routine
''' indexes by camera number. The first activation after each showing resizes the form and lays the
''' tiles out again, while PutViewHWnd moves each camera's preview target between frmMain's panels
''' and these. A click on an assigned panel updates SysInfo.ActiveCam and LastActiveCam, and
''' PutActiveBorder recolours the skin borders and sets camera focus from them. Escape or the Return
''' menu item hands the previews back to frmMain, hides this form and re-arms the first-activation
''' flag.
''' </summary>
Public Class frmFullScreen
    ''' <summary>
    ''' Panels indexed by camera number (0 to 15), filled in Init. The layout routines move, size
    ''' and show them, and PutViewHWnd passes their handles to the cameras as preview targets.
    ''' </summary>
    Public Cambg(15) As Panel
    ''' <summary>
    ''' Skin controls parallel to Cambg, one per camera index, whose Top, Bottom, Left and Right
    ''' objects PutActiveBorder recolours.
    ''' </summary>
    Public skCam(15) As AxACTIVESKINLib.AxSkinForm
    ''' <summary>
    ''' Set to True by Init and on every return to frmMain, and cleared on the next activation, so
    ''' the monitor sizing runs once per showing and not on each later activation.
    ''' </summary>
    Public m_bFirst As Boolean
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    'Screen Order Camera
    '32 1  66 130
    '14 0  47 99
    '32 24 66 130
    '14 17 47 99

    Private Sub frmFullScreen_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '-----------------------------------
        ' PURPOSE: to get the area of the monitor
        '-----------------------------------
        Dim bRetval As Boolean            'if success?
        Dim lMon As Integer               'monitor id
        Dim uWorkArea As MONITORINFO     'monitor info
        ' Activated fires whenever the form regains focus, so without this flag every refocus
        ' would resize the window and redo the layout.
        If m_bFirst Then
            m_bFirst = False

            ' get the current monitor
            lMon = MonitorFromWindow(frmMain.Handle, MONITOR_DEFAULTTONEAREST)


            ' get the monitor info
            uWorkArea.cbSize = 40
            bRetval = GetMonitorInfo(lMon, uWorkArea)

            ' apply results
            If bRetval Then
                ' A maximized form does not apply new bounds, so the state is made Normal before
                ' the size and position are set.
                Me.WindowState = FormWindowState.Normal
                ' rcMonitor is the full monitor rectangle, not the work area, so the form also
                ' covers the taskbar. For example, a second monitor spanning left 1920 to right
                ' 3840 gives Width 1920 and Left 1920.
                Me.Width = uWorkArea.rcMonitor.right - uWorkArea.rcMonitor.left
                Me.Height = uWorkArea.rcMonitor.bottom - uWorkArea.rcMonitor.top
                Me.Top = uWorkArea.rcMonitor.top
                Me.Left = uWorkArea.rcMonitor.left
            Else
                ' If the monitor query fails, Windows maximizes the form on its current screen
                ' instead.
                Me.WindowState = FormWindowState.Maximized
            End If
            ' The views are laid out again for the size the window now has; the activation can
            ' come after cmdViewModeFull has laid them out.
            ChangeViewMode(SysInfo.ViewMode)
        End If
    End Sub
    Private Sub frmFullScreen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmFullScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form is kept hidden while it is built. It is shown later by whatever switches into
        ' full-screen mode.
        Me.Visible = False
        ReadLanguageFile()
        ' Init must run before any layout call, because the layouts index Cambg and skCam, which
        ' are empty until Init fills them.
        Init()
    End Sub

    Private Sub frmFullScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub


    Private Sub frmFullScreen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape runs the same sequence as the Return menu item. Previews go back to frmMain's
        ' panels first, and then frmMain lays them out for the current mode.
        If e.KeyValue = Keys.Escape Then
            frmMain.PutViewHWnd()
            frmMain.ChangeViewMode(SysInfo.ViewMode)
            SysInfo.FullScreenMode = False
            Me.Visible = False
            frmMain.Visible = True
            ' Re-armed so that the next time this form is shown, the first activation sizes it to
            ' the monitor again.
            m_bFirst = True
        End If
    End Sub

    Private Sub Init()
        m_bFirst = True
        Cambg(0) = vpCam0
        Cambg(1) = vpCam1
        Cambg(2) = vpCam2
        Cambg(3) = vpCam3
        Cambg(4) = vpCam4
        Cambg(5) = vpCam5
        Cambg(6) = vpCam6
        Cambg(7) = vpCam7
        Cambg(8) = vpCam8
        Cambg(9) = vpCam9
        Cambg(10) = vpCam10
        Cambg(11) = vpCam11
        Cambg(12) = vpCam12
        Cambg(13) = vpCam13
        Cambg(14) = vpCam14
        Cambg(15) = vpCam15

        skCam(0) = AxSkinForm0
        skCam(1) = AxSkinForm1
        skCam(2) = AxSkinForm2
        skCam(3) = AxSkinForm3
        skCam(4) = AxSkinForm4
        skCam(5) = AxSkinForm5
        skCam(6) = AxSkinForm6
        skCam(7) = AxSkinForm7
        skCam(8) = AxSkinForm8
        skCam(9) = AxSkinForm9
        skCam(10) = AxSkinForm10
        skCam(11) = AxSkinForm11
        skCam(12) = AxSkinForm12
        skCam(13) = AxSkinForm13
        skCam(14) = AxSkinForm14
        skCam(15) = AxSkinForm15


        ' The arrays hold 16 entries, so MAX_NUMBER_OF_CAMERAS above 16 would throw an index error
        ' here and in every other loop over it.
        For i As Integer = 0 To MAX_NUMBER_OF_CAMERAS - 1
            skCam(i).SkinPath = My.Application.Info.DirectoryPath & "\Camera.skn"
        Next

        ' Lays out the freshly filled panels for the current mode. The Activated handler repeats
        ' this once the window has its final size.
        ChangeViewMode(SysInfo.ViewMode)
    End Sub

    Public Sub PutViewHWnd(ByVal iMode As Integer)
        For i As Integer = 0 To MAX_NUMBER_OF_CAMERAS - 1
            ' iMode 0 points each camera's preview at frmMain's panel with the same index. Any
            ' other value points it at this form's panel.
            If iMode = 0 Then
                frmMain.Cam(i).PreviewHWND = frmMain.Cambg(i).Handle
            Else
                frmMain.Cam(i).PreviewHWND = Cambg(i).Handle
            End If
        Next
    End Sub

    Public Sub PutActiveBorder(ByVal iCam As Integer)
        Dim szActive As String
        Dim i As Long
        Dim swTop As New ACTIVESKINLib.SkinObject
        Dim swBottom As New ACTIVESKINLib.SkinObject
        Dim swLeft As New ACTIVESKINLib.SkinObject
        Dim swRight As New ACTIVESKINLib.SkinObject


        ' One-shot skip flag. When it is set, a single call only clears it and leaves borders and
        ' focus unchanged, and the next call does the full update.
        If m_bBypassActive Then
            m_bBypassActive = False
            Exit Sub
        End If

        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            ' The four border pieces are looked up by name inside each camera's skin and given the
            ' same colour script, so the whole frame changes together.
            swTop = skCam(i).SkinObject.FindObject("Top")
            swBottom = skCam(i).SkinObject.FindObject("Bottom")
            swLeft = skCam(i).SkinObject.FindObject("Left")
            swRight = skCam(i).SkinObject.FindObject("Right")
            ' Single view (0) and scan (4) show no highlight, so every border is set to 0. In
            ' tiled modes only iCam gets 255.
            If SysInfo.ViewMode = 4 Or SysInfo.ViewMode = 0 Then
                szActive = "BgColor 0 -"
            Else
                If i = iCam Then
                    szActive = "BgColor 255 -"
                Else
                    szActive = "BgColor 0 -"
                End If
            End If

            swTop.ExecuteScript(szActive)
            swBottom.ExecuteScript(szActive)
            swLeft.ExecuteScript(szActive)
            swRight.ExecuteScript(szActive)
            ' The references are dropped at the end of each pass, so each camera's skin objects
            ' are released before the next camera's are fetched.
            swTop = Nothing
            swBottom = Nothing
            swLeft = Nothing
            swRight = Nothing

            ' Only the camera passed in can gain focus; every other camera has FocusCamera
            ' cleared, so at most one camera has focus after the loop.
            If i = iCam Then
                If i <> SysInfo.LastActiveCam Then
                    ' When the active camera changes, audio talk on the previously active camera
                    ' is stopped. Re-highlighting the same camera leaves it running.
                    frmMain.Cam(SysInfo.LastActiveCam).StopAudioTalk()
                End If
                ' The active camera gets focus only if CamInfo marks it as listening; otherwise it
                ' too is left unfocused.
                If CamInfo(i).IsListen Then
                    frmMain.Cam(i).FocusCamera = True

                Else
                    frmMain.Cam(i).FocusCamera = False
                End If
            Else
                frmMain.Cam(i).FocusCamera = False

            End If
        Next


    End Sub


    ''' <summary>
    ''' Modes 0 to 3 are 1, 4, 9 and 16 tiles. Mode 4, the scan, shows the
    ''' current scan camera alone. Every mode ends by redrawing the border for ActiveCam.
    ''' </summary>
    Public Sub ChangeViewMode(ByVal iMode As Integer)
        ' Any mode outside 0 to 4 changes no layout, but the border is still redrawn below.
        Select Case iMode
            Case 0
                Call ViewMode0(SysInfo.ActiveCam)
            Case 1
                Call ViewMode1(SysInfo.ActiveCam)
            Case 2
                Call ViewMode2(SysInfo.ActiveCam)
            Case 3
                Call ViewMode3(SysInfo.ActiveCam)
            Case 4
                ' Scan mode reuses the single-tile layout, with the camera taken from the scan
                ' order at SysInfo.ScanIndex rather than ActiveCam.
                Call ViewMode0(m_iCamNo(SysInfo.ScanIndex))
        End Select

        ' The border follows ActiveCam even in scan mode. PutActiveBorder clears all borders in
        ' modes 0 and 4 anyway.
        Call PutActiveBorder(SysInfo.ActiveCam)

    End Sub
    Public Sub ViewMode0(ByVal iCam As Integer)
        Dim i As Integer
        Dim iWidth As Integer
        Dim iHeight As Integer

        iWidth = Me.Size.Width
        iHeight = Me.Size.Height

        'set every object visible property False
        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            Cambg(i).Width = 1
            Cambg(i).Height = 1
            Cambg(i).Visible = False
        Next

        ' Every panel was first hidden and shrunk to 1 by 1, so only iCam's panel is visible and
        ' it alone fills the form.
        Cambg(iCam).Width = iWidth
        ' The panel is one pixel shorter than the form, while the preview size recorded below uses
        ' the full height. A 1920 by 1080 form gives a 1920 by 1079 panel and a 1920 by 1080
        ' preview.
        Cambg(iCam).Height = iHeight - 1
        Cambg(iCam).Left = 0
        Cambg(iCam).Top = 0
        ' CamInfo and the camera control are both given the tile size, so the stored size and the
        ' rendered preview match the panel.
        CamInfo(iCam).PrevViewWidth = iWidth
        CamInfo(iCam).PrevViewHeight = iHeight
        frmMain.Cam(iCam).PreviewWidth = iWidth
        frmMain.Cam(iCam).PreviewHeight = iHeight

        Cambg(iCam).Visible = True
    End Sub
    Public Sub ViewMode1(ByVal iCam As Integer)
        Dim i, iNewNo, iNewHeight, iNewWidth As Integer
        Dim iHeight, iWidth As Integer
        Dim iStart As Integer
        iWidth = Me.Size.Width
        iHeight = Me.Size.Height
        ' Assigning the Double quotient to an Integer rounds half to even. A 1025-pixel width
        ' gives 512.5, which becomes 512, and 1023 gives 511.5, which becomes 512.
        iNewWidth = Me.Size.Width / 2
        iNewHeight = Me.Size.Height / 2


        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            Cambg(i).Visible = False
        Next

        ' The page of four follows the selected camera's Index, not its camera number. Index 6
        ' gives iStart 4, so slots 4 to 7 of m_iCamNo are shown. An Index outside 0 to 15 falls
        ' back to the first page.
        Select Case CamInfo(iCam).Index
            Case 0 To 3
                iStart = 0
            Case 4 To 7
                iStart = 4
            Case 8 To 11
                iStart = 8
            Case 12 To 15
                iStart = 12
            Case Else
                iStart = 0
        End Select
        ' Tiles are filled left to right, top to bottom. m_iCamNo turns each slot position into
        ' the camera number whose panel is placed there.
        For i = 0 To 3
            iNewNo = m_iCamNo(iStart)
            Select Case i
                Case 0
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = 0
                Case 1
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = 0
                Case 2
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = iNewHeight
                Case 3
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = iNewHeight
            End Select
            Cambg(iNewNo).Width = iNewWidth
            Cambg(iNewNo).Height = iNewHeight
            CamInfo(iNewNo).PrevViewWidth = iNewWidth
            CamInfo(iNewNo).PrevViewHeight = iNewHeight
            frmMain.Cam(iNewNo).PreviewWidth = iNewWidth
            frmMain.Cam(iNewNo).PreviewHeight = iNewHeight

            Cambg(iNewNo).Visible = True
            iStart = iStart + 1
            ' Slot numbers wrap from 15 back to 0, so the scan through m_iCamNo never indexes past
            ' slot 15.
            If iStart > 15 Then iStart = 0
        Next
    End Sub
    Public Sub ViewMode2(ByVal iCam As Integer)
        Dim i, iNewNo, iStart As Integer
        Dim iNewHeight, iNewWidth As Integer
        Dim iHeight, iWidth As Integer

        iWidth = Me.Size.Width
        iHeight = Me.Size.Height
        ' Thirds are rounded as well. A 1024-pixel width gives 341, so the columns start at 0, 341
        ' and 682.
        iNewWidth = Me.Size.Width / 3
        iNewHeight = Me.Size.Height / 3

        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            Cambg(i).Visible = False
        Next

        ' Only two pages of nine exist. Index 0 to 8 shows slots 0 to 8, and Index 9 to 15 starts
        ' at slot 9.
        Select Case CamInfo(iCam).Index
            Case 0 To 8
                iStart = 0
            Case 9 To 15
                iStart = 9
            Case Else
                iStart = 0
        End Select
        ' On the second page, slots 9 to 15 fill tiles 0 to 6. iStart then wraps to 0, so tiles 7
        ' and 8 show m_iCamNo(0) and m_iCamNo(1) again.
        For i = 0 To 8
            iNewNo = m_iCamNo(iStart)
            Select Case i
                Case 0
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = 0
                Case 1
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = 0
                Case 2
                    Cambg(iNewNo).Left = iNewWidth * 2
                    Cambg(iNewNo).Top = 0
                Case 3
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = iNewHeight
                Case 4
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = iNewHeight
                Case 5
                    Cambg(iNewNo).Left = iNewWidth * 2
                    Cambg(iNewNo).Top = iNewHeight
                Case 6
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = iNewHeight * 2
                Case 7
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = iNewHeight * 2
                Case 8
                    Cambg(iNewNo).Left = iNewWidth * 2
                    Cambg(iNewNo).Top = iNewHeight * 2
            End Select
            Cambg(iNewNo).Width = iNewWidth
            Cambg(iNewNo).Height = iNewHeight
            CamInfo(iNewNo).PrevViewWidth = iNewWidth
            CamInfo(iNewNo).PrevViewHeight = iNewHeight
            frmMain.Cam(iNewNo).PreviewWidth = iNewWidth
            frmMain.Cam(iNewNo).PreviewHeight = iNewHeight

            Cambg(iNewNo).Visible = True
            iStart = iStart + 1
            If iStart > 15 Then iStart = 0
        Next
    End Sub
    Public Sub ViewMode3(ByVal iCam As Integer)
        Dim i, iNewNo, iNewHeight, iNewWidth As Integer
        Dim iHeight, iWidth As Integer
        Dim iStart As Integer
        iWidth = Me.Size.Width
        iHeight = Me.Size.Height
        ' Each tile is a quarter of the form in each direction, so a 1920 by 1080 form gives 480
        ' by 270 tiles.
        iNewWidth = Me.Size.Width / 4
        iNewHeight = Me.Size.Height / 4

        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            Cambg(i).Visible = False
        Next
        iStart = 0
        ' The 4 by 4 grid always starts at slot 0. Tile i goes to column i Mod 4 and row i \ 4.
        For i = 0 To 16
            iNewNo = m_iCamNo(iStart)

            ' On the final pass, i = 16, no Case matches and iStart has wrapped to 0. That pass
            ' only re-applies size and visibility to m_iCamNo(0), which keeps the position it got
            ' at i = 0.
            Select Case i
                Case 0
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = 0
                Case 1
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = 0
                Case 2
                    Cambg(iNewNo).Left = iNewWidth * 2
                    Cambg(iNewNo).Top = 0
                Case 3
                    Cambg(iNewNo).Left = iNewWidth * 3
                    Cambg(iNewNo).Top = 0
                Case 4
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = iNewHeight
                Case 5
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = iNewHeight
                Case 6
                    Cambg(iNewNo).Left = iNewWidth * 2
                    Cambg(iNewNo).Top = iNewHeight
                Case 7
                    Cambg(iNewNo).Left = iNewWidth * 3
                    Cambg(iNewNo).Top = iNewHeight
                Case 8
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = iNewHeight * 2
                Case 9
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = iNewHeight * 2
                Case 10
                    Cambg(iNewNo).Left = iNewWidth * 2
                    Cambg(iNewNo).Top = iNewHeight * 2
                Case 11
                    Cambg(iNewNo).Left = iNewWidth * 3
                    Cambg(iNewNo).Top = iNewHeight * 2
                Case 12
                    Cambg(iNewNo).Left = 0
                    Cambg(iNewNo).Top = iNewHeight * 3
                Case 13
                    Cambg(iNewNo).Left = iNewWidth
                    Cambg(iNewNo).Top = iNewHeight * 3
                Case 14
                    Cambg(iNewNo).Left = iNewWidth * 2
                    Cambg(iNewNo).Top = iNewHeight * 3
                Case 15
                    Cambg(iNewNo).Left = iNewWidth * 3
                    Cambg(iNewNo).Top = iNewHeight * 3
            End Select
            Cambg(iNewNo).Width = iNewWidth
            Cambg(iNewNo).Height = iNewHeight
            CamInfo(iNewNo).PrevViewWidth = iNewWidth
            CamInfo(iNewNo).PrevViewHeight = iNewHeight
            frmMain.Cam(iNewNo).PreviewWidth = iNewWidth
            frmMain.Cam(iNewNo).PreviewHeight = iNewHeight
            Cambg(iNewNo).Visible = True
            iStart = iStart + 1
            If iStart > 15 Then iStart = 0

        Next
    End Sub


    Private Sub frmFullScreen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    End Sub

    ''' <summary>
    ''' iSource 0 selects the active camera's row, by its Index, in frmMain's status list. iSource 1
    ''' redraws the borders here. Other values do nothing.
    ''' </summary>
    Private Sub HandleActiveCamChange(ByVal iCam As Integer, ByVal iSource As Integer)
        Select Case iSource
            Case 0
                ' The list row is only touched when cameras exist, so an empty list is never
                ' indexed.
                If SysInfo.CamCount > 0 Then
                    frmMain.lvAllCameraStatus.Items(CamInfo(SysInfo.ActiveCam).Index).Selected = True
                End If
            Case 1
                Call PutActiveBorder(iCam)
        End Select
    End Sub

    ''' <summary>
    ''' Each of the sixteen panel click handlers follows this pattern with its own camera number.
    ''' </summary>
    Private Sub vpCam0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam0.Click
        ' Clicks on a panel with no camera assigned are ignored, leaving ActiveCam unchanged.
        If CamInfo(0).IsAssign Then
            ' LastActiveCam is updated only on a real change, so clicking the active camera again
            ' keeps the earlier camera for PutActiveBorder's audio stop.
            If SysInfo.ActiveCam <> 0 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 0
            Call HandleActiveCamChange(0, 0)
        End If
    End Sub

    Private Sub vpCam1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam1.Click
        If CamInfo(1).IsAssign Then
            If SysInfo.ActiveCam <> 1 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 1
            Call HandleActiveCamChange(1, 0)
        End If
    End Sub

    Private Sub vpCam2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam2.Click
        If CamInfo(2).IsAssign Then
            If SysInfo.ActiveCam <> 2 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 2
            Call HandleActiveCamChange(2, 0)
        End If
    End Sub

    Private Sub vpCam3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam3.Click
        If CamInfo(3).IsAssign Then
            If SysInfo.ActiveCam <> 3 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 3
            Call HandleActiveCamChange(3, 0)
        End If
    End Sub
    Private Sub vpCam4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam4.Click
        If CamInfo(4).IsAssign Then
            If SysInfo.ActiveCam <> 4 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 4
            Call HandleActiveCamChange(4, 0)
        End If
    End Sub

    Private Sub vpCam5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam5.Click
        If CamInfo(5).IsAssign Then
            If SysInfo.ActiveCam <> 5 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 5
            Call HandleActiveCamChange(5, 0)
        End If
    End Sub

    Private Sub vpCam6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam6.Click
        If CamInfo(6).IsAssign Then
            If SysInfo.ActiveCam <> 6 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 6
            Call HandleActiveCamChange(6, 0)
        End If
    End Sub

    Private Sub vpCam7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam7.Click
        If CamInfo(7).IsAssign Then
            If SysInfo.ActiveCam <> 7 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 7
            Call HandleActiveCamChange(7, 0)
        End If
    End Sub

    Private Sub vpCam8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam8.Click
        If CamInfo(8).IsAssign Then
            If SysInfo.ActiveCam <> 8 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 8
            Call HandleActiveCamChange(8, 0)
        End If
    End Sub

    Private Sub vpCam9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam9.Click
        If CamInfo(9).IsAssign Then
            If SysInfo.ActiveCam <> 9 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 9
            Call HandleActiveCamChange(9, 0)
        End If
    End Sub
    Private Sub vpCam10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam10.Click
        If CamInfo(10).IsAssign Then
            If SysInfo.ActiveCam <> 10 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 10
            Call HandleActiveCamChange(10, 0)
        End If
    End Sub

    Private Sub vpCam11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam11.Click
        If CamInfo(11).IsAssign Then
            If SysInfo.ActiveCam <> 11 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 11
            Call HandleActiveCamChange(11, 0)
        End If
    End Sub

    Private Sub vpCam12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam12.Click
        If CamInfo(12).IsAssign Then
            If SysInfo.ActiveCam <> 12 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 12
            Call HandleActiveCamChange(12, 0)
        End If
    End Sub
    Private Sub vpCam13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam13.Click
        If CamInfo(13).IsAssign Then
            If SysInfo.ActiveCam <> 13 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 13
            Call HandleActiveCamChange(13, 0)
        End If
    End Sub

    Private Sub vpCam14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam14.Click
        If CamInfo(14).IsAssign Then
            If SysInfo.ActiveCam <> 14 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 14
            Call HandleActiveCamChange(14, 0)
        End If
    End Sub

    Private Sub vpCam15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vpCam15.Click
        If CamInfo(15).IsAssign Then
            If SysInfo.ActiveCam <> 15 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 15
            Call HandleActiveCamChange(15, 0)
        End If
    End Sub
    Private Sub ReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReturnToolStripMenuItem.Click
        ' Same return path as Escape: previews are rerouted to frmMain's panels before frmMain
        ' lays them out, and the first-activation flag is re-armed.
        frmMain.PutViewHWnd()
        frmMain.ChangeViewMode(SysInfo.ViewMode)
        SysInfo.FullScreenMode = False
        Me.Visible = False
        frmMain.Visible = True
        m_bFirst = True
    End Sub
    ''' <summary>
    ''' Returns 1 when language.ulv is missing and 2 when its General/ID entry is empty or not
    ''' "Language" after trimming. Otherwise it returns -1, both after applying the caption and
    ''' after a runtime error. Load ignores the value.
    ''' </summary>
    Private Function ReadLanguageFile() As Integer
        On Error GoTo INI_RETURN
        ' -1 is also the value left when the file is read and applied in full, so it does not mark
        ' a failure by itself.
        ReadLanguageFile = -1

        Dim sBuf As String
        Dim sTemp As String


        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\language.ulv") Then
            sBuf = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\language.ulv")
            sTemp = FetchString(sBuf, "General", "ID", 1)
            ' A file whose ID check fails is rejected before any caption is read, so the menu
            ' keeps its designer text.
            If sTemp <> "" Then
                If Trim(sTemp) <> "Language" Then
                    ReadLanguageFile = 2
                    Exit Function
                End If
            Else
                ReadLanguageFile = 2
                Exit Function
            End If

            ' An empty or absent entry falls back to the built-in "Return" caption. Otherwise the
            ' trimmed text is used for the first menu item.
            sTemp = FetchString(sBuf, "frmFullScreen", "btnReturn", 1)
            If sTemp <> "" Then
                mnuFullScreen.Items(0).Text = Trim(sTemp)
            Else
                mnuFullScreen.Items(0).Text = "Return"
            End If
        Else
            ReadLanguageFile = 1
        End If
        Exit Function
' Any runtime error in the function jumps here and returns whatever value was set before the
' error.
INI_RETURN:
        Exit Function
    End Function
End Class
