' Declares the controls of the main window as one part of a designer-generated partial form class:
' camera-list and settings panels, sixteen numbered view panels, skin ActiveX controls, a
' device-search ActiveX control, profile and record-path controls, and a clock timer with its
' labels. Every control is a Friend WithEvents field, so methods of the class can handle its
' events through Handles clauses. A few Boolean flags at the end hold form state that the class's
' methods share.
Imports System.Threading
Imports System.Security.Permissions
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.Threading.Thread
Imports System.ComponentModel
Imports System.Windows.Forms.Control
Imports Microsoft.Win32

Imports AxULVIEWACTIVEXLib
Imports ULVIEWACTIVEXLib
Imports ACTIVESKINLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these fields reachable from anywhere in the assembly, and WithEvents means that
    ''' assigning a new control to a field detaches Handles-bound handlers from the old control and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents cmdLeftBottom As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBottom As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRightBottom As System.Windows.Forms.PictureBox
    Friend WithEvents palSetting As System.Windows.Forms.Panel
    Friend WithEvents grpSetting As System.Windows.Forms.GroupBox
    Friend WithEvents grpCameraList As System.Windows.Forms.GroupBox
    Friend WithEvents palAp As System.Windows.Forms.Panel
    Friend WithEvents tvSetting As System.Windows.Forms.TreeView
    ''' <summary>
    ''' This ActiveX wrapper's events reach the form only because the field is declared WithEvents.
    ''' </summary>
    Friend WithEvents SearchObj As AxSEARCHDEVICELib.AxSearchDev
    Friend WithEvents palCameraList As System.Windows.Forms.Panel
    Friend WithEvents lvCamList As System.Windows.Forms.ListView
    Friend WithEvents btnDeleteCamera As System.Windows.Forms.Button
    Friend WithEvents btnAddCamera As System.Windows.Forms.Button
    Friend WithEvents lblTime As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so a handler can update the labels
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents tmrTime As System.Windows.Forms.Timer
    Friend WithEvents lblHDDCpt As System.Windows.Forms.Label
    Friend WithEvents lblTimeCpt As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Panels vpCam0 through vpCam15 give sixteen view slots, declared here in mixed order rather
    ''' than by number.
    ''' </summary>
    Friend WithEvents vpCam0 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm0 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam15 As System.Windows.Forms.Panel
    Friend WithEvents vpCam14 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm9 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam13 As System.Windows.Forms.Panel
    Friend WithEvents vpCam12 As System.Windows.Forms.Panel
    Friend WithEvents vpCam11 As System.Windows.Forms.Panel
    Friend WithEvents vpCam10 As System.Windows.Forms.Panel
    Friend WithEvents vpCam9 As System.Windows.Forms.Panel
    Friend WithEvents vpCam8 As System.Windows.Forms.Panel
    Friend WithEvents vpCam7 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm7 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam6 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm6 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam5 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm5 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam4 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm4 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam3 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm3 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam2 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm2 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents vpCam1 As System.Windows.Forms.Panel
    Friend WithEvents AxSkinForm1 As AxACTIVESKINLib.AxSkinForm
    Friend WithEvents grpProfile As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents chkResumeRecord As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents palRecord As System.Windows.Forms.Panel
    Friend WithEvents grpRecordPath As System.Windows.Forms.GroupBox
    Friend WithEvents btnRecodPathBrowse As System.Windows.Forms.Button
    Friend WithEvents lblRecordPath As System.Windows.Forms.Label
    Friend WithEvents cmdAllRecordC As System.Windows.Forms.PictureBox

#Region "Public Declarations"

    ''' <summary>
    ''' Code that holds a reference to the form can read or set these public flags, and each starts
    ''' as False until it is assigned.
    ''' </summary>
    Public m_bListTimerOn As Boolean
    Public m_bCameraReset As Boolean
    Public m_bBypassButton As Boolean
    Public m_bClose As Boolean

    ''' <summary>
    ''' These private flags are visible only inside this class and also start as False.
    ''' </summary>
    Private m_bFirst As Boolean
    Private m_bFirstStart As Boolean

#End Region

End Class
