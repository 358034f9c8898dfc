' Stand-in for the ActiveReports viewer (see README): draws a Document's pages one below the other
' and lists its bookmarks; choosing a bookmark scrolls to its page.
Namespace DataDynamics.ActiveReports.Viewer

  Public Class Viewer
    Inherits UserControl

    Private Const DPI As Single = 96, GAP As Integer = 16
    Private ReadOnly mlstBookmarks As New ListBox With {.Dock = DockStyle.Left, .Width = 320}
    Private ReadOnly mpnlPages As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.Gray}
    Private ReadOnly mpicPages As New PictureBox
    Private mdoc As Document

    Public Sub New()
      mpnlPages.Controls.Add(mpicPages)
      Controls.Add(mpnlPages)
      Controls.Add(mlstBookmarks)
      AddHandler mpicPages.Paint, AddressOf PaintPages
      AddHandler mlstBookmarks.SelectedIndexChanged,
        Sub() mpnlPages.AutoScrollPosition = New Point(0, (mdoc.Bookmarks(mlstBookmarks.SelectedIndex).Page - 1) * PagePitch())
    End Sub

    Public Property Document As Document
      Get
        Return mdoc
      End Get
      Set(ByVal value As Document)
        mdoc = value
        mlstBookmarks.Items.Clear()
        mlstBookmarks.Items.AddRange(value.Bookmarks.Select(Function(b) CObj(b.Text)).ToArray)
        mpicPages.Size = New Size(value.PageWidth * DPI, value.Pages.Count * PagePitch())
        mpicPages.Invalidate()
      End Set
    End Property

    Private Function PagePitch() As Integer
      Return mdoc.PageHeight * DPI + GAP
    End Function

    Private Sub PaintPages(ByVal sender As Object, ByVal e As PaintEventArgs)
      Dim g = e.Graphics
      For p = 0 To mdoc.Pages.Count - 1
        Dim y0 = p * PagePitch()
        g.FillRectangle(Brushes.White, 0, y0, mdoc.PageWidth * DPI, mdoc.PageHeight * DPI)
        For Each it In mdoc.Pages(p).Items
          Dim r As New RectangleF(it.Bounds.X * DPI, y0 + it.Bounds.Y * DPI, it.Bounds.Width * DPI, it.Bounds.Height * DPI)
          If Not it.BackColor.IsEmpty Then
            Using b As New SolidBrush(it.BackColor)
              g.FillRectangle(b, r)
            End Using
          ElseIf it.IsLine Then
            g.DrawLine(Pens.Black, r.Left, r.Top, r.Right, r.Bottom)
          Else
            ' Every text is drawn in a generic sans-serif font sized from its box at a fixed 96
            ' DPI, unlike the ActiveReports viewer, which uses each control's own font.
            Using f As New Font(FontFamily.GenericSansSerif, Math.Min(r.Height * 0.55F, 0.22F * DPI), GraphicsUnit.Pixel),
                  sf As New StringFormat With {.Alignment = it.Alignment, .LineAlignment = StringAlignment.Center}
              g.DrawString(it.Text, f, Brushes.Black, r, sf)
            End Using
          End If
        Next
      Next
    End Sub
  End Class

End Namespace
