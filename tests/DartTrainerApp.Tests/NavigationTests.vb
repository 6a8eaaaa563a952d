Imports System.Windows
Imports System.Windows.Controls
Imports Xunit

''' <summary>
''' Leaving MainPage and coming back: the out chart and the Back button.
''' </summary>
Public Class NavigationTests

    <Fact>
    Public Sub MenuItemOpensTheChartOfEveryStandardFinish()
        Dim phone As New PhoneDriver
        ' Button searches both the icon buttons and the menu items. The press navigates within
        ' Dispatch, so the chart is already showing when the press returns.
        phone.Button("out chart").Press()

        Assert.IsType(Of OutChart)(phone.Page)
        Dim rows = CType(phone.Find(Of ListBox)("lstOuts1").ItemsSource, IEnumerable(Of OutDisplay))
        Assert.Equal(124, rows.Count)
        Assert.Equal({"170", "T20,T20,D25"}, {rows.First.Value, rows.First.Hits})
        Assert.Equal({"40", "D20"}, {rows.Last.Value, rows.Last.Hits})
    End Sub

    <Fact>
    Public Sub TurnIsStillThereAfterTheChartAndBack()
        Dim phone As New PhoneDriver
        phone.Play(170, 240, 132, 240, 132)
        Dim page = phone.Page
        phone.Button("out chart").Press()
        ' The page was never tombstoned, so its journal entry still holds the page object and
        ' GoBack shows that same object again, which is why Same holds here.
        phone.App.RootFrame.GoBack()

        Assert.Same(page, phone.Page)
        Assert.Equal("170", phone.Text("txtOut"))
        Assert.Equal("Triple 20" & Environment.NewLine & "Triple 20", phone.Text("txtHits").Trim)
        Assert.Equal(Visibility.Visible, phone.Find(Of Image)("imgDart2").Visibility)
        Assert.True(phone.Button("undo").IsEnabled)
    End Sub

End Class
