' Runs a darts checkout practice page: a random target score is drawn, each tap on the board image
' becomes a dart hit, and when the turn ends the throws are judged against the recommended out
' held in the App's Outs table. A tap goes through CalculateHit, PlaceDart and UpdateLabelsOnHit,
' which calls ScoreHits once the turn is over. Every handler keeps the hit list, the three dart
' images and the app-bar buttons in step. The turn is saved to page State on leaving and rebuilt
' from it on a recreated page.
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Phone.Controls
Imports Microsoft.Phone.Shell
Imports Microsoft.Phone.Net.NetworkInformation

Public Class MainPage
    Inherits PhoneApplicationPage

    ''' <summary>
    ''' Sector numbers clockwise from the top of the board. 20 is at both ends because CInt(q / 18)
    ''' rounds angles near 0 degrees to index 0 and angles near 360 degrees to index 20, and both
    ''' lie in the top sector.
    ''' </summary>
    Private scores As New List(Of Integer)
    Private r As New Random
    ''' <summary>
    ''' Darts thrown this turn, at most three. Its count also decides which dart image and which
    ''' app-bar state apply.
    ''' </summary>
    Private hits As DartHitCollection
    ''' <summary>
    ''' True until the page is first navigated away from. OnNavigatedTo restores from State only
    ''' while it is still True, so a page that stayed alive keeps its own fields.
    ''' </summary>
    Private isNewInstance As Boolean

    ' Constructor
    Public Sub New()
        InitializeComponent()
        ' Must run before Restart, which enables and disables app-bar buttons by index.
        AddApplicationButtons()

        hits = New DartHitCollection

        With scores
            .Add(20)
            .Add(1)
            .Add(18)
            .Add(4)
            .Add(13)
            .Add(6)
            .Add(10)
            .Add(15)
            .Add(2)
            .Add(17)
            .Add(3)
            .Add(19)
            .Add(7)
            .Add(16)
            .Add(8)
            .Add(11)
            .Add(14)
            .Add(9)
            .Add(12)
            .Add(5)
            .Add(20)
        End With

        isNewInstance = True

        Restart()

    End Sub

    Private Sub board_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles pnlboard.MouseLeftButtonDown
        ' Ignores taps once three darts are thrown or the total already reaches the target, which
        ' are exactly the cases in which ScoreHits has judged the turn.
        If hits.Count < 3 AndAlso hits.TotalValue < CInt(txtOut.Text) Then
            CalculateHit(e.GetPosition(pnlboard))
        End If
    End Sub

    Private Sub MainPage_OrientationChanged(ByVal sender As Object, ByVal e As Microsoft.Phone.Controls.OrientationChangedEventArgs) Handles Me.OrientationChanged
        Select Case e.Orientation
            Case PageOrientation.Landscape, PageOrientation.LandscapeLeft, PageOrientation.LandscapeRight
                MainPanel.Orientation = System.Windows.Controls.Orientation.Horizontal
                StatPanel.Orientation = System.Windows.Controls.Orientation.Vertical

                txtResult.Width = 180

            Case PageOrientation.Portrait, PageOrientation.PortraitUp, PageOrientation.PortraitDown
                MainPanel.Orientation = System.Windows.Controls.Orientation.Vertical
                StatPanel.Orientation = System.Windows.Controls.Orientation.Horizontal

                txtResult.Width = 440
        End Select
    End Sub

    Private Sub RestartButton_Click(ByVal s As Object, ByVal e As EventArgs)
        Restart()
    End Sub

    Private Sub UndoButton_Click(ByVal s As Object, ByVal e As EventArgs)
        If hits.Count > 0 Then
            hits.RemoveAt(hits.Count - 1)
        End If

        ' Hides the images for darts beyond the new count. For example, going from 3 hits to 2
        ' hides only imgDart3.
        Select Case hits.Count
            Case 0
                imgDart1.Visibility = Windows.Visibility.Collapsed
                imgDart2.Visibility = Windows.Visibility.Collapsed
                imgDart3.Visibility = Windows.Visibility.Collapsed
            Case 1
                imgDart2.Visibility = Windows.Visibility.Collapsed
                imgDart3.Visibility = Windows.Visibility.Collapsed
            Case 2
                imgDart3.Visibility = Windows.Visibility.Collapsed
        End Select

        txtHits.Text = hits.HitDescription
        ' The turn is no longer complete, so the verdict and score are cleared and the hint button
        ' can come back on.
        txtResult.Text = ""
        txtScore.Text = ""
        CType(ApplicationBar.Buttons(2), ApplicationBarIconButton).IsEnabled = hits.Count < 3
        CType(ApplicationBar.Buttons(0), ApplicationBarIconButton).IsEnabled = hits.Count > 0
    End Sub

    Private Sub HintButton_Click(ByVal s As Object, ByVal e As EventArgs)
        ' Restart only draws targets that App.Outs contains, and a restored target was saved from
        ' txtOut, so this lookup finds an entry.
        Dim standardOut As DartHitCollection = CType(Application.Current, App).Outs(CInt(txtOut.Text))

        Select Case hits.Count
            Case 0
                If standardOut.Count = 1 Then
                    txtResult.Text = My.Resources.AppResources.MsgTakeYourOut
                Else
                    ' With no dart thrown and a multi-dart out, the message gets what remains
                    ' after the recommended first dart. For example, a target of 100 with a first
                    ' dart worth 60 gives 40.
                    txtResult.Text = String.Format(My.Resources.AppResources.MsgFirstDartMessage, CInt(txtOut.Text) - standardOut(0).Value)
                End If

            Case 1
                ' The standard out is still on only if the first dart matches the recommendation
                ' in both base value and multiplier.
                If hits(0).BaseValue = standardOut(0).BaseValue AndAlso hits(0).Multiplier = standardOut(0).Multiplier Then
                    If standardOut.Count = 2 Then
                        txtResult.Text = My.Resources.AppResources.MsgTakeYourOut
                    Else
                        txtResult.Text = String.Format(My.Resources.AppResources.MsgSecondDartMessage, CInt(txtOut.Text) - standardOut(0).Value - standardOut(1).Value)
                    End If

                Else
                    Dim AltOut As DartHitCollection

                    txtResult.Text = My.Resources.AppResources.MsgSecondDartWarning
                    ' Otherwise the advice depends on the remaining score. From 2 to 40 it reports
                    ' that an out is available. Above that it looks up another recommended out and
                    ' accepts it only if its darts fit in the two that are left.
                    If CInt(txtOut.Text) - hits.TotalValue <= 40 AndAlso CInt(txtOut.Text) - hits.TotalValue > 1 Then
                        txtResult.Text &= My.Resources.AppResources.MsgSecondDartOutAvailable
                    ElseIf CType(Application.Current, App).Outs.ContainsKey(CInt(txtOut.Text) - hits.TotalValue) Then
                        AltOut = CType(Application.Current, App).Outs(CInt(txtOut.Text) - hits.TotalValue)
                        If AltOut.Count <= 3 - hits.Count Then
                            ' Shows the part of the alternative out scored before its last dart,
                            ' which is its total minus the final dart's value.
                            txtResult.Text &= String.Format(My.Resources.AppResources.MsgSecondDartAlternateOut, AltOut.TotalValue - AltOut(AltOut.Count - 1).Value)
                        Else
                            txtResult.Text &= My.Resources.AppResources.MsgSecondDartNoOutAvailable
                        End If
                    Else
                        txtResult.Text &= My.Resources.AppResources.MsgSecondDartNoOutAvailable
                    End If

                End If

            Case 2
                ' With two darts down, the message only carries the current total. With three
                ' darts nothing is set, because UpdateLabelsOnHit has disabled the hint button.
                txtResult.Text = String.Format(My.Resources.AppResources.MsgFinalDart, hits.TotalValue)
        End Select
    End Sub

    Private Sub CalculateHit(ByVal pt As Point)
        ' Centre of the board in pnlboard coordinates. The ring radii below are in pixels from
        ' this point.
        Dim c As Point = New Point(240, 240)
        Dim dx = Math.Abs(c.X - pt.X)
        Dim dy = Math.Abs(c.Y - pt.Y)

        ' Unrounded, so dy / dh stays within the range of Acos and Asin below. A tap on the centre
        ' gives 0, which is handled first because dh is a divisor below.
        Dim dh As Double = Math.Sqrt(Math.Pow(dx, 2) + Math.Pow(dy, 2))
        Dim q As Integer

        If dh = 0 Then
            q = 0
        Else
            ' Turns the tap into an angle q in degrees, clockwise from straight up. A tap directly
            ' right of centre has dy = 0 and gives Asin(0) + 90 = 90. A tap straight up gives
            ' Acos(1) = 0, and one just left of straight up gives nearly 360.
            Select Case True
                Case pt.X >= c.X And pt.Y < c.Y
                    q = CInt(Math.Acos(dy / dh) * 180 / Math.PI)
                Case pt.X >= c.X And pt.Y >= c.Y
                    q = CInt(Math.Asin(dy / dh) * 180 / Math.PI) + 90
                Case pt.X < c.X And pt.Y >= c.Y
                    q = CInt(Math.Acos(dy / dh) * 180 / Math.PI) + 180
                Case pt.X < c.X And pt.Y < c.Y
                    q = CInt(Math.Asin(dy / dh) * 180 / Math.PI) + 270
            End Select
        End If

        ' Rings by rounded distance: 0–12 is the inner bull, scored as double 25; 13–33 the outer
        ' bull; 101–115 the treble ring; 165–180 the double ring; other distances up to 180 are
        ' singles. For example, q = 90 gives index 5, which is sector 6.
        Select Case CInt(dh)
            Case 0 To 12
                hits.Add(New DartHit(25, DartHit.MultiplierValues.Double))
            Case 13 To 33
                hits.Add(New DartHit(25, DartHit.MultiplierValues.SingleOutside))
            Case 101 To 115
                hits.Add(New DartHit(scores(CInt(q / 18)), DartHit.MultiplierValues.Triple))
            Case 165 To 180
                hits.Add(New DartHit(scores(CInt(q / 18)), DartHit.MultiplierValues.Double))
            Case 181 To 999
                ' A tap off the board adds no hit and returns before any dart is placed or any
                ' label is refreshed.
                Return
            Case Else
                hits.Add(New DartHit(scores(CInt(q / 18)), DartHit.MultiplierValues.SingleOutside))
        End Select

        ' PlaceDart reads hits.Count, so it must run after the hit is added.
        PlaceDart(pt)
        UpdateLabelsOnHit()

    End Sub

    Private Sub UpdateLabelsOnHit()
        txtHits.Text = hits.HitDescription

        CType(ApplicationBar.Buttons(0), ApplicationBarIconButton).IsEnabled = hits.Count > 0
        CType(ApplicationBar.Buttons(2), ApplicationBarIconButton).IsEnabled = hits.Count < 3

        ' The turn ends when the total reaches or passes the target, or on the third dart. The
        ' restore path calls this too, so a saved finished turn is judged again.
        If hits.TotalValue >= CInt(txtOut.Text) Or hits.Count = 3 Then ScoreHits()
    End Sub

    Private Sub PlaceDart(ByVal p As Point)
        Select Case hits.Count
            Case 1
                With imgDart1
                    ' The image's top-left corner goes to the tap point, raised by 53 pixels.
                    .Margin = New Thickness(p.X, p.Y - 53, 0, 0)
                    .Visibility = Windows.Visibility.Visible
                End With
            Case 2
                With imgDart2
                    .Margin = New Thickness(p.X, p.Y - 53, 0, 0)
                    .Visibility = Windows.Visibility.Visible
                End With
            Case 3
                With imgDart3
                    .Margin = New Thickness(p.X, p.Y - 53, 0, 0)
                    .Visibility = Windows.Visibility.Visible
                End With
        End Select
    End Sub

    Private Sub ScoreHits()
        Dim iOut As Integer = CInt(txtOut.Text)
        Dim strResult As String
        Dim Outs As StandardOuts = CType(Application.Current, App).Outs

        ' Case order matters. A last dart that is not a double is reported first, even when the
        ' total matches or passes the target.
        Select Case True
            Case hits(hits.Count - 1).Multiplier <> DartHit.MultiplierValues.Double
                strResult = String.Format(My.Resources.AppResources.MsgResultNoDouble, Outs(iOut))
            Case hits.TotalValue = iOut
                ' A perfect result needs the same number of darts as the recommended out, each
                ' equal in base value and multiplier. Any other route to the exact total counts as
                ' a good throw.
                If Outs(iOut).Count = hits.Count Then
                    Select Case True
                        Case Outs(iOut).Count = 3 AndAlso hits(0).BaseValue = Outs(iOut)(0).BaseValue AndAlso hits(0).Multiplier = Outs(iOut)(0).Multiplier _
                                                   AndAlso hits(1).BaseValue = Outs(iOut)(1).BaseValue AndAlso hits(1).Multiplier = Outs(iOut)(1).Multiplier _
                                                   AndAlso hits(2).BaseValue = Outs(iOut)(2).BaseValue AndAlso hits(2).Multiplier = Outs(iOut)(2).Multiplier
                            strResult = My.Resources.AppResources.MsgResultPerfectThrows
                        Case Outs(iOut).Count = 2 AndAlso hits(0).BaseValue = Outs(iOut)(0).BaseValue AndAlso hits(0).Multiplier = Outs(iOut)(0).Multiplier _
                                                   AndAlso hits(1).BaseValue = Outs(iOut)(1).BaseValue AndAlso hits(1).Multiplier = Outs(iOut)(1).Multiplier
                            strResult = My.Resources.AppResources.MsgResultPerfectThrows
                        Case Outs(iOut).Count = 1 AndAlso hits(0).BaseValue = Outs(iOut)(0).BaseValue AndAlso hits(0).Multiplier = Outs(iOut)(0).Multiplier
                            strResult = My.Resources.AppResources.MsgResultPerfectThrow
                        Case Else
                            strResult = String.Format(My.Resources.AppResources.MsgResultGoodThrows, Outs(iOut))
                    End Select
                Else
                    strResult = String.Format(My.Resources.AppResources.MsgResultGoodThrows, Outs(iOut))
                End If
            Case hits.TotalValue > iOut
                strResult = String.Format(My.Resources.AppResources.MsgResultBusted, Outs(iOut))
            ' Reached only when the last dart is a double and the total is below the target, which
            ' happens only on the third dart.
            Case Else
                strResult = String.Format(My.Resources.AppResources.MsgResultNoOut, Outs(iOut))
        End Select

        txtResult.Text = strResult
        txtScore.Text = hits.TotalValue.ToString
        CType(ApplicationBar.Buttons(2), ApplicationBarIconButton).IsEnabled = False    'disable hint button after scoring
    End Sub

    Private Sub Restart()
        imgDart1.Visibility = Windows.Visibility.Collapsed
        imgDart2.Visibility = Windows.Visibility.Collapsed
        imgDart3.Visibility = Windows.Visibility.Collapsed

        hits.Clear()

        Do
            ' Random.Next excludes its upper bound, so targets run from 2 to 169. A target is
            ' redrawn until App.Outs has an out for it, because the hint and scoring code look it
            ' up without checking.
            txtOut.Text = r.Next(2, 170).ToString
        Loop While Not CType(Application.Current, App).Outs.ContainsKey(CInt(txtOut.Text))

        txtScore.Text = ""
        txtResult.Text = ""
        txtHits.Text = ""

        CType(ApplicationBar.Buttons(0), ApplicationBarIconButton).IsEnabled = False
        CType(ApplicationBar.Buttons(2), ApplicationBarIconButton).IsEnabled = True
    End Sub

    Private Sub GoToOutChart(ByVal s As Object, ByVal e As EventArgs)
        NavigationService.Navigate(New Uri("/OutChart.xaml", UriKind.Relative))
    End Sub

    Protected Overrides Sub OnNavigatedFrom(ByVal e As System.Windows.Navigation.NavigationEventArgs)
        State("Out") = txtOut.Text
        ' Each dart's value, multiplier and image margin are saved under numbered keys. For a
        ' missing dart only its Dart key is removed, since OnNavigatedTo uses those keys alone to
        ' decide which hits to rebuild.
        If hits.Count > 0 Then
            State("Hit1Value") = hits(0).BaseValue
            State("Hit1Multiplier") = hits(0).Multiplier
            State("Dart1") = imgDart1.Margin
        Else
            State.Remove("Dart1")
        End If

        If hits.Count > 1 Then
            State("Hit2Value") = hits(1).BaseValue
            State("Hit2Multiplier") = hits(1).Multiplier
            State("Dart2") = imgDart2.Margin
        Else
            State.Remove("Dart2")
        End If

        If hits.Count > 2 Then
            State("Hit3Value") = hits(2).BaseValue
            State("Hit3Multiplier") = hits(2).Multiplier
            State("Dart3") = imgDart3.Margin
        Else
            State.Remove("Dart3")
        End If

        ' Marks the instance as live, so a later return to this same object skips restoring.
        isNewInstance = False
        MyBase.OnNavigatedFrom(e)
    End Sub

    Protected Overrides Sub OnNavigatedTo(ByVal e As System.Windows.Navigation.NavigationEventArgs)
        ' Rebuilds the turn only on a freshly constructed page that has saved state, replacing the
        ' random target Restart drew in the constructor. Darts are added in order, so their
        ' indexes match the saved ones.
        If isNewInstance AndAlso State.ContainsKey("Out") Then
            txtOut.Text = CStr(State("Out"))
            If State.ContainsKey("Dart1") Then
                ' The saved multiplier is read back through CInt and then cast to
                ' DartHit.MultiplierValues.
                hits.Add(New DartHit(CInt(State("Hit1Value")), CType(CInt(State("Hit1Multiplier")), DartHit.MultiplierValues)))
                imgDart1.Margin = CType(State("Dart1"), Thickness)
                imgDart1.Visibility = Windows.Visibility.Visible
            End If

            If State.ContainsKey("Dart2") Then
                hits.Add(New DartHit(CInt(State("Hit2Value")), CType(CInt(State("Hit2Multiplier")), DartHit.MultiplierValues)))
                imgDart2.Margin = CType(State("Dart2"), Thickness)
                imgDart2.Visibility = Windows.Visibility.Visible
            End If

            If State.ContainsKey("Dart3") Then
                hits.Add(New DartHit(CInt(State("Hit3Value")), CType(CInt(State("Hit3Multiplier")), DartHit.MultiplierValues)))
                imgDart3.Margin = CType(State("Dart3"), Thickness)
                imgDart3.Visibility = Windows.Visibility.Visible
            End If

            UpdateLabelsOnHit()
        End If

        MyBase.OnNavigatedTo(e)
    End Sub

    Private Sub AddApplicationButtons()
        ' The Add order fixes the button indexes used elsewhere: btnUndo 0, btnRestart 1, btnHints
        ' 2.
        Dim btnUndo, btnHints, btnRestart As ApplicationBarIconButton
        Dim btnMenuOut As ApplicationBarMenuItem

        btnUndo = New ApplicationBarIconButton
        With btnUndo
            .IconUri = New Uri("/Images/appbar.cancel.rest.png", UriKind.Relative)
            .Text = My.Resources.AppResources.MainPageCancelButton
        End With

        AddHandler btnUndo.Click, AddressOf UndoButton_Click
        ApplicationBar.Buttons.Add(btnUndo)

        btnRestart = New ApplicationBarIconButton
        With btnRestart
            .IconUri = New Uri("/Images/appbar.refresh.rest.png", UriKind.Relative)
            .Text = My.Resources.AppResources.MainPageRestartButton
        End With
        AddHandler btnRestart.Click, AddressOf RestartButton_Click
        ApplicationBar.Buttons.Add(btnRestart)

        btnHints = New ApplicationBarIconButton
        With btnHints
            .IconUri = New Uri("/Images/appbar.questionmark.rest.png", UriKind.Relative)
            .Text = My.Resources.AppResources.MainPageHintButton
        End With
        AddHandler btnHints.Click, AddressOf HintButton_Click
        ApplicationBar.Buttons.Add(btnHints)

        btnMenuOut = New ApplicationBarMenuItem
        With btnMenuOut
            .Text = My.Resources.AppResources.OutChartTitle
        End With
        AddHandler btnMenuOut.Click, AddressOf GoToOutChart
        ApplicationBar.MenuItems.Add(btnMenuOut)
    End Sub

End Class
