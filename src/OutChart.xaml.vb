' Fills the lstOuts1 list with the App's OutDisplayList when the page is constructed, showing the
' table of outs.
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Phone.Controls
Imports Microsoft.Phone.Shell
Imports Microsoft.Phone.Net.NetworkInformation

Public Class OutChart
    Inherits PhoneApplicationPage

    ' Constructor
    Public Sub New()
        InitializeComponent()

        MakeOutChart()
    End Sub

    Private Sub MakeOutChart()
        lstOuts1.ItemsSource = CType(Application.Current, App).OutDisplayList
    End Sub
End Class
