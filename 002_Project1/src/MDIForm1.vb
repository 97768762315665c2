' Declares the designer-side members of MDIForm1: the form's menu items, timers, status bar,
' common dialogs, image list and context menu, along with Win32 registry, window and shell imports
' and a few private state fields. The controls are held here as fields, and most of them are
' declared WithEvents so that event handlers elsewhere in the partial class can bind to them with
' Handles clauses. No method bodies appear here, so no call order is enforced.
Option Strict On
Option Explicit On

Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MDIForm1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Container for non-visual components so that they can be released together with the form.
	''' </summary>
	Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring these menu items WithEvents lets handlers bind with Handles clauses, and assigning
    ''' a new item to one of these fields moves those handlers to the new item.
    ''' </summary>
    Friend WithEvents read_file_menu As ToolStripMenuItem
    Friend WithEvents read_hpgl_menu As ToolStripMenuItem
    Friend WithEvents bar1 As ToolStripSeparator
    Friend WithEvents readplas_mimakifile_menu As ToolStripMenuItem
    Friend WithEvents overwrite_file_menu As ToolStripMenuItem
    Friend WithEvents writenew_file_menu As ToolStripMenuItem
    Friend WithEvents close_file_menu As ToolStripMenuItem
    Friend WithEvents bar2 As ToolStripSeparator
    Friend WithEvents setprinter_file_menu As ToolStripMenuItem
    Friend WithEvents print_file_menu As ToolStripMenuItem
    Friend WithEvents bar3 As ToolStripSeparator
    Friend WithEvents quit_file_menu As ToolStripMenuItem
    Friend WithEvents file_menu As ToolStripMenuItem
    Friend WithEvents undo_edit_menu As ToolStripMenuItem
    Friend WithEvents redo_edit_menu As ToolStripMenuItem
    Friend WithEvents bar4 As ToolStripSeparator
    Friend WithEvents cut_edit_menu As ToolStripMenuItem
    Friend WithEvents move_edit_menu As ToolStripMenuItem
    Friend WithEvents copy_edit_menu As ToolStripMenuItem
    Friend WithEvents rotate_move_edit_menu As ToolStripMenuItem
    Friend WithEvents mirror_edit_menu As ToolStripMenuItem
    Friend WithEvents enlarge_edit_menu As ToolStripMenuItem
    Friend WithEvents hairetu_copy_edit_menu As ToolStripMenuItem
    Friend WithEvents bar5 As ToolStripSeparator
    Friend WithEvents delete_edit_menu As ToolStripMenuItem
    Friend WithEvents selectall_edit_menu As ToolStripMenuItem
    Friend WithEvents bar6 As ToolStripSeparator
    Friend WithEvents group_edit_menu As ToolStripMenuItem
    Friend WithEvents groupDel_edit_menu As ToolStripMenuItem
    Friend WithEvents explode_out_menu As ToolStripMenuItem
    Friend WithEvents komment_edit_menu As ToolStripMenuItem
    Friend WithEvents grid_view_menu As ToolStripMenuItem
    Friend WithEvents bar7 As ToolStripSeparator
    Friend WithEvents zoomup_view_menu As ToolStripMenuItem
    Friend WithEvents zoomdown_view_menu As ToolStripMenuItem
    Friend WithEvents all_view_menu As ToolStripMenuItem
    Friend WithEvents allW_view_menu As ToolStripMenuItem
    Friend WithEvents redraw_view_menu As ToolStripMenuItem
    Friend WithEvents point_move_view_menu As ToolStripMenuItem
    Friend WithEvents left_move_view_menu As ToolStripMenuItem
    Friend WithEvents right_move_view_menu As ToolStripMenuItem
    Friend WithEvents up_move_view_menu As ToolStripMenuItem
    ''' <summary>
    ''' Both timers are WithEvents so their Tick events can be handled; they raise nothing until
    ''' enabled.
    ''' </summary>
    Friend WithEvents Timer2 As Timer
    Friend WithEvents Timer1 As Timer
    Friend WithEvents StatusBar1 As StatusStrip
    Friend WithEvents toolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents toolStripStatusLabel3 As ToolStripStatusLabel
	''' <summary>
	''' The common dialogs are Public but not WithEvents, so other code can show them, but no
	''' Handles clause can bind to their events.
	''' </summary>
	Public ComD1Open As System.Windows.Forms.OpenFileDialog
	Public ComD1Save As System.Windows.Forms.SaveFileDialog
	Public ComD1Color As System.Windows.Forms.ColorDialog
	Public ComD1Print As System.Windows.Forms.PrintDialog
	Public WithEvents ImageList2 As System.Windows.Forms.ImageList
	Public WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Public WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LayerMove_edit_menu As ToolStripMenuItem
    Friend WithEvents copyUnLink_edit_menu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents toggle_setting_menu As ToolStripMenuItem
    Friend WithEvents LayerGroup_edit_menu As ToolStripMenuItem
    Friend WithEvents DoubleLine_edit_menu As ToolStripMenuItem

#Region "API....."
    ''' <summary>
    ''' The Alias picks the ANSI export, so string arguments are marshalled as ANSI; a return of
    ''' zero means success, and the key handle written to phkResult has to be released with
    ''' RegCloseKey.
    ''' </summary>
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    ''' <summary>
    ''' hKey is an IntPtr here, while RegOpenKeyEx and RegCloseKey use Integer, so the opened handle
    ''' must be converted between the two; lpcbData carries the buffer size in and the byte count
    ''' written out.
    ''' </summary>
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData() As Byte, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' This overload lets IntPtr.Zero be passed as the class name so a window is matched by its
    ''' title alone, and MarshalAs keeps the title as an ANSI string to suit FindWindowA.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As IntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' The user32 SetFocus export is bound under the local name SetFocusA; it returns the handle of
    ''' the window that previously had focus.
    ''' </summary>
    Private Declare Function SetFocusA Lib "user32" Alias "SetFocus" (ByVal hwnd As IntPtr) As IntPtr
    ''' <summary>
    ''' ShellExecute reports success with a return value greater than 32 and failure with a smaller
    ''' error code.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32" Alias "ShellExecuteA" (ByVal hwnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32.dll" () As IntPtr

#End Region

    ''' <summary>
    ''' Show-window value passed as nShowCmd; the Short widens to the Integer parameter with no
    ''' conversion needed.
    ''' </summary>
    Const SW_NORMAL As Short = 1

    Private Ccommand As String
    Private Time As Boolean

    ''' <summary>
    ''' The field initializer runs each time a form instance is constructed, building a Cursor from
    ''' the SCREEN resource through IconCursor.
    ''' </summary>
    Public tempMouseIcon As Cursor = IconCursor(My.Resources.SCREEN)
    Private tempCursor As Cursor

    ''' <summary>
    ''' Starts as False until set.
    ''' </summary>
    Private Startup_Failure As Boolean

End Class
