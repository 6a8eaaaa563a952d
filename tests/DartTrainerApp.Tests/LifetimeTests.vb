Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Phone.Controls
Imports Xunit

''' <summary>
''' What the phone starts in the app: rotation, tombstoning and the error display.
''' </summary>
Public Class LifetimeTests

    <Fact>
    Public Sub RotationLaysOutThePageAndBack()
        Dim phone As New PhoneDriver

        ' The Orientation setter raises OrientationChanged through Application.Dispatch before it
        ' returns, so the page's layout can be checked on the next line with no waiting.
        phone.Page.Orientation = PageOrientation.LandscapeLeft
        Assert.Equal(Orientation.Horizontal, phone.Find(Of StackPanel)("MainPanel").Orientation)
        Assert.Equal(Orientation.Vertical, phone.Find(Of StackPanel)("StatPanel").Orientation)
        Assert.Equal(180, phone.Find(Of TextBlock)("txtResult").Width)

        ' Turning back must undo every change the landscape layout made: both panels swap
        ' orientation again and txtResult returns to 440.
        phone.Page.Orientation = PageOrientation.PortraitUp
        Assert.Equal(Orientation.Vertical, phone.Find(Of StackPanel)("MainPanel").Orientation)
        Assert.Equal(Orientation.Horizontal, phone.Find(Of StackPanel)("StatPanel").Orientation)
        Assert.Equal(440, phone.Find(Of TextBlock)("txtResult").Width)
    End Sub

    <Fact>
    Public Sub TurnSurvivesTombstoning()
        Dim phone As New PhoneDriver
        ' The target is 170, followed by two darts given as X,Y pairs, (240,132) and (101,341);
        ' the asserts below expect them shown as Triple 20 and Double 16.
        phone.Play(170, 240, 132, 101, 341)
        Dim page = phone.Page

        ' As the phone does it: deactivated and ended, then started again with what it kept.
        Dim journal = phone.App.RootFrame.Deactivate()
        phone.App = New App
        phone.App.RootFrame.Activate(journal)

        ' Deactivate keeps only each page's State and drops the page object, and Activate builds a
        ' new page from that State. The asserts after this one therefore show that the turn came
        ' back through State alone.
        Assert.NotSame(page, phone.Page)
        Assert.Equal("170", phone.Text("txtOut"))
        Assert.Equal("Triple 20" & Environment.NewLine & "Double 16", phone.Text("txtHits").Trim)
        Assert.Equal(New Thickness(101, 288, 0, 0), phone.Find(Of Image)("imgDart2").Margin)
        Assert.Equal(Visibility.Visible, phone.Find(Of Image)("imgDart2").Visibility)
        Assert.True(phone.Button("undo").IsEnabled)
    End Sub

    <Fact>
    Public Sub ExceptionIsShownAndMarkedHandled()
        Dim phone As New PhoneDriver
        Dim reached As ApplicationUnhandledExceptionEventArgs = Nothing
        ' Dispatch raises UnhandledException on the App, so this handler sees the same args as the
        ' app's own handler does.
        AddHandler phone.App.UnhandledException, Sub(sender, e) reached = e
        Dim screen As New StringWriter
        Dim console = System.Console.Out
        ' The stub MessageBox writes to the console, so the console is captured here and restored
        ' in Finally, even if the touch throws.
        System.Console.SetOut(screen)
        Dim board = phone.Find(Of UIElement)("pnlboard")
        AddHandler board.MouseLeftButtonDown, Sub(sender, e) Throw New InvalidOperationException("The touch failed.")
        Try
            ' If nothing marks the exception handled, Dispatch rethrows it and the test fails
            ' here.
            board.RaiseMouseLeftButtonDown(New Point(240, 240))
        Finally
            System.Console.SetOut(console)
        End Try

        Assert.IsType(Of InvalidOperationException)(reached.ExceptionObject)
        Assert.True(reached.Handled)
        ' The stub prints "[message box] caption: text", so the app must show the exception's
        ' message under the caption Error.
        Assert.StartsWith("[message box] Error: " & reached.ExceptionObject.Message, screen.ToString)
    End Sub

End Class
