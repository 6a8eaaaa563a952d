' Stand-in for the phone's Microsoft.Phone assembly (Microsoft.Phone.Controls, Microsoft.Phone.Shell)
' and for System.Windows.Navigation: the frame, its pages and journal, the application bar and the
' lifetime event arguments, doing only what DartTrainerApp relies on.
Imports System.Collections
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Navigation
Imports System.Xml.Linq
Imports Microsoft.Phone.Controls
Imports Microsoft.Phone.Shell
Imports Portable.Xaml
Imports Portable.Xaml.Markup

Namespace Microsoft.Phone.Controls

    Public Class PhoneApplicationFrame
        Inherits FrameworkElement
        ''' <summary>
        ''' The pages behind the one showing, the most recent last.
        ''' </summary>
        Private _BackStack As New List(Of JournalEntry)
        Private _Current As JournalEntry
        Private _NavigationService As New NavigationService(Me)
        Public Event Navigated As EventHandler(Of NavigationEventArgs)
        Public Event NavigationFailed As EventHandler(Of NavigationFailedEventArgs)

        ''' <summary>
        ''' The page showing.
        ''' </summary>
        Public ReadOnly Property Content As PhoneApplicationPage
            Get
                Return _Current?.Page
            End Get
        End Property

        Public ReadOnly Property CanGoBack As Boolean
            Get
                Return _BackStack.Count > 0
            End Get
        End Property

        ''' <summary>
        ''' Shows a new page made from the XAML that the uri names. A uri with no page raises
        ''' NavigationFailed.
        ''' </summary>
        Public Function Navigate(ByVal source As Uri) As Boolean
            If Application.Current.GetType.Assembly.GetManifestResourceInfo(PageResource(source)) Is Nothing Then
                RaiseEvent NavigationFailed(Me, New NavigationFailedEventArgs(source, New InvalidOperationException("No page at " & source.OriginalString)))
                Return False
            End If
            Application.Dispatch(Sub()
                                     Leave()
                                     If _Current IsNot Nothing Then _BackStack.Add(_Current)
                                     Show(New JournalEntry(source))
                                 End Sub)
            Return True
        End Function

        ''' <summary>
        ''' The Back button: returns to the page before, the same page object, or one made anew with
        ''' its State where tombstoning ended the old one.
        ''' </summary>
        Public Sub GoBack()
            Application.Dispatch(Sub()
                                     Leave()
                                     Dim entry = _BackStack(_BackStack.Count - 1)
                                     _BackStack.RemoveAt(_BackStack.Count - 1)
                                     Show(entry)
                                 End Sub)
        End Sub

        ''' <summary>
        ''' Tombstoning: the page showing is left, and the phone keeps each page's place and State
        ''' while the app ends.
        ''' </summary>
        Public Function Deactivate() As List(Of JournalEntry)
            Application.Dispatch(AddressOf Leave)
            Dim journal As New List(Of JournalEntry)(_BackStack) From {_Current}
            For Each entry In journal.Where(Function(kept) kept.Page IsNot Nothing)
                entry.State = entry.Page.State
                entry.Page = Nothing
            Next
            Return journal
        End Function

        ''' <summary>
        ''' The return after tombstoning: the page that was showing is made anew with its State.
        ''' </summary>
        Public Sub Activate(ByVal journal As List(Of JournalEntry))
            _BackStack = journal.GetRange(0, journal.Count - 1)
            Application.Dispatch(Sub() Show(journal(journal.Count - 1)))
        End Sub

        Private Sub Leave()
            If _Current IsNot Nothing Then _Current.Page.OnNavigatedFrom(New NavigationEventArgs(_Current.Source, _Current.Page))
        End Sub

        Private Sub Show(ByVal entry As JournalEntry)
            If entry.Page Is Nothing Then
                entry.Page = CreatePage(entry.Source)
                If entry.State IsNot Nothing Then entry.Page._State = entry.State
            End If
            entry.Page._NavigationService = _NavigationService
            _Current = entry
            Dim args As New NavigationEventArgs(entry.Source, entry.Page)
            RaiseEvent Navigated(Me, args)
            entry.Page.OnNavigatedTo(args)
        End Sub

        ''' <summary>
        ''' The name that the app's build gives the XAML of the page at the uri.
        ''' </summary>
        Private Shared Function PageResource(ByVal source As Uri) As String
            Return source.OriginalString.TrimStart("/"c)
        End Function

        ''' <summary>
        ''' Creates the x:Class of the page's XAML, a class in the namespace of the app's own.
        ''' </summary>
        Private Function CreatePage(ByVal source As Uri) As PhoneApplicationPage
            Dim app = Application.Current.GetType
            Dim className As String
            Using stream = app.Assembly.GetManifestResourceStream(PageResource(source))
                className = XDocument.Load(stream).Root.Attribute(XName.Get("Class", XamlLanguage.Xaml2006Namespace)).Value
            End Using
            Dim flags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DoNotWrapExceptions
            Return CType(Activator.CreateInstance(app.Assembly.GetType(app.Namespace & "." & className), flags, Nothing, Nothing, Nothing), PhoneApplicationPage)
        End Function
    End Class

    <ContentProperty("Content")>
    Public Class PhoneApplicationPage
        Inherits FrameworkElement
        Public Property Content As UIElement
        ''' <summary>
        ''' Nothing until the page's XAML sets one.
        ''' </summary>
        Public Property ApplicationBar As ApplicationBar
        Public Property SupportedOrientations As SupportedPageOrientation
        Public Event OrientationChanged As EventHandler(Of OrientationChangedEventArgs)
        Friend _State As IDictionary(Of String, Object) = New Dictionary(Of String, Object)
        Friend _NavigationService As NavigationService

        Public ReadOnly Property State As IDictionary(Of String, Object)
            Get
                Return _State
            End Get
        End Property

        Public ReadOnly Property NavigationService As NavigationService
            Get
                Return _NavigationService
            End Get
        End Property

        Private _Orientation As PageOrientation = PageOrientation.PortraitUp
        ''' <summary>
        ''' Set by the phone when it is turned; the page then raises OrientationChanged.
        ''' </summary>
        Public Property Orientation As PageOrientation
            Get
                Return _Orientation
            End Get
            Set(ByVal value As PageOrientation)
                _Orientation = value
                Application.Dispatch(Sub() RaiseEvent OrientationChanged(Me, New OrientationChangedEventArgs(value)))
            End Set
        End Property

        Protected Friend Overridable Sub OnNavigatedTo(ByVal e As NavigationEventArgs)
        End Sub

        Protected Friend Overridable Sub OnNavigatedFrom(ByVal e As NavigationEventArgs)
        End Sub
    End Class

    Public Class OrientationChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Orientation As PageOrientation

        Public Sub New(ByVal orientation As PageOrientation)
            Me.Orientation = orientation
        End Sub
    End Class

    Public Enum PageOrientation
        Portrait
        Landscape
        PortraitUp
        PortraitDown
        LandscapeLeft
        LandscapeRight
    End Enum

    Public Enum SupportedPageOrientation
        PortraitOrLandscape
    End Enum

End Namespace

Namespace Microsoft.Phone.Shell

    Public Class ApplicationBar
        Public ReadOnly Property Buttons As IList = New ArrayList
        Public ReadOnly Property MenuItems As IList = New ArrayList
    End Class

    Public Class ApplicationBarMenuItem
        Public Property Text As String
        Public Property IsEnabled As Boolean = True
        Public Event Click As EventHandler

        ''' <summary>
        ''' A touch on the item; a disabled one raises no Click.
        ''' </summary>
        Public Sub Press()
            If IsEnabled Then Application.Dispatch(Sub() RaiseEvent Click(Me, EventArgs.Empty))
        End Sub
    End Class

    Public Class ApplicationBarIconButton
        Inherits ApplicationBarMenuItem
        Public Property IconUri As Uri
    End Class

    Public Class LaunchingEventArgs
        Inherits EventArgs
    End Class

    Public Class ActivatedEventArgs
        Inherits EventArgs
    End Class

    Public Class DeactivatedEventArgs
        Inherits EventArgs
    End Class

    Public Class ClosingEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace System.Windows.Navigation

    Public Class NavigationService
        Private _Frame As PhoneApplicationFrame

        Friend Sub New(ByVal frame As PhoneApplicationFrame)
            _Frame = frame
        End Sub

        Public Function Navigate(ByVal source As Uri) As Boolean
            Return _Frame.Navigate(source)
        End Function
    End Class

    ''' <summary>
    ''' A page's place in the back stack: its uri, and its object or, once tombstoned, its State.
    ''' </summary>
    Public Class JournalEntry
        Public ReadOnly Property Source As Uri
        Friend Page As PhoneApplicationPage
        Friend State As IDictionary(Of String, Object)

        Friend Sub New(ByVal source As Uri)
            Me.Source = source
        End Sub
    End Class

    Public Class NavigationEventArgs
        Inherits EventArgs
        Public ReadOnly Property Uri As Uri
        Public ReadOnly Property Content As Object

        Public Sub New(ByVal uri As Uri, ByVal content As Object)
            Me.Uri = uri
            Me.Content = content
        End Sub
    End Class

    Public Class NavigationFailedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Uri As Uri
        Public ReadOnly Property Exception As Exception

        Public Sub New(ByVal uri As Uri, ByVal exception As Exception)
            Me.Uri = uri
            Me.Exception = exception
        End Sub
    End Class

End Namespace
