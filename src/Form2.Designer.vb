<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CODEHIGHLIGHTINGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UNDERLINEALLLINKSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UNDERLINEALLADRESSENToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LAYOUTTOSMALLCSSERRORToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(892, 573)
        Me.WebBrowser1.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Garamond", 8.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CODEHIGHLIGHTINGToolStripMenuItem, Me.UNDERLINEALLLINKSToolStripMenuItem, Me.UNDERLINEALLADRESSENToolStripMenuItem, Me.LAYOUTTOSMALLCSSERRORToolStripMenuItem, Me.KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(305, 114)
        '
        'CODEHIGHLIGHTINGToolStripMenuItem
        '
        Me.CODEHIGHLIGHTINGToolStripMenuItem.Name = "CODEHIGHLIGHTINGToolStripMenuItem"
        Me.CODEHIGHLIGHTINGToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.CODEHIGHLIGHTINGToolStripMenuItem.Text = "CODE HIGHLIGHTING EIN- AUS"
        '
        'UNDERLINEALLLINKSToolStripMenuItem
        '
        Me.UNDERLINEALLLINKSToolStripMenuItem.Checked = True
        Me.UNDERLINEALLLINKSToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UNDERLINEALLLINKSToolStripMenuItem.Name = "UNDERLINEALLLINKSToolStripMenuItem"
        Me.UNDERLINEALLLINKSToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.UNDERLINEALLLINKSToolStripMenuItem.Text = "ALLE LINKS UNTERSTRICHEN"
        '
        'UNDERLINEALLADRESSENToolStripMenuItem
        '
        Me.UNDERLINEALLADRESSENToolStripMenuItem.Name = "UNDERLINEALLADRESSENToolStripMenuItem"
        Me.UNDERLINEALLADRESSENToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.UNDERLINEALLADRESSENToolStripMenuItem.Text = "ALLE ADRESSEN UNTERSTRICHEN"
        '
        'LAYOUTTOSMALLCSSERRORToolStripMenuItem
        '
        Me.LAYOUTTOSMALLCSSERRORToolStripMenuItem.Name = "LAYOUTTOSMALLCSSERRORToolStripMenuItem"
        Me.LAYOUTTOSMALLCSSERRORToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.LAYOUTTOSMALLCSSERRORToolStripMenuItem.Text = "LAYOUT ZU KLEIN CSS FEHLER"
        '
        'KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem
        '
        Me.KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem.Checked = True
        Me.KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem.Name = "KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem"
        Me.KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem.Text = "KEINE DARSTELLUNG VON SSL MESSAGES"
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(892, 573)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form2"
        Me.Text = "FormViewServerMsg"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CODEHIGHLIGHTINGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UNDERLINEALLLINKSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UNDERLINEALLADRESSENToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LAYOUTTOSMALLCSSERRORToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KEINEDARSTELLUNGvonSSLMESSAGESToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
