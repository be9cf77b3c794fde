' Drives the main form's camera navigation. Prev and Next page the active camera through the
' single, four-way and nine-way layouts, and their mouse handlers swap button bitmaps by the same
' availability rules. A scan timer cycles cameras, clicking a view panel selects its camera, and
' ActiveX camera and motion events are passed to shared handlers with a fixed camera number.
' Camera numbers and list positions differ: CamInfo(cam).Index gives a camera's position in the
' status list, and m_iCamNo(pos) maps a position back to a camera number, so paging converts in
' both directions. Paging saves LastActiveCam before replacing ActiveCam in SysInfo, redraws
' through ChangeViewMode, then selects the matching row in lvAllCameraStatus.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Moves the active camera backwards by list position, not by camera number. In VIEWMODE0 it
	''' steps one position with wraparound. In VIEWMODE1 and VIEWMODE2 it jumps to the first
	''' position of the previous page of four or nine, and ChangeViewMode redraws the layout around
	''' that camera. Nothing moves unless there are more cameras than one page holds, and VIEWMODE3
	''' has no branch, so clicking does nothing there.
	''' </summary>
	Private Sub cmdPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        Dim PrevCam As Integer
		
		' The non-short-circuit And is harmless here because both operands are plain flags; paging
		' is ignored while either setting mode or lock mode is on.
		If Not SysInfo.SettingMode And Not SysInfo.LockMode Then
			Select Case SysInfo.ViewMode
				Case VIEWMODE0
					If SysInfo.CamCount > 1 Then
						' Saved before ActiveCam changes so the check after the Select can compare
						' the old and new cameras.
						SysInfo.LastActiveCam = SysInfo.ActiveCam
						PrevCam = CamInfo(SysInfo.ActiveCam).Index - 1
						' Wraps past the first position to the last: with CamCount 6 and the
						' active camera at position 0, PrevCam becomes -1 and then 5.
						If PrevCam < 0 Then PrevCam = SysInfo.CamCount - 1
                        ' Converts the list position back to a camera number, because ActiveCam
                        ' and CamInfo are keyed by camera number.
                        SysInfo.ActiveCam = m_iCamNo(PrevCam)
						ChangeViewMode(SysInfo.ViewMode)
					End If
				Case VIEWMODE1
					If SysInfo.CamCount > 4 Then
						SysInfo.LastActiveCam = SysInfo.ActiveCam
						PrevCam = CamInfo(SysInfo.ActiveCam).Index '---cur
						' Maps the current position to the start of the previous four-camera page;
						' page starts are 0, 4, 8 and 12.
						Select Case PrevCam
							' From the first page it wraps to the start of the last page, which
							' depends on how many cameras exist: CamCount 7 gives 4, CamCount 10
							' gives 8, and CamCount 16 gives 12.
							Case Is < 4
								Select Case SysInfo.CamCount
									Case Is < 9
										PrevCam = 4
									Case Is < 13
										PrevCam = 8
									Case Is < 17
										PrevCam = 12
								End Select
							' A position in 4 to 7 is on the second page, so the previous page
							' starts at 0.
							Case 4 To 7
								PrevCam = 0
							Case 8 To 11
								PrevCam = 4
							Case 12 To 15
								PrevCam = 8
						End Select
                        SysInfo.ActiveCam = m_iCamNo(PrevCam)
						ChangeViewMode(SysInfo.ViewMode)
					End If
				Case VIEWMODE2
					' The nine-way layout has only two pages, starting at positions 0 and 9, so
					' going back from either page lands on the other one, exactly as Next does.
					If SysInfo.CamCount > 9 Then
						SysInfo.LastActiveCam = SysInfo.ActiveCam
						PrevCam = CamInfo(SysInfo.ActiveCam).Index
						Select Case PrevCam
							Case Is < 9
								PrevCam = 9
							Case 9 To 15
								PrevCam = 0
						End Select
                        SysInfo.ActiveCam = m_iCamNo(PrevCam)
						ChangeViewMode(SysInfo.ViewMode)
					End If
			End Select
			' Moves the list highlight to the new camera's row so the status list follows the
			' view; the row is found through CamInfo().Index because rows are ordered by list
			' position.
			If SysInfo.ActiveCam <> SysInfo.LastActiveCam Then
                lvAllCameraStatus.Items.Item(CamInfo(SysInfo.ActiveCam).Index).Selected = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the pressed-state bitmap for Prev. It is gray whenever a click would do nothing
    ''' (setting or lock mode, too few cameras for the current layout, or VIEWMODE3), and the down
    ''' image otherwise. The thresholds 1, 4 and 9 must stay equal to those in cmdPrev_Click, or the
    ''' button would look enabled while clicks are ignored.
    ''' </summary>
    Private Sub cmdPrev_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdPrev.MouseDown
        ' This Or is the negation of the And Not test in the click handler, so both agree on when
        ' the button is disabled.
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdPrev, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdPrev, BTN_DOWN)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdPrev, BTN_DOWN)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdPrev, BTN_DOWN)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                ' VIEWMODE3 is never paged, so the button stays gray in that layout.
                Case VIEWMODE3
                    HandleBtnBitmap(cmdPrev, BTN_GRAY)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Uses the same availability rules as MouseDown, showing the hover image when paging is
    ''' possible.
    ''' </summary>
    Private Sub cmdPrev_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrev.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdPrev, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdPrev, BTN_OVER)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdPrev, BTN_OVER)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdPrev, BTN_OVER)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE3
                    HandleBtnBitmap(cmdPrev, BTN_GRAY)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Restores the normal up image on leave, or keeps it gray, so a hover or press image does not
    ''' linger.
    ''' </summary>
    Private Sub cmdPrev_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrev.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdPrev, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdPrev, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdPrev, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdPrev, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE3
                    HandleBtnBitmap(cmdPrev, BTN_GRAY)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the button to the up image after a press, under the same gray rules, so a disabled
    ''' button never shows as raised.
    ''' </summary>
    Private Sub cmdPrev_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdPrev.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdPrev, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdPrev, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdPrev, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdPrev, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    End If
                Case VIEWMODE3
                    HandleBtnBitmap(cmdPrev, BTN_GRAY)
            End Select
        End If
    End Sub
	
	''' <summary>
	''' Mirrors cmdPrev_Click going forwards. VIEWMODE0 steps one position and wraps to 0, VIEWMODE1
	''' jumps to the next page start, and VIEWMODE2 toggles between the two nine-camera pages.
	''' </summary>
	Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' Despite its name, this holds the next list position in this handler.
        Dim PrevCam As Integer
		
		If Not SysInfo.SettingMode And Not SysInfo.LockMode Then
			Select Case SysInfo.ViewMode
				Case VIEWMODE0
					If SysInfo.CamCount > 1 Then
						SysInfo.LastActiveCam = SysInfo.ActiveCam
						PrevCam = CamInfo(SysInfo.ActiveCam).Index + 1
						' Wraps past the last position: with CamCount 5 and the active camera at
						' position 4, PrevCam becomes 5, which exceeds 4, so it resets to 0.
						If PrevCam > SysInfo.CamCount - 1 Then PrevCam = 0
                        SysInfo.ActiveCam = m_iCamNo(PrevCam)
						ChangeViewMode(SysInfo.ViewMode)
					End If
				Case VIEWMODE1
					If SysInfo.CamCount > 4 Then
						SysInfo.LastActiveCam = SysInfo.ActiveCam
						PrevCam = CamInfo(SysInfo.ActiveCam).Index
						' Picks the next four-camera page start. A page exists only if some camera
						' sits at its first position, which is why the tests below compare
						' CamCount with 9 and 13.
						Select Case PrevCam
							Case Is < 4
								PrevCam = 4
							Case 4 To 7
								' With CamCount 7 there is no page at 8, so from position 5 the
								' move wraps to 0; with CamCount 10 it goes to 8.
								If SysInfo.CamCount < 9 Then
									PrevCam = 0
								Else
									PrevCam = 8
								End If
							Case 8 To 11
								' From the third page, CamCount 10 wraps to 0, while CamCount 13
								' or more continues to the page at 12.
								If SysInfo.CamCount < 13 Then
									PrevCam = 0
								Else
									PrevCam = 12
								End If
							' The fourth page is the last one this layout handles, so it wraps to
							' the first.
							Case 12 To 15
								PrevCam = 0
						End Select
                        SysInfo.ActiveCam = m_iCamNo(PrevCam)
						ChangeViewMode(SysInfo.ViewMode)
					End If
				Case VIEWMODE2
					' Uses the same two-page toggle as cmdPrev_Click.
					If SysInfo.CamCount > 9 Then
						SysInfo.LastActiveCam = SysInfo.ActiveCam
						PrevCam = CamInfo(SysInfo.ActiveCam).Index
						Select Case PrevCam
							Case Is < 9
								PrevCam = 9
							Case 9 To 15
								PrevCam = 0
						End Select
                        SysInfo.ActiveCam = m_iCamNo(PrevCam)
						ChangeViewMode(SysInfo.ViewMode)
					End If
			End Select
			' Performs the same list sync as cmdPrev_Click.
			If SysInfo.ActiveCam <> SysInfo.LastActiveCam Then
                lvAllCameraStatus.Items.Item(CamInfo(SysInfo.ActiveCam).Index).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the pressed-state image for Next with the same thresholds as cmdNext_Click, so the
    ''' button looks disabled exactly when clicks are ignored.
    ''' </summary>
    Private Sub cmdNext_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdNext.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdNext, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdNext, BTN_DOWN)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdNext, BTN_DOWN)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdNext, BTN_DOWN)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE3
                    HandleBtnBitmap(cmdNext, BTN_GRAY)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows the hover image for Next under the same gray rules.
    ''' </summary>
    Private Sub cmdNext_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdNext, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdNext, BTN_OVER)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdNext, BTN_OVER)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdNext, BTN_OVER)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE3
                    HandleBtnBitmap(cmdNext, BTN_GRAY)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Restores Next's up image on leave, or keeps it gray when paging is unavailable.
    ''' </summary>
    Private Sub cmdNext_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdNext, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdNext, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdNext, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdNext, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE3
                    HandleBtnBitmap(cmdNext, BTN_GRAY)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Restores Next's up image after a press unless paging is unavailable.
    ''' </summary>
    Private Sub cmdNext_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdNext.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdNext, BTN_GRAY)
        Else
            Select Case SysInfo.ViewMode
                Case VIEWMODE0
                    If SysInfo.CamCount > 1 Then
                        HandleBtnBitmap(cmdNext, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE1
                    If SysInfo.CamCount > 4 Then
                        HandleBtnBitmap(cmdNext, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE2
                    If SysInfo.CamCount > 9 Then
                        HandleBtnBitmap(cmdNext, BTN_UP)
                    Else
                        HandleBtnBitmap(cmdNext, BTN_GRAY)
                    End If
                Case VIEWMODE3
                    HandleBtnBitmap(cmdNext, BTN_GRAY)
            End Select
        End If
    End Sub
	
	''' <summary>
	''' Copies the administrator credentials into SysInfo and writes them to the main setting file.
	''' </summary>
	Private Sub btnApplyAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApplyAccount.Click
		' A password without an ID is refused with message 8 and nothing is saved; an ID alone, or
		' both fields empty, is accepted.
		If txtAdminPWD.Text <> "" And txtAdminID.Text = "" Then
			MsgBox(m_sMessage(8), MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		' Both values are assigned before WriteMainSettingFile so the file receives the pair
		' together.
		SysInfo.AdminID = txtAdminID.Text
		SysInfo.AdminPWD = txtAdminPWD.Text
		WriteMainSettingFile() 
	End Sub
	
	Private Sub btnApplyOther_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApplyOther.Click
		' The scan delay is kept in seconds, but the timer needs milliseconds, so a delay of 5
		' becomes an Interval of 5000. Option Strict Off lets the up-down control's Decimal value
		' convert implicitly.
		SysInfo.ScanDelay = nudScanDelay.Value
		tmrScan.Interval = SysInfo.ScanDelay * 1000
		' Persists the new delay, which the running timer already uses from the line above.
		WriteMainSettingFile() 
	End Sub
	
	''' <summary>
	''' Each tick advances the auto-scan one list position and wraps to 0: with CamCount 4,
	''' ScanIndex 3 becomes 4 and is reset to 0. The chosen camera becomes active and is shown
	''' alone, on the full-screen form when that mode is on, or in the main layout otherwise.
	''' Scanning does not change LastActiveCam.
	''' </summary>
	Private Sub tmrScan_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrScan.Tick
		SysInfo.ScanIndex = SysInfo.ScanIndex + 1
		If SysInfo.ScanIndex >= SysInfo.CamCount Then SysInfo.ScanIndex = 0
		
		SysInfo.ActiveCam = m_iCamNo(SysInfo.ScanIndex)
		If SysInfo.FullScreenMode Then
            ' Shows the scanned camera in full-screen single view; the main status list is not
            ' touched in this branch.
            frmFullScreen.ViewMode0(m_iCamNo(SysInfo.ScanIndex))
        Else
            ' Shows the scanned camera in the main form's layout, with 1 as the second argument.
            ViewLayout(m_iCamNo(SysInfo.ScanIndex), 1)
            ' ScanIndex is the list position, so it is also the camera's row.
            lvAllCameraStatus.Items.Item(SysInfo.ScanIndex).Selected = True
		End If
	End Sub

	''' <summary>
	''' Clicking a view panel makes its camera active if one is assigned there and the lock is off;
	''' unlike paging, setting mode does not block it. LastActiveCam is overwritten only when the
	''' camera really changes, so clicking the active panel again keeps the earlier previous camera.
	''' Passing VIEWMODE0 as the source only moves the list highlight and refreshes status, without
	''' redrawing the layout.
	''' </summary>
	Private Sub vpCam0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam0.Click
        If CamInfo(0).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 0 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 0
            HandleActiveCamChange(0, VIEWMODE0)
        End If
    End Sub

    ''' <summary>
    ''' Works like panel 0 but for camera 1; the number appears four times in each copy, and all
    ''' four must match.
    ''' </summary>
    Private Sub vpCam1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam1.Click
        If CamInfo(1).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 1 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 1
            HandleActiveCamChange(1, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam2.Click
        If CamInfo(2).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 2 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 2
            HandleActiveCamChange(2, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam3.Click
        If CamInfo(3).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 3 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 3
            HandleActiveCamChange(3, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam4.Click
        If CamInfo(4).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 4 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 4
            HandleActiveCamChange(4, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam5.Click
        If CamInfo(5).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 5 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 5
            HandleActiveCamChange(5, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam6.Click
        If CamInfo(6).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 6 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 6
            HandleActiveCamChange(6, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam7.Click
        If CamInfo(7).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 7 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 7
            HandleActiveCamChange(7, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam8.Click
        If CamInfo(8).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 8 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 8
            HandleActiveCamChange(8, VIEWMODE0)
        End If
    End Sub

    ''' <summary>
    ''' Works like the other panel handlers for camera 9; the IsAssign check keeps an empty panel
    ''' from becoming active.
    ''' </summary>
    Private Sub vpCam9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam9.Click
        If CamInfo(9).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 9 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 9
            HandleActiveCamChange(9, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam10.Click
        If CamInfo(10).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 10 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 10
            HandleActiveCamChange(10, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam11.Click
        If CamInfo(11).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 11 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 11
            HandleActiveCamChange(11, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam12.Click
        If CamInfo(12).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 12 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 12
            HandleActiveCamChange(12, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam13.Click
        If CamInfo(13).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 13 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 13
            HandleActiveCamChange(13, VIEWMODE0)
        End If
    End Sub

    Private Sub vpCam14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam14.Click
        If CamInfo(14).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 14 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 14
            HandleActiveCamChange(14, VIEWMODE0)
        End If
    End Sub

    ''' <summary>
    ''' This is the last panel handler; panels run from 0 to 15, the same sixteen list positions
    ''' that paging walks through.
    ''' </summary>
    Private Sub vpCam15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vpCam15.Click
        If CamInfo(15).IsAssign And Not SysInfo.LockMode Then
            If SysInfo.ActiveCam <> 15 Then SysInfo.LastActiveCam = SysInfo.ActiveCam
            SysInfo.ActiveCam = 15
            HandleActiveCamChange(15, VIEWMODE0)
        End If
    End Sub

    ''' <summary>
    ''' Applies a change of active camera, with iSource choosing what to update. VIEWMODE0 only
    ''' selects the active camera's row in the list; it reads SysInfo.ActiveCam rather than iCam, so
    ''' callers must set ActiveCam first, as the panel click handlers do. VIEWMODE1 draws the active
    ''' border around iCam and re-runs ChangeViewMode on the full-screen form or the main form,
    ''' whichever is showing. Any other source skips both, and RefreshCamStatus(iCam) runs in every
    ''' case.
    ''' </summary>
    Private Sub HandleActiveCamChange(ByVal iCam As Integer, ByVal iSource As Integer)
        Select Case iSource
            Case VIEWMODE0
                ' The CamCount test avoids indexing into an empty list.
                If SysInfo.CamCount > 0 Then lvAllCameraStatus.Items.Item(CamInfo(SysInfo.ActiveCam).Index).Selected = True
            Case VIEWMODE1
                If SysInfo.FullScreenMode Then
                    frmFullScreen.PutActiveBorder(iCam)
                    frmFullScreen.ChangeViewMode(SysInfo.ViewMode)
                Else
                    PutActiveBorder(iCam)
                    ChangeViewMode(SysInfo.ViewMode)
                End If
        End Select
        RefreshCamStatus(iCam)
    End Sub

    '-----------------------------------------------
    ' Update camera status list
    '-----------------------------------------------
    Private Sub tmrList_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrList.Tick
        ' Any error in the tick, such as an out-of-range row, jumps to the empty handler and is
        ' ignored, so the timer simply tries again on its next tick.
        On Error GoTo ErrorHandler
        ' Reapplies the active camera's row selection on each tick, keeping the highlight in step
        ' even when other code, such as the scan timer's full-screen branch, changes ActiveCam
        ' without touching the list.
        If lvAllCameraStatus.Items.Count > 0 Then
            ' If the active camera's position is past the end of the list, for example position 5
            ' with only 3 rows, the first row is selected and its camera becomes active instead.
            If CamInfo(SysInfo.ActiveCam).Index <= lvAllCameraStatus.Items.Count - 1 Then
                lvAllCameraStatus.Items.Item(CamInfo(SysInfo.ActiveCam).Index).Selected = True
            Else
                lvAllCameraStatus.Items.Item(0).Selected = True
                SysInfo.ActiveCam = m_iCamNo(0)
            End If
        End If
        ' Leaves before the ErrorHandler label on the normal path; the label is only the target of
        ' the On Error jump.
        Exit Sub
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Each ActiveX view raises its own event. These one-line handlers add the fixed camera number
    ''' and pass param1 and param2 unchanged to HandleCameraEvent, which does the work for every
    ''' camera.
    ''' </summary>
    Private Sub Cam0_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam0.CameraEvent
        HandleCameraEvent(0, e.param1, e.param2)
    End Sub
    Private Sub Cam1_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam1.CameraEvent
        HandleCameraEvent(1, e.param1, e.param2)
    End Sub
    Private Sub Cam2_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam2.CameraEvent
        HandleCameraEvent(2, e.param1, e.param2)
    End Sub
    Private Sub Cam3_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam3.CameraEvent
        HandleCameraEvent(3, e.param1, e.param2)
    End Sub
    Private Sub Cam4_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam4.CameraEvent
        HandleCameraEvent(4, e.param1, e.param2)
    End Sub
    Private Sub Cam5_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam5.CameraEvent
        HandleCameraEvent(5, e.param1, e.param2)
    End Sub
    Private Sub Cam6_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam6.CameraEvent
        HandleCameraEvent(6, e.param1, e.param2)
    End Sub
    Private Sub Cam7_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam7.CameraEvent
        HandleCameraEvent(7, e.param1, e.param2)
    End Sub
    Private Sub Cam8_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam8.CameraEvent
        HandleCameraEvent(8, e.param1, e.param2)
    End Sub
    Private Sub Cam9_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam9.CameraEvent
        HandleCameraEvent(9, e.param1, e.param2)
    End Sub
    Private Sub Cam10_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam10.CameraEvent
        HandleCameraEvent(10, e.param1, e.param2)
    End Sub
    Private Sub Cam11_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam11.CameraEvent
        HandleCameraEvent(11, e.param1, e.param2)
    End Sub
    Private Sub Cam12_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam12.CameraEvent
        HandleCameraEvent(12, e.param1, e.param2)
    End Sub
    Private Sub Cam13_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam13.CameraEvent
        HandleCameraEvent(13, e.param1, e.param2)
    End Sub
    Private Sub Cam14_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam14.CameraEvent
        HandleCameraEvent(14, e.param1, e.param2)
    End Sub
    ''' <summary>
    ''' When adding or renaming a view control, keep the camera number in the call in step with the
    ''' control named in Handles.
    ''' </summary>
    Private Sub Cam15_CameraEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_CameraEventEvent) Handles Cam15.CameraEvent
        HandleCameraEvent(15, e.param1, e.param2)
    End Sub

    ''' <summary>
    ''' Forwards motion detection the same way, sending the control's camera number plus the two
    ''' event parameters to HandleMotionEvent.
    ''' </summary>
    Private Sub Cam0_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam0.MotionDetectEvent
        HandleMotionEvent(0, e.param1, e.param2)
    End Sub
    Private Sub Cam1_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam1.MotionDetectEvent
        HandleMotionEvent(1, e.param1, e.param2)
    End Sub
    Private Sub Cam2_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam2.MotionDetectEvent
        HandleMotionEvent(2, e.param1, e.param2)
    End Sub
    Private Sub Cam3_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam3.MotionDetectEvent
        HandleMotionEvent(3, e.param1, e.param2)
    End Sub
    Private Sub Cam4_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam4.MotionDetectEvent
        HandleMotionEvent(4, e.param1, e.param2)
    End Sub
    Private Sub Cam5_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam5.MotionDetectEvent
        HandleMotionEvent(5, e.param1, e.param2)
    End Sub
    Private Sub Cam6_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam6.MotionDetectEvent
        HandleMotionEvent(6, e.param1, e.param2)
    End Sub
    Private Sub Cam7_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam7.MotionDetectEvent
        HandleMotionEvent(7, e.param1, e.param2)
    End Sub
    Private Sub Cam8_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam8.MotionDetectEvent
        HandleMotionEvent(8, e.param1, e.param2)
    End Sub
    Private Sub Cam9_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam9.MotionDetectEvent
        HandleMotionEvent(9, e.param1, e.param2)
    End Sub
    Private Sub Cam10_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam10.MotionDetectEvent
        HandleMotionEvent(10, e.param1, e.param2)
    End Sub
    Private Sub Cam11_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam11.MotionDetectEvent
        HandleMotionEvent(11, e.param1, e.param2)
    End Sub
    Private Sub Cam12_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam12.MotionDetectEvent
        HandleMotionEvent(12, e.param1, e.param2)
    End Sub
    ''' <summary>
    ''' Forwards camera 13's motion event like the others, with its number fixed in the call.
    ''' </summary>
    Private Sub Cam13_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam13.MotionDetectEvent
        HandleMotionEvent(13, e.param1, e.param2)
    End Sub
End Class
