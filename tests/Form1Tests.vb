Public Class Form1Tests

    <Fact>
    Public Sub StartShowsTitleIconHelpMenuAndControls()
        Using form As New Form1()
            Assert.Equal("Windows Update Restored v5 Checker", form.Text)
            Assert.NotNull(form.Icon)
            Dim help As MenuItem = form.Menu.MenuItems(0)
            Assert.Equal("Help", help.Text)
            Assert.Equal({"Support Center", "About"}, help.MenuItems.Cast(Of MenuItem).Select(Function(item) item.Text))
            Assert.Equal({"Download Patcher", "WSUS Registry Applied: ", "Current WUWeb DLL Version: ", "Current WUWeb DLL Description: ",
                          "Launch v5", "Status: STATUS", "Windows Update Restored website"},
                         form.Controls.Cast(Of Control).Select(Function(control) control.Text))
        End Using
    End Sub
End Class
