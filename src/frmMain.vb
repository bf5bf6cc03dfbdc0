' Declares the state and controls of a Windows Forms main window: private flags, strings, timer
' values and a tray icon, Win32 imports for bringing a window to the front, and designer-generated
' grid columns, menu items, two timers and a WebView2 browser control. No methods are shown, so
' how these members are read or set is not visible here.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.ComponentModel

Imports System.Drawing.Printing
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain

    Inherits Form

    Private PvUnload As Boolean
        Private PvReload As Boolean
        Private PvLoading As Boolean
    Private PvLastFolder As String
    Private PvLastRow As Integer
    Private PvSort As String

    Private PvTimer As Double
    Private PvTimerInterval As Double

    Private PvReceiveLoad As String
    Private PvAutoReceives As String()
    Private PvAllString As String
    Private PvAllString2 As String

    Private PvNotifyIcon As NotifyIcon
    Private PvBalloon As Boolean
    ''' <summary>
    ''' Holds a FormWindowState value, so it can record whether the window was Normal, Minimized or
    ''' Maximized.
    ''' </summary>
    Private PvSizeChanged As FormWindowState
    Private PvAfterSelect As Boolean
    Private PvAfterFolderNameEdit As Boolean

    Private PvHTMLENCODESWITCH As Boolean

    ''' <summary>
    ''' These user32 imports work together: IsIconic reports whether a window is minimized,
    ''' ShowWindowAsync posts a show command without waiting for the target window, and
    ''' SetForegroundWindow brings it to the front.
    ''' </summary>
    Private Declare Function SetForegroundWindow Lib "user32.dll" Alias "SetForegroundWindow" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindowAsync Lib "user32.dll" Alias _
        "ShowWindowAsync" _
        (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Private Declare Function IsIconic Lib "user32.dll" Alias "IsIconic" (ByVal hWnd As IntPtr) As Boolean


    ''' <summary>
    ''' Designer container for components that must be disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents clmMessageID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmForeColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmBackColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmNew As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAttach As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmReferences As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 関連メール表示SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmReferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全員に返信AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全員に返信UToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents webMain1 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents tsbHTMLReload As System.Windows.Forms.ToolStripButton
End Class
