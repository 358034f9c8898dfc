' Stand-in for the ActiveReports engine (see README): what a run printed, page by page.
Namespace DataDynamics.ActiveReports

  Public Class Document
    Public PageWidth, PageHeight As Single
    Public ReadOnly Pages As New List(Of Page)
    Public ReadOnly Bookmarks As New List(Of Bookmark)
  End Class

  Public Class Page
    Public ReadOnly Items As New List(Of PageItem)
  End Class

  ''' <summary>A printed control (its text or a line) or a section's background, in inches on the page.</summary>
  Public Class PageItem
    Public Name, Text As String
    Public IsLine As Boolean
    Public Bounds As RectangleF
    Public BackColor As Color
    Public Alignment As StringAlignment
  End Class

  ''' <summary>Page is the 1-based number of the page the bookmarked section printed on.</summary>
  Public Class Bookmark
    Public Text As String
    Public Page As Integer
  End Class

End Namespace
