' Holds the shared owner-draw routines for menu items. MeasureItems sets an item's size from its
' text and shortcut. DrawItems paints a 24-pixel left column holding an icon or check mark, then
' the background and the text. Both routines use GetRealText, the same tab stops and one shared
' Arial 8 font, so the measured width matches the drawn text. Callers own the icon they pass, and
' DrawItems does not dispose it.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Module IconsMenuMain
    ''' <summary>
    ''' One font serves every measure and draw call and lives as long as the module.
    ''' </summary>
    Private m_Font As New Font("Arial", 8)

    Public Sub MeasureItems(ByVal EvMeasureItem As System.Windows.Forms.MeasureItemEventArgs, ByVal Mi As MenuItem)
        Dim tf As New StringFormat()
        Dim m_Size As SizeF
        ' define tab stops (left column for icons...)
        tf.HotkeyPrefix = HotkeyPrefix.Show
        ' This puts the tab that GetRealText inserts before the shortcut at a fixed offset, so
        ' shortcuts line up; it must match the tab stops in DrawItems.
        tf.SetTabStops(60, New Single() {0})

        ' A fixed 22 pixels leaves room for the 16x16 icon drawn at Top+2 and the 20-pixel check
        ' frame.
        EvMeasureItem.ItemHeight = 22
        ' A width of 10000 keeps the text from wrapping; for example, text measuring 73.4 gives an
        ' ItemWidth of 83.
        m_Size = EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, tf)
        EvMeasureItem.ItemWidth = CInt(m_Size.Width) + 10

        ' clean up
        tf.Dispose()
        tf = Nothing
    End Sub

    Public Sub DrawItems(ByVal EvDrawItems As System.Windows.Forms.DrawItemEventArgs, ByVal Mi As MenuItem, ByVal m_Icon As Icon)
        Dim MyBrush As Brush
        Dim TextBrush As Brush
        Dim m_GradientBrush As Boolean
        Dim bg As Rectangle
        Dim tf As StringFormat
        Dim BorderPen As Pen

        ' There are three cases: an icon (framed when checked), no icon but checked (frame plus a
        ' drawn check mark), or neither, which leaves the left column blank.
        If Not m_Icon Is Nothing Then
            If Not Mi.Checked Then
                EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 2, EvDrawItems.Bounds.Top + 2)
            Else
                EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 2, EvDrawItems.Bounds.Top + 2)
                If Not Mi.Enabled Then
                    BorderPen = New Pen(Color.DarkGray)
                Else
                    BorderPen = New Pen(Color.Gray)
                End If
                ' The outer frame is 20x20, and the inner 16x16 frame is inset by 2 so it hugs the
                ' icon; the frame is dark gray when disabled.
                EvDrawItems.Graphics.DrawRectangle(BorderPen, 1, EvDrawItems.Bounds.Top, 20, 20)
                EvDrawItems.Graphics.DrawRectangle(BorderPen, 3, EvDrawItems.Bounds.Top + 2, 16, 16)
                BorderPen.Dispose()
            End If

        ElseIf Mi.Checked Then
            If Not Mi.Enabled Then
                BorderPen = New Pen(Color.DarkGray)
            Else
                BorderPen = New Pen(Color.Gray)
            End If
            EvDrawItems.Graphics.DrawRectangle(BorderPen, 1, EvDrawItems.Bounds.Top, 20, 20)
            BorderPen.Dispose()
            ' These three points draw two strokes, from (15,Top+6) down to (8,Top+13) and then up
            ' to (5,Top+10).
            Dim Checkpoints(2) As Point
            Checkpoints(0) = New Point(15, EvDrawItems.Bounds.Top + 6)
            Checkpoints(1) = New Point(8, EvDrawItems.Bounds.Top + 13)
            Checkpoints(2) = New Point(5, EvDrawItems.Bounds.Top + 10)
            If Mi.Enabled Then
                EvDrawItems.Graphics.DrawLines(Pens.Black, Checkpoints)
            Else
                EvDrawItems.Graphics.DrawLines(Pens.Gray, Checkpoints)
            End If
        End If

        bg = EvDrawItems.Bounds
        ' Shifting X by 24 keeps the background fill out of the icon column.
        bg.X = bg.X + 24
        ' The flag notes that this brush was created here, so only it gets disposed and the shared
        ' SystemBrushes.Control does not.
        If (EvDrawItems.State And DrawItemState.Selected) Then
            MyBrush = New LinearGradientBrush(bg, Color.MidnightBlue, Color.LightBlue, LinearGradientMode.Horizontal)
            m_GradientBrush = True
        Else
            MyBrush = SystemBrushes.Control
        End If
        EvDrawItems.Graphics.FillRectangle(MyBrush, bg)

        If m_GradientBrush Then MyBrush.Dispose()
        MyBrush = Nothing

        ' define tab stops (left column for icons...)
        tf = New StringFormat()
        tf.HotkeyPrefix = HotkeyPrefix.Show
        tf.SetTabStops(60, New Single() {0})

        If Mi.Enabled Then
            TextBrush = New SolidBrush(EvDrawItems.ForeColor)
        Else
            ' Disabled items are drawn in gray, whatever the ForeColor is.
            TextBrush = New SolidBrush(Color.Gray)
        End If
        EvDrawItems.Graphics.DrawString(GetRealText(Mi), m_Font, TextBrush, EvDrawItems.Bounds.Left + 25, EvDrawItems.Bounds.Top + 2, tf)

        ' clean up
        TextBrush.Dispose()
        TextBrush = Nothing
        tf.Dispose()
        tf = Nothing

    End Sub

    Public Function GetRealText(ByVal Mi As MenuItem) As String
        Dim t As String
        t = Mi.Text
        ' Example: "&Nuevo" with AltF10 becomes "&Nuevo", a tab, then "Alt+F10".
        If Mi.ShowShortcut And (Mi.Shortcut <> Shortcut.None) Then
            Dim k As Keys = Mi.Shortcut
            t = t & vbTab & TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(k)
        End If
        Return t
    End Function
End Module
