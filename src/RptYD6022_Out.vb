' Prints a grouped ActiveReports listing from the shared table gdtbMain, one detail record per
' row. Each record shows an OUT_ store and department, an IN_ store and department, an item with
' its name, and two formatted amounts. DataInitialize first fills the header from the print-range
' form's globals: a condition table is built, sorted by POSY and copied into up to ten label
' slots, then radio-box and heading labels are set. FetchData walks gdtbMain with the cursor mintI
' until EOF, looking up names through shared helpers. Detail_Format stripes rows and adds
' bookmarks, and GrpHKey_Format restarts the striping for each key group. Option Strict Off lets
' DataRow values be assigned to Integer fields and label Text without explicit casts.
Option Strict Off
Option Explicit On
Imports YD6022.ModYD6022_Main
Imports YD6022.ModYD6022_Common

Public Class RptYD6022_Out
  Inherits DataDynamics.ActiveReports.ActiveReport

  ''' <summary>
  ''' Row counter for the alternating detail background. Detail_Format reads and increments it, and
  ''' GrpHKey_Format sets it back to 0, so each key group starts on a white row.
  ''' </summary>
  Private i As Integer
  ''' <summary>
  ''' Index of the next gdtbMain row FetchData will read. It starts at 0 and only grows, so one
  ''' report instance walks the data once.
  ''' </summary>
  Private mintI As Integer = 0
  ''' <summary>
  ''' Captured by the field initializer, which runs during construction before InitializeReport.
  ''' gdtbMain must therefore be filled and non-Nothing before New is called, and rows added
  ''' afterwards are not fetched.
  ''' </summary>
  Private mintDitailMax As Integer = gdtbMain.Rows.Count
  ''' <summary>
  ''' Current gdtbMain row, replaced by FetchData on every record.
  ''' </summary>
  Private Row As DataRow
  ''' <summary>
  ''' Codes of the current row: intTENPO and intBUSYO come from OUT_TENPO and OUT_BUSYO, while
  ''' intATENPO and intABUSYO come from IN_TENPO and IN_BUSYO.
  ''' </summary>
  Private intTENPO, intBUSYO, intATENPO, intABUSYO As Integer

  ''' <summary>
  ''' Runs once before the first FetchData. With gintIniTotalPage = 1, the page-number box and
  ''' Label5 are hidden, Label6 is moved, and the total-page box becomes a running summary over the
  ''' whole report (SummaryRunning.All). The condition labels are filled next, then the bound fields
  ''' are declared and the per-report header values are set.
  ''' </summary>
  Private Sub RptYD6022_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
    If gintIniTotalPage = 1 Then
      Me.Label6.Left = 9.66
      Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
      Me.txtPage.Visible = False
      Me.Label5.Visible = False
    End If

    ' Fills the condition, radio-box and column-heading labels before any record is fetched, so
    ' they are in place when the first key group header prints.
    Call sub検索条件設定処理()

    ' The assignments below and in FetchData look these fields up by name, so each Add must stay
    ' ahead of the code that writes to that field.
    Me.Fields.Add("PGMID")
    Me.Fields.Add("VER")
    Me.Fields.Add("SEQ")
    Me.Fields.Add("DATE")
    Me.Fields.Add("TITLE")
    Me.Fields.Add("TENPO_CD")
    Me.Fields.Add("TENPO_NM")
    Me.Fields.Add("BUSYO_CD")
    Me.Fields.Add("BUSYO_NM")
    Me.Fields.Add("KEY")
    Me.Fields.Add("KEY_TENPO")
    Me.Fields.Add("KEY_SUB")
    Me.Fields.Add("TENPO")
    Me.Fields.Add("BUSYO")
    Me.Fields.Add("TNAME")
    Me.Fields.Add("BNAME")
    Me.Fields.Add("SYOHN")
    Me.Fields.Add("SNAME")
    Me.Fields.Add("KOSU")
    Me.Fields.Add("DKEI")

    ' Striping starts on a white row.
    i = 0
    Me.Fields("PGMID").Value = gstrPGMID
    Me.Fields("VER").Value = gstrVER
    ' The pattern "#######0" prints the sequence number as plain digits with at least one digit,
    ' e.g. 42 gives "42" and 0 gives "0".
    Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
    ' Characters that are not format codes, such as the leading caption and the kanji unit marks,
    ' print as they stand. The date-time parts come from Now at initialisation, so every page
    ' carries the same stamp.
    Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
    ' The title is the first entry of the form's CntHP name list.
    Me.Fields("TITLE").Value = gFrmプリント範囲.CntHP.mcntHP_NAME(0)
    ' The store and department heading labels are always shown here; FetchData later hides only
    ' the two code labels, and only on total rows.
    Me.lblTENPO.Visible = True
    Me.lblTenpoCD.Visible = True
    Me.lblTENPONM.Visible = True
    Me.lblBUSYO.Visible = True
    Me.lblBUSYOCD.Visible = True
    Me.lblBUSYONM.Visible = True
  End Sub

  ''' <summary>
  ''' Supplies one record per call from gdtbMain, in table order. Each call copies the row's four
  ''' codes into the class fields, builds the grouping keys and resolves the OUT_ and IN_ names. It
  ''' then reads the item name through SubSyohn_Get, formats the amounts and advances mintI. Once
  ''' mintI passes the last index it sets EOF; with an empty table, the first call ends the report
  ''' with no detail rows.
  ''' </summary>
  Private Sub RptYD6022_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

    ' With 3 rows, mintDitailMax is 3, so mintI values 0, 1 and 2 supply records and 3 ends the
    ' data.
    If mintI > mintDitailMax - 1 Then
      eArgs.EOF = True            '終了 
    Else
      Row = gdtbMain.Rows(mintI)

      ' Each column value is converted to Integer implicitly; a DBNull in any of these four
      ' columns raises an InvalidCastException here.
      intTENPO = Row("OUT_TENPO")
      intBUSYO = Row("OUT_BUSYO")
      intATENPO = Row("IN_TENPO")
      intABUSYO = Row("IN_BUSYO")

      ' The OUT_ store and department are packed into one number by weighting the store by 10000,
      ' e.g. store 3 and department 12 give 30012. This KEY uses a different factor from KEY_SUB
      ' below.
      Me.Fields("KEY").Value = intTENPO * 10000 + intBUSYO
      ' KEY_TENPO carries the IN_ store code on its own.
      Me.Fields("KEY_TENPO").Value = intATENPO
      ' Combines the receiving store and department the same way, with a factor of 100000. For
      ' example, store 3 and department 12 give 300012. CDec makes the multiplication Decimal, so a
      ' store code above 21474 does not overflow an Integer.
      Me.Fields("KEY_SUB").Value = CDec(intATENPO) * 100000 + intABUSYO

      ' A department code of 99999 makes a total row: its code label is hidden and a fixed caption
      ' replaces the looked-up name. Any other code is formatted and named through
      ' fncBusyo_Nm_Get. The label's visibility is reset on every record, so it follows the record
      ' just fetched.
      If intBUSYO = 99999 Then
        lblBUSYOCD.Visible = False
        Me.Fields("BUSYO_CD").Value = intBUSYO
        Me.Fields("BUSYO_NM").Value = "店舗合計"
      Else
        lblBUSYOCD.Visible = True
        ' "#0" prints the code as plain digits, e.g. 7 gives "7" and 120 gives "120".
        Me.Fields("BUSYO_CD").Value = Format(intBUSYO, "#0")
        Me.Fields("BUSYO_NM").Value = fncBusyo_Nm_Get(intBUSYO)
      End If

      ' Same rule for the store: code 99999 hides lblTenpoCD and uses its own fixed caption, and
      ' any other code is formatted and named through fncTenpo_Nm_Get.
      If intTENPO = 99999 Then
        lblTenpoCD.Visible = False
        Me.Fields("TENPO_CD").Value = intTENPO
        Me.Fields("TENPO_NM").Value = "全店合計"
      Else
        lblTenpoCD.Visible = True
        Me.Fields("TENPO_CD").Value = Format(intTENPO, "#0")
        Me.Fields("TENPO_NM").Value = fncTenpo_Nm_Get(intTENPO)
      End If

      ' The IN_ codes are formatted and named for every record, with no 99999 branch.
      Me.Fields("TENPO").Value = Format(intATENPO, "#0")

      Me.Fields("BUSYO").Value = Format(intABUSYO, "#0")

      ' These two names, together with TENPO and BUSYO, are what Detail_Format reads back when it
      ' builds the bookmark text.
      Me.Fields("TNAME").Value = fncTenpo_Nm_Get(intATENPO)
      Me.Fields("BNAME").Value = fncBusyo_Nm_Get(intABUSYO)

      ' CDec lets a long item code go through "#0" as plain digits, e.g. 1234567890123 prints as
      ' "1234567890123" without separators.
      Me.Fields("SYOHN").Value = Format(CDec(Row("SYOHN")), "#0")
      ' SubSyohn_Get receives the OUT_ store and the raw code and leaves its result in the shared
      ' gstrJAN_Name, which the next line reads. This call must stay before that read, or the
      ' previous record's name would be printed.
      Call SubSyohn_Get(intTENPO, Row("SYOHN"))    '商品名の取得      
      Me.Fields("SNAME").Value = gstrJAN_Name

      '1REC読み込み
      Me.Fields("KOSU").Value = Format(CDec(Row("KOSU")), "#,##0")
      ' Both amounts pass through CDec and "#,##0", which adds thousands separators and rounds to
      ' a whole number, e.g. 12345.6 gives "12,346" and -1500 gives "-1,500".
      Me.Fields("DKEI").Value = Format(CDec(Row("DKEI")), "#,##0")

      ' Moving the cursor after the fields are written is what advances the data; without it,
      ' every call would return the same row.
      mintI = mintI + 1

      ' EOF False tells the engine that this call produced a record.
      eArgs.EOF = False        '続行
    End If

  End Sub

#Region " 明細項目出力前イベント処理（交互にBackColorを設定） "
  ''' <summary>
  ''' Runs before each detail band prints. It adds a bookmark for the row to the report's bookmark
  ''' list, then picks the background colour from the stripe counter.
  ''' </summary>
  Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
    Dim intGyo As Integer = 2

    ' The sending store and department are read from the group header's labels, the receiving
    ' store and department from this row's fields (the footer labels still hold the previous
    ' group's). Index 2 selects the same header entry used for the column titles.
    Me.Detail.AddBookmark("(" & gudt帳票ヘッダー項目Data(intGyo).mstrHeaderNm1 & "：" & lblTenpoCD.Text & ")" & lblTENPONM.Text & _
                   "(" & gudt帳票ヘッダー項目Data(intGyo).mstrHeaderNm3 & "：" & lblBUSYOCD.Text & ")" & lblBUSYONM.Text & _
                   "(" & gudt帳票ヘッダー項目Data(intGyo).mstrHeaderNm8 & "：" & Me.Fields("TENPO").Value & ")" & Me.Fields("TNAME").Value & _
                   "(" & gudt帳票ヘッダー項目Data(intGyo).mstrHeaderNm9 & "：" & Me.Fields("BUSYO").Value & ")" & Me.Fields("BNAME").Value)

    ' Even counts give white and odd counts give WhiteSmoke, e.g. a group's first three rows (i =
    ' 0, 1, 2) are white, WhiteSmoke, white. i is incremented after the choice, so the next row
    ' takes the other colour.
    If i Mod 2 = 0 Then
      Me.Detail.BackColor = Color.White
    Else
      Me.Detail.BackColor = Color.WhiteSmoke
    End If
    i = i + 1
  End Sub
#End Region
  ''' <summary>
  ''' Each time the key group header formats, the stripe counter returns to 0. The group's first
  ''' detail row is then white, whatever colour the previous group ended on.
  ''' </summary>
  Private Sub GrpHKey_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpHKey.Format
    i = 0
  End Sub

#Region " ActiveReports デザイナで生成されたコード "
  ''' <summary>
  ''' Builds the report from its embedded layout. No data is read until the report runs, when
  ''' DataInitialize and FetchData take over.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    '最初の呼び出しは、Active Report デザイナーで必要です。

    InitializeReport()

  End Sub

  ''' <summary>
  ''' Section fields are declared WithEvents, so the Handles clauses on Detail_Format and
  ''' GrpHKey_Format attach once InitializeReport assigns them. While a field is Nothing, its
  ''' section events are not handled.
  ''' </summary>
  Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing

  ''' <summary>
  ''' Header whose Format event resets the stripe counter. It also holds the condition, radio-box,
  ''' heading and store/department labels bound below.
  ''' </summary>
  Private WithEvents GrpHKey As DataDynamics.ActiveReports.GroupHeader = Nothing

  Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing

  Private WithEvents GrpHBUSYO As DataDynamics.ActiveReports.GroupHeader = Nothing

  ''' <summary>
  ''' Detail band that receives one record per FetchData call and raises Format for the striping and
  ''' bookmark.
  ''' </summary>
  Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing

  Private WithEvents GrpFBUSYO As DataDynamics.ActiveReports.GroupFooter = Nothing

  Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing

  Private WithEvents GrpFKey As DataDynamics.ActiveReports.GroupFooter = Nothing

  Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing

  ''' <summary>
  ''' Loads the layout from the embedded resource YD6022.RptYD6022_Out.rpx, then binds each section
  ''' by name and each control by its position within its section. The positions must match the
  ''' control order in the layout. Inserting or reordering controls there shifts which object each
  ''' field receives, and a type mismatch makes the CType cast throw.
  ''' </summary>
  Public Sub InitializeReport()
    Me.LoadLayout(Me.GetType, "YD6022.RptYD6022_Out.rpx")
    ' Assigning the WithEvents section fields here is what connects the section event handlers.
    Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
    Me.GrpHKey = CType(Me.Sections("GrpHKey"), DataDynamics.ActiveReports.GroupHeader)
    Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
    Me.GrpHBUSYO = CType(Me.Sections("GrpHBUSYO"), DataDynamics.ActiveReports.GroupHeader)
    Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
    Me.GrpFBUSYO = CType(Me.Sections("GrpFBUSYO"), DataDynamics.ActiveReports.GroupFooter)
    Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
    Me.GrpFKey = CType(Me.Sections("GrpFKey"), DataDynamics.ActiveReports.GroupFooter)
    Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
    ' Controls are taken by index from here on, e.g. index 0 of the page header becomes Label1 and
    ' index 11 becomes Label6.
    Me.Label1 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
    Me.Label3 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
    Me.Label4 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
    Me.txtSEQ = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.TextBox)
    Me.txtVer = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
    Me.txtPGMID = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
    Me.txtHead = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
    Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
    Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
    Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
    Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
    Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
    ' The key group header holds 58 controls at indices 0 to 57. They include ten condition slots
    ' (name, From, Kara and To labels), three radio-box labels, seven column headings and the
    ' store and department labels.
    Me.Line1 = CType(Me.GrpHKey.Controls(0), DataDynamics.ActiveReports.Line)
    Me.lblBUSYO = CType(Me.GrpHKey.Controls(1), DataDynamics.ActiveReports.Label)
    Me.lblBUSYOCD = CType(Me.GrpHKey.Controls(2), DataDynamics.ActiveReports.Label)
    Me.lblBUSYONM = CType(Me.GrpHKey.Controls(3), DataDynamics.ActiveReports.Label)
    Me.lbl1 = CType(Me.GrpHKey.Controls(4), DataDynamics.ActiveReports.Label)
    Me.lbl2 = CType(Me.GrpHKey.Controls(5), DataDynamics.ActiveReports.Label)
    Me.lbl3 = CType(Me.GrpHKey.Controls(6), DataDynamics.ActiveReports.Label)
    Me.lbl4 = CType(Me.GrpHKey.Controls(7), DataDynamics.ActiveReports.Label)
    Me.lbl5 = CType(Me.GrpHKey.Controls(8), DataDynamics.ActiveReports.Label)
    Me.lbl6 = CType(Me.GrpHKey.Controls(9), DataDynamics.ActiveReports.Label)
    Me.lbl1Kara = CType(Me.GrpHKey.Controls(10), DataDynamics.ActiveReports.Label)
    Me.lbl2Kara = CType(Me.GrpHKey.Controls(11), DataDynamics.ActiveReports.Label)
    Me.lbl4Kara = CType(Me.GrpHKey.Controls(12), DataDynamics.ActiveReports.Label)
    Me.lbl3Kara = CType(Me.GrpHKey.Controls(13), DataDynamics.ActiveReports.Label)
    Me.lbl1From = CType(Me.GrpHKey.Controls(14), DataDynamics.ActiveReports.Label)
    Me.lbl1To = CType(Me.GrpHKey.Controls(15), DataDynamics.ActiveReports.Label)
    Me.lbl2From = CType(Me.GrpHKey.Controls(16), DataDynamics.ActiveReports.Label)
    Me.lbl2To = CType(Me.GrpHKey.Controls(17), DataDynamics.ActiveReports.Label)
    Me.lbl3From = CType(Me.GrpHKey.Controls(18), DataDynamics.ActiveReports.Label)
    Me.lbl4From = CType(Me.GrpHKey.Controls(19), DataDynamics.ActiveReports.Label)
    Me.lbl3To = CType(Me.GrpHKey.Controls(20), DataDynamics.ActiveReports.Label)
    Me.lbl4To = CType(Me.GrpHKey.Controls(21), DataDynamics.ActiveReports.Label)
    Me.lbl5Kara = CType(Me.GrpHKey.Controls(22), DataDynamics.ActiveReports.Label)
    Me.lbl6Kara = CType(Me.GrpHKey.Controls(23), DataDynamics.ActiveReports.Label)
    Me.lbl5From = CType(Me.GrpHKey.Controls(24), DataDynamics.ActiveReports.Label)
    Me.lbl6From = CType(Me.GrpHKey.Controls(25), DataDynamics.ActiveReports.Label)
    Me.lbl5To = CType(Me.GrpHKey.Controls(26), DataDynamics.ActiveReports.Label)
    Me.lbl6To = CType(Me.GrpHKey.Controls(27), DataDynamics.ActiveReports.Label)
    Me.lbl7 = CType(Me.GrpHKey.Controls(28), DataDynamics.ActiveReports.Label)
    Me.lbl8 = CType(Me.GrpHKey.Controls(29), DataDynamics.ActiveReports.Label)
    Me.lbl7Kara = CType(Me.GrpHKey.Controls(30), DataDynamics.ActiveReports.Label)
    Me.lbl8Kara = CType(Me.GrpHKey.Controls(31), DataDynamics.ActiveReports.Label)
    Me.lbl7From = CType(Me.GrpHKey.Controls(32), DataDynamics.ActiveReports.Label)
    Me.lbl8From = CType(Me.GrpHKey.Controls(33), DataDynamics.ActiveReports.Label)
    Me.lbl7To = CType(Me.GrpHKey.Controls(34), DataDynamics.ActiveReports.Label)
    Me.lbl8To = CType(Me.GrpHKey.Controls(35), DataDynamics.ActiveReports.Label)
    Me.lbl9 = CType(Me.GrpHKey.Controls(36), DataDynamics.ActiveReports.Label)
    Me.lbl10 = CType(Me.GrpHKey.Controls(37), DataDynamics.ActiveReports.Label)
    Me.lbl9Kara = CType(Me.GrpHKey.Controls(38), DataDynamics.ActiveReports.Label)
    Me.lbl9From = CType(Me.GrpHKey.Controls(39), DataDynamics.ActiveReports.Label)
    Me.lbl10From = CType(Me.GrpHKey.Controls(40), DataDynamics.ActiveReports.Label)
    Me.lbl9To = CType(Me.GrpHKey.Controls(41), DataDynamics.ActiveReports.Label)
    Me.lbl10To = CType(Me.GrpHKey.Controls(42), DataDynamics.ActiveReports.Label)
    Me.lbl10Kara = CType(Me.GrpHKey.Controls(43), DataDynamics.ActiveReports.Label)
    Me.LineHead = CType(Me.GrpHKey.Controls(44), DataDynamics.ActiveReports.Line)
    Me.lbl12 = CType(Me.GrpHKey.Controls(45), DataDynamics.ActiveReports.Label)
    Me.lbl11 = CType(Me.GrpHKey.Controls(46), DataDynamics.ActiveReports.Label)
    Me.lbl13 = CType(Me.GrpHKey.Controls(47), DataDynamics.ActiveReports.Label)
    Me.lblTENPO = CType(Me.GrpHKey.Controls(48), DataDynamics.ActiveReports.Label)
    Me.lblTenpoCD = CType(Me.GrpHKey.Controls(49), DataDynamics.ActiveReports.Label)
    Me.lblTENPONM = CType(Me.GrpHKey.Controls(50), DataDynamics.ActiveReports.Label)
    Me.lblH03 = CType(Me.GrpHKey.Controls(51), DataDynamics.ActiveReports.Label)
    Me.lblH01 = CType(Me.GrpHKey.Controls(52), DataDynamics.ActiveReports.Label)
    Me.lblH02 = CType(Me.GrpHKey.Controls(53), DataDynamics.ActiveReports.Label)
    Me.lblH04 = CType(Me.GrpHKey.Controls(54), DataDynamics.ActiveReports.Label)
    Me.lblH05 = CType(Me.GrpHKey.Controls(55), DataDynamics.ActiveReports.Label)
    Me.lblH06 = CType(Me.GrpHKey.Controls(56), DataDynamics.ActiveReports.Label)
    Me.lblH07 = CType(Me.GrpHKey.Controls(57), DataDynamics.ActiveReports.Label)
    Me.Label2 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
    Me.Label7 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
    Me.Label8 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
    Me.Label9 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
    ' Footer controls are bound by position as well: GrpFBUSYO supplies seven (0 to 6), GrpFTENPO
    ' six (0 to 5) and GrpFKey four (0 to 3).
    Me.Line3 = CType(Me.GrpFBUSYO.Controls(0), DataDynamics.ActiveReports.Line)
    Me.Label11 = CType(Me.GrpFBUSYO.Controls(1), DataDynamics.ActiveReports.Label)
    Me.TextBox4 = CType(Me.GrpFBUSYO.Controls(2), DataDynamics.ActiveReports.TextBox)
    Me.TextBox5 = CType(Me.GrpFBUSYO.Controls(3), DataDynamics.ActiveReports.TextBox)
    Me.lblNameB = CType(Me.GrpFBUSYO.Controls(4), DataDynamics.ActiveReports.Label)
    Me.lblIBUSYO = CType(Me.GrpFBUSYO.Controls(5), DataDynamics.ActiveReports.Label)
    Me.Label12 = CType(Me.GrpFBUSYO.Controls(6), DataDynamics.ActiveReports.Label)
    Me.Line2 = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.Line)
    Me.Label10 = CType(Me.GrpFTENPO.Controls(1), DataDynamics.ActiveReports.Label)
    Me.TextBox2 = CType(Me.GrpFTENPO.Controls(2), DataDynamics.ActiveReports.TextBox)
    Me.TextBox3 = CType(Me.GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
    Me.lblITENPO = CType(Me.GrpFTENPO.Controls(4), DataDynamics.ActiveReports.Label)
    Me.lblNameT = CType(Me.GrpFTENPO.Controls(5), DataDynamics.ActiveReports.Label)
    Me.Line = CType(Me.GrpFKey.Controls(0), DataDynamics.ActiveReports.Line)
    Me.Label = CType(Me.GrpFKey.Controls(1), DataDynamics.ActiveReports.Label)
    Me.TextBox = CType(Me.GrpFKey.Controls(2), DataDynamics.ActiveReports.TextBox)
    Me.TextBox1 = CType(Me.GrpFKey.Controls(3), DataDynamics.ActiveReports.TextBox)
  End Sub

#End Region

  ''' <summary>
  ''' Builds the header's search-condition area. A condition table is created, filled from the
  ''' print-range form, sorted by POSY and written to the slots lbl1 to lbl10 in that order. Three
  ''' radio-box labels and the column headings are then filled from the shared item arrays.
  ''' </summary>
  Private Sub sub検索条件設定処理()
    Dim INT_J As Integer
    Dim strSort As String
    '条件Sort
    Dim dtb As New DataTable
    Dim dtbwork As DataTable
    Dim dv As DataView
    Dim drv As DataRowView

    ' Sorting on POSY orders the conditions by each item's mintPosY, not by the order they were
    ' added. For example, rows added with POSY 30, 10 and 20 land in slots 1, 2 and 3 as 10, 20
    ' and 30.
    strSort = " POSY "

    'ヘッダ情報取得
    Call subdtbTilet_New_Set(dtb)

    'データ取り込み
    INT_J = -1
    ' INT_J starts at -1 and rises once per row added, so it ends as the last row index: 4 rows
    ' leave it at 3, and no rows leave it at -1.
    Call Sub検索条件格納(dtb, INT_J)
    ' A DataView only presents rows in sorted order, so each row is imported in that order into a
    ' clone with the same columns. The clone then replaces dtb, so the index-based reads in
    ' Sub検索条件設定 see the sorted order.
    dv = dtb.DefaultView
    dtbwork = dtb.Clone
    dv.Sort = strSort
    For Each drv In dv
      dtbwork.ImportRow(drv.Row)
    Next
    dtb.Clear()
    dtb = dtbwork

    ' INT_J is passed as the highest row index to display.
    Call Sub検索条件設定(dtb, INT_J)

    dtb = Nothing

    With Me
      Dim INT_IX As Integer

      INT_IX = 2
      ' Radio-box entry 2 feeds lbl11, entry 1 feeds lbl12 and entry 3 feeds lbl13. A label is
      ' shown only when its entry's mintFlag is 1. Its text is the group name, two spaces, and the
      ' caption of the button chosen by the type value. A type outside 1 to 8 leaves the label
      ' visible with its layout text.
      If gudtラジオボックス項目Data(INT_IX).mintFlag = 1 Then
        lbl11.Visible = True
        'gintRbn2_Type:ラジオボタンタイプ（１～８）Long(プレビュー)用
        Select Case gintRbn2_Type
          Case 1
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm1
          Case 2
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm2
          Case 3
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm3
          Case 4
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm4
          Case 5
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm5
          Case 6
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm6
          Case 7
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm7
          Case 8
            lbl11.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm8
        End Select
      End If

      INT_IX = 1
      ' Same pattern for entry 1 and lbl12, chosen by gintRbn1_Type.
      If gudtラジオボックス項目Data(INT_IX).mintFlag = 1 Then
        lbl12.Visible = True
        Select Case gintRbn1_Type
          Case 1
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm1
          Case 2
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm2
          Case 3
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm3
          Case 4
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm4
          Case 5
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm5
          Case 6
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm6
          Case 7
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm7
          Case 8
            lbl12.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm8
        End Select
      End If

      INT_IX = 3
      ' Same pattern for entry 3 and lbl13, chosen by gintRbn3_Type.
      If gudtラジオボックス項目Data(INT_IX).mintFlag = 1 Then
        lbl13.Visible = True
        Select Case gintRbn3_Type
          Case 1
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm1
          Case 2
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm2
          Case 3
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm3
          Case 4
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm4
          Case 5
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm5
          Case 6
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm6
          Case 7
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm7
          Case 8
            lbl13.Text = gudtラジオボックス項目Data(INT_IX).mstrGbxNm _
                         & Space(2) & gudtラジオボックス項目Data(INT_IX).mstrchkNm8
        End Select
      End If

      'ヘッダー項目の設定
      Dim INT_IY As Integer
      ' Column headings come from entry 2 of the report-header array, the same entry Detail_Format
      ' uses for its bookmark captions.
      INT_IY = 2
      lblTENPO.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm1
      lblBUSYO.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm3
      lblH01.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm5
      lblH02.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm6
      ' Only the first heading is trimmed before the two are joined with a slash, e.g. "A  " and
      ' "B" give "A/B".
      lblH03.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm2.Trim & "/" & gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm4
      lblH04.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm7
      lblH05.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm8
      lblH06.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm9
      lblH07.Text = gudt帳票ヘッダー項目Data(INT_IY).mstrHeaderNm10

    End With
  End Sub
  'データテーブル スキーマ作成('画面項目と１対１
  Private Sub subdtbTilet_New_Set _
    (ByRef dtbtitle As DataTable)

    ' Adds the five condition columns to an empty table; Clear only removes rows, so calling this
    ' again on the same table would try to add the same column names twice. Rows write both "To"
    ' and "TO"; DataRow lookup by name falls back to a case-insensitive match, so both reach this
    ' column.
    dtbtitle.Clear()
    With dtbtitle
      .Columns.Add("NAME", GetType(String))
      .Columns.Add("POSY", GetType(Integer))
      .Columns.Add("FROM", GetType(String))
      .Columns.Add("To", GetType(String))
      .Columns.Add("TOFLAG", GetType(Integer))

      ' Some rows never set TO or TOFLAG, e.g. the store row when gintIni処理店舗 is not 99999. Such
      ' rows get "" and 0 from these defaults, so Sub検索条件設定 does not turn on their To labels, and
      ' CInt never sees a DBNull.
      .Columns("NAME").DefaultValue = ""
      .Columns("POSY").DefaultValue = 0
      .Columns("FROM").DefaultValue = ""
      .Columns("To").DefaultValue = ""
      .Columns("TOFLAG").DefaultValue = 0

    End With

  End Sub
  ''' <summary>
  ''' Scans the form's 23 items in order and appends one condition row for each active item. A row
  ''' holds the item's POSY, its name with asterisks removed (e.g. "*ABC" becomes "ABC") and its
  ''' From text, plus its To text and mintToTxtFlag where the item has a To part. For items 1, 6, 7,
  ''' 8 and 19, a mintFlag of 10 or 11 adds a row with the fixed From text "自由選択" and no To. intJ
  ''' rises with every row added.
  ''' </summary>
  Private Sub Sub検索条件格納 _
    (ByRef dtbTitle As DataTable _
    , ByRef intJ As Integer)

    Dim dtbRow As DataRow
    Dim INT_IX As Integer
    ' Item metadata is read through wFrm, while the From and To texts are read from the form
    ' controls on gFrmプリント範囲.
    Dim wFrm As Frmプリント範囲.mFrmプリント範囲 = gFrmプリント範囲
    '条件設定処理
    INT_IX = 1


    '店舗
    Do
      With wFrm
        ' INT_IX selects both the Case and the gudt項目Data entry, so each Case reads the entry with
        ' its own number.
        Select Case INT_IX

          Case 1
            ' The store row is added when its flag is 1 or when gintIni処理店舗 is not 99999. In the
            ' second case its To text and flag stay at their defaults, so only the From text
            ' appears.
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt店舗From.Text
              If gintIni処理店舗 = 99999 Then
                dtbRow.Item("TO") = gFrmプリント範囲.txt店舗To.Text
                dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              End If
              dtbTitle.Rows.Add(dtbRow)
            End If
            '商品名キー
            If wFrm.gudt項目Data(INT_IX).mintFlag = 10 Or wFrm.gudt項目Data(INT_IX).mintFlag = 11 Then
              ' When gintIni処理店舗 is not 99999 and the flag is 10 or 11, both the store row above
              ' and this fixed-text row are added, so item 1 yields two condition rows.
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = "自由選択"
              dtbRow.Item("TO") = ""
              dtbRow.Item("TOFLAG") = 0
              dtbTitle.Rows.Add(dtbRow)
            End If

            '年月
          Case 2
            ' The year-month row depends on whether the form's caption label is visible, not on
            ' the item flag.
            If gFrmプリント範囲.lbl年月.Visible = True Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt年月From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt年月To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '日付
          Case 3
            ' The date row gets its To text and flag only while the form's To box is visible.
            ' Otherwise TOFLAG stays 0 and only the From date is shown.
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt日付From.Text
              If gFrmプリント範囲.txt日付To.Visible = True Then
                dtbRow.Item("TO") = gFrmプリント範囲.txt日付To.Text
                dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              End If
              dtbTitle.Rows.Add(dtbRow)
            End If

            '大分類	
          Case 4
            ' Cases 4 to 23 follow one pattern: a flag of 1 adds a row with the From text, the To
            ' text and the item's To flag.
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt大分類From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt大分類To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '分類	 	
          Case 5
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt分類From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt分類To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '部門	
          Case 6
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt部門From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt部門To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If
            '自由選択
            If wFrm.gudt項目Data(INT_IX).mintFlag = 10 Or wFrm.gudt項目Data(INT_IX).mintFlag = 11 Then
              ' Same fixed-text row as for item 1; items 7, 8 and 19 repeat this block for their
              ' own entries.
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = "自由選択"
              dtbRow.Item("TO") = ""
              dtbRow.Item("TOFLAG") = 0
              dtbTitle.Rows.Add(dtbRow)
            End If


            '仕入先       
          Case 7
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt仕入先From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt仕入先To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If
            '自由選択
            If wFrm.gudt項目Data(INT_IX).mintFlag = 10 Or wFrm.gudt項目Data(INT_IX).mintFlag = 11 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = "自由選択"
              dtbRow.Item("TO") = ""
              dtbRow.Item("TOFLAG") = 0
              dtbTitle.Rows.Add(dtbRow)
            End If

            'メーカー		
          Case 8
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txtメーカーTo.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If
            '自由選択
            If wFrm.gudt項目Data(INT_IX).mintFlag = 10 Or wFrm.gudt項目Data(INT_IX).mintFlag = 11 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = "自由選択"
              dtbRow.Item("TO") = ""
              dtbRow.Item("TOFLAG") = 0
              dtbTitle.Rows.Add(dtbRow)
            End If

            '商品   	
          Case 9
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt商品From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt商品To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '得意先	
          Case 10
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt得意先From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt得意先To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '担当者
          Case 11
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt担当者From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt担当者To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            'クラス	
          Case 12
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txtクラスFrom.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txtクラスTo.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '委託
          Case 13
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt委託From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt委託To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            'レポート
          Case 14
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txtレポートFrom.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txtレポートTo.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            'レジ	
          Case 15
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txtレジFrom.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txtレジTo.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '品番	 	
          Case 16
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt品番From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt品番to.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            'カラー 		
          Case 17
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txtカラーFrom.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txtカラーTo.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            'サイズ	
          Case 18
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txtサイズFrom.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txtサイズTo.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

            '季節
          Case 19
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt季節From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt季節To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If
            '自由選択
            If wFrm.gudt項目Data(INT_IX).mintFlag = 10 Or wFrm.gudt項目Data(INT_IX).mintFlag = 11 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = "自由選択"
              dtbRow.Item("TO") = ""
              dtbRow.Item("TOFLAG") = 0
              dtbTitle.Rows.Add(dtbRow)
            End If
            '年月日    FROM
          Case 20
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt年月日From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt年月日To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If
            '年月日２  FROM
          Case 21
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt年月日２From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt年月日２To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If
            '年月日３  FROM
          Case 22
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt年月日３From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt年月日３To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If
            '年月日４  FROM
          Case 23
            If wFrm.gudt項目Data(INT_IX).mintFlag = 1 Then
              intJ = intJ + 1
              dtbRow = dtbTitle.NewRow()
              dtbRow.Item("POSY") = wFrm.gudt項目Data(INT_IX).mintPosY
              dtbRow.Item("NAME") = Replace(wFrm.gudt項目Data(INT_IX).mstrName, "*", "")
              dtbRow.Item("FROM") = gFrmプリント範囲.txt年月日４From.Text
              dtbRow.Item("TO") = gFrmプリント範囲.txt年月日４To.Text
              dtbRow.Item("TOFLAG") = wFrm.gudt項目Data(INT_IX).mintToTxtFlag
              dtbTitle.Rows.Add(dtbRow)
            End If

        End Select
      End With
      ' The loop runs once for each item number from 1 to 23, matching the last Case.
      INT_IX = INT_IX + 1
      ' 必要な行まで読み込み
    Loop While INT_IX <= 23
  End Sub
  ''' <summary>
  ''' Copies the sorted condition rows into ten fixed label slots: row 0 goes to lbl1 and its
  ''' From/To labels, row 1 to lbl2, and so on up to row 9. Each slot's name and From labels are
  ''' made visible. With intmax -1 the loop does not run, and rows past index 9 match no Case and
  ''' are not shown.
  ''' </summary>
  Private Sub Sub検索条件設定 _
    (ByVal dtbTitle As DataTable _
    , ByVal intmax As Integer)
    Dim dtbRow As DataRow
    Dim INT_I As Integer

    '検索条件設定処理
    For INT_I = 0 To intmax

      ' Rows are read by position, so dtbTitle must already be in POSY order and hold at least
      ' intmax + 1 rows.
      dtbRow = dtbTitle.Rows(INT_I)
      Select Case INT_I
        Case 0
          ' A row with TOFLAG 1, FROM "100" and TO "200" shows its name, "100", the Kara separator
          ' and "200". With TOFLAG 0, only the name and "100" are turned on.
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl1Kara.Visible = True
            Me.lbl1To.Visible = True
            Me.lbl1To.Text = dtbRow.Item("TO")
          End If
          Me.lbl1.Visible = True
          Me.lbl1From.Visible = True
          Me.lbl1.Text = dtbRow.Item("NAME")
          Me.lbl1From.Text = dtbRow.Item("FROM")
        Case 1
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl2Kara.Visible = True
            Me.lbl2To.Visible = True
            Me.lbl2To.Text = dtbRow.Item("TO")
          End If
          Me.lbl2.Visible = True
          Me.lbl2From.Visible = True
          Me.lbl2.Text = dtbRow.Item("NAME")
          Me.lbl2From.Text = dtbRow.Item("FROM")
        Case 2
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl3Kara.Visible = True
            Me.lbl3To.Visible = True
            Me.lbl3To.Text = dtbRow.Item("TO")
          End If
          Me.lbl3.Visible = True
          Me.lbl3From.Visible = True
          Me.lbl3.Text = dtbRow.Item("NAME")
          Me.lbl3From.Text = dtbRow.Item("FROM")
        Case 3
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl4Kara.Visible = True
            Me.lbl4To.Visible = True
            Me.lbl4To.Text = dtbRow.Item("TO")
          End If
          Me.lbl4.Visible = True
          Me.lbl4From.Visible = True
          Me.lbl4.Text = dtbRow.Item("NAME")
          Me.lbl4From.Text = dtbRow.Item("FROM")
        Case 4
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl5Kara.Visible = True
            Me.lbl5To.Visible = True
            Me.lbl5To.Text = dtbRow.Item("TO")
          End If
          Me.lbl5.Visible = True
          Me.lbl5From.Visible = True
          Me.lbl5.Text = dtbRow.Item("NAME")
          Me.lbl5From.Text = dtbRow.Item("FROM")
        Case 5
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl6Kara.Visible = True
            Me.lbl6To.Visible = True
            Me.lbl6To.Text = dtbRow.Item("TO")
          End If
          Me.lbl6.Visible = True
          Me.lbl6From.Visible = True
          Me.lbl6.Text = dtbRow.Item("NAME")
          Me.lbl6From.Text = dtbRow.Item("FROM")
        Case 6
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl7Kara.Visible = True
            Me.lbl7To.Visible = True
            Me.lbl7To.Text = dtbRow.Item("TO")
          End If
          Me.lbl7.Visible = True
          Me.lbl7From.Visible = True
          Me.lbl7.Text = dtbRow.Item("NAME")
          Me.lbl7From.Text = dtbRow.Item("FROM")
        Case 7
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl8Kara.Visible = True
            Me.lbl8To.Visible = True
            Me.lbl8To.Text = dtbRow.Item("TO")
          End If
          Me.lbl8.Visible = True
          Me.lbl8From.Visible = True
          Me.lbl8.Text = dtbRow.Item("NAME")
          Me.lbl8From.Text = dtbRow.Item("FROM")
        Case 8
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl9Kara.Visible = True
            Me.lbl9To.Visible = True
            Me.lbl9To.Text = dtbRow.Item("TO")
          End If
          Me.lbl9.Visible = True
          Me.lbl9From.Visible = True
          Me.lbl9.Text = dtbRow.Item("NAME")
          Me.lbl9From.Text = dtbRow.Item("FROM")
        Case 9
          If CInt(dtbRow.Item("TOFLAG")) = 1 Then
            Me.lbl10Kara.Visible = True
            Me.lbl10To.Visible = True
            Me.lbl10To.Text = dtbRow.Item("TO")
          End If
          Me.lbl10.Visible = True
          Me.lbl10From.Visible = True
          Me.lbl10.Text = dtbRow.Item("NAME")
          Me.lbl10From.Text = dtbRow.Item("FROM")
      End Select

    Next

  End Sub
  ''' <summary>
  ''' Control fields bound by position in InitializeReport; they stay Nothing until that runs.
  ''' </summary>
  Private Label1 As DataDynamics.ActiveReports.Label
  Private Label3 As DataDynamics.ActiveReports.Label
  Private Label4 As DataDynamics.ActiveReports.Label
  Private txtSEQ As DataDynamics.ActiveReports.TextBox
  Private txtVer As DataDynamics.ActiveReports.TextBox
  Private txtPGMID As DataDynamics.ActiveReports.TextBox
  Private txtHead As DataDynamics.ActiveReports.TextBox
  Private lblDATE As DataDynamics.ActiveReports.Label
  Private txtPage As DataDynamics.ActiveReports.TextBox
  Private txtTotalPage As DataDynamics.ActiveReports.TextBox
  Private Label5 As DataDynamics.ActiveReports.Label
  Private Label6 As DataDynamics.ActiveReports.Label
  Private Line1 As DataDynamics.ActiveReports.Line
  Private lblBUSYO As DataDynamics.ActiveReports.Label
  ''' <summary>
  ''' lblBUSYOCD and lblTenpoCD are hidden by FetchData on total rows and read by Detail_Format for
  ''' the bookmark text.
  ''' </summary>
  Private lblBUSYOCD As DataDynamics.ActiveReports.Label
  Private lblBUSYONM As DataDynamics.ActiveReports.Label
  ''' <summary>
  ''' lbl1 to lbl10 are the condition-name labels, each paired with matching From, Kara and To
  ''' labels. Sub検索条件設定 fills slot N from sorted row N-1.
  ''' </summary>
  Private lbl1 As DataDynamics.ActiveReports.Label
  Private lbl2 As DataDynamics.ActiveReports.Label
  Private lbl3 As DataDynamics.ActiveReports.Label
  Private lbl4 As DataDynamics.ActiveReports.Label
  Private lbl5 As DataDynamics.ActiveReports.Label
  Private lbl6 As DataDynamics.ActiveReports.Label
  Private lbl1Kara As DataDynamics.ActiveReports.Label
  Private lbl2Kara As DataDynamics.ActiveReports.Label
  Private lbl4Kara As DataDynamics.ActiveReports.Label
  Private lbl3Kara As DataDynamics.ActiveReports.Label
  Private lbl1From As DataDynamics.ActiveReports.Label
  Private lbl1To As DataDynamics.ActiveReports.Label
  Private lbl2From As DataDynamics.ActiveReports.Label
  Private lbl2To As DataDynamics.ActiveReports.Label
  Private lbl3From As DataDynamics.ActiveReports.Label
  Private lbl4From As DataDynamics.ActiveReports.Label
  Private lbl3To As DataDynamics.ActiveReports.Label
  Private lbl4To As DataDynamics.ActiveReports.Label
  Private lbl5Kara As DataDynamics.ActiveReports.Label
  Private lbl6Kara As DataDynamics.ActiveReports.Label
  Private lbl5From As DataDynamics.ActiveReports.Label
  Private lbl6From As DataDynamics.ActiveReports.Label
  Private lbl5To As DataDynamics.ActiveReports.Label
  Private lbl6To As DataDynamics.ActiveReports.Label
  Private lbl7 As DataDynamics.ActiveReports.Label
  Private lbl8 As DataDynamics.ActiveReports.Label
  Private lbl7Kara As DataDynamics.ActiveReports.Label
  Private lbl8Kara As DataDynamics.ActiveReports.Label
  Private lbl7From As DataDynamics.ActiveReports.Label
  Private lbl8From As DataDynamics.ActiveReports.Label
  Private lbl7To As DataDynamics.ActiveReports.Label
  Private lbl8To As DataDynamics.ActiveReports.Label
  Private lbl9 As DataDynamics.ActiveReports.Label
  Private lbl10 As DataDynamics.ActiveReports.Label
  Private lbl9Kara As DataDynamics.ActiveReports.Label
  Private lbl9From As DataDynamics.ActiveReports.Label
  Private lbl10From As DataDynamics.ActiveReports.Label
  Private lbl9To As DataDynamics.ActiveReports.Label
  Private lbl10To As DataDynamics.ActiveReports.Label
  Private lbl10Kara As DataDynamics.ActiveReports.Label
  Private LineHead As DataDynamics.ActiveReports.Line
  ''' <summary>
  ''' lbl11 to lbl13 show the chosen radio-box options and are made visible only when the matching
  ''' entry's flag is 1.
  ''' </summary>
  Private lbl12 As DataDynamics.ActiveReports.Label
  Private lbl11 As DataDynamics.ActiveReports.Label
  Private lbl13 As DataDynamics.ActiveReports.Label
  Private lblTENPO As DataDynamics.ActiveReports.Label
  Private lblTenpoCD As DataDynamics.ActiveReports.Label
  Private lblTENPONM As DataDynamics.ActiveReports.Label
  ''' <summary>
  ''' lblH01 to lblH07 are the column headings set from header entry 2; lblH03 joins two heading
  ''' texts.
  ''' </summary>
  Private lblH03 As DataDynamics.ActiveReports.Label
  Private lblH01 As DataDynamics.ActiveReports.Label
  Private lblH02 As DataDynamics.ActiveReports.Label
  Private lblH04 As DataDynamics.ActiveReports.Label
  Private lblH05 As DataDynamics.ActiveReports.Label
  Private lblH06 As DataDynamics.ActiveReports.Label
  Private lblH07 As DataDynamics.ActiveReports.Label
  Private Label2 As DataDynamics.ActiveReports.Label
  Private Label7 As DataDynamics.ActiveReports.Label
  Private Label8 As DataDynamics.ActiveReports.Label
  Private Label9 As DataDynamics.ActiveReports.Label
  ''' <summary>
  ''' Footer control fields, declared in the order InitializeReport binds them from the department,
  ''' store and key footers.
  ''' </summary>
  Private Line3 As DataDynamics.ActiveReports.Line
  Private Label11 As DataDynamics.ActiveReports.Label
  Private TextBox4 As DataDynamics.ActiveReports.TextBox
  Private TextBox5 As DataDynamics.ActiveReports.TextBox
  Private lblNameB As DataDynamics.ActiveReports.Label
  Private lblIBUSYO As DataDynamics.ActiveReports.Label
  Private Label12 As DataDynamics.ActiveReports.Label
  Private Line2 As DataDynamics.ActiveReports.Line
  Private Label10 As DataDynamics.ActiveReports.Label
  Private TextBox2 As DataDynamics.ActiveReports.TextBox
  Private TextBox3 As DataDynamics.ActiveReports.TextBox
  Private lblITENPO As DataDynamics.ActiveReports.Label
  Private lblNameT As DataDynamics.ActiveReports.Label
  Private Line As DataDynamics.ActiveReports.Line
  Private Label As DataDynamics.ActiveReports.Label
  Private TextBox As DataDynamics.ActiveReports.TextBox
  Private TextBox1 As DataDynamics.ActiveReports.TextBox
End Class
