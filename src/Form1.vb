' Draws this form's menu items by hand. Each item's MeasureItem and DrawItem handlers pass the
' work to the shared MeasureItems and DrawItems routines. For each paint, a handler loads an icon
' from the relative iconmenu folder, hands it to DrawItems and then disposes it. Clicks either put
' text in the title bar, toggle a check mark or close the form. Main runs the message loop until
' the form closes.
Imports System.Drawing.Drawing2D
Imports System.Reflection

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment, and Application.Run blocks here until the
    ''' form is closed.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Text = MenuItem2.Text
    End Sub

    Private Sub MenuItem2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MenuItem2.DrawItem
        ' The path is relative to the working directory, and the icon is loaded again every time
        ' the item repaints.
        Dim m_Icon As New Icon("iconmenu\Open.ico")
        DrawItems(e, MenuItem2, m_Icon)
        m_Icon.Dispose()

    End Sub

    Private Sub MenuItem2_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MenuItem2.MeasureItem
        MeasureItems(e, MenuItem2)
    End Sub

    Private Sub MenuItem3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MenuItem3.DrawItem
        Dim m_Icon As New Icon("iconmenu\Save.ico")
        ' Passing Nothing sends DrawItems down its no-icon branch, so this item shows a drawn
        ' check mark when Checked.
        DrawItems(e, MenuItem3, Nothing)
        m_Icon.Dispose()

    End Sub

    Private Sub MenuItem3_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MenuItem3.MeasureItem
        MeasureItems(e, MenuItem3)
    End Sub

    Private Sub MenuItem5_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MenuItem5.DrawItem

        e.Graphics.CompositingQuality = CompositingQuality.HighQuality
        Dim m_Icon As New Icon("iconmenu\exit.ico")
        DrawItems(e, MenuItem5, m_Icon)
        m_Icon.Dispose()
    End Sub

    Private Sub MenuItem5_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MenuItem5.MeasureItem
        MeasureItems(e, MenuItem5)
    End Sub
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Me.Close()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' The new Checked value only shows on the next repaint, when DrawItems draws the frame and
        ' check mark.
        MenuItem3.Checked = Not MenuItem3.Checked
        Me.Text = System.Reflection.Assembly.GetExecutingAssembly().Location
    End Sub
End Class
