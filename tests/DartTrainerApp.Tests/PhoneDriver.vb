Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Phone.Controls
Imports Microsoft.Phone.Shell

' Application.Current is one per process, so the tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the app as the phone does: starts it on MainPage, then touches the board and the app bar
''' of the page showing.
''' </summary>
Friend Class PhoneDriver
    Public App As App

    Public Sub New()
        App = New App
        App.RootFrame.Navigate(New Uri("/MainPage.xaml", UriKind.Relative))
    End Sub

    Public ReadOnly Property Page As PhoneApplicationPage
        Get
            Return App.RootFrame.Content
        End Get
    End Property

    Public Function Find(Of T)(ByVal name As String) As T
        Return CType(Page.FindName(name), T)
    End Function

    Public Function Text(ByVal name As String) As String
        Return Find(Of TextBlock)(name).Text
    End Function

    Public Function Button(ByVal label As String) As ApplicationBarMenuItem
        Return Page.ApplicationBar.Buttons.Cast(Of ApplicationBarMenuItem).Concat(Page.ApplicationBar.MenuItems.Cast(Of ApplicationBarMenuItem)).Single(Function(item) item.Text = label)
    End Function

    ''' <summary>
    ''' Sets the target where the page reads it, then throws a dart at each point in turn.
    ''' </summary>
    Public Sub Play(ByVal target As Integer, ByVal ParamArray points() As Integer)
        Find(Of TextBlock)("txtOut").Text = target.ToString
        Tap(points)
    End Sub

    Public Sub Tap(ByVal ParamArray points() As Integer)
        For i = 0 To points.Length - 1 Step 2
            Find(Of UIElement)("pnlboard").RaiseMouseLeftButtonDown(New Point(points(i), points(i + 1)))
        Next
    End Sub
End Class
