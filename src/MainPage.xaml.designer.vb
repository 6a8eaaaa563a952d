Option Strict On
Option Explicit On


Partial Public Class MainPage
    Inherits Microsoft.Phone.Controls.PhoneApplicationPage
    
    '''<summary>
    '''LayoutRoot control.
    '''</summary>
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''MainPanel control.
    '''</summary>
    Friend WithEvents MainPanel As Global.System.Windows.Controls.StackPanel
    
    '''<summary>
    '''pnlboard control.
    '''</summary>
    Friend WithEvents pnlboard As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''imgDart1 control.
    '''</summary>
    Friend WithEvents imgDart1 As Global.System.Windows.Controls.Image
    
    '''<summary>
    '''imgDart2 control.
    '''</summary>
    Friend WithEvents imgDart2 As Global.System.Windows.Controls.Image
    
    '''<summary>
    '''imgDart3 control.
    '''</summary>
    Friend WithEvents imgDart3 As Global.System.Windows.Controls.Image
    
    '''<summary>
    '''StatPanel control.
    '''</summary>
    Friend WithEvents StatPanel As Global.System.Windows.Controls.StackPanel
    
    '''<summary>
    '''txtOut control.
    '''</summary>
    Friend WithEvents txtOut As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''txtScore control.
    '''</summary>
    Friend WithEvents txtScore As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''txtHits control.
    '''</summary>
    Friend WithEvents txtHits As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''txtResult control.
    '''</summary>
    Friend WithEvents txtResult As Global.System.Windows.Controls.TextBlock
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/DartTrainerApp;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.MainPanel = CType(Me.FindName("MainPanel"), Global.System.Windows.Controls.StackPanel)
        Me.pnlboard = CType(Me.FindName("pnlboard"), Global.System.Windows.Controls.Canvas)
        Me.imgDart1 = CType(Me.FindName("imgDart1"), Global.System.Windows.Controls.Image)
        Me.imgDart2 = CType(Me.FindName("imgDart2"), Global.System.Windows.Controls.Image)
        Me.imgDart3 = CType(Me.FindName("imgDart3"), Global.System.Windows.Controls.Image)
        Me.StatPanel = CType(Me.FindName("StatPanel"), Global.System.Windows.Controls.StackPanel)
        Me.txtOut = CType(Me.FindName("txtOut"), Global.System.Windows.Controls.TextBlock)
        Me.txtScore = CType(Me.FindName("txtScore"), Global.System.Windows.Controls.TextBlock)
        Me.txtHits = CType(Me.FindName("txtHits"), Global.System.Windows.Controls.TextBlock)
        Me.txtResult = CType(Me.FindName("txtResult"), Global.System.Windows.Controls.TextBlock)
    End Sub
    
End Class
