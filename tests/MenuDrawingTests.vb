Imports System.Drawing.Text
Imports System.Reflection

Public Class MenuDrawingTests
    ''' <summary>
    ''' xUnit creates a new class instance for each test, so each test gets its own Form1 and
    ''' disabling Guardar in one test doesn't affect the others.
    ''' </summary>
    Private ReadOnly f As New Form1()

    ' MenuItem's OnMeasureItem and OnDrawItem are protected; they raise the events Form1 handles.
    Private Shared Sub Raise(ByVal item As MenuItem, ByVal name As String, ByVal args As EventArgs)
        ' Reflection finds the protected instance method by name, and Invoke passes the event args
        ' as its single parameter.
        GetType(MenuItem).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, New Object() {args})
    End Sub

    Private Shared Function Paint(ByVal item As MenuItem, ByVal state As DrawItemState) As Bitmap
        ' The 120x22 canvas matches the measured item height, and the Magenta fill marks every
        ' pixel the drawing code left untouched.
        Dim bmp As New Bitmap(120, 22)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Magenta)
            Raise(item, "OnDrawItem", New DrawItemEventArgs(g, SystemFonts.MenuFont, New Rectangle(0, 0, 120, 22), 0, state))
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub MeasureGivesHeight22AndTextWithShortcutPlus10()
        ' Nuevo carries a tab-separated shortcut and Salir has none, so the loop below covers both
        ' layouts.
        Assert.Equal("&Nuevo" & vbTab & "Alt+F10", GetRealText(f.MenuItem2))
        Assert.Equal("&Salir", GetRealText(f.MenuItem5))
        Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp), tf As New StringFormat()
            tf.HotkeyPrefix = HotkeyPrefix.Show
            ' The expected width assumes measurement with Arial 8, visible hotkey prefixes and a
            ' tab stop at 60.
            tf.SetTabStops(60, New Single() {0})
            For Each item As MenuItem In New MenuItem() {f.MenuItem2, f.MenuItem5}
                Dim e As New MeasureItemEventArgs(g, item.Index)
                Raise(item, "OnMeasureItem", e)
                Assert.Equal(22, e.ItemHeight)
                ' CInt rounds the measured width before adding 10, so a width of 73.6 expects an
                ' ItemWidth of 84.
                Assert.Equal(CInt(g.MeasureString(GetRealText(item), New Font("Arial", 8), 10000, tf).Width) + 10, e.ItemWidth)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MarginShowsTickForGuardarAndFrameOnlyForCheckedIcon()
        ' The pixel at (8,13) lies in Guardar's left margin, where its tick is black when enabled
        ' and gray once disabled.
        Assert.Equal(Color.Black.ToArgb(), Paint(f.MenuItem3, DrawItemState.None).GetPixel(8, 13).ToArgb())
        f.MenuItem3.Enabled = False
        Assert.Equal(Color.Gray.ToArgb(), Paint(f.MenuItem3, DrawItemState.None).GetPixel(8, 13).ToArgb())

        Dim nuevo As Bitmap = Paint(f.MenuItem2, DrawItemState.None)
        ' Nuevo gets a dark gray frame but no tick, and Salir gets no frame at all.
        Assert.Equal(Color.DarkGray.ToArgb(), nuevo.GetPixel(1, 10).ToArgb())
        Assert.Equal(Color.DarkGray.ToArgb(), nuevo.GetPixel(3, 10).ToArgb())
        Assert.Equal(Color.Magenta.ToArgb(), nuevo.GetPixel(8, 13).ToArgb())

        Assert.Equal(Color.Magenta.ToArgb(), Paint(f.MenuItem5, DrawItemState.None).GetPixel(1, 10).ToArgb())
    End Sub

    <Fact>
    Public Sub BackgroundFrom24PxIsGradientWhenSelectedElseControl()
        Dim selected As Bitmap = Paint(f.MenuItem5, DrawItemState.Selected)
        ' Column 23 stays Magenta, so the background fill starts at x 24 and leaves the margin
        ' alone.
        Assert.Equal(Color.Magenta.ToArgb(), selected.GetPixel(23, 21).ToArgb())
        Dim start As Color = selected.GetPixel(24, 21)
        ' A tolerance of 2 on red and blue allows for gradient interpolation in its first column.
        Assert.InRange(start.R - Color.MidnightBlue.R, -2, 2)
        Assert.InRange(start.B - Color.MidnightBlue.B, -2, 2)
        Assert.True(selected.GetPixel(119, 21).R > start.R + 60, "lighter toward LightBlue")

        Assert.Equal(SystemColors.Control.ToArgb(), Paint(f.MenuItem5, DrawItemState.None).GetPixel(24, 21).ToArgb())
    End Sub
End Class
