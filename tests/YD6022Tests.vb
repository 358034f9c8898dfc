<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' YD6022 against the PostgreSQL database of App.config: each test starts from the same rows.
''' Store 1 sends from departments 10 and 20 to stores 2 and 3, store 2 sends to store 1.
''' </summary>
Public Class YD6022Tests
  Implements IDisposable

  ''' <summary>
  ''' xUnit builds a new instance for each test, so every test gets a freshly built form and
  ''' settings reread from App.config, undoing any globals an earlier test changed. gintRbn1_Type is
  ''' set because the load test calls subデータ取得処理 without going through fncPrint.
  ''' </summary>
  Public Sub New()
    sub初期処理()
    gintRbn1_Type = 1
    ' Each t_idou row reads as date, sending store and department, receiving store and department,
    ' product, quantity and amount. The first two rows share every key, so they sum to 15 pieces
    ' and 1,800.
    gobjCommDB.fncSelect("TRUNCATE t_idou, m_tenpo, m_busyo, m_syohn;" &
      "INSERT INTO m_tenpo VALUES (1, '本店'), (2, '駅前店'), (3, '郊外店');" &
      "INSERT INTO m_busyo VALUES (10, '食品'), (20, '衣料');" &
      "INSERT INTO m_syohn VALUES (4901, 'りんご'), (4902, 'みかん');" &
      "INSERT INTO t_idou VALUES ('2026-12-01', 1, 10, 2, 10, 4901, 10, 1200), ('2026-12-02', 1, 10, 2, 10, 4901, 5, 600)," &
      " ('2026-12-03', 1, 10, 3, 20, 4902, 3, 300), ('2026-12-05', 1, 20, 2, 20, 4902, 7, 700), ('2026-12-10', 2, 10, 1, 10, 4901, 4, 480)")
  End Sub

  ''' <summary>
  ''' A test may Show the form, so the form is closed once the test ends.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    gFrmプリント範囲.Close()
  End Sub

  ''' <summary>What a control printed on a page (1-based), once for each time it printed there.</summary>
  Private Shared Function Texts(ByVal rpt As RptYD6022_Out, ByVal intPage As Integer, ByVal strName As String) As String()
    ' Items come in print order, so repeated prints of one control line up with the detail rows.
    Return rpt.Document.Pages(intPage - 1).Items.Where(Function(i) i.Name = strName).Select(Function(i) i.Text).ToArray
  End Function

  Private Shared Function MainRows() As String()
    Return gdtbMain.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)).ToArray
  End Function

  <Fact>
  Public Sub Report_PrintsEachSendingStoreAndDepartment_WithSumsAndTotals()
    gFrmプリント範囲.Show()
    Dim rpt = gFrmプリント範囲.fncPrint()

    ' Store 1 / department 10, store 1 / 20, store 1 total, store 2 / 10, store 2 total, all stores.
    Assert.Equal(6, rpt.Document.Pages.Count)
    Assert.Equal({"1"}, Texts(rpt, 1, "lblTenpoCD"))
    Assert.Equal({"本店"}, Texts(rpt, 1, "lblTENPONM"))
    Assert.Equal({"食品"}, Texts(rpt, 1, "lblBUSYONM"))
    Assert.Equal({"4901", "4902"}, Texts(rpt, 1, "Label2"))
    Assert.Equal({"りんご", "みかん"}, Texts(rpt, 1, "Label7"))
    ' 15 and 1,800 are the two same-key transfers summed (10 + 5 and 1200 + 600); TextBox1's 2,100
    ' is 1,800 + 300.
    Assert.Equal({"15", "3"}, Texts(rpt, 1, "Label8"))
    Assert.Equal({"1,800", "300"}, Texts(rpt, 1, "Label9"))
    Assert.Equal({"駅前店", "郊外店"}, Texts(rpt, 1, "lblNameT"))
    Assert.Equal({"1,800", "300"}, Texts(rpt, 1, "TextBox5"))
    Assert.Equal({"2,100"}, Texts(rpt, 1, "TextBox1"))

    Assert.Equal({"店舗合計"}, Texts(rpt, 3, "lblBUSYONM"))
    Assert.Empty(Texts(rpt, 3, "lblBUSYOCD"))
    ' Without the department, store 1's rows are store 2 with product 4901 (15), store 2 with 4902
    ' (7) and store 3 (3), sorted by receiving store and department; the amounts give 1,800 + 700
    ' + 300 = 2,800.
    Assert.Equal({"15", "7", "3"}, Texts(rpt, 3, "Label8"))
    Assert.Equal({"2,800"}, Texts(rpt, 3, "TextBox1"))
    ' The page's three detail rows carry alternating backgrounds.
    Assert.Equal({Color.White, Color.WhiteSmoke, Color.White},
                 rpt.Document.Pages(2).Items.Where(Function(i) Not i.BackColor.IsEmpty).Select(Function(i) i.BackColor))

    Assert.Equal({"全店合計"}, Texts(rpt, 6, "lblTENPONM"))
    Assert.Empty(Texts(rpt, 6, "lblTenpoCD"))
    ' 3,280 is store 1's 2,800 plus store 2's 480.
    Assert.Equal({"3,280"}, Texts(rpt, 6, "TextBox1"))

    ' The page within each sending store/department restarts; the whole report's runs on.
    Assert.All(Enumerable.Range(1, 6), Sub(p) Assert.Equal({"1"}, Texts(rpt, p, "txtTotalPage")))
    Assert.Equal({"6"}, Texts(rpt, 6, "txtPage"))
    ' There is one bookmark per detail row: 2 + 1 + 3 on store 1's pages, 1 + 1 on store 2's and 4
    ' on the all-store page. The fourth bookmark is the first row of page 3.
    Assert.Equal(12, rpt.Document.Bookmarks.Count)
    Assert.Equal("(出庫店舗：1)本店(出庫部門：10)食品(入庫店舗：2)駅前店(入庫部門：10)食品", rpt.Document.Bookmarks(0).Text)
    Assert.Equal(3, rpt.Document.Bookmarks(3).Page)

    ' A receiving store code above 21474 still makes its own group.
    gobjCommDB.fncSelect("INSERT INTO m_tenpo VALUES (30000, '物流センター');" &
      "INSERT INTO t_idou VALUES ('2026-12-01', 1, 10, 30000, 10, 4901, 2, 240)")
    ' The new receiving store sorts after stores 2 and 3 within store 1, department 10.
    rpt = gFrmプリント範囲.fncPrint()
    Assert.Equal({"駅前店", "郊外店", "物流センター"}, Texts(rpt, 1, "lblNameT"))
  End Sub

  <Fact>
  Public Sub Load_LeavesEmptyEndsOpen_AndAddsStoreAndAllStoreTotals()
    gFrmプリント範囲.txt店舗From.Text = "2"
    subデータ取得処理()
    ' From 2 with an empty To leaves the upper end open, giving store 2's single transfer as its
    ' detail, store-total and all-store rows.
    Assert.Equal({"2,10,1,10,4901,4,480", "2,99999,1,10,4901,4,480", "99999,99999,1,10,4901,4,480"}, MainRows())

    gFrmプリント範囲.txt店舗From.Text = ""
    gFrmプリント範囲.txt店舗To.Text = "1"
    gFrmプリント範囲.txt日付From.Text = "2026/12/02"
    gFrmプリント範囲.txt日付To.Text = "2026/12/03"
    subデータ取得処理()
    ' An empty From with To 1 keeps store 1, and the date range keeps its second and third
    ' transfers. Rows are ordered by the five key columns, so each 99999 set comes after the real
    ' codes.
    Assert.Equal({"1,10,2,10,4901,5,600", "1,10,3,20,4902,3,300", "1,99999,2,10,4901,5,600", "1,99999,3,20,4902,3,300",
                  "99999,99999,2,10,4901,5,600", "99999,99999,3,20,4902,3,300"}, MainRows())
  End Sub

  <Fact>
  Public Sub Print_FromScreen_ShowsConditionsAndChoice_WithoutTotals_AndNextSequence()
    gFrmプリント範囲.Show()
    gFrmプリント範囲.txt店舗From.Text = "1"
    gFrmプリント範囲.txt店舗To.Text = "1"
    gFrmプリント範囲.txt日付From.Text = "2026/12/01"
    gFrmプリント範囲.txt日付To.Text = "2026/12/03"
    ' Choosing なし makes fncRbn_Type(1) return 2, so the total rows are dropped and store 1's rows
    ' fit on one page.
    gFrmプリント範囲.Controls.OfType(Of GroupBox).Single.Controls.OfType(Of RadioButton).Single(Function(r) r.Text = "なし").Checked = True
    Dim rpt1 = gFrmプリント範囲.fncPrint()
    ' Two prints in a row take consecutive sequence numbers.
    Dim rpt = gFrmプリント範囲.fncPrint()

    Assert.Equal(1, rpt.Document.Pages.Count)
    Assert.Equal({"店舗", "1", "～", "1"}, {"lbl1", "lbl1From", "lbl1Kara", "lbl1To"}.SelectMany(Function(n) Texts(rpt, 1, n)))
    Assert.Equal({"日付", "2026/12/01", "～", "2026/12/03"}, {"lbl2", "lbl2From", "lbl2Kara", "lbl2To"}.SelectMany(Function(n) Texts(rpt, 1, n)))
    Assert.Equal({"合計行  なし"}, Texts(rpt, 1, "lbl12"))
    Assert.Equal(CInt(Texts(rpt1, 1, "txtSEQ")(0)) + 1, CInt(Texts(rpt, 1, "txtSEQ")(0)))
  End Sub

  <Fact>
  Public Sub Print_FixedStore_PrintsOnlyThatStore_WithoutTo()
    ' This is set before Show because Load reads it to hide the store To box; the next test's
    ' sub初期処理 reads it again from the settings.
    gintIni処理店舗 = 2
    gFrmプリント範囲.Show()
    Assert.False(gFrmプリント範囲.txt店舗To.Visible)
    Dim rpt = gFrmプリント範囲.fncPrint()

    ' Only store 2 is fetched, so the pages are its department 10, its store total and the
    ' all-store total.
    Assert.Equal({"駅前店", "駅前店", "全店合計"}, Enumerable.Range(1, 3).SelectMany(Function(p) Texts(rpt, p, "lblTENPONM")))
    Assert.Equal({"店舗", "2"}, {"lbl1", "lbl1From", "lbl1Kara", "lbl1To"}.SelectMany(Function(n) Texts(rpt, 1, n)))
  End Sub

  <Fact>
  Public Sub Print_TotalPage1_RunsPageNumberThrough_AndHidesSeparatePage()
    gintIniTotalPage = 1
    gFrmプリント範囲.Show()
    Dim rpt = gFrmプリント範囲.fncPrint()

    ' With TotalPage 1, the page number runs from 1 to 6 across the report instead of restarting
    ' at 1.
    Assert.Equal({"1", "2", "3", "4", "5", "6"}, Enumerable.Range(1, 6).SelectMany(Function(p) Texts(rpt, p, "txtTotalPage")))
    Assert.DoesNotContain(rpt.Document.Pages.SelectMany(Function(p) p.Items), Function(i) i.Name = "txtPage" Or i.Name = "Label5")
  End Sub

End Class
