' Stand-in for the phone itself: it starts DartTrainerApp, takes typed touches and buttons, one
' command a line, and prints the screen after each. It draws nothing: the screen is the state of
' each element that the page shows.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Phone.Controls
Imports Microsoft.Phone.Shell

''' <summary>
''' Runs a console loop against the app: each command acts on the page the root frame shows, then
''' PrintScreen prints that page's elements. Input it cannot use prints the command list and skips
''' the print. Unlike a real phone, which hit-tests a touch, every tap goes to the element named
''' pnlboard at the given point.
''' </summary>
Module Phone

    Private Const Commands As String = "commands: tap X Y | press LABEL | back | rotate landscape | rotate portrait | tombstone | quit"
    Private _App As DartTrainerApp.App

    Sub Main()
        _App = New DartTrainerApp.App
        _App.RootFrame.Navigate(New Uri("/MainPage.xaml", UriKind.Relative))
        PrintScreen()
        Do
            Dim line = Console.ReadLine()
            If line Is Nothing Then Exit Do
            Dim words = line.Trim.Split(" "c, 2, StringSplitOptions.RemoveEmptyEntries)
            Dim page = _App.RootFrame.Content
            Dim command = If(words.Length = 0, "", words(0).ToLowerInvariant)
            Dim argument = If(words.Length = 2, words(1).Trim, "")
            Select Case command
                Case "quit"
                    Exit Do
                Case "tap"
                    Dim xy = argument.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
                    Dim x, y As Double
                    If xy.Length <> 2 OrElse Not Double.TryParse(xy(0), NumberStyles.Float, CultureInfo.InvariantCulture, x) _
                        OrElse Not Double.TryParse(xy(1), NumberStyles.Float, CultureInfo.InvariantCulture, y) Then
                        Console.WriteLine(Commands)
                        Continue Do
                    End If
                    ' A tap at any point, even outside the board, is delivered to pnlboard at that
                    ' point.
                    CType(page.FindName("pnlboard"), UIElement).RaiseMouseLeftButtonDown(New Point(x, y))
                Case "press"
                    Dim item = FindItem(page, argument)
                    If item Is Nothing Then
                        Console.WriteLine("no button or menu item """ & argument & """")
                        Continue Do
                    End If
                    item.Press()
                Case "back"
                    ' Back on the first page closes the app.
                    If Not _App.RootFrame.CanGoBack Then Exit Do
                    _App.RootFrame.GoBack()
                Case "rotate"
                    Select Case argument.ToLowerInvariant
                        Case "landscape"
                            page.Orientation = PageOrientation.LandscapeLeft
                        Case "portrait"
                            page.Orientation = PageOrientation.PortraitUp
                        Case Else
                            Console.WriteLine(Commands)
                            Continue Do
                    End Select
                Case "tombstone"
                    ' The app is deactivated and ended, then started again on the user's return.
                    Dim journal = _App.RootFrame.Deactivate()
                    ' On a real phone the process ends when the app is tombstoned. Here it goes
                    ' on, so Shared fields keep their values and only the page objects are made
                    ' anew from their State.
                    _App = New DartTrainerApp.App
                    _App.RootFrame.Activate(journal)
                Case Else
                    Console.WriteLine(Commands)
                    Continue Do
            End Select
            PrintScreen()
        Loop
    End Sub

    Private Function FindItem(ByVal page As PhoneApplicationPage, ByVal label As String) As ApplicationBarMenuItem
        If page.ApplicationBar Is Nothing Then Return Nothing
        For Each item As ApplicationBarMenuItem In page.ApplicationBar.Buttons.Cast(Of Object).Concat(page.ApplicationBar.MenuItems.Cast(Of Object))
            If String.Equals(item.Text, label, StringComparison.OrdinalIgnoreCase) Then Return item
        Next
        Return Nothing
    End Function

    Private Sub PrintScreen()
        Dim page = _App.RootFrame.Content
        Console.WriteLine("==== " & page.GetType.Name & " (" & page.Orientation.ToString & ")")
        PrintElement(page.Content, "")
        If page.ApplicationBar IsNot Nothing Then
            For Each button As ApplicationBarIconButton In page.ApplicationBar.Buttons
                Console.WriteLine("[" & button.Text & "]" & If(button.IsEnabled, "", " disabled"))
            Next
            For Each item As ApplicationBarMenuItem In page.ApplicationBar.MenuItems
                Console.WriteLine("menu: " & item.Text)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Prints each named element and each text, then what the element holds.
    ''' </summary>
    Private Sub PrintElement(ByVal element As UIElement, ByVal indent As String)
        Dim framework = CType(element, FrameworkElement)
        If framework.Name <> "" OrElse TypeOf element Is TextBlock Then
            Dim line = indent & framework.Name & " " & element.GetType.Name
            If element.Visibility <> Visibility.Visible Then line &= " " & element.Visibility.ToString
            If framework.Margin.ToString <> "0,0,0,0" Then line &= " margin " & framework.Margin.ToString
            If Not Double.IsNaN(framework.Width) Then line &= " width " & framework.Width.ToString(CultureInfo.InvariantCulture)
            Select Case True
                Case TypeOf element Is StackPanel
                    line &= " " & CType(element, StackPanel).Orientation.ToString
                Case TypeOf element Is TextBlock
                    line &= ": """ & ShownText(CType(element, TextBlock).Text) & """"
            End Select
            Console.WriteLine(line)
        End If
        Select Case True
            Case TypeOf element Is Panel
                For Each child In CType(element, Panel).Children
                    PrintElement(child, indent & "  ")
                Next
            Case TypeOf element Is ListBox
                Dim list = CType(element, ListBox)
                If list.ItemsSource Is Nothing Then Return
                For Each item In list.ItemsSource
                    Console.WriteLine(indent & "  | " & RowText(list.ItemTemplate.VisualTree, item))
                Next
        End Select
    End Sub

    ''' <summary>
    ''' The texts that the item template shows for one item, its bindings read from the item.
    ''' </summary>
    Private Function RowText(ByVal element As UIElement, ByVal item As Object) As String
        If TypeOf element Is Panel Then
            Return String.Join("  ", CType(element, Panel).Children.Select(Function(child) RowText(child, item)))
        End If
        Dim text = TryCast(element, TextBlock)
        If text Is Nothing Then Return ""
        If text.Bindings.ContainsKey("Text") Then Return CStr(text.Bindings("Text").GetValue(item))
        Return text.Text
    End Function

    Private Function ShownText(ByVal text As String) As String
        Return String.Join(" / ", If(text, "").Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries))
    End Function

End Module
