' Stand-in for the ActiveReports engine (see README): the sections of a report and their controls.
Namespace DataDynamics.ActiveReports

  Public Class Section
    Public Name As String
    Public Height As Single
    Public BackColor As Color = Color.Empty
    Public ReadOnly Controls As New List(Of ARControl)
    Public Event Format As EventHandler

    Friend Sub OnFormat()
      RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
  End Class

  Public Class PageHeader
    Inherits Section
  End Class

  Public Class PageFooter
    Inherits Section
  End Class

  Public Class GroupFooter
    Inherits Section
  End Class

  ''' <summary>A group starts where the value of DataField changes.</summary>
  Public Class GroupHeader
    Inherits Section
    Public DataField As String
    Public NewPage As Boolean
    Friend mintStartPage As Integer
  End Class

  Public Class Detail
    Inherits Section
    Friend ReadOnly mstrBookmarks As New List(Of String)

    Public Sub AddBookmark(ByVal text As String)
      mstrBookmarks.Add(text)
    End Sub
  End Class

  Public Class ARControl
    Public Name As String
    Public Left, Top, Width, Height As Single
    Public Visible As Boolean = True
    Public Text As String
    Public DataField As String
    Public Alignment As StringAlignment
  End Class

  Public Class Label
    Inherits ARControl
  End Class

  Public Class Line
    Inherits ARControl
  End Class

  ''' <summary>
  ''' SummaryType "Sum" adds up DataField over the records of SummaryGroup's group; "PageCount" is the
  ''' page number, restarting at each group of SummaryGroup when SummaryRunning is Group.
  ''' </summary>
  Public Class TextBox
    Inherits ARControl
    Public OutputFormat As String
    Public SummaryType As String
    Public SummaryRunning As SummaryRunning
    Public SummaryGroup As String
    Friend mdecSum As Decimal
  End Class

End Namespace
