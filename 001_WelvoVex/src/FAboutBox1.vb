''' <summary>
''' The About window of the Admin ribbon: the program's name and version.
''' </summary>
Public NotInheritable Class FAboutBox1

    Private Sub FAboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About TORSATRA-BDI"
        Me.LabelProductName.Text = "TORSATRA Inventory Reconciliation"
        Me.LabelVersion.Text = String.Format("Version {0}", BMScommon.TorsatraSharedData.MainAppVersion)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
