Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Security
Imports Microsoft.Win32
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets obj.Image to one state of a toolbar button and returns True only when an image was set.
    ''' nStyle 0 to 4 selects the up, over, down, downover and gray pictures. With
    ''' SysInfo.ReadUIFile on, bitmaps come only from the ui folder beside the executable; otherwise
    ''' they come from the built-in resources. Every False return leaves obj.Image as it was: for an
    ''' unknown name, for a button excluded for NC Monitor JP, or for a missing skin file.
    ''' </summary>
    Private Function HandleBtnBitmap(ByVal obj As System.Windows.Forms.PictureBox, ByVal nStyle As Integer) As Boolean
        ' Holds the skin bitmap between loading it and assigning it. The built-in branch never
        ' uses it, because it assigns resource images straight to obj.Image.
        Dim objBitmap As System.Drawing.Bitmap
        ' The key colour is applied only to skin files. Images taken from My.Resources are shown
        ' as stored, and this method makes no colour of theirs transparent.
        Dim transparent As System.Drawing.Color
        ' Every listed name assigns nIndex and every unlisted name returns, so this starting value
        ' of 0 is never used to build a path or to pick a colour key.
        Dim nIndex As Integer = 0
        ' This is computed only in the skin branch, once nIndex is known. The built-in branch
        ' names its resources directly and never reads it.
        Dim nID As Integer = 0
        ' A style that matches no case below leaves this initial value in place, so no skin file
        ' name is built for that style.
        Dim strFileName As String = ""

        '读取UI字幕文件要处理
        If SysInfo.ReadUIFile Then
            ' Buttons are matched by their control Name string against the NAME_OF_ constants. If
            ' a PictureBox is renamed without its constant, both branches return False and its
            ' picture stays as it was.
            Select Case obj.Name
                ' Select Case runs the first case that matches. If two NAME_OF_ constants ever
                ' held the same string, only the earlier case would run for both buttons.
                Case NAME_OF_cmdSetting
                    ' The NUMBER_OF_ value sets both the skin file number (100 plus the value) and
                    ' the m_iColorKey slot, while the built-in branch uses fixed resource names.
                    ' Changing a NUMBER_OF_ constant therefore moves the skin file and the colour
                    ' key but not the built-in picture.
                    nIndex = NUMBER_OF_cmdSetting
                Case NAME_OF_cmdPlay
                    nIndex = NUMBER_OF_cmdPlay
                Case NAME_OF_cmdLock
                    nIndex = NUMBER_OF_cmdLock
                ' Each of the four grid view buttons and the full view button has its own index,
                ' so each view mode needs its own five skin files.
                Case NAME_OF_cmdViewMode1
                    nIndex = NUMBER_OF_cmdViewMode1
                Case NAME_OF_cmdViewMode4
                    nIndex = NUMBER_OF_cmdViewMode4
                Case NAME_OF_cmdViewMode9
                    nIndex = NUMBER_OF_cmdViewMode9
                Case NAME_OF_cmdViewMode16
                    nIndex = NUMBER_OF_cmdViewMode16
                Case NAME_OF_cmdViewModeFull
                    nIndex = NUMBER_OF_cmdViewModeFull
                Case NAME_OF_cmdScan
                    nIndex = NUMBER_OF_cmdScan
                Case NAME_OF_cmdPrev
                    nIndex = NUMBER_OF_cmdPrev
                Case NAME_OF_cmdNext
                    nIndex = NUMBER_OF_cmdNext
                Case NAME_OF_cmdAudio
                    nIndex = NUMBER_OF_cmdAudio
                Case NAME_OF_cmdTalk
                    nIndex = NUMBER_OF_cmdTalk
                Case NAME_OF_cmdSnapshot
                    ' The snapshot button has no model check in either branch, so it is loaded for
                    ' every model.
                    nIndex = NUMBER_OF_cmdSnapshot
                ' This button has no model check here. The built-in branch draws it only for NC
                ' Monitor JP.
                Case NAME_OF_cmdAllSnapshot
                    nIndex = NUMBER_OF_cmdAllSnapshot
                Case NAME_OF_cmdRecord
                    ' The single-record button has no model rule in either branch, unlike the
                    ' all-record buttons listed next.
                    nIndex = NUMBER_OF_cmdRecord
                ' Both all-record buttons share index 16, so they use the same 116 files and the
                ' same colour key. Unlike the built-in branch, SysInfo.IsAllRecord does not switch
                ' them to 129 here.
                Case NAME_OF_cmdAllRecord, NAME_OF_cmdAllRecordC
                    nIndex = NUMBER_OF_cmdAllRecord
                ' The direction buttons Left, Home, Top, Bottom and Right, and Swing, have no
                ' model check. Only the six buttons from TriggerOut onwards are excluded for
                ' MELLAZO_JP_OEM_MODEL.
                Case NAME_OF_cmdLeft
                    nIndex = NUMBER_OF_cmdLeft
                Case NAME_OF_cmdHome
                    nIndex = NUMBER_OF_cmdHome
                Case NAME_OF_cmdTop
                    nIndex = NUMBER_OF_cmdTop
                Case NAME_OF_cmdBottom
                    nIndex = NUMBER_OF_cmdBottom
                Case NAME_OF_cmdRight
                    nIndex = NUMBER_OF_cmdRight
                Case NAME_OF_cmdSwing
                    nIndex = NUMBER_OF_cmdSwing
                Case NAME_OF_cmdTriggerOut
                    ' nIndex is set before the model test, but the early return never uses it, so
                    ' the order of these two steps has no effect.
                    nIndex = NUMBER_OF_cmdTriggerOut
                    ' For NC Monitor JP this button and the five below it return False before any
                    ' file is looked up, so a skin file for them is never loaded for that model.
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    End If
                ' The four diagonal buttons follow the same pattern as TriggerOut: the index is
                ' assigned first, then False is returned early for MELLAZO_JP_OEM_MODEL.
                Case NAME_OF_cmdLeftTop
                    nIndex = NUMBER_OF_cmdLeftTop
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    End If
                Case NAME_OF_cmdLeftBottom
                    nIndex = NUMBER_OF_cmdLeftBottom
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    End If
                Case NAME_OF_cmdRightTop
                    nIndex = NUMBER_OF_cmdRightTop
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    End If
                Case NAME_OF_cmdRightBottom
                    nIndex = NUMBER_OF_cmdRightBottom
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    End If
                ' Zoom is the last of the six excluded buttons. After it, only unknown names
                ' remain.
                Case NAME_OF_cmdZOOM
                    nIndex = NUMBER_OF_cmdZOOM
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    End If
                ' Any name not listed returns False before a path is built. A new toolbar button
                ' needs a case here and another in the built-in branch below.
                Case Else
                    Return False
            End Select

            ' nID is used only in the file name, while the colour key is read by nIndex. For
            ' example, nIndex 7 gives nID 107, and the up state is then read from "107-up.bmp" in
            ' the ui folder.
            nID = 100 + nIndex

            ' There is no Case Else, so a style outside 0 to 4 builds no path here. The built-in
            ' branch draws the gray image for such styles.
            Select Case nStyle
                Case BTN_UP
                    ' ToString of a non-negative Integer has no spaces, so Trim leaves a value
                    ' such as "105" unchanged.
                    strFileName = My.Application.Info.DirectoryPath & "\ui\" & Trim(nID.ToString) & "-up.bmp"
                Case BTN_OVER
                    ' The suffix text must match the skin file names exactly, apart from letter
                    ' case, which the Windows file system ignores.
                    strFileName = My.Application.Info.DirectoryPath & "\ui\" & Trim(nID.ToString) & "-over.bmp"
                Case BTN_DOWN
                    strFileName = My.Application.Info.DirectoryPath & "\ui\" & Trim(nID.ToString) & "-down.bmp"
                Case BTN_DOWNOVER
                    ' The suffix "downover" has no separator, so the file for index 5 in this
                    ' state is "105-downover.bmp".
                    strFileName = My.Application.Info.DirectoryPath & "\ui\" & Trim(nID.ToString) & "-downover.bmp"
                Case BTN_GRAY
                    ' The suffix is spelled "gray", so a skin file named with "grey" is not found,
                    ' and this state returns False.
                    strFileName = My.Application.Info.DirectoryPath & "\ui\" & Trim(nID.ToString) & "-gray.bmp"
            End Select

            ' FileExists also returns False for a folder with this name and for a path the process
            ' is not allowed to see. Both of these take the False branch below.
            If My.Computer.FileSystem.FileExists(strFileName) = True Then
                ' FromFile throws when the file exists but cannot be read as an image, and nothing
                ' here catches that. GDI+ keeps the file open while the image is alive, so a skin
                ' file cannot be replaced while its button shows it. The result is typed Image; it
                ' is assigned to a Bitmap only through a run-time cast allowed by Option Strict
                ' Off, so a file that decodes to another image kind throws.
                objBitmap = System.Drawing.Image.FromFile(strFileName)
                ' nIndex is also the slot in m_iColorKey, so that array needs an entry for every
                ' index from 0 to 28. A new button needs both a case above and a colour key.
                ' FromOle reads the value as an OLE colour with red in the low byte, so 255 gives
                ' pure red and &HFF0000 gives pure blue.
                transparent = System.Drawing.ColorTranslator.FromOle(m_iColorKey(nIndex))
                ' Only pixels exactly equal to the key become transparent; close shades are kept.
                ' A skin bitmap's background must therefore use that exact colour.
                objBitmap.MakeTransparent(transparent)
                ' The picture it replaces belongs to this button alone, so it is let go, and its
                ' skin file with it.
                Dim oldImage As System.Drawing.Image = obj.Image
                ' Transparency is applied before the bitmap is assigned, so the control never
                ' paints this bitmap with its key colour still showing.
                obj.Image = objBitmap
                ' The old picture is disposed only after the new one is in place, so the control
                ' never holds a disposed image while it may paint.
                If oldImage IsNot Nothing Then oldImage.Dispose()
                ' This is the only True return in the skin branch, and it is reached only after a
                ' file was loaded, keyed and assigned.
                Return True
            Else
                ' A missing skin file returns False and does not fall back to the built-in
                ' resources. With ReadUIFile on, each state of each shown button therefore needs
                ' its own file, up to 145 files (29 indexes times five suffixes).
                Return False
            End If
        Else
            ' Built-in images, numbered like the skin files: _100 to _128 by the same button
            ' order, plus _129 for the all-record buttons. In this branch, False comes only from
            ' an unknown name or a model-specific exclusion.
            Select Case obj.Name
                ' Each built-in case assigns a picture for every style, so a case that passes its
                ' model check always sets an image and reaches the final True.
                Case NAME_OF_cmdSetting
                    Select Case nStyle
                        Case BTN_UP
                            ' Each picture is read through its own generated My.Resources
                            ' property. A wrong resource name fails at compile time, whereas a
                            ' missing skin file only makes the method return False at run time.
                            obj.Image = My.Resources._100_up
                        Case BTN_OVER
                            obj.Image = My.Resources._100_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._100_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._100_downover
                        Case BTN_GRAY
                            ' BTN_GRAY has its own case even though Case Else gives the same
                            ' picture, so style 4 and any unknown style both show the gray image.
                            obj.Image = My.Resources._100_gray
                        ' Any style other than 0 to 4, including a negative one, draws the gray
                        ' image. Every button below repeats this default.
                        Case Else
                            obj.Image = My.Resources._100_gray
                    End Select
                ' cmdPlay and cmdLock use sets 101 and 102. Every set offers the same five
                ' suffixes: _up, _over, _down, _downover and _gray.
                Case NAME_OF_cmdPlay
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._101_up
                        Case BTN_OVER
                            obj.Image = My.Resources._101_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._101_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._101_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._101_gray
                        Case Else
                            obj.Image = My.Resources._101_gray
                    End Select
                Case NAME_OF_cmdLock
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._102_up
                        Case BTN_OVER
                            obj.Image = My.Resources._102_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._102_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._102_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._102_gray
                        Case Else
                            obj.Image = My.Resources._102_gray
                    End Select
                ' The four grid view buttons use sets 103 to 106, and the full view button uses
                ' 107.
                Case NAME_OF_cmdViewMode1
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._103_up
                        Case BTN_OVER
                            obj.Image = My.Resources._103_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._103_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._103_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._103_gray
                        Case Else
                            obj.Image = My.Resources._103_gray
                    End Select
                Case NAME_OF_cmdViewMode4
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._104_up
                        Case BTN_OVER
                            obj.Image = My.Resources._104_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._104_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._104_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._104_gray
                        Case Else
                            obj.Image = My.Resources._104_gray
                    End Select
                Case NAME_OF_cmdViewMode9
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._105_up
                        Case BTN_OVER
                            obj.Image = My.Resources._105_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._105_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._105_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._105_gray
                        Case Else
                            obj.Image = My.Resources._105_gray
                    End Select
                Case NAME_OF_cmdViewMode16
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._106_up
                        Case BTN_OVER
                            obj.Image = My.Resources._106_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._106_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._106_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._106_gray
                        Case Else
                            obj.Image = My.Resources._106_gray
                    End Select
                Case NAME_OF_cmdViewModeFull
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._107_up
                        Case BTN_OVER
                            obj.Image = My.Resources._107_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._107_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._107_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._107_gray
                        Case Else
                            obj.Image = My.Resources._107_gray
                    End Select
                ' Scan, Prev and Next use sets 108 to 110, with no model check.
                Case NAME_OF_cmdScan
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._108_up
                        Case BTN_OVER
                            obj.Image = My.Resources._108_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._108_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._108_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._108_gray
                        Case Else
                            obj.Image = My.Resources._108_gray
                    End Select
                Case NAME_OF_cmdPrev
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._109_up
                        Case BTN_OVER
                            obj.Image = My.Resources._109_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._109_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._109_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._109_gray
                        Case Else
                            obj.Image = My.Resources._109_gray
                    End Select
                Case NAME_OF_cmdNext
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._110_up
                        Case BTN_OVER
                            obj.Image = My.Resources._110_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._110_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._110_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._110_gray
                        Case Else
                            obj.Image = My.Resources._110_gray
                    End Select
                ' Audio and Talk use sets 111 and 112, and neither has a model check in this
                ' branch.
                Case NAME_OF_cmdAudio
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._111_up
                        Case BTN_OVER
                            obj.Image = My.Resources._111_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._111_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._111_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._111_gray
                        Case Else
                            obj.Image = My.Resources._111_gray
                    End Select
                Case NAME_OF_cmdTalk
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._112_up
                        Case BTN_OVER
                            obj.Image = My.Resources._112_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._112_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._112_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._112_gray
                        Case Else
                            obj.Image = My.Resources._112_gray
                    End Select
                ' Snapshot uses set 113 and is drawn for every model, unlike the all-snapshot
                ' button that follows.
                Case NAME_OF_cmdSnapshot
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._113_up
                        Case BTN_OVER
                            obj.Image = My.Resources._113_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._113_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._113_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._113_gray
                        Case Else
                            obj.Image = My.Resources._113_gray
                    End Select
                ' This reverses the pattern of the other model-specific buttons. The snapshot-all
                ' image is drawn only for NC Monitor JP, and every other model gets False. The
                ' skin branch loads image 114 for all models.
                Case NAME_OF_cmdAllSnapshot
                    ' The model test wraps the whole style choice, so other models get no picture
                    ' for any style, not even gray.
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._114_up
                            Case BTN_OVER
                                obj.Image = My.Resources._114_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._114_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._114_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._114_gray
                            Case Else
                                obj.Image = My.Resources._114_gray
                        End Select
                    Else
                        ' Returning here leaves obj.Image holding whatever picture it had before
                        ' the call.
                        Return False
                    End If
                ' Record uses set 115. Set 116 belongs to the all-record buttons, and 117 onwards
                ' to the direction buttons.
                Case NAME_OF_cmdRecord
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._115_up
                        Case BTN_OVER
                            obj.Image = My.Resources._115_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._115_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._115_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._115_gray
                        Case Else
                            obj.Image = My.Resources._115_gray
                    End Select
                Case NAME_OF_cmdAllRecord
                    ' For NC Monitor JP both all-record buttons always show image 116. Other
                    ' models show 129 while SysInfo.IsAllRecord is set. The picture follows that
                    ' flag only when this method runs again after the flag changes.
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._116_up
                            Case BTN_OVER
                                obj.Image = My.Resources._116_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._116_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._116_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._116_gray
                            Case Else
                                obj.Image = My.Resources._116_gray
                        End Select
                    Else
                        If SysInfo.IsAllRecord Then
                            Select Case nStyle
                                Case BTN_UP
                                    ' Set 129 has the same five suffixes as every other set, so
                                    ' each style still gets its own picture while the flag is set.
                                    obj.Image = My.Resources._129_up
                                Case BTN_OVER
                                    obj.Image = My.Resources._129_over
                                Case BTN_DOWN
                                    obj.Image = My.Resources._129_down
                                Case BTN_DOWNOVER
                                    obj.Image = My.Resources._129_downover
                                Case BTN_GRAY
                                    obj.Image = My.Resources._129_gray
                                Case Else
                                    obj.Image = My.Resources._129_gray
                            End Select
                        Else
                            ' With the flag off, other models fall back to set 116, the same set
                            ' that MELLAZO_JP_OEM_MODEL always uses.
                            Select Case nStyle
                                Case BTN_UP
                                    obj.Image = My.Resources._116_up
                                Case BTN_OVER
                                    obj.Image = My.Resources._116_over
                                Case BTN_DOWN
                                    obj.Image = My.Resources._116_down
                                Case BTN_DOWNOVER
                                    obj.Image = My.Resources._116_downover
                                Case BTN_GRAY
                                    obj.Image = My.Resources._116_gray
                                Case Else
                                    obj.Image = My.Resources._116_gray
                            End Select
                        End If
                    End If
                ' This uses the same images and rules as cmdAllRecord. Keep the two cases in step
                ' with each other and with the shared index 16 in the skin branch.
                Case NAME_OF_cmdAllRecordC
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._116_up
                            Case BTN_OVER
                                obj.Image = My.Resources._116_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._116_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._116_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._116_gray
                            Case Else
                                obj.Image = My.Resources._116_gray
                        End Select
                    Else
                        ' This reads the same flag as the cmdAllRecord case, so both buttons
                        ' switch between 116 and 129 on the same condition whenever each one is
                        ' redrawn.
                        If SysInfo.IsAllRecord Then
                            Select Case nStyle
                                Case BTN_UP
                                    obj.Image = My.Resources._129_up
                                Case BTN_OVER
                                    obj.Image = My.Resources._129_over
                                Case BTN_DOWN
                                    obj.Image = My.Resources._129_down
                                Case BTN_DOWNOVER
                                    obj.Image = My.Resources._129_downover
                                Case BTN_GRAY
                                    obj.Image = My.Resources._129_gray
                                Case Else
                                    obj.Image = My.Resources._129_gray
                            End Select
                        Else
                            Select Case nStyle
                                Case BTN_UP
                                    obj.Image = My.Resources._116_up
                                Case BTN_OVER
                                    obj.Image = My.Resources._116_over
                                Case BTN_DOWN
                                    obj.Image = My.Resources._116_down
                                Case BTN_DOWNOVER
                                    obj.Image = My.Resources._116_downover
                                Case BTN_GRAY
                                    obj.Image = My.Resources._116_gray
                                Case Else
                                    obj.Image = My.Resources._116_gray
                            End Select
                        End If
                    End If
                ' Left uses set 117, and Home 118, Top 119, Bottom 120, Right 121 and Swing 122
                ' follow, none with a model check.
                Case NAME_OF_cmdLeft
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._117_up
                        Case BTN_OVER
                            obj.Image = My.Resources._117_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._117_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._117_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._117_gray
                        Case Else
                            obj.Image = My.Resources._117_gray
                    End Select
                Case NAME_OF_cmdHome
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._118_up
                        Case BTN_OVER
                            obj.Image = My.Resources._118_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._118_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._118_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._118_gray
                        Case Else
                            obj.Image = My.Resources._118_gray
                    End Select
                Case NAME_OF_cmdTop
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._119_up
                        Case BTN_OVER
                            obj.Image = My.Resources._119_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._119_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._119_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._119_gray
                        Case Else
                            obj.Image = My.Resources._119_gray
                    End Select
                Case NAME_OF_cmdBottom
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._120_up
                        Case BTN_OVER
                            obj.Image = My.Resources._120_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._120_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._120_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._120_gray
                        Case Else
                            obj.Image = My.Resources._120_gray
                    End Select
                Case NAME_OF_cmdRight
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._121_up
                        Case BTN_OVER
                            obj.Image = My.Resources._121_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._121_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._121_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._121_gray
                        Case Else
                            obj.Image = My.Resources._121_gray
                    End Select
                Case NAME_OF_cmdSwing
                    Select Case nStyle
                        Case BTN_UP
                            obj.Image = My.Resources._122_up
                        Case BTN_OVER
                            obj.Image = My.Resources._122_over
                        Case BTN_DOWN
                            obj.Image = My.Resources._122_down
                        Case BTN_DOWNOVER
                            obj.Image = My.Resources._122_downover
                        Case BTN_GRAY
                            obj.Image = My.Resources._122_gray
                        Case Else
                            obj.Image = My.Resources._122_gray
                    End Select
                Case NAME_OF_cmdTriggerOut
                    ' These are the same six buttons the skin branch excludes for NC Monitor JP.
                    ' Both lists must name the same buttons, or the model will show different
                    ' toolbars depending on ReadUIFile.
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    Else
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._123_up
                            Case BTN_OVER
                                obj.Image = My.Resources._123_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._123_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._123_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._123_gray
                            Case Else
                                obj.Image = My.Resources._123_gray
                        End Select
                    End If
                ' LeftTop, LeftBottom, RightTop and RightBottom use sets 124 to 127. Each sits
                ' behind the same model test as TriggerOut's set 123.
                Case NAME_OF_cmdLeftTop
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    Else
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._124_up
                            Case BTN_OVER
                                obj.Image = My.Resources._124_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._124_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._124_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._124_gray
                            Case Else
                                obj.Image = My.Resources._124_gray
                        End Select
                    End If
                Case NAME_OF_cmdLeftBottom
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    Else
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._125_up
                            Case BTN_OVER
                                obj.Image = My.Resources._125_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._125_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._125_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._125_gray
                            Case Else
                                obj.Image = My.Resources._125_gray
                        End Select
                    End If
                Case NAME_OF_cmdRightTop
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    Else
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._126_up
                            Case BTN_OVER
                                obj.Image = My.Resources._126_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._126_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._126_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._126_gray
                            Case Else
                                obj.Image = My.Resources._126_gray
                        End Select
                    End If
                Case NAME_OF_cmdRightBottom
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    Else
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._127_up
                            Case BTN_OVER
                                obj.Image = My.Resources._127_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._127_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._127_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._127_gray
                            Case Else
                                obj.Image = My.Resources._127_gray
                        End Select
                    End If
                ' Zoom uses set 128, the last set numbered in button order. Set 129 lies outside
                ' that order and is used only for the all-record buttons.
                Case NAME_OF_cmdZOOM
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        Return False
                    Else
                        Select Case nStyle
                            Case BTN_UP
                                obj.Image = My.Resources._128_up
                            Case BTN_OVER
                                obj.Image = My.Resources._128_over
                            Case BTN_DOWN
                                obj.Image = My.Resources._128_down
                            Case BTN_DOWNOVER
                                obj.Image = My.Resources._128_downover
                            Case BTN_GRAY
                                obj.Image = My.Resources._128_gray
                            Case Else
                                obj.Image = My.Resources._128_gray
                        End Select
                    End If
                ' Names not listed leave the image unchanged and return False, matching the skin
                ' branch.
                Case Else
                    ' False here means no image was set. Every listed case that passes its model
                    ' test instead reaches the True at the end.
                    Return False
            End Select
        End If

        ' Reaching this line means the built-in branch set an image. The skin branch always
        ' returns before this line.
        Return True
    End Function

End Class
