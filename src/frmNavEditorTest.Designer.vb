Partial Class frmNavEditorTest
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineNumbers_For_RichTextBox1 As brariNia.LineNumbers_For_RichTextBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemShowLineNumbers As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents MenuItemFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlMaxLine As System.Windows.Forms.Panel
    Friend WithEvents tsslReachMax As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents menuItemShowHelpLine As System.Windows.Forms.MenuItem
    Private WithEvents txtRichTextBox As brariNia.MyRichTextBox
    Private components As System.ComponentModel.IContainer
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem

#Region "Windows Form-Designer generierter Code"

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNavEditorTest))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.MenuItemFileExit = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItemShowLineNumbers = New System.Windows.Forms.MenuItem
        Me.menuItemShowHelpLine = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslReachMax = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.pnlMaxLine = New System.Windows.Forms.Panel
        Me.txtRichTextBox = New brariNia.MyRichTextBox
        Me.LineNumbers_For_RichTextBox1 = New brariNia.LineNumbers_For_RichTextBox
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.ToolStripSeparator1, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator2, Me.SelectAllToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        '
        'UndoToolStripMenuItem
        '
        resources.ApplyResources(Me.UndoToolStripMenuItem, "UndoToolStripMenuItem")
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'CutToolStripMenuItem
        '
        resources.ApplyResources(Me.CutToolStripMenuItem, "CutToolStripMenuItem")
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        '
        'CopyToolStripMenuItem
        '
        resources.ApplyResources(Me.CopyToolStripMenuItem, "CopyToolStripMenuItem")
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        '
        'PasteToolStripMenuItem
        '
        resources.ApplyResources(Me.PasteToolStripMenuItem, "PasteToolStripMenuItem")
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        '
        'DeleteToolStripMenuItem
        '
        resources.ApplyResources(Me.DeleteToolStripMenuItem, "DeleteToolStripMenuItem")
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'SelectAllToolStripMenuItem
        '
        resources.ApplyResources(Me.SelectAllToolStripMenuItem, "SelectAllToolStripMenuItem")
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.MenuItem4, Me.mnuHelp})
        resources.ApplyResources(Me.mnuMain, "mnuMain")
        '
        'mnuFile
        '
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFileExit})
        '
        'MenuItemFileExit
        '
        resources.ApplyResources(Me.MenuItemFileExit, "MenuItemFileExit")
        Me.MenuItemFileExit.Index = 0
        '
        'MenuItem4
        '
        resources.ApplyResources(Me.MenuItem4, "MenuItem4")
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemShowLineNumbers, Me.menuItemShowHelpLine})
        '
        'MenuItemShowLineNumbers
        '
        Me.MenuItemShowLineNumbers.Checked = True
        resources.ApplyResources(Me.MenuItemShowLineNumbers, "MenuItemShowLineNumbers")
        Me.MenuItemShowLineNumbers.Index = 0
        '
        'menuItemShowHelpLine
        '
        resources.ApplyResources(Me.menuItemShowHelpLine, "menuItemShowHelpLine")
        Me.menuItemShowHelpLine.Index = 1
        '
        'mnuHelp
        '
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout})
        '
        'mnuAbout
        '
        resources.ApplyResources(Me.mnuAbout, "mnuAbout")
        Me.mnuAbout.Index = 0
        '
        'MenuItem11
        '
        resources.ApplyResources(Me.MenuItem11, "MenuItem11")
        Me.MenuItem11.Index = 0
        '
        'MenuItem12
        '
        resources.ApplyResources(Me.MenuItem12, "MenuItem12")
        Me.MenuItem12.Index = 1
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Name = "Panel1"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.tsslReachMax})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblStatus.Name = "lblStatus"
        '
        'tsslReachMax
        '
        resources.ApplyResources(Me.tsslReachMax, "tsslReachMax")
        Me.tsslReachMax.ForeColor = System.Drawing.Color.DarkRed
        Me.tsslReachMax.Name = "tsslReachMax"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'MenuItem10
        '
        resources.ApplyResources(Me.MenuItem10, "MenuItem10")
        Me.MenuItem10.Index = -1
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem12})
        '
        'pnlMaxLine
        '
        resources.ApplyResources(Me.pnlMaxLine, "pnlMaxLine")
        Me.pnlMaxLine.BackColor = System.Drawing.Color.DarkRed
        Me.pnlMaxLine.Name = "pnlMaxLine"
        '
        'txtRichTextBox
        '
        resources.ApplyResources(Me.txtRichTextBox, "txtRichTextBox")
        Me.txtRichTextBox.AutoWordSelection = True
        Me.txtRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRichTextBox.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtRichTextBox.MaxCharLengthPerLine = 0
        Me.txtRichTextBox.Name = "txtRichTextBox"
        '
        'LineNumbers_For_RichTextBox1
        '
        resources.ApplyResources(Me.LineNumbers_For_RichTextBox1, "LineNumbers_For_RichTextBox1")
        Me.LineNumbers_For_RichTextBox1.AutoSizing = True
        Me.LineNumbers_For_RichTextBox1.BackgroundGradient_AlphaColor = System.Drawing.SystemColors.Control
        Me.LineNumbers_For_RichTextBox1.BackgroundGradient_BetaColor = System.Drawing.SystemColors.Control
        Me.LineNumbers_For_RichTextBox1.BackgroundGradient_Direction = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.LineNumbers_For_RichTextBox1.BorderLines_Color = System.Drawing.SystemColors.Control
        Me.LineNumbers_For_RichTextBox1.BorderLines_Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LineNumbers_For_RichTextBox1.BorderLines_Thickness = 1.0!
        Me.LineNumbers_For_RichTextBox1.DockSide = brariNia.LineNumbers_For_RichTextBox.LineNumberDockSide.Left
        Me.LineNumbers_For_RichTextBox1.GridLines_Color = System.Drawing.Color.DimGray
        Me.LineNumbers_For_RichTextBox1.GridLines_Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.LineNumbers_For_RichTextBox1.GridLines_Thickness = 1.0!
        Me.LineNumbers_For_RichTextBox1.LineNrs_Alignment = System.Drawing.ContentAlignment.TopLeft
        Me.LineNumbers_For_RichTextBox1.LineNrs_AntiAlias = True
        Me.LineNumbers_For_RichTextBox1.LineNrs_AsHexadecimal = False
        Me.LineNumbers_For_RichTextBox1.LineNrs_ClippedByItemRectangle = True
        Me.LineNumbers_For_RichTextBox1.LineNrs_LeadingZeroes = False
        Me.LineNumbers_For_RichTextBox1.LineNrs_Offset = New System.Drawing.Size(0, 0)
        Me.LineNumbers_For_RichTextBox1.MarginLines_Color = System.Drawing.SystemColors.ControlLight
        Me.LineNumbers_For_RichTextBox1.MarginLines_Side = brariNia.LineNumbers_For_RichTextBox.LineNumberDockSide.Right
        Me.LineNumbers_For_RichTextBox1.MarginLines_Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LineNumbers_For_RichTextBox1.MarginLines_Thickness = 1.0!
        Me.LineNumbers_For_RichTextBox1.Name = "LineNumbers_For_RichTextBox1"
        Me.LineNumbers_For_RichTextBox1.ParentRichTextBox = Me.txtRichTextBox
        Me.LineNumbers_For_RichTextBox1.Show_BackgroundGradient = True
        Me.LineNumbers_For_RichTextBox1.Show_BorderLines = True
        Me.LineNumbers_For_RichTextBox1.Show_GridLines = True
        Me.LineNumbers_For_RichTextBox1.Show_LineNrs = True
        Me.LineNumbers_For_RichTextBox1.Show_MarginLines = True
        '
        'frmNavEditorTest
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlMaxLine)
        Me.Controls.Add(Me.txtRichTextBox)
        Me.Controls.Add(Me.LineNumbers_For_RichTextBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmNavEditorTest"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
