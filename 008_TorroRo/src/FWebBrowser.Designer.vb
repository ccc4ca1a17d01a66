<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FWebBrowser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FWebBrowser))
        Me.panBrowser = New System.Windows.Forms.Panel()
        Me.WebView2 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.panBrowser.SuspendLayout()
        CType(Me.WebView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panBrowser
        '
        Me.panBrowser.Controls.Add(Me.WebView2)
        Me.panBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBrowser.Location = New System.Drawing.Point(0, 0)
        Me.panBrowser.Name = "panBrowser"
        Me.panBrowser.Size = New System.Drawing.Size(884, 1061)
        Me.panBrowser.TabIndex = 0
        '
        'WebView2
        '
        Me.WebView2.AllowExternalDrop = True
        Me.WebView2.BackColor = System.Drawing.SystemColors.Control
        Me.WebView2.CreationProperties = Nothing
        Me.WebView2.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebView2.ForeColor = System.Drawing.Color.Maroon
        Me.WebView2.Location = New System.Drawing.Point(0, 0)
        Me.WebView2.Name = "WebView2"
        Me.WebView2.Size = New System.Drawing.Size(884, 1061)
        Me.WebView2.Source = New System.Uri("about:blank", System.UriKind.Absolute)
        Me.WebView2.TabIndex = 0
        Me.WebView2.ZoomFactor = 1.0R
        '
        'FWebBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 1061)
        Me.Controls.Add(Me.panBrowser)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FWebBrowser"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TORSATRA365"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panBrowser.ResumeLayout(False)
        CType(Me.WebView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panBrowser As Panel
    Public WithEvents WebView2 As Microsoft.Web.WebView2.WinForms.WebView2
End Class
