Option Strict Off
Option Explicit On

''' <summary>
''' Start of YD6022 and the globals that the print-range screen and the report share.
''' </summary>
Public Module ModYD6022_Main

  ''' <summary>One search item of the print-range screen. mintFlag 1 shows it; mintToTxtFlag 1 gives it a To box.</summary>
  Public Structure udt項目Data
    Public mintFlag As Integer
    Public mintPosY As Integer
    Public mstrName As String
    Public mintToTxtFlag As Integer
  End Structure

  ''' <summary>The column titles of the report.</summary>
  Public Structure udt帳票ヘッダー項目Data
    Public mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
    Public mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
  End Structure

  ''' <summary>A radio group of the print-range screen: its name and up to eight captions.</summary>
  Public Structure udtラジオボックス項目Data
    Public mintFlag As Integer
    Public mstrGbxNm As String
    Public mstrchkNm1, mstrchkNm2, mstrchkNm3, mstrchkNm4, mstrchkNm5, mstrchkNm6, mstrchkNm7, mstrchkNm8 As String
  End Structure

  ''' <summary>The rows to print: OUT_TENPO, OUT_BUSYO, IN_TENPO, IN_BUSYO, SYOHN, KOSU, DKEI.</summary>
  Public gdtbMain As New DataTable
  ''' <summary>1: the page number runs over the whole report.</summary>
  Public gintIniTotalPage As Integer
  ''' <summary>The store this installation prints for; 99999 is every store.</summary>
  Public gintIni処理店舗 As Integer
  Public gstrPGMID As String
  Public gstrVER As String
  Public gobjCommDB As ClsCommDB
  Public gFrmプリント範囲 As Frmプリント範囲.mFrmプリント範囲
  ''' <summary>The checked caption (1 to 8) of radio groups 1 to 3.</summary>
  Public gintRbn1_Type, gintRbn2_Type, gintRbn3_Type As Integer
  Public gudt帳票ヘッダー項目Data(2) As udt帳票ヘッダー項目Data
  Public gudtラジオボックス項目Data(3) As udtラジオボックス項目Data

  Public Sub Main()
    Call sub初期処理()
    Application.Run(gFrmプリント範囲)
  End Sub

  ''' <summary>Reads the settings and gives the print-range screen YD6022's items, titles and radio group.</summary>
  Public Sub sub初期処理()
    gobjCommDB = New ClsCommDB(ConfigurationManager.AppSettings("ConnectionString"))
    gintIni処理店舗 = CInt(ConfigurationManager.AppSettings("処理店舗"))
    gintIniTotalPage = CInt(ConfigurationManager.AppSettings("TotalPage"))
    gstrPGMID = "YD6022"
    gstrVER = "1.0.0"

    gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
    With gFrmプリント範囲
      .CntHP.mcntHP_NAME(0) = "店舗間移動出庫リスト"
      .gudt項目Data(1) = New udt項目Data With {.mintFlag = 1, .mintPosY = 70, .mstrName = "店舗", .mintToTxtFlag = 1}
      .gudt項目Data(3) = New udt項目Data With {.mintFlag = 1, .mintPosY = 100, .mstrName = "日付", .mintToTxtFlag = 1}
    End With

    gudt帳票ヘッダー項目Data(2) = New udt帳票ヘッダー項目Data With {
      .mstrHeaderNm1 = "出庫店舗", .mstrHeaderNm2 = "店舗名", .mstrHeaderNm3 = "出庫部門", .mstrHeaderNm4 = "部門名",
      .mstrHeaderNm5 = "商品コード", .mstrHeaderNm6 = "商品名", .mstrHeaderNm7 = "数量", .mstrHeaderNm8 = "入庫店舗",
      .mstrHeaderNm9 = "入庫部門", .mstrHeaderNm10 = "金額"}
    gudtラジオボックス項目Data(1) = New udtラジオボックス項目Data With {.mintFlag = 1, .mstrGbxNm = "合計行", .mstrchkNm1 = "あり", .mstrchkNm2 = "なし"}
  End Sub

  ''' <summary>
  ''' Fills gdtbMain with the transfers of the screen's store range (on the sending store) and date
  ''' range, an empty box leaving that end open, summed per sending store and department, receiving
  ''' store and department and product. Unless 合計行 is なし, it adds the store-total rows
  ''' (OUT_BUSYO 99999) and the all-store rows (OUT_TENPO and OUT_BUSYO 99999).
  ''' </summary>
  Public Sub subデータ取得処理()
    Dim strFrom As String = gFrmプリント範囲.txt店舗From.Text
    Dim strTo As String = gFrmプリント範囲.txt店舗To.Text
    If gintIni処理店舗 <> 99999 Then
      strFrom = gintIni処理店舗
      strTo = gintIni処理店舗
    End If
    gdtbMain = gobjCommDB.fncSelect(
      "SELECT COALESCE(out_tenpo, 99999) AS out_tenpo, COALESCE(out_busyo, 99999) AS out_busyo," &
      " in_tenpo, in_busyo, syohn, SUM(kosu) AS kosu, SUM(dkei) AS dkei FROM t_idou" &
      " WHERE out_tenpo BETWEEN COALESCE(NULLIF(@p0, '')::int, out_tenpo) AND COALESCE(NULLIF(@p1, '')::int, out_tenpo)" &
      " AND idou_date BETWEEN COALESCE(NULLIF(@p2, '')::date, idou_date) AND COALESCE(NULLIF(@p3, '')::date, idou_date)" &
      " GROUP BY GROUPING SETS ((out_tenpo, out_busyo, in_tenpo, in_busyo, syohn), (out_tenpo, in_tenpo, in_busyo, syohn), (in_tenpo, in_busyo, syohn))" &
      " HAVING @p4 OR GROUPING(out_busyo) = 0 ORDER BY 1, 2, 3, 4, 5",
      strFrom, strTo, gFrmプリント範囲.txt日付From.Text, gFrmプリント範囲.txt日付To.Text, gintRbn1_Type <> 2)
  End Sub

End Module
