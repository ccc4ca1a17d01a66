Public Class FBig_Inventory_Gauge


    ''' <summary>
    ''' Runs after InitializeComponent, so UC_Gauge_Big already exists.
    ''' </summary>
    Private Sub FBig_Inventory_Gauge_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A theme load failure is swallowed; the gauge then keeps its default look.
        Try
            'Add a new instance of the ResourceDictionary class to the form
            Dim gm As Windows.ResourceDictionary = New System.Windows.ResourceDictionary()

            'Set the Source property with a relative URI that references the theme
            gm.Source = New Uri("/Themes/IG.xamGauge.xaml", UriKind.Relative)

            'Add the dictionary to the MergedDictionaries so the theme is applied to controls in the form
            UC_Gauge_Big.Resources.MergedDictionaries.Add(gm)
        Catch ex As Exception

        End Try

    End Sub

End Class
