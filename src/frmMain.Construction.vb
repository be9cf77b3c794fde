' Declares the main form's sixteen-slot camera arrays (indices 0 to 15) for viewers, panels, skins
' and alarm flags, and builds and disposes the form.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.ComponentModel

Imports Microsoft.Win32
Imports ACTIVESKINLib
Imports AxACTIVESKINLib
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的

    Public Cam(15) As AxULVIEWACTIVEXLib.AxULV
    Public Cambg(15) As Panel
    Public skCam(15) As AxACTIVESKINLib.AxSkinForm

    Public m_iAlarmSele2Type(15) As Integer   ''''确定摄像头是否收到报警
    Public m_iAlarmType2Sele(15) As Integer   ''''确定摄像头是否有报警

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
