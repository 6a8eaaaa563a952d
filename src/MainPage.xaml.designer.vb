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
    
End Class
