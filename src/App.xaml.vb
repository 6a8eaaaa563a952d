Imports System.Windows
Imports System.Windows.Navigation
Imports Microsoft.Phone.Controls
Imports Microsoft.Phone.Shell

Partial Public Class App
    Inherits Application

    Public Property RootFrame As PhoneApplicationFrame

    ''' <summary>
    ''' Created on first read and reused for the life of the application.
    ''' </summary>
    Private _outs As StandardOuts
    Public ReadOnly Property Outs As StandardOuts
        Get
            If _outs Is Nothing Then
                _outs = New StandardOuts
            End If
            Return _outs
        End Get
    End Property

    ''' <summary>
    ''' Built once from Outs on first read, so later changes to Outs do not show up here.
    ''' </summary>
    Private _OutDisplayList As List(Of OutDisplay)
    Public ReadOnly Property OutDisplayList As List(Of OutDisplay)
        Get
            If _OutDisplayList Is Nothing Then
                _OutDisplayList = New List(Of OutDisplay)
                For Each KeyVal In Outs.Keys
                    ' Each entry pairs the remaining score as text with its throws in short form,
                    ' in the key order of Outs.
                    _OutDisplayList.Add(New OutDisplay(KeyVal.ToString, Outs.Item(KeyVal).ToAbbreviatedString))
                Next
            End If
            Return _OutDisplayList
        End Get
    End Property

    Public Sub New()
        ' Standard Silverlight initialization
        InitializeComponent()

        ' Phone-specific initialization
        InitializePhoneApplication()

    End Sub

    ' Code to execute when the application is launching (eg, from Start)
    ' This code will not execute when the application is reactivated
    Private Sub Application_Launching(ByVal sender As Object, ByVal e As LaunchingEventArgs)
    End Sub

    ' Code to execute when the application is activated (brought to foreground)
    ' This code will not execute when the application is first launched
    Private Sub Application_Activated(ByVal sender As Object, ByVal e As ActivatedEventArgs)
    End Sub

    ' Code to execute when the application is deactivated (sent to background)
    ' This code will not execute when the application is closing
    Private Sub Application_Deactivated(ByVal sender As Object, ByVal e As DeactivatedEventArgs)
    End Sub

    ' Code to execute when the application is closing (eg, user hit Back)
    ' This code will not execute when the application is deactivated
    Private Sub Application_Closing(ByVal sender As Object, ByVal e As ClosingEventArgs)
    End Sub

    ' Code to execute if a navigation fails
    Private Sub RootFrame_NavigationFailed(ByVal sender As System.Object, ByVal e As NavigationFailedEventArgs)
        ' Without a debugger attached, a failed navigation is simply ignored here.
        If Debugger.IsAttached Then
            ' A navigation has failed; break into the debugger
            Debugger.Break()
        End If
    End Sub

    ' Code to execute on Unhandled Exceptions
    Public Sub Application_UnhandledException(ByVal sender As Object, ByVal e As ApplicationUnhandledExceptionEventArgs) Handles MyBase.UnhandledException
        ' With a debugger attached the exception is left unhandled, so execution breaks where it
        ' happened.
        If Debugger.IsAttached Then
            ' An unhandled exception has occurred; break into the debugger
            Debugger.Break()
        Else
            ' Marking the exception handled keeps the runtime from closing the app. The player
            ' sees the message and stack trace instead.
            e.Handled = True
            MessageBox.Show(e.ExceptionObject.Message & Environment.NewLine & e.ExceptionObject.StackTrace, "Error", MessageBoxButton.OK)
        End If
    End Sub

#Region "Phone application initialization"

    ' Avoid double-initialization
    Private phoneApplicationInitialized As Boolean = False

    ' Do not add any additional code to this method
    Private Sub InitializePhoneApplication()
        ' The flag makes a second call do nothing, so the frame and its handlers are created only
        ' once.
        If phoneApplicationInitialized Then
            Return
        End If

        ' Create the frame but don't set it as RootVisual yet; this allows the splash
        ' screen to remain active until the application is ready to render.
        RootFrame = New PhoneApplicationFrame
        ' This fires on the first navigation only, because the handler removes itself.
        AddHandler RootFrame.Navigated, AddressOf CompleteInitializePhoneApplication

        ' Handle navigation failures
        AddHandler RootFrame.NavigationFailed, AddressOf RootFrame_NavigationFailed

        ' Ensure we don't initialize again
        phoneApplicationInitialized = True
    End Sub

    ' Do not add any additional code to this method
    Private Sub CompleteInitializePhoneApplication(ByVal sender As Object, ByVal e As NavigationEventArgs)
        ' Set the root visual to allow the application to render
        If RootVisual IsNot RootFrame Then
            RootVisual = RootFrame
        End If

        ' Remove this handler since it is no longer needed
        RemoveHandler RootFrame.Navigated, AddressOf CompleteInitializePhoneApplication
    End Sub

#End Region

End Class
