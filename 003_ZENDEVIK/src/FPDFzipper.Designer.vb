<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPDFzipper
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPDFzipper))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraListView1 = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TB_FOLDER = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_BrowseFolder = New Infragistics.Win.Misc.UltraButton()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_MergePDF = New Infragistics.Win.Misc.UltraButton()
        Me.TB_MERGE_PDF_NAME = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        CType(Me.UltraListView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_FOLDER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.TB_MERGE_PDF_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraListView1
        '
        Me.UltraListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraListView1.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraListView1.ItemSettings.HotTracking = True
        Me.UltraListView1.Location = New System.Drawing.Point(117, 86)
        Me.UltraListView1.Name = "UltraListView1"
        Me.UltraListView1.Size = New System.Drawing.Size(520, 341)
        Me.UltraListView1.TabIndex = 0
        Me.UltraListView1.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        Me.UltraListView1.ViewSettingsIcons.ImageList = Me.ImageList1
        Me.UltraListView1.ViewSettingsList.ColumnWidth = 200
        Me.UltraListView1.ViewSettingsList.ImageList = Me.ImageList1
        Me.UltraListView1.ViewSettingsList.MultiColumn = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "PDF.gif")
        '
        'TB_FOLDER
        '
        Me.TB_FOLDER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_FOLDER.Location = New System.Drawing.Point(117, 58)
        Me.TB_FOLDER.Name = "TB_FOLDER"
        Me.TB_FOLDER.ReadOnly = True
        Me.TB_FOLDER.ShowOverflowIndicator = True
        Me.TB_FOLDER.Size = New System.Drawing.Size(399, 21)
        Me.TB_FOLDER.TabIndex = 1
        '
        'Btn_BrowseFolder
        '
        Me.Btn_BrowseFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_BrowseFolder.Location = New System.Drawing.Point(522, 57)
        Me.Btn_BrowseFolder.Name = "Btn_BrowseFolder"
        Me.Btn_BrowseFolder.Size = New System.Drawing.Size(114, 23)
        Me.Btn_BrowseFolder.TabIndex = 2
        Me.Btn_BrowseFolder.Text = "Find Files"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(31, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "PDF Files Path:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(59, 86)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "PFD Files"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(16, 440)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Merged PDF name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(13, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "PDF Zipper"
        '
        'UltraPanel1
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraPanel1.Appearance = Appearance1
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label4)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_MergePDF)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_MERGE_PDF_NAME)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_BrowseFolder)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraListView1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_FOLDER)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ShapeContainer1)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(673, 490)
        Me.UltraPanel1.TabIndex = 3
        '
        'Btn_MergePDF
        '
        Me.Btn_MergePDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_MergePDF.Location = New System.Drawing.Point(523, 435)
        Me.Btn_MergePDF.Name = "Btn_MergePDF"
        Me.Btn_MergePDF.Size = New System.Drawing.Size(114, 23)
        Me.Btn_MergePDF.TabIndex = 7
        Me.Btn_MergePDF.Text = "Merge Files"
        '
        'TB_MERGE_PDF_NAME
        '
        Me.TB_MERGE_PDF_NAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_MERGE_PDF_NAME.Location = New System.Drawing.Point(118, 436)
        Me.TB_MERGE_PDF_NAME.Name = "TB_MERGE_PDF_NAME"
        Me.TB_MERGE_PDF_NAME.Size = New System.Drawing.Size(399, 21)
        Me.TB_MERGE_PDF_NAME.TabIndex = 6
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(673, 490)
        Me.ShapeContainer1.TabIndex = 38
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 10
        Me.LineShape1.X2 = 758
        Me.LineShape1.Y1 = 35
        Me.LineShape1.Y2 = 35
        '
        'FPDFzipper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 490)
        Me.Controls.Add(Me.UltraPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FPDFzipper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Text = "TORSATRA"
        CType(Me.UltraListView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_FOLDER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.TB_MERGE_PDF_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraListView1 As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents TB_FOLDER As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_BrowseFolder As Infragistics.Win.Misc.UltraButton
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_MergePDF As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TB_MERGE_PDF_NAME As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
End Class
