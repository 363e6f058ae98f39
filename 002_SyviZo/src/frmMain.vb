' Declares the main window's designer-held state: its menu, toolbar, status bar, dialog and label
' controls, an ANSI import of the HTML Help viewer, column and help-command constants, and fields
' for editing, splitter dragging and integer arrays. The constructor builds the base Form and then
' calls InitializeComponent, so the controls are only usable after construction finishes. Dispose
' releases the components container before the base Form cleans up. The values in the Public and
' Friend fields are reachable from other code in the project.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports AxMSComctlLib
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Código generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' MyBase.New must run first so the Form exists before InitializeComponent adds controls to it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Components are released only when Disposing is True, meaning an explicit Dispose rather than
    ''' finalization; the base call runs in both cases.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGuardarComo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileBar0 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileOpenSoloAgenda As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileBar1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pfPES As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileBar5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewToolbar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewStatusBar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewBar01 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuViewBar02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucentralTP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucentralEP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucentralSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnucentral As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpBar0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public dlgCommonDialogOpen As System.Windows.Forms.OpenFileDialog
    Public dlgCommonDialogSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _sbStatusBar_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusBar_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusBar_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusBar_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _sbStatusBar_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents imlToolbarIcons As System.Windows.Forms.ImageList
    Friend WithEvents _tbToolBar_Button1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tbToolBar_Button2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tbToolBar_Button3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tbToolBar_Button4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tbToolBar_Button5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tbToolBar_Button6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tbToolBar_Button7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tbToolBar_Button8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tbToolBar_Button11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tbToolBar_Button14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
#End Region

    ''' <summary>
    ''' Calls the ANSI entry point HtmlHelpA. VBByRefStr passes the file name by reference the way
    ''' VB6 passed strings. The window handle is passed as a 32-bit Integer, and uCommand takes one
    ''' of the HH_ constants below.
    ''' </summary>
    <DllImport("hhctrl.ocx", CharSet:=CharSet.Ansi, EntryPoint:="HtmlHelpA", SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function htmlhelp(ByVal hwndCaller As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
    End Function

    ''' <summary>
    ''' Used as the upper bound of arrayFlex and arrayBase, so each array has 161 slots, indexed 0
    ''' through 160.
    ''' </summary>
    Private Const MAX_INTERNOS As Integer = 160
    Private Const idxPanelProgSB As Integer = 0
    Private Const NAME_COLUMN As Short = 0
    Private Const TYPE_COLUMN As Short = 1
    Private Const SIZE_COLUMN As Short = 2
    Private Const DATE_COLUMN As Short = 3

    ''Constantes del HtmlHelp

    Private Const HH_DISPLAY_TOPIC As Integer = &H0
    ''' <summary>
    ''' These values are passed as htmlhelp's uCommand argument to choose which help view or action
    ''' is requested.
    ''' </summary>
    Private Const HH_DISPLAY_TOC As Integer = &H1
    Private Const HH_HELP_CONTEXT As Integer = &HF
    Private Const HH_DISPLAY_SEARCH As Integer = &H3


    ''' <summary>
    ''' Set while the user is dragging the splitter, so mouse-move handling can tell dragging apart
    ''' from plain hovering.
    ''' </summary>
    Private mbMoving As Boolean 'Dragging the splitter?
    Private Const sglSplitLimit As Short = 500 'Closest the splitter can get to
    Dim Clave_nodo_visible As String
    ''' <summary>
    ''' In VB.NET the As Short applies to both names, so the column and the row are both Short.
    ''' </summary>
    Dim col_en_edicion, fila_en_edicion As Short
    Dim sale_con_escape As Boolean
    Dim editando_horario As Boolean
    Dim Comenzando_a_editar As Boolean
    Dim Editor As Control 'Para poder controlar el tipo de control
    Dim strMemoria As String
    Dim convertir_agenda As Boolean
    ''' <summary>
    ''' The declared bound is 11, so the array holds 12 messages, indexed 0 to 11.
    ''' </summary>
    Friend msg_de_error(11) As String
    ''' <summary>
    ''' RGB packs the colour as R + G*256 + B*65536, which gives 192 + 49152 + 12582912 = 12632256.
    ''' ToOle on the next line yields the same OLE integer format, so the two colours can be swapped
    ''' directly.
    ''' </summary>
    Dim mlDisabledColor As Integer = RGB(192, 192, 192)
    Dim mlEnabledColor As Integer = System.Drawing.ColorTranslator.ToOle(System.Drawing.SystemColors.WindowText)
    ''' <summary>
    ''' arrayFlex and arrayBase have the same bound, so one index can address both. arrayBaseMax is
    ''' kept beside them as a separate count.
    ''' </summary>
    Public arrayFlex(MAX_INTERNOS) As Integer
    Public arrayBase(MAX_INTERNOS) As Integer
    Public arrayBaseMax As Integer
    Public saveAsMap As Boolean = False
    ''' <summary>
    ''' Shared, so one pair of values serves every frmMain instance; the As Short applies to both
    ''' names.
    ''' </summary>
    Public Shared cms2_pre, cms2_msg As Short
End Class
