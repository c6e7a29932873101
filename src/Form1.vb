' The main window's shared state is declared here: the WithEvents control fields for navigation,
' headend, M3U and help pages, plus a few private fields for editing state. The constructor builds
' the controls through InitializeComponent, and Dispose tears down the component container before
' handing off to the base form.
Option Strict On
Imports System.ComponentModel


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds components that need disposing together with the form; Dispose checks it for Nothing
    ''' because it may never be assigned.
    ''' </summary>
    Private components As IContainer

    ''' <summary>
    ''' WithEvents fields stay Nothing until InitializeComponent assigns them, and any Handles
    ''' clauses bind when each field is set.
    ''' </summary>
    Friend WithEvents TreeViewNavigation As TreeView
    Friend WithEvents PanelNavigation As Panel
    Friend WithEvents TablessTabControlMain As TablessTabControl
    Friend WithEvents TabPageHeadend As TabPage
    Friend WithEvents TablessTabControlHeadend As TablessTabControl
    Friend WithEvents TabPageHeadendOverview As TabPage
    Friend WithEvents TabPageHeadendInput As TabPage
    Friend WithEvents ToolStripHeadend As ToolStrip
    Friend WithEvents LabelDeviceIP As ToolStripLabel
    Friend WithEvents TextBoxIP As ToolStripTextBox
    Friend WithEvents ButtonReadDevice As ToolStripButton
    Friend WithEvents TabPageM3U As TabPage
    Friend WithEvents ToolStripM3U As ToolStrip
    Friend WithEvents ComboBoxDataport As ToolStripComboBox
    Friend WithEvents TablessTabControlM3U As TablessTabControl
    Friend WithEvents TabPageM3UEdit As TabPage
    Friend WithEvents TabPageHeadendIPStreams As TabPage
    Friend WithEvents TabPageHeadendOutput As TabPage
    Friend WithEvents TreeViewHeadendOverview As TreeView
    Friend WithEvents ButtonClearAll As ToolStripButton
    Friend WithEvents ButtonClearM3U As ToolStripButton
    Friend WithEvents ContextMenuStripHeadendOverview As ContextMenuStrip
    Friend WithEvents ExpandAll As ToolStripMenuItem
    Friend WithEvents ExpandDevices As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents CollapseAll As ToolStripMenuItem
    Friend WithEvents CollapseDevices As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents CopyAll As ToolStripMenuItem
    Friend WithEvents Copy As ToolStripMenuItem
    Friend WithEvents DataGridViewIPStreams As DataGridView
    Friend WithEvents TableLayoutPanelHeadendOverview As TableLayoutPanel
    Friend WithEvents TabPageHelp As TabPage
    Friend WithEvents TablessTabControlHelp As TablessTabControl
    Friend WithEvents TabPageHelpAbout As TabPage
    Friend WithEvents TabPageHelpInfo As TabPage
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents DataGridViewSPTS As DataGridView
    Friend WithEvents DropDownButtonDownloadM3U As ToolStripDropDownButton
    Friend WithEvents ButtonSaveSATIPM3U As ToolStripMenuItem
    Friend WithEvents ButtonSaveTVIPM3U As ToolStripMenuItem
    Friend WithEvents LabelUsedDataport As ToolStripLabel
    Friend WithEvents ButtonUploadM3U As ToolStripButton
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TextBoxSearchM3U As ToolStripTextBox
    Friend WithEvents DropDownButtonSortingM3U As ToolStripDropDownButton
    Friend WithEvents ButtonNumberingAscending As ToolStripMenuItem
    Friend WithEvents ButtonMoveRadioToEnd As ToolStripMenuItem


    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private Property IsEditModeM3U As Boolean = False
    Private LastRow As DataGridViewRow
    ''' <summary>
    ''' Integer fields default to 0, so any use before it is assigned sees zero.
    ''' </summary>
    Private DPIFactor As Integer

    ''' <summary>
    ''' InitializeComponent must run before any control field is read, or those reads return
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects like
            ' the container are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
