' Stand-in for the phone's System.Windows (Silverlight for Windows Phone): only the types and members
' that DartTrainerApp calls or its views use, in their real namespaces. There is no rendering and no
' layout; XAML is read with Portable.Xaml, and the phone's dispatcher is Application.Dispatch.
Imports System.Collections
Imports System.Reflection
Imports Portable.Xaml
Imports Portable.Xaml.Markup

<Assembly: XmlnsDefinition("http://schemas.microsoft.com/winfx/2006/xaml/presentation", "System.Windows")>
<Assembly: XmlnsDefinition("http://schemas.microsoft.com/winfx/2006/xaml/presentation", "System.Windows.Controls")>
<Assembly: XmlnsDefinition("http://schemas.microsoft.com/winfx/2006/xaml/presentation", "System.Windows.Data")>

Namespace System.Windows

    Public Class Application
        Private Shared _Current As Application
        Public Shared ReadOnly Property Current As Application
            Get
                Return _Current
            End Get
        End Property

        Public Property RootVisual As UIElement
        Public ReadOnly Property Resources As New Dictionary(Of Object, Object)
        Public Event UnhandledException As EventHandler(Of ApplicationUnhandledExceptionEventArgs)

        ''' <summary>
        ''' The application created last is the one running.
        ''' </summary>
        Public Sub New()
            _Current = Me
        End Sub

        ''' <summary>
        ''' Reads the XAML that the uri names, "/Assembly;component/Path", onto the component, which
        ''' then finds the elements named there.
        ''' </summary>
        Public Shared Sub LoadComponent(ByVal component As Object, ByVal resourceLocator As Uri)
            Dim parts = resourceLocator.OriginalString.TrimStart("/"c).Split(New String() {";component/"}, StringSplitOptions.None)
            Dim names As New NameScope
            Dim context As New XamlSchemaContext
            Dim settings As New XamlObjectWriterSettings With {.RootObjectInstance = component, .ExternalNameScope = names, .RegisterNamesOnExternalNamescope = True}
            Using stream = Assembly.Load(parts(0)).GetManifestResourceStream(parts(1))
                XamlServices.Transform(New XamlXmlReader(stream, context, New XamlXmlReaderSettings With {.LocalAssembly = component.GetType.Assembly}), New XamlObjectWriter(context, settings))
            End Using
            If TypeOf component Is FrameworkElement Then CType(component, FrameworkElement)._Names = names
        End Sub

        ''' <summary>
        ''' Runs the app's handling of a touch, a button or a navigation as the phone does: an
        ''' exception goes to UnhandledException, and one left unhandled there ends the program.
        ''' </summary>
        Friend Shared Sub Dispatch(ByVal handler As Action)
            Try
                handler()
            Catch ex As Exception
                Dim args As New ApplicationUnhandledExceptionEventArgs(ex)
                _Current.UnhandledExceptionEvent?.Invoke(_Current, args)
                If Not args.Handled Then Throw
            End Try
        End Sub
    End Class

    Public Class ApplicationUnhandledExceptionEventArgs
        Inherits EventArgs
        Public ReadOnly Property ExceptionObject As Exception
        Public Property Handled As Boolean

        Public Sub New(ByVal ex As Exception)
            ExceptionObject = ex
        End Sub
    End Class

    Public Class UIElement
        Public Property Visibility As Visibility
        Public Event MouseLeftButtonDown As EventHandler(Of Input.MouseButtonEventArgs)

        ''' <summary>
        ''' A touch on the element at the position, in the element's own pixels.
        ''' </summary>
        Public Sub RaiseMouseLeftButtonDown(ByVal position As Point)
            Application.Dispatch(Sub() RaiseEvent MouseLeftButtonDown(Me, New Input.MouseButtonEventArgs(position)))
        End Sub
    End Class

    <RuntimeNameProperty("Name")>
    Public Class FrameworkElement
        Inherits UIElement
        Public Property Name As String = ""
        Public Property Width As Double = Double.NaN
        Public Property Height As Double = Double.NaN
        Public Property Margin As Thickness
        ''' <summary>
        ''' The bindings that wait for an item, by property name, as a template holds them.
        ''' </summary>
        Public ReadOnly Property Bindings As New Dictionary(Of String, Data.Binding)
        Friend _Names As NameScope

        Public Function FindName(ByVal name As String) As Object
            Return If(_Names Is Nothing, Nothing, _Names.FindName(name))
        End Function
    End Class

    Friend Class NameScope
        Inherits Dictionary(Of String, Object)
        Implements INameScope

        Public Function FindName(ByVal name As String) As Object Implements INameScope.FindName
            Dim element As Object = Nothing
            TryGetValue(name, element)
            Return element
        End Function

        Public Sub RegisterName(ByVal name As String, ByVal scopedElement As Object) Implements INameScope.RegisterName
            Me(name) = scopedElement
        End Sub

        Public Sub UnregisterName(ByVal name As String) Implements INameScope.UnregisterName
            Remove(name)
        End Sub
    End Class

    ''' <summary>
    ''' The elements that a list shows for each of its items.
    ''' </summary>
    <ContentProperty("VisualTree")>
    Public Class DataTemplate
        Public Property VisualTree As UIElement
    End Class

    Public Class StaticResourceExtension
        Inherits MarkupExtension
        Public Property ResourceKey As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal resourceKey As Object)
            Me.ResourceKey = resourceKey
        End Sub

        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            Return Application.Current.Resources(ResourceKey)
        End Function
    End Class

    Public Structure Point
        Public Property X As Double
        Public Property Y As Double

        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    Public Structure Thickness
        Public Property Left As Double
        Public Property Top As Double
        Public Property Right As Double
        Public Property Bottom As Double

        Public Sub New(ByVal left As Double, ByVal top As Double, ByVal right As Double, ByVal bottom As Double)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub

        Public Overrides Function ToString() As String
            Return String.Join(",", Left, Top, Right, Bottom)
        End Function
    End Structure

    Public Enum Visibility
        Visible
        Collapsed
    End Enum

    Public Enum MessageBoxButton
        OK
    End Enum

    Public Enum MessageBoxResult
        OK
    End Enum

    Public NotInheritable Class MessageBox
        ''' <summary>
        ''' The phone has no screen here: the box goes to the console and is answered OK.
        ''' </summary>
        Public Shared Function Show(ByVal messageBoxText As String, ByVal caption As String, ByVal button As MessageBoxButton) As MessageBoxResult
            Console.WriteLine("[message box] " & caption & ": " & messageBoxText)
            Return MessageBoxResult.OK
        End Function
    End Class

End Namespace

Namespace System.Windows.Controls

    <ContentProperty("Children")>
    Public Class Panel
        Inherits FrameworkElement
        Public ReadOnly Property Children As New List(Of UIElement)
    End Class

    Public Class Grid
        Inherits Panel
    End Class

    Public Class Canvas
        Inherits Panel
    End Class

    Public Class StackPanel
        Inherits Panel
        Public Property Orientation As Orientation
    End Class

    Public Enum Orientation
        Vertical
        Horizontal
    End Enum

    Public Class Image
        Inherits FrameworkElement
        Public Property Source As Uri
    End Class

    Public Class TextBlock
        Inherits FrameworkElement
        Public Property Text As String = ""
    End Class

    Public Class ListBox
        Inherits FrameworkElement
        Public Property ItemsSource As IEnumerable
        Public Property ItemTemplate As DataTemplate
    End Class

End Namespace

Namespace System.Windows.Data

    Public Class Binding
        Inherits MarkupExtension
        Public Property Path As String
        Public Property Source As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub

        ''' <summary>
        ''' With a Source the value is read once; without one the binding waits on its element for
        ''' the item that a list shows there.
        ''' </summary>
        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            If Source IsNot Nothing Then Return GetValue(Source)
            Dim target = CType(serviceProvider.GetService(GetType(IProvideValueTarget)), IProvideValueTarget)
            CType(target.TargetObject, FrameworkElement).Bindings(CType(target.TargetProperty, PropertyInfo).Name) = Me
            Return Nothing
        End Function

        ''' <summary>
        ''' Follows the dotted Path from the item, one property at a time.
        ''' </summary>
        Public Function GetValue(ByVal item As Object) As Object
            For Each part In Path.Split("."c)
                item = item.GetType.GetProperty(part).GetValue(item)
            Next
            Return item
        End Function
    End Class

End Namespace

Namespace System.Windows.Input

    Public Class MouseButtonEventArgs
        Inherits EventArgs
        Private _Position As Point

        Public Sub New(ByVal position As Point)
            _Position = position
        End Sub

        ''' <summary>
        ''' There is no layout: the touch is where it was raised, on the element that raised it.
        ''' </summary>
        Public Function GetPosition(ByVal relativeTo As UIElement) As Point
            Return _Position
        End Function
    End Class

End Namespace
