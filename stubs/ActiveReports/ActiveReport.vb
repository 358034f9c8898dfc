' Stand-in for the ActiveReports engine (see README): a plain renderer of unbound reports, written
' for YD6022 from what its report calls. Positions are in inches; the layout file gives twips.
Namespace DataDynamics.ActiveReports

  Public Enum SummaryRunning
    None
    Group
    All
  End Enum

  Public Class Field
    Public Value As Object
  End Class

  Public Class FieldCollection
    Inherits Dictionary(Of String, Field)
    Public Overloads Sub Add(ByVal name As String)
      Add(name, New Field)
    End Sub
  End Class

  Public Class SectionCollection
    Inherits ObjectModel.KeyedCollection(Of String, Section)
    Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
      Return item.Name
    End Function
  End Class

  ''' <summary>
  ''' Runs an unbound report: DataInitialize, then FetchData until EOF, printing the group headers,
  ''' the detail and the group footers into Document's pages.
  ''' </summary>
  Public Class ActiveReport
    Public Class FetchEventArgs
      Inherits EventArgs
      Public EOF As Boolean
    End Class

    Public Event DataInitialize As EventHandler
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)
    Public ReadOnly Fields As New FieldCollection
    Public ReadOnly Sections As New SectionCollection
    Public ReadOnly Document As New Document

    Private msngLeft, msngRight, msngTop, msngBottom, msngY As Single
    Private mpage As Page
    Private mblnHeaderDue As Boolean

    ''' <summary>Builds the sections and their controls, in file order, from the rpx resource.</summary>
    Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
      Dim xml = XDocument.Load(type.Assembly.GetManifestResourceStream(resourceName)).Root
      Dim ps = xml.<PageSettings>.First
      Document.PageWidth = Val(ps.@PaperWidth) / 1440
      Document.PageHeight = Val(ps.@PaperHeight) / 1440
      msngLeft = Val(ps.@LeftMargin) / 1440
      msngRight = Document.PageWidth - Val(ps.@RightMargin) / 1440
      msngTop = Val(ps.@TopMargin) / 1440
      msngBottom = Document.PageHeight - Val(ps.@BottomMargin) / 1440
      For Each xs In xml.<Sections>.<Section>
        Dim s As Section = Activator.CreateInstance(System.Type.GetType("DataDynamics.ActiveReports." & xs.@Type))
        s.Name = xs.@Name
        s.Height = Val(xs.@Height) / 1440
        If TypeOf s Is GroupHeader Then
          CType(s, GroupHeader).DataField = xs.@DataField
          CType(s, GroupHeader).NewPage = xs.@NewPage = "Before"
        End If
        For Each xc In xs.<Control>
          Dim c As ARControl
          Select Case xc.@Type
            Case "AR.Label"
              c = New Label
            Case "AR.Field"
              c = New TextBox With {.OutputFormat = xc.@OutputFormat, .SummaryType = xc.@SummaryType,
                .SummaryRunning = [Enum].Parse(GetType(SummaryRunning), If(xc.@SummaryRunning, "None")), .SummaryGroup = xc.@SummaryGroup}
            Case Else
              ' In this stub, any control type other than a label or a field becomes a plain line,
              ' whereas ActiveReports renders its shapes, pictures and other controls as their own
              ' kinds.
              c = New Line
          End Select
          c.Name = xc.@Name
          c.Left = Val(xc.@Left) / 1440
          c.Top = Val(xc.@Top) / 1440
          c.Width = Val(xc.@Width) / 1440
          c.Height = Val(xc.@Height) / 1440
          c.Text = xc.@Caption
          c.DataField = xc.@DataField
          c.Visible = xc.@Visible <> "0"
          ' Only the text alignment is taken from Style here; ActiveReports also applies the
          ' style's font and colours, which this stub ignores.
          c.Alignment = If(xc.@Style Like "*right*", StringAlignment.Far, If(xc.@Style Like "*center*", StringAlignment.Center, StringAlignment.Near))
          s.Controls.Add(c)
        Next
        Sections.Add(s)
      Next
    End Sub

    Public Sub Run()
      RaiseEvent DataInitialize(Me, EventArgs.Empty)
      Dim heads = Sections.OfType(Of GroupHeader).ToList
      Dim foots = Sections.OfType(Of GroupFooter).Reverse.ToList
      Dim sums = Sections.SelectMany(Function(s) s.Controls).OfType(Of TextBox).Where(Function(t) t.SummaryType = "Sum").ToList
      Dim detail = Sections.OfType(Of Detail).First
      Dim prev As Dictionary(Of String, Object) = Nothing
      ' Closes the groups from level k inward, innermost first, with the previous record's values.
      Dim closeGroups = Sub(k As Integer)
                          For j = heads.Count - 1 To k Step -1
                            Print(foots(j), prev)
                          Next
                        End Sub
      Do
        Dim e As New FetchEventArgs
        RaiseEvent FetchData(Me, e)
        If e.EOF Then Exit Do
        Dim cur = Snapshot()
        Dim k = 0
        If prev IsNot Nothing Then
          k = heads.FindIndex(Function(h) Not Equals(cur(h.DataField), prev(h.DataField)))
          If k < 0 Then k = heads.Count
          closeGroups(k)
        End If
        For j = k To heads.Count - 1
          Dim name = heads(j).Name
          sums.Where(Function(t) t.SummaryGroup = name).ToList.ForEach(Sub(t) t.mdecSum = 0)
          Print(heads(j), cur)
        Next
        Print(detail, cur)
        sums.ForEach(Sub(t) t.mdecSum += CDec(cur(t.DataField)))
        prev = cur
      Loop
      If prev IsNot Nothing Then closeGroups(0)
      EndPage()
    End Sub

    Private Function Snapshot() As Dictionary(Of String, Object)
      Return Fields.ToDictionary(Function(f) f.Key, Function(f) f.Value.Value)
    End Function

    ''' <summary>Places a body section, starting a new page where it does not fit or asks for one.</summary>
    Private Sub Print(ByVal s As Section, ByVal values As Dictionary(Of String, Object))
      Dim h = TryCast(s, GroupHeader)
      If mpage Is Nothing OrElse (h IsNot Nothing AndAlso h.NewPage AndAlso Not mblnHeaderDue) OrElse msngY + s.Height > msngBottom Then
        EndPage()
        mpage = New Page
        Document.Pages.Add(mpage)
        mblnHeaderDue = True
        msngY = msngTop + Sections.OfType(Of PageHeader).Sum(Function(p) p.Height)
      End If
      If h IsNot Nothing Then h.mintStartPage = Document.Pages.Count
      If mblnHeaderDue Then
        mblnHeaderDue = False
        Sections.OfType(Of PageHeader).ToList.ForEach(Sub(p) Emit(p, Snapshot(), msngTop))
      End If
      Emit(s, values, msngY)
      msngY += s.Height
    End Sub

    Private Sub EndPage()
      If mpage Is Nothing Then Return
      Sections.OfType(Of PageFooter).ToList.ForEach(Sub(p) Emit(p, Snapshot(), msngBottom - p.Height))
    End Sub

    ''' <summary>Binds the section's controls, raises its Format event and prints what it then shows.</summary>
    Private Sub Emit(ByVal s As Section, ByVal values As Dictionary(Of String, Object), ByVal y As Single)
      For Each c In s.Controls
        Dim t = TryCast(c, TextBox)
        If t IsNot Nothing AndAlso t.SummaryType = "Sum" Then
          c.Text = Format(t.mdecSum, t.OutputFormat)
        ElseIf t IsNot Nothing AndAlso t.SummaryType = "PageCount" Then
          c.Text = Document.Pages.Count
          If t.SummaryRunning = SummaryRunning.Group Then c.Text = Document.Pages.Count - CType(Sections(t.SummaryGroup), GroupHeader).mintStartPage + 1
        ElseIf c.DataField <> "" Then
          c.Text = Format(values(c.DataField), t?.OutputFormat)
        End If
      Next
      s.OnFormat()
      If Not s.BackColor.IsEmpty Then
        mpage.Items.Add(New PageItem With {.Bounds = New RectangleF(msngLeft, y, msngRight - msngLeft, s.Height), .BackColor = s.BackColor})
      End If
      For Each c In s.Controls.Where(Function(x) x.Visible)
        mpage.Items.Add(New PageItem With {.Name = c.Name, .Text = c.Text, .IsLine = TypeOf c Is Line,
                        .Bounds = New RectangleF(msngLeft + c.Left, y + c.Top, c.Width, c.Height), .Alignment = c.Alignment})
      Next
      Dim d = TryCast(s, Detail)
      If d IsNot Nothing Then
        d.mstrBookmarks.ForEach(Sub(b) Document.Bookmarks.Add(New Bookmark With {.Text = b, .Page = Document.Pages.Count}))
        d.mstrBookmarks.Clear()
      End If
    End Sub
  End Class

End Namespace
