' Shows a busy indicator made of two parts. One is a ring of ten fading dots drawn on a canvas.
' The other is a view model that notifies bindings once per second of the time elapsed since the
' control loaded. Each Loaded event builds a fresh spinner and view model, disposing any earlier
' view model first. Unloaded disposes the view model so its DispatcherTimer stops ticking.
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Threading

Public Class UC_Progress
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub UC_Progress_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.CreateSpinner()
        Me.ReleaseTimerViewModel()
        Dim timerViewModel As New TimerViewModel()
        Me.DataContext = timerViewModel
    End Sub

    Private Sub UC_Progress_Unloaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        Me.ReleaseTimerViewModel()
    End Sub

    Private Sub ReleaseTimerViewModel()
        ' Dispose is implemented privately, so it can only be reached through the IDisposable
        ' cast. A DataContext that is not a TimerViewModel is left untouched.
        Dim oldViewModel As IDisposable = TryCast(Me.DataContext, TimerViewModel)
        If oldViewModel IsNot Nothing Then oldViewModel.Dispose()
    End Sub

    Private Sub CreateSpinner()
        SpinnerCanvas.Children.Clear()
        Dim spinnerCount As Integer = 10
        Dim angle As Double = 0
        Dim centerX As Double = SpinnerCanvas.Width / 2
        Dim centerY As Double = SpinnerCanvas.Height / 2
        Dim radius As Double = 40
        Dim dotSize As Double = 20

        For i As Integer = 0 To spinnerCount - 1
            ' Dots are placed 2π/10 (36°) apart. Half the dot size is subtracted from x and y so
            ' each dot's centre sits on the radius-40 circle. Example: i = 3 gives 108° and
            ' opacity 0.7, and opacity fades to 0.1 at i = 9.
            angle = (2 * Math.PI) / spinnerCount * i
            Dim x As Double = centerX + radius * Math.Cos(angle) - dotSize / 2
            Dim y As Double = centerY + radius * Math.Sin(angle) - dotSize / 2

            Dim dot As New Ellipse() With {
            .Width = dotSize,
            .Height = dotSize,
            .Fill = If(i = 0, Brushes.Crimson, Brushes.Black),
            .Opacity = 1.0 - (i * 0.1)
        }

            Canvas.SetLeft(dot, x)
            Canvas.SetTop(dot, y)
            SpinnerCanvas.Children.Add(dot)
        Next
    End Sub
End Class

Public Class TimerViewModel
    Implements System.ComponentModel.INotifyPropertyChanged, IDisposable

    Private timer As DispatcherTimer

    Private Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        RemoveHandler timer.Tick, AddressOf timer_Tick
    End Sub
    Private startTime As DateTime

    Public Sub New()
        timer = New DispatcherTimer()
        timer.Interval = TimeSpan.FromSeconds(1)
        AddHandler timer.Tick, AddressOf timer_Tick
        timer.Start()
        startTime = DateTime.Now
    End Sub

    ''' <summary>
    ''' The value is computed on every read, so each notification raised by Tick makes bindings
    ''' fetch a new elapsed time.
    ''' </summary>
    Public ReadOnly Property TimeFromStart() As TimeSpan
        Get
            Return DateTime.Now - startTime
        End Get
    End Property

    Private Sub timer_Tick(sender As Object, e As EventArgs)
        RaisePropertyChanged("TimeFromStart")
    End Sub

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
