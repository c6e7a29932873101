Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonFilterM3U As ToolStripButton
    Friend WithEvents ButtonStartingIndex As ToolStripMenuItem
    Friend WithEvents TextBoxStartingSortIndex As ToolStripTextBox
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents TabPageM3UHelp As TabPage
    Friend WithEvents ButtonImportDevice As ToolStripButton
    Friend WithEvents DataGridViewDVBInputs As DataGridView
    Friend WithEvents DataGridViewQAMOutputs As DataGridView
    Friend WithEvents TabPageFMOutput As TabPage
    Friend WithEvents DataGridViewFMOutput As DataGridView
    Friend WithEvents RichTextBoxAboutApp As RichTextBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ButtonSaveSatipmulticast As ToolStripMenuItem
    Friend WithEvents RichTextBoxAppInfo As RichTextBox
    Friend WithEvents TestButton As ToolStripButton
    Friend WithEvents TabPageOutputPAL As TabPage
    Friend WithEvents DataGridViewOutputPAL As DataGridView
    Friend WithEvents DropDownButtonExportData As ToolStripDropDownButton
    Friend WithEvents ButtonToClipboardDVBInput As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ButtonToClipboardIPStreams As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ButtonToClipboardDVBOutput As ToolStripMenuItem
    Friend WithEvents ButtonDVBServicesAsCSV As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ButtonToClipboardFMOutput As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ButtonToClipboardPALOutput As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ButtonPhilipsXml As ToolStripMenuItem
    Friend WithEvents ComboBoxMpts As ToolStripComboBox
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents IPStreamsAsM3UToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IPStreamsFromDataAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IPStreamsFromDataBToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel

    Public WithEvents AH As TalvirioHeadend
    Private WithEvents BindingSourceOutputSPTS As BindingSource
    Private WithEvents BindingSourceOutputStreamer As BindingSource
    Private WithEvents BindingSourceInputDVB As BindingSource
    Private WithEvents BindingSourceOutputQAM As BindingSource
    Private WithEvents BindingSourceOutputFM As BindingSource
    Private WithEvents BindingSourceOutputPAL As BindingSource

End Class
