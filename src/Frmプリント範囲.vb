Option Strict Off
Option Explicit On

Namespace Frmプリント範囲

  ''' <summary>The screen's header: mcntHP_NAME(0) is the program's title.</summary>
  Public Class CntHeader
    Inherits Label
    ''' <summary>
    ''' Set by sub初期処理 before the form is shown; Load reads element 0 for both the window title and
    ''' the header's own text.
    ''' </summary>
    Public mcntHP_NAME(0) As String
  End Class

  ''' <summary>
  ''' The print-range screen: the active items of gudt項目Data with their From and To boxes, the
  ''' active radio groups of gudtラジオボックス項目Data, and the print and close buttons.
  ''' </summary>
  Public Class mFrmプリント範囲
    Inherits Form

    ''' <summary>
    ''' Only elements 1 to 23 are read, matched by number to the From and To boxes in Load; an
    ''' element never set keeps mintFlag 0 and mintPosY 0, so its controls stay hidden at the top of
    ''' the form.
    ''' </summary>
    Public gudt項目Data(23) As udt項目Data
    Public CntHP As New CntHeader With {.Dock = DockStyle.Top, .Height = 40, .Font = New Font(FontFamily.GenericSansSerif, 14)}
    Public lbl年月 As New Label
    Public txt店舗From, txt店舗To, txt年月From, txt年月To, txt日付From, txt日付To, txt大分類From, txt大分類To,
      txt分類From, txt分類To, txt部門From, txt部門To, txt仕入先From, txt仕入先To, txtメーカーFrom, txtメーカーTo,
      txt商品From, txt商品To, txt得意先From, txt得意先To, txt担当者From, txt担当者To, txtクラスFrom, txtクラスTo,
      txt委託From, txt委託To, txtレポートFrom, txtレポートTo, txtレジFrom, txtレジTo, txt品番From, txt品番to,
      txtカラーFrom, txtカラーTo, txtサイズFrom, txtサイズTo, txt季節From, txt季節To, txt年月日From, txt年月日To,
      txt年月日２From, txt年月日２To, txt年月日３From, txt年月日３To, txt年月日４From, txt年月日４To As New TextBox
    Private WithEvents btnPrint As New Button With {.Text = "印刷", .Size = New Size(90, 30)}
    Private WithEvents btnClose As New Button With {.Text = "閉じる", .Size = New Size(90, 30)}
    ''' <summary>
    ''' Indexed 1 to 3 like gudtラジオボックス項目Data; an element stays Nothing when its group is not shown,
    ''' which fncRbn_Type reports as 0.
    ''' </summary>
    Private mgbx(3) As GroupBox

    ''' <summary>
    ''' Runs on the first Show, so gudt項目Data, the radio group data and gintIni処理店舗 must already be
    ''' set by then, as sub初期処理 and the tests do.
    ''' </summary>
    Private Sub mFrmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
      ' Element 0 is Nothing so that each array index equals the item number in gudt項目Data.
      Dim txtFrom() As TextBox = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, txt部門From,
        txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From, txtレポートFrom,
        txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From, txt年月日２From, txt年月日３From, txt年月日４From}
      Dim txtTo() As TextBox = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, txt部門To,
        txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To, txtレポートTo,
        txtレジTo, txt品番to, txtカラーTo, txtサイズTo, txt季節To, txt年月日To, txt年月日２To, txt年月日３To, txt年月日４To}

      Text = gstrPGMID & " " & CntHP.mcntHP_NAME(0)
      CntHP.Text = CntHP.mcntHP_NAME(0)
      Controls.Add(CntHP)
      For intI As Integer = 1 To 23
        Dim intY As Integer = gudt項目Data(intI).mintPosY
        ' Item 2 uses the form's lbl年月 field instead of a new label.
        Dim lblName As Label = If(intI = 2, lbl年月, New Label)
        Dim lblKara As New Label With {.Text = "～", .Bounds = New Rectangle(255, intY + 3, 20, 20)}
        Dim blnShow As Boolean = gudt項目Data(intI).mintFlag = 1
        ' A fixed store (gintIni処理店舗 not 99999) has no To box: only that store is printed.
        Dim blnShowTo As Boolean = blnShow And gudt項目Data(intI).mintToTxtFlag = 1 And Not (intI = 1 And gintIni処理店舗 <> 99999)
        lblName.Text = gudt項目Data(intI).mstrName
        lblName.Bounds = New Rectangle(20, intY + 3, 90, 20)
        txtFrom(intI).Bounds = New Rectangle(115, intY, 135, 23)
        txtTo(intI).Bounds = New Rectangle(280, intY, 135, 23)
        lblName.Visible = blnShow
        txtFrom(intI).Visible = blnShow
        txtTo(intI).Visible = blnShowTo
        lblKara.Visible = blnShowTo
        ' Hidden items are added too, so all four controls of every item exist whether they are
        ' shown or not.
        Controls.AddRange({lblName, txtFrom(intI), lblKara, txtTo(intI)})
      Next

      If gintIni処理店舗 <> 99999 Then
        ' Option Strict Off turns the integer into its text; subデータ取得処理 uses gintIni処理店舗 itself
        ' either way, so the box only displays the store.
        txt店舗From.Text = gintIni処理店舗
        txt店舗From.ReadOnly = True
      End If

      ' Max runs over all 24 elements, unset ones included; with YD6022's items at 70 and 100 the
      ' first group box starts at 140.
      Dim intGbxY As Integer = gudt項目Data.Max(Function(u) u.mintPosY) + 40
      For intK As Integer = 1 To 3
        Dim udt As udtラジオボックス項目Data = gudtラジオボックス項目Data(intK)
        If udt.mintFlag = 1 Then
          mgbx(intK) = New GroupBox With {.Text = udt.mstrGbxNm, .Bounds = New Rectangle(20, intGbxY, 395, 50)}
          Dim strNm() As String = {udt.mstrchkNm1, udt.mstrchkNm2, udt.mstrchkNm3, udt.mstrchkNm4, udt.mstrchkNm5, udt.mstrchkNm6, udt.mstrchkNm7, udt.mstrchkNm8}
          ' The loop stops at the last non-empty caption, so empty captions before it still get
          ' buttons; with no caption at all FindLastIndex gives -1 and the group stays empty. For
          ' あり and なし the buttons sit at x 15 and 95, and the first one is checked.
          For intN As Integer = 0 To Array.FindLastIndex(strNm, Function(s) s <> "")
            mgbx(intK).Controls.Add(New RadioButton With {.Text = strNm(intN), .Checked = intN = 0, .Bounds = New Rectangle(15 + intN * 80, 18, 75, 24)})
          Next
          Controls.Add(mgbx(intK))
          ' Each shown group takes its 50-pixel height plus a 10-pixel gap.
          intGbxY += 60
        End If
      Next
      btnPrint.Location = New Point(225, intGbxY + 10)
      btnClose.Location = New Point(325, intGbxY + 10)
      Controls.AddRange({btnPrint, btnClose})
      ' The buttons are 30 high at intGbxY + 10, leaving 15 below them; with YD6022's single group
      ' intGbxY ends at 200, so the buttons sit at 210 and the client area is 255 high.
      ClientSize = New Size(440, intGbxY + 55)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
      ' The viewer opens in its own form, which is not modal, so several prints can be open
      ' together.
      Dim rpt As RptYD6022_Out = fncPrint()
      Dim frm As New Form With {.Text = Text, .Size = New Size(1200, 850)}
      frm.Controls.Add(New DataDynamics.ActiveReports.Viewer.Viewer With {.Dock = DockStyle.Fill, .Document = rpt.Document})
      frm.Show()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
      Close()
    End Sub

    ''' <summary>Runs the report of the screen's ranges and choices, under the next print sequence number.</summary>
    Public Function fncPrint() As RptYD6022_Out
      ' The choices must be copied before subデータ取得処理, which reads gintRbn1_Type to keep or drop
      ' the total rows; every call also takes a new sequence number before the report runs.
      gintRbn1_Type = fncRbn_Type(1)
      gintRbn2_Type = fncRbn_Type(2)
      gintRbn3_Type = fncRbn_Type(3)
      Call subデータ取得処理()
      Call gobjCommDB.subPrintSEQ_Get()
      Dim rpt As New RptYD6022_Out
      rpt.Run()
      Return rpt
    End Function

    ''' <summary>The checked caption's number (1 to 8) of a radio group; 0 when it is not shown.</summary>
    Private Function fncRbn_Type(ByVal intK As Integer) As Integer
      If mgbx(intK) Is Nothing Then Return 0
      ' The buttons are in caption order, so FindIndex gives the zero-based caption and adding 1
      ' gives 1 to 8, or 0 if none is checked. With なし checked this is 2, which makes subデータ取得処理
      ' leave out the totals.
      Return mgbx(intK).Controls.OfType(Of RadioButton).ToList.FindIndex(Function(r) r.Checked) + 1
    End Function
  End Class

End Namespace
