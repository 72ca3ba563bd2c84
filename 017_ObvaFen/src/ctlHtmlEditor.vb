' Declares the designer-created controls, state fields, toolbar and popup ID constants, events and
' delegate fields of a UserControl that hosts ctlTextEditor instances alongside rulers and header
' labels. The constructor runs InitializeComponent before UserControl_ReadProperties, so the
' property read can rely on the designer fields already being set. Layout locking goes through one
' Shared field, so a lock taken by any instance is released by the next LockWindowUpdate call from
' any instance. Dispose frees the designer component container only on explicit disposal, then
' always hands off to the base class.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports Velvotro
Imports NodeLib
Imports LDAlgs
Imports LDPanel
Imports PrinoDex
Imports SolveRa
Imports System.Drawing.Text
Imports LDCharSelector
Imports System.Runtime.InteropServices
Imports TXTextControl
Imports KernelData



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
 Global.System.Drawing.ToolboxBitmap(GetType(ctlHtmlEditor), "ctlHtmlEditor.ToolboxBitmap")> _
Partial Friend Class ctlHtmlEditor
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' ToolTip1 and dlgFileOpen are Public, so code outside the control can reach them; the
    ''' WithEvents fields below let handler methods attach through Handles clauses.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public dlgFileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents imgFormat As System.Windows.Forms.ImageList
    Friend WithEvents imgStandardDisabled As System.Windows.Forms.ImageList
    Friend WithEvents imgStandard As System.Windows.Forms.ImageList
    Friend WithEvents _mnuPopups_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnuPopups_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnuPopups_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mnuPopups_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents _tlbFormat_Button15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tblFormat_Button20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tlbFormat_Button17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tlbFormat_Button19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonBar1 As TXTextControl.ButtonBar
    Friend WithEvents BasePanel As System.Windows.Forms.Panel
    Friend WithEvents BaseTextControl As ctlTextEditor
    Friend WithEvents ToolStripBtnInsertTag As System.Windows.Forms.ToolStripButton


#Region "Variables & Consts"
    Private tagDictionary As Dictionary(Of String, String())
    ''' <summary>
    ''' Page margins start at 10 on every side and the page limit at 0 until something assigns them.
    ''' </summary>
    Private mMaxPages As Integer = 0
    Private mPageMarginLeft As Integer = 10
    Private mPageMarginRight As Integer = 10
    Private mPageMarginTop As Integer = 10
    Private mPageMarginBottom As Integer = 10
    Private mLockPageSize As Boolean = False
    Private trackChanges As Boolean = False
    Private deletedColor As Color = Color.Red
    Private insertedColor As Color = Color.Blue
    ''' <summary>
    ''' Option Strict Off lets this integer literal convert implicitly to the FontUnderlineStyle
    ''' enum; with Strict On it would need an explicit conversion.
    ''' </summary>
    Private insertedUnderline As FontUnderlineStyle = 4672
    Private mFocus As Boolean
    ''' <summary>
    ''' Field initializers run after MyBase.New but before InitializeComponent, so this flag is
    ''' already True while designer setup and property reading run.
    ''' </summary>
    Private isInitializing As Boolean = True
    Private vInput As Object
    Private vOutPut As Object
    ''' <summary>
    ''' vData(1) declares a two-element array with indices 0 and 1.
    ''' </summary>
    Private vData(1) As Object
    Private mLocked As Boolean
    Private mNewLock As Object
    Private mDoubleEdit As Boolean
    Private mPosPercent As Double
    Private mAdminMode As Boolean
    Private returnedInNumList As Boolean = False
    Private mShowBasis As Boolean
    Private mContentMenuPopulated As Boolean = False
    Private mForceUpdate As Boolean = False
    Public mUpdateNeeded As Boolean = False

    ''' <summary>
    ''' ID values repeat across the groups below, for example 2 is cut, right tab and underline, so
    ''' a value identifies a button only within its own group; gaps in a group's numbering are left
    ''' unassigned.
    ''' </summary>
    Private Const ID_SPELL As Short = 0
    Private Const ID_CUT As Short = 2
    Private Const ID_COPY As Short = 3
    Private Const ID_PASTE As Short = 4
    Private Const ID_UNDO As Short = 6
    Private Const ID_REDO As Short = 7
    Private Const ID_TABLE As Short = 9
    Private Const ID_TABLECOLUMNLEFT As Short = 10
    Private Const ID_TABLECOLUMNRIGHT As Short = 11
    Private Const ID_TABLEROWABOVE As Short = 12
    Private Const ID_TABLEROWBELOW As Short = 13
    Private Const ID_TABLEDELETE As Short = 14
    Private Const ID_TABLECOLUMNDELETE As Short = 15
    Private Const ID_TABLEROWDELETE As Short = 16
    Private Const ID_SHOW As Short = 18


    Private Const ID_TABLEFT As Short = 1
    Private Const ID_TABRIGHT As Short = 2
    Private Const ID_TABCENTER As Short = 3
    Private Const ID_TABDECIMAL As Short = 4

    Private Const ID_BOLD As Short = 0
    Private Const ID_ITALIC As Short = 1
    Private Const ID_UNDERLINE As Short = 2
    Private Const ID_SUPERSCRIPT As Short = 3
    Private Const ID_SUBSCRIPT As Short = 4

    Private Const ID_LEFT As Short = 6
    Private Const ID_CENTER As Short = 7
    Private Const ID_RIGHT As Short = 8
    Private Const ID_JUSTIFY As Short = 9

    Private Const ID_NUMBERS As Short = 12
    Private Const ID_BULLETS As Short = 13
    Private Const ID_LETTERS As Short = 14
    Private Const ID_SYMBOL As Short = 16
    Private Const ID_HIGHLIGHT As Short = 17

    Private Const ID_PICTURE As Short = 18
    Private Const ID_INSERTTAG As Short = 19

    ''' <summary>
    ''' Popup IDs start at 1, unlike the spell-check and bold IDs, which start at 0.
    ''' </summary>
    Private Const ID_POPUP_TABLE As Short = 1
    Private Const ID_POPUP_FONT As Short = 2
    Private Const ID_POPUP_PARAGRAPH As Short = 3
    Private Const ID_POPUP_BULLET As Short = 4

    Private CTRLKeyDown As Boolean
    Private mUndoRTF As String
    Private bUndoRTF As Boolean
    Private mIgnoreChange As Boolean = False
    Private mHorizontalPanels As Dictionary(Of Link, Panel)

    ''' <summary>
    ''' All three lists use the TextControlId key type, so an editor, its ruler and its header label
    ''' can be looked up with the same id; SortedList keeps each list ordered by key.
    ''' </summary>
    Private textControls As SortedList(Of TextControlId, ctlTextEditor)
    Private rulers As SortedList(Of TextControlId, RulerBar)
    Private lblHeaders As SortedList(Of TextControlId, Label)

    Private mTextControlNeedsUpdate As SortedList(Of String, TextControlId)
    ''' <summary>
    ''' Created at declaration, so the queue exists before InitializeComponent runs and is never
    ''' Nothing afterward unless reassigned.
    ''' </summary>
    Private selQueue As New Queue(Of changedSelection)

    Private mActiveTextControlId As TextControlId

#End Region

#Region "InitializeComponent"
    ''' <summary>
    ''' LockWindowUpdate can lock only one window at a time across the whole system, and a call with
    ''' IntPtr.Zero unlocks it, so every lock must be paired with that unlock. Done through Windows
    ''' Forms: the locked window's layout is suspended until it is unlocked.
    ''' </summary>
    Private Shared mLockedWindow As Control
    ''' <summary>
    ''' Resumes the previously locked control first, so at most one control stays suspended at a
    ''' time. Control.FromHandle gives Nothing for IntPtr.Zero or for a handle not owned by a
    ''' Windows Forms control, which leaves nothing suspended. The result is 1 in every case.
    ''' </summary>
    Private Function LockWindowUpdate(ByVal hwnd As IntPtr) As Long
        If Not mLockedWindow Is Nothing Then mLockedWindow.ResumeLayout()
        mLockedWindow = Control.FromHandle(hwnd)
        If Not mLockedWindow Is Nothing Then mLockedWindow.SuspendLayout()
        LockWindowUpdate = 1
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        UserControl_ReadProperties()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, where managed components must not be touched,
        ' so the container is freed only on an explicit Dispose.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
#End Region

#Region "Events"
    Public Event DisplayChanged As DisplayChangedEventHandler
    Public Event ActiveLinkChanged As ActiveLinkChangedEventHandler
    Public Event RequestEntity As RequestEntityEventHandler
    Public Event DeletePanelEvent As DeletePanelEventEventHandler

#End Region

#Region "Year Tag"
    ''' <summary>
    ''' Public delegate fields that callers assign directly; they are Nothing until assigned.
    ''' </summary>
    Public mGetTextFromTextType As GetTextFromTextType
    Public mGetTextTypes As GetTextTypes
#End Region

#Region "TooltipStuff"
    ''' <summary>
    ''' A separate tooltip instance from ToolTip1, so tab-related tips can be shown and hidden
    ''' without affecting the designer tooltip.
    ''' </summary>
    Private mTabulationTooltip As System.Windows.Forms.ToolTip
    Private mLastActive As Integer = -1
#End Region



End Class
'End of Namespace
