<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds a fresh Form1 and drives its menu with PerformClick, which raises the items'
''' Click events directly.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub StartOpensMdiWindowWithArchivoMenu()
        Dim f As New Form1()
        Assert.True(f.IsMdiContainer)
        ' The blank placeholder icon of Form1.resx is transparent.
        Assert.Equal(0, f.Icon.ToBitmap().GetPixel(8, 8).A)
        Dim archivo As MenuItem = Assert.Single(f.Menu.MenuItems.Cast(Of MenuItem)())
        Assert.Equal("&Archivo", archivo.Text)
        ' The "-" entry is a separator, and Assert.Equal compares the arrays element by element,
        ' so the menu order is checked too.
        Assert.Equal(New String() {"&Nuevo", "&Guardar", "-", "&Salir"}, archivo.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text).ToArray())
    End Sub

    <Fact>
    Public Sub GuardarTogglesItsTickAndShowsTheProgramPath()
        Dim f As New Form1()
        ' Guardar starts checked, so the first click clears the tick and the second restores it:
        ' the click flips Checked rather than setting it.
        f.MenuItem3.PerformClick()
        Assert.False(f.MenuItem3.Checked)
        Assert.Equal(GetType(Form1).Assembly.Location, f.Text)
        f.MenuItem3.PerformClick()
        Assert.True(f.MenuItem3.Checked)
    End Sub

    <Fact>
    Public Sub SalirClosesTheForm()
        Dim f As New Form1()
        ' Show is needed so that Salir's click closes a displayed form, which then reports
        ' IsDisposed.
        f.Show()
        f.MenuItem5.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub
End Class
