<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowCPA
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowCPA))
        Me.wbCPA = New System.Windows.Forms.WebBrowser
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsBtnPrint = New System.Windows.Forms.ToolStripButton
        Me.tsCbCpaFilename = New System.Windows.Forms.ToolStripComboBox
        Me.tsBtnOpen = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'wbCPA
        '
        Me.wbCPA.AllowWebBrowserDrop = False
        resources.ApplyResources(Me.wbCPA, "wbCPA")
        Me.wbCPA.IsWebBrowserContextMenuEnabled = False
        Me.wbCPA.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbCPA.Name = "wbCPA"
        Me.wbCPA.ScriptErrorsSuppressed = True
        Me.wbCPA.WebBrowserShortcutsEnabled = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnPrint, Me.tsCbCpaFilename, Me.tsBtnOpen})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'tsBtnPrint
        '
        Me.tsBtnPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsBtnPrint.Image = My.Resources.Resources._32_print_printer
        resources.ApplyResources(Me.tsBtnPrint, "tsBtnPrint")
        Me.tsBtnPrint.Name = "tsBtnPrint"
        '
        'tsCbCpaFilename
        '
        Me.tsCbCpaFilename.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCbCpaFilename.Name = "tsCbCpaFilename"
        resources.ApplyResources(Me.tsCbCpaFilename, "tsCbCpaFilename")
        Me.tsCbCpaFilename.Sorted = True
        '
        'tsBtnOpen
        '
        Me.tsBtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsBtnOpen, "tsBtnOpen")
        Me.tsBtnOpen.Name = "tsBtnOpen"
        '
        'frmShowCPA
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.wbCPA)
        Me.Name = "frmShowCPA"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents wbCPA As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsBtnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCbCpaFilename As System.Windows.Forms.ToolStripComboBox
End Class
