' Plays single turns on MainPage through PhoneDriver. Each test sets a target in txtOut, taps
' board pixels as darts and presses app bar items, then reads the page's text blocks, dart images
' and button states. Message builds the expected text from the app's resource strings, so the
' tests hard-code no wording. The last test checks the StandardOuts table directly rather than
' through the page.
Imports System.Windows
Imports System.Windows.Controls
Imports DartTrainerApp.My.Resources
Imports Xunit

''' <summary>
''' A turn on MainPage, played through the board and the app bar. Points are board pixels.
''' </summary>
Public Class TurnTests

    ''' <summary>
    ''' Names are joined with "+". Each resource string is formatted with the same arg, and the
    ''' parts are concatenated without a separator, so
    ''' "MsgSecondDartWarning+MsgSecondDartOutAvailable" gives the warning followed directly by the
    ''' second message.
    ''' </summary>
    Private Shared Function Message(ByVal names As String, ByVal arg As Object) As String
        Return String.Concat(names.Split("+"c).Select(Function(name) String.Format(AppResources.ResourceManager.GetString(name), arg)))
    End Function

    <Fact>
    Public Sub ThrowShowsTheHitAndItsDart()
        Dim phone As New PhoneDriver
        ' Target 170, then one dart at (240, 132), which the board reads as Triple 20.
        phone.Play(170, 240, 132)

        Assert.Equal("Triple 20", phone.Text("txtHits").Trim)
        Assert.Equal(Visibility.Visible, phone.Find(Of Image)("imgDart1").Visibility)
        Assert.Equal(New Thickness(240, 79, 0, 0), phone.Find(Of Image)("imgDart1").Margin)
        Assert.True(phone.Button("undo").IsEnabled)
    End Sub

    <Theory>
    <InlineData(240, 240, "Double Bull")>
    <InlineData(240, 220, "Single Bull")>
    <InlineData(240, 132, "Triple 20")>
    <InlineData(240, 68, "Double 20")>
    <InlineData(240, 150, "Single 20")>
    <InlineData(348, 240, "Triple 6")>
    <InlineData(132, 240, "Triple 11")>
    <InlineData(240, 348, "Triple 3")>
    <InlineData(207, 343, "Triple 19")>
    <InlineData(101, 341, "Double 16")>
    <InlineData(240, 139.6, "Single 20")>
    <InlineData(240, 50, "")>
    Public Sub TapBecomesTheHitOfItsRingAndSector(ByVal x As Double, ByVal y As Double, ByVal hit As String)
        Dim phone As New PhoneDriver
        ' No points follow, so this only sets the target before the single tap below.
        phone.Play(170)
        phone.Find(Of UIElement)("pnlboard").RaiseMouseLeftButtonDown(New Point(x, y))

        Assert.Equal(hit, phone.Text("txtHits").Trim)
    End Sub

    <Fact>
    Public Sub TapsAfterTheTurnIsOverAreIgnored()
        Dim phone As New PhoneDriver
        ' Four taps are made. The fourth comes after the three darts of a turn and must add no
        ' line to txtHits, which holds one hit per line.
        phone.Play(170, 240, 150, 240, 150, 240, 150, 240, 132)
        Assert.Equal(3, phone.Text("txtHits").Trim.Split(ChrW(10)).Length)

        phone.Button("restart").Press()
        ' Double 20 finishes 40 with the first dart, so the second tap is ignored and its image
        ' stays hidden.
        phone.Play(40, 240, 68, 240, 68)
        Assert.Equal(Visibility.Collapsed, phone.Find(Of Image)("imgDart2").Visibility)
    End Sub

    <Fact>
    Public Sub ScoringRatesTheFinishedTurn()
        Dim phone As New PhoneDriver
        ' Triple 20 then Double 20 makes 60 + 40 = 100, an exact finish on a double.
        phone.Play(100, 240, 132, 240, 68)

        Assert.Equal("100", phone.Text("txtScore"))
        Assert.Equal(AppResources.MsgResultPerfectThrows, phone.Text("txtResult"))
        Assert.False(phone.Button("hint").IsEnabled)
    End Sub

    <Theory>
    <InlineData(100, "MsgResultNoDouble", 240, 150, 240, 150, 240, 150)>
    <InlineData(40, "MsgResultPerfectThrow", 240, 68)>
    <InlineData(170, "MsgResultPerfectThrows", 240, 132, 240, 132, 240, 240)>
    <InlineData(100, "MsgResultGoodThrows", 240, 240, 240, 240)>
    <InlineData(50, "MsgResultGoodThrows", 240, 240)>
    <InlineData(40, "MsgResultBusted", 240, 240)>
    <InlineData(170, "MsgResultNoOut", 240, 150, 240, 150, 240, 68)>
    Public Sub EachFinishGetsItsResult(ByVal target As Integer, ByVal result As String, ByVal ParamArray points() As Integer)
        Dim phone As New PhoneDriver
        ' Play takes the points array as its ParamArray. For target 40, one Double Bull scores 50,
        ' more than is left, so the result is the busted message.
        phone.Play(target, points)

        Assert.Equal(Message(result, phone.App.Outs(target)), phone.Text("txtResult"))
    End Sub

    <Fact>
    Public Sub UndoTakesBackTheLastDart()
        Dim phone As New PhoneDriver
        phone.Play(100, 240, 132, 240, 68)
        ' Undoing the Double 20 reopens the turn, so the result and score clear and hint becomes
        ' usable again.
        phone.Button("undo").Press()

        Assert.Equal("Triple 20", phone.Text("txtHits").Trim)
        Assert.Equal(Visibility.Collapsed, phone.Find(Of Image)("imgDart2").Visibility)
        Assert.Equal("", phone.Text("txtResult") & phone.Text("txtScore"))
        Assert.True(phone.Button("hint").IsEnabled)

        ' With no dart left undo is disabled, so a hint showing stays.
        phone.Button("undo").Press()
        phone.Button("hint").Press()
        phone.Button("undo").Press()
        Assert.Equal(Message("MsgFirstDartMessage", 40), phone.Text("txtResult"))
    End Sub

    <Fact>
    Public Sub RestartGivesANewTurn()
        Dim phone As New PhoneDriver
        phone.Play(100, 240, 132, 240, 150)
        phone.Button("restart").Press()

        ' The new target must still be a key of the app's outs.
        Assert.True(phone.App.Outs.ContainsKey(CInt(phone.Text("txtOut"))))
        Assert.Equal("", phone.Text("txtHits"))
        Assert.Equal(Visibility.Collapsed, phone.Find(Of Image)("imgDart1").Visibility)
        Assert.False(phone.Button("undo").IsEnabled)
        Assert.True(phone.Button("hint").IsEnabled)
    End Sub

    <Fact>
    Public Sub HintShowsWhatTheRouteLeaves()
        Dim phone As New PhoneDriver
        phone.Play(100)
        phone.Button("hint").Press()

        Assert.Equal(Message("MsgFirstDartMessage", 40), phone.Text("txtResult"))
    End Sub

    <Theory>
    <InlineData(40, "MsgTakeYourOut", 0)>
    <InlineData(100, "MsgTakeYourOut", 0, 240, 132)>
    <InlineData(170, "MsgSecondDartMessage", 50, 240, 132)>
    <InlineData(57, "MsgSecondDartWarning+MsgSecondDartOutAvailable", 0, 240, 150)>
    <InlineData(100, "MsgSecondDartWarning+MsgSecondDartAlternateOut", 48, 240, 150)>
    <InlineData(170, "MsgSecondDartWarning+MsgSecondDartNoOutAvailable", 0, 240, 150)>
    <InlineData(61, "MsgSecondDartWarning+MsgSecondDartNoOutAvailable", 0, 240, 132)>
    <InlineData(170, "MsgSecondDartWarning+MsgSecondDartNoOutAvailable", 0, 268, 154)>
    <InlineData(170, "MsgFinalDart", 120, 240, 132, 240, 132)>
    Public Sub EachStageGetsItsHint(ByVal target As Integer, ByVal hint As String, ByVal arg As Integer, ByVal ParamArray points() As Integer)
        Dim phone As New PhoneDriver
        ' arg fills the expected hint's placeholders; where the message has none, String.Format
        ' ignores it.
        phone.Play(target, points)
        phone.Button("hint").Press()

        Assert.Equal(Message(hint, arg), phone.Text("txtResult"))
    End Sub

    <Fact>
    Public Sub StandardRoutesMatchTheirTotalsAndEndOnADouble()
        Dim outs As New StandardOuts

        For Each route In outs
            ' Each route's key is the total it scores, and its last dart is a double.
            Assert.Equal(route.Key, route.Value.TotalValue)
            Assert.Equal(DartHit.MultiplierValues.Double, route.Value.Last.Multiplier)
        Next
        ' Range(40, 131) covers the totals 40 through 170. Reversed, the totals without a route
        ' must be exactly these seven, highest first.
        Assert.Equal({169, 168, 166, 165, 163, 162, 159}, Enumerable.Range(40, 131).Where(Function(total) Not outs.ContainsKey(total)).Reverse)
    End Sub

End Class
