Option Strict On
Option Explicit On


Partial Public Class OutChart
    Inherits Microsoft.Phone.Controls.PhoneApplicationPage
    
    '''<summary>
    '''LayoutRoot control.
    '''</summary>
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''TitlePanel control.
    '''</summary>
    Friend WithEvents TitlePanel As Global.System.Windows.Controls.StackPanel
    
    '''<summary>
    '''lstOuts1 control.
    '''</summary>
    Friend WithEvents lstOuts1 As Global.System.Windows.Controls.ListBox
    
End Class
