Imports VB = Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "About Camera Control"

#Region "Click OnClick"

    ''' <summary>
    ''' Image indexes passed by these handlers are 0 after the pointer leaves, 1 while hovering and
    ''' after release, 3 while pressed and 4 when disabled. Index 2 is never passed here. These
    ''' handlers only change the button image.
    ''' </summary>
    Private Sub cmdLeftTop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeftTop.MouseDown
        ' The same disabled test guards every direction and swing button: setting mode, lock mode,
        ' no cameras, an unassigned active camera, or a camera without pan/tilt support all force
        ' image 4. Because Or evaluates every operand, CamInfo(SysInfo.ActiveCam) is read even
        ' when CamCount is below 1, so ActiveCam must index CamInfo in every state. Change all
        ' copies of this test together, or the buttons will disagree about when they are disabled.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            ' A press on a disabled button draws BTN_GRAY and never the pressed image. Example:
            ' SettingMode and LockMode are False, CamCount = 2, and the active camera is assigned
            ' but SupportPT is False. Not SupportPT is True, so the whole Or is True and this
            ' branch runs.
            HandleBtnBitmap(cmdLeftTop, BTN_GRAY)
        Else
            ' This branch runs only when all five operands are False, for example with both modes
            ' off, CamCount = 3, and IsAssign and SupportPT both True. The pressed image stays
            ' until MouseUp draws BTN_OVER or MouseLeave draws BTN_UP.
            HandleBtnBitmap(cmdLeftTop, BTN_DOWNOVER)
        End If
    End Sub

    ''' <summary>
    ''' MouseHover fires only after the pointer has rested on the control for a moment, not when it
    ''' enters. The hover image therefore appears after a short delay.
    ''' </summary>
    Private Sub cmdLeftTop_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeftTop.MouseHover
        ' The flags are read again on every event rather than remembered from MouseDown. If lock
        ' or setting mode is switched on between press and hover, the next event over this button
        ' already shows the new state.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeftTop, BTN_GRAY)
        Else
            ' Hover and release both draw BTN_OVER, so the user cannot tell these two states apart
            ' by the image.
            HandleBtnBitmap(cmdLeftTop, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' Leaving runs the disabled test again. A button that became disabled while the pointer was
    ''' over it shows image 4, not the normal image.
    ''' </summary>
    Private Sub cmdLeftTop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeftTop.MouseLeave
        ' These handlers redraw only on mouse events over this button. A change to the mode flags
        ' or the camera list alone leaves the image as it was until the next such event.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeftTop, BTN_GRAY)
        Else
            ' BTN_UP is drawn only here, on leave. Press and release never restore it, so after a
            ' click the button keeps BTN_OVER until the pointer moves off.
            HandleBtnBitmap(cmdLeftTop, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Release shows the hover image because the pointer is still over the button. MouseLeave later
    ''' brings back image 0.
    ''' </summary>
    Private Sub cmdLeftTop_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeftTop.MouseUp
        ' Release repeats the test. If lock or setting mode was switched on while the button was
        ' held, release shows BTN_GRAY rather than BTN_OVER.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeftTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeftTop, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' This button follows the same rules as cmdLeftTop: image 3 when pressed, 1 on hover and
    ''' release, 0 on leave, and 4 whenever the shared disabled test holds.
    ''' </summary>
    Private Sub cmdTop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTop.MouseDown
        ' Only the Handles clause and the control passed to HandleBtnBitmap differ from the
        ' cmdLeftTop handlers. A copy made for a new button must change both, or one button's
        ' event will redraw another button.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdTop, BTN_DOWNOVER)
        End If
    End Sub

    ''' <summary>
    ''' Example: SettingMode is True and the camera is fully capable. The first operand alone makes
    ''' the test True, so hovering shows BTN_GRAY.
    ''' </summary>
    Private Sub cmdTop_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTop.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdTop, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' Leave gives BTN_UP only when every operand is False. While any operand is True, cmdTop stays
    ''' on BTN_GRAY through every event.
    ''' </summary>
    Private Sub cmdTop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTop.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdTop, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Release mirrors hover: BTN_OVER when the test fails, BTN_GRAY when it holds.
    ''' </summary>
    Private Sub cmdTop_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTop.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdTop, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' The diagonal buttons use the same test as the straight ones. SupportPT alone decides for
    ''' every direction, and no separate flag is checked for diagonal moves.
    ''' </summary>
    Private Sub cmdRightTop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRightTop.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightTop, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdRightTop_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRightTop.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightTop, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' With LockMode True, leave draws BTN_GRAY even when CamCount = 1 and an assigned pan/tilt
    ''' camera is active, because one True operand is enough.
    ''' </summary>
    Private Sub cmdRightTop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRightTop.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightTop, BTN_UP)
        End If
    End Sub

    Private Sub cmdRightTop_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRightTop.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightTop, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightTop, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' Example: CamCount = 1 and ActiveCam points at an entry whose IsAssign is False. Not IsAssign
    ''' is True, so cmdLeft draws BTN_GRAY on press even if that entry's SupportPT is True.
    ''' </summary>
    Private Sub cmdLeft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeft.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeft, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeft, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdLeft_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeft.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeft, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeft, BTN_OVER)
        End If
    End Sub

    Private Sub cmdLeft_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeft.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeft, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeft, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Release on cmdLeft follows the same pattern: BTN_OVER when enabled, BTN_GRAY otherwise.
    ''' </summary>
    Private Sub cmdLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeft.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeft, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeft, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' Home is disabled under the same pan/tilt rule as the direction buttons, not under a separate
    ''' capability flag.
    ''' </summary>
    Private Sub cmdHome_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdHome.MouseDown
        ' Example: both modes are off, CamCount = 4, IsAssign is True and SupportPT is False. Home
        ' shows BTN_GRAY, the same result the direction buttons give for that camera.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdHome, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdHome, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdHome_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHome.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdHome, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdHome, BTN_OVER)
        End If
    End Sub

    Private Sub cmdHome_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHome.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdHome, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdHome, BTN_UP)
        End If
    End Sub

    Private Sub cmdHome_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdHome.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdHome, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdHome, BTN_OVER)
        End If
    End Sub


    ''' <summary>
    ''' Nine buttons share this exact test and image sequence: cmdRight, cmdLeft, cmdTop, cmdBottom,
    ''' the four diagonals and cmdHome. Only cmdSwing adds a condition.
    ''' </summary>
    Private Sub cmdRight_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRight.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRight, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRight, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdRight_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRight.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRight, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRight, BTN_OVER)
        End If
    End Sub

    Private Sub cmdRight_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRight.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRight, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRight, BTN_UP)
        End If
    End Sub

    Private Sub cmdRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRight.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRight, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRight, BTN_OVER)
        End If
    End Sub

    Private Sub cmdLeftBottom_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeftBottom.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeftBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeftBottom, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdLeftBottom_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeftBottom.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeftBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeftBottom, BTN_OVER)
        End If
    End Sub

    Private Sub cmdLeftBottom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeftBottom.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeftBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeftBottom, BTN_UP)
        End If
    End Sub

    Private Sub cmdLeftBottom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeftBottom.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdLeftBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdLeftBottom, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' Each handler is tied to its control's event by the Handles clause, not by its name. Renaming
    ''' the method alone does not change which event it handles.
    ''' </summary>
    Private Sub cmdBottom_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBottom.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdBottom, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdBottom_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBottom.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdBottom, BTN_OVER)
        End If
    End Sub

    Private Sub cmdBottom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBottom.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdBottom, BTN_UP)
        End If
    End Sub

    Private Sub cmdBottom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBottom.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdBottom, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' The right-bottom diagonal handlers close the set of eight direction buttons around Home.
    ''' </summary>
    Private Sub cmdRightBottom_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRightBottom.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightBottom, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdRightBottom_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRightBottom.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightBottom, BTN_OVER)
        End If
    End Sub

    Private Sub cmdRightBottom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRightBottom.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightBottom, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Release on the last direction button draws BTN_OVER when the test fails and BTN_GRAY when it
    ''' holds.
    ''' </summary>
    Private Sub cmdRightBottom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRightBottom.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdRightBottom, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdRightBottom, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' The swing button's four handlers draw the same images as the direction buttons. Each one
    ''' wraps the image choice in a second test on SupportRS485.
    ''' </summary>
    Private Sub cmdSwing_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSwing.MouseDown
        ' Swing has one condition more than the direction buttons. A camera with SupportRS485 gets
        ' the disabled image even when it supports pan/tilt and no mode blocks it.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdSwing, BTN_GRAY)
        Else
            ' The RS485 flag is only read after the shared disabled test has passed, so for a
            ' camera without pan/tilt support it makes no difference.
            If CamInfo(SysInfo.ActiveCam).SupportRS485 Then
                ' Example: both modes are off, CamCount = 1, and IsAssign and SupportPT are True
                ' while SupportRS485 is True. The outer Or is False and the inner test is True, so
                ' press shows BTN_GRAY.
                HandleBtnBitmap(cmdSwing, BTN_GRAY)
            Else
                ' Only an assigned pan/tilt camera without SupportRS485, with both modes off, gets
                ' the pressed image on this button.
                HandleBtnBitmap(cmdSwing, BTN_DOWNOVER)
            End If
        End If
    End Sub

    ''' <summary>
    ''' As in MouseDown, a camera with SupportRS485 keeps the swing button disabled even while the
    ''' pointer hovers over it.
    ''' </summary>
    Private Sub cmdSwing_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSwing.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdSwing, BTN_GRAY)
        Else
            If CamInfo(SysInfo.ActiveCam).SupportRS485 Then
                HandleBtnBitmap(cmdSwing, BTN_GRAY)
            Else
                ' With SupportRS485 False, hover behaves exactly as it does on the direction
                ' buttons.
                HandleBtnBitmap(cmdSwing, BTN_OVER)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leave, a camera with SupportRS485 still gets image 4, so the swing button never shows
    ''' image 0 for that camera.
    ''' </summary>
    Private Sub cmdSwing_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSwing.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdSwing, BTN_GRAY)
        Else
            If CamInfo(SysInfo.ActiveCam).SupportRS485 Then
                HandleBtnBitmap(cmdSwing, BTN_GRAY)
            Else
                ' BTN_UP is drawn on leave only when both tests fail, which means an enabled
                ' pan/tilt camera without SupportRS485.
                HandleBtnBitmap(cmdSwing, BTN_UP)
            End If
        End If
    End Sub

    Private Sub cmdSwing_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSwing.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportPT Then
            HandleBtnBitmap(cmdSwing, BTN_GRAY)
        Else
            If CamInfo(SysInfo.ActiveCam).SupportRS485 Then
                HandleBtnBitmap(cmdSwing, BTN_GRAY)
            Else
                If CamInfo(SysInfo.ActiveCam).SupportRS485 Then
                    HandleBtnBitmap(cmdSwing, BTN_GRAY)
                Else
                    ' BTN_OVER is drawn on release only when SupportRS485 is False, matching
                    ' cmdSwing_MouseHover.
                    HandleBtnBitmap(cmdSwing, BTN_OVER)
                End If
            End If
        End If
    End Sub

