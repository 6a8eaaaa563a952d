' Checks the state the app starts in: it lands on MainPage with a target from the app's outs,
' blank score fields and the app bar laid out.
Imports Microsoft.Phone.Shell
Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub StartShowsANewTurnOnMainPage()
        Dim phone As New PhoneDriver

        Assert.IsType(Of MainPage)(phone.Page)
        Assert.Same(phone.App.RootFrame, phone.App.RootVisual)
        Assert.True(phone.App.Outs.ContainsKey(CInt(phone.Text("txtOut"))))
        Assert.Equal("", phone.Text("txtScore") & phone.Text("txtHits") & phone.Text("txtResult"))
        Dim buttons = phone.Page.ApplicationBar.Buttons.Cast(Of ApplicationBarIconButton)
        Assert.Equal({"undo", "restart", "hint"}, buttons.Select(Function(b) b.Text))
        ' Undo starts disabled because no dart has been thrown yet, while restart and hint can be
        ' used at once.
        Assert.Equal({False, True, True}, buttons.Select(Function(b) b.IsEnabled))
        Assert.Equal("out chart", CType(phone.Page.ApplicationBar.MenuItems(0), ApplicationBarMenuItem).Text)
    End Sub

End Class