#End Region

#Region "Timer Out for Trigger out"

    ''' <summary>
    ''' This handler runs once per pulse. It sets output TriggerOut0 of Cam(0) low, then disables
    ''' its own timer, so the timer must be enabled again to end the next pulse. The timer's
    ''' Interval, counted from when it was enabled, sets how long the output stays high.
    ''' </summary>
    Private Sub tmrTrigOut0_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut0.Tick
        ' Each of the sixteen tick handlers, tmrTrigOut0 through tmrTrigOut15, repeats this body.
        ' Only the Cam index and the timer disabled at the end differ.
        Dim CGICmd, Ret As String
        ' The request writes TriggerOut0=low into the GPIO group through the camera's admin CGI
        ' path. This only ends a pulse; nothing in these timers drives the output high.
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        ' The timer is disabled only after this request. If GetCGICmd throws, the timer stays
        ' enabled and ticks again. The reply stored in Ret is never examined.
        Ret = Cam(0).GetCGICmd(CGICmd)
        ' Turning Enabled off stops further ticks. A tick whose request returns normally therefore
        ' sends one low request per enable.
        tmrTrigOut0.Enabled = False
    End Sub

    ''' <summary>
    ''' This pulse ends on Cam(1). Index 1 must hold a viewer while this timer is enabled.
    ''' </summary>
    Private Sub tmrTrigOut1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut1.Tick
        ' Checked across all sixteen handlers, tmrTrigOutN always addresses Cam(N) and disables
        ' tmrTrigOutN, for N from 0 to 15.
        Dim CGICmd, Ret As String
        ' Every timer sends the same path naming TriggerOut0. The timer's number selects the
        ' camera, not the output.
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        ' Cam(1) is looked up when the tick fires, not when the timer was enabled. The request
        ' goes to whatever object that slot holds at that moment.
        Ret = Cam(1).GetCGICmd(CGICmd)
        ' Example: the timer has Interval = 500 and is enabled right after the output goes high.
        ' This tick runs about 500 ms later, so the output stays high for roughly that long plus
        ' the time the request takes.
        tmrTrigOut1.Enabled = False
    End Sub

    ''' <summary>
    ''' This timer is bound to Cam(10), so this handler needs the array to reach index 10.
    ''' </summary>
    Private Sub tmrTrigOut10_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut10.Tick
        ' The handlers appear in the order 0, 1, 10 to 15, then 2 to 9. The Handles clause binds
        ' each one to its timer, so its position in the file has no effect.
        Dim CGICmd, Ret As String
        ' The query carries action=update, group=GPIO and one TriggerOut0 key with the value low.
        ' Changing the level or the output key means editing this string in all sixteen handlers.
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(10).GetCGICmd(CGICmd)
        tmrTrigOut10.Enabled = False
    End Sub

    Private Sub tmrTrigOut11_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut11.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(11).GetCGICmd(CGICmd)
        tmrTrigOut11.Enabled = False
    End Sub

    Private Sub tmrTrigOut12_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut12.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(12).GetCGICmd(CGICmd)
        tmrTrigOut12.Enabled = False
    End Sub

    Private Sub tmrTrigOut13_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut13.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(13).GetCGICmd(CGICmd)
        tmrTrigOut13.Enabled = False
    End Sub

    Private Sub tmrTrigOut14_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut14.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(14).GetCGICmd(CGICmd)
        tmrTrigOut14.Enabled = False
    End Sub

    Private Sub tmrTrigOut2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut2.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(2).GetCGICmd(CGICmd)
        tmrTrigOut2.Enabled = False
    End Sub

    Private Sub tmrTrigOut3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut3.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(3).GetCGICmd(CGICmd)
        tmrTrigOut3.Enabled = False
    End Sub

    ''' <summary>
    ''' Unlike the button handlers, the tick handlers test no SysInfo flag. The low request is sent
    ''' whenever the timer ticks, in lock or setting mode too.
    ''' </summary>
    Private Sub tmrTrigOut4_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut4.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(4).GetCGICmd(CGICmd)
        tmrTrigOut4.Enabled = False
    End Sub

    Private Sub tmrTrigOut5_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut5.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(5).GetCGICmd(CGICmd)
        tmrTrigOut5.Enabled = False
    End Sub

    Private Sub tmrTrigOut6_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut6.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(6).GetCGICmd(CGICmd)
        tmrTrigOut6.Enabled = False
    End Sub

    ''' <summary>
    ''' The interval is neither read nor changed here. The pulse length for Cam(7) is whatever
    ''' Interval the timer had when it was enabled.
    ''' </summary>
    Private Sub tmrTrigOut7_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut7.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(7).GetCGICmd(CGICmd)
        tmrTrigOut7.Enabled = False
    End Sub

    Private Sub tmrTrigOut8_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut8.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(8).GetCGICmd(CGICmd)
        tmrTrigOut8.Enabled = False
    End Sub

    Private Sub tmrTrigOut9_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut9.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(9).GetCGICmd(CGICmd)
        tmrTrigOut9.Enabled = False
    End Sub

    ''' <summary>
    ''' This is the highest hard-wired slot. Cam(15) must exist for this handler to run.
    ''' </summary>
    Private Sub tmrTrigOut15_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTrigOut15.Tick
        Dim CGICmd, Ret As String
        CGICmd = "/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low"
        Ret = Cam(15).GetCGICmd(CGICmd)
        ' Disabling this timer leaves the other fifteen untouched. Pulses on other cameras are
        ' still ended by their own timers.
        tmrTrigOut15.Enabled = False
    End Sub


#End Region

#End Region

End Class
