Option Strict Off
Option Explicit On

''' <summary>
''' The database of YD6022 (PostgreSQL) and the print sequence number of the current print.
''' </summary>
Public Class ClsCommDB

  Public mintPrintSEQ_999 As Integer
  Private ReadOnly mstrConnect As String

  Public Sub New(ByVal strConnect As String)
    mstrConnect = strConnect
  End Sub

  ''' <summary>Runs a query whose values are passed as @p0, @p1, ... and returns its rows.</summary>
  Public Function fncSelect(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As DataTable
    Using con As New NpgsqlConnection(mstrConnect), da As New NpgsqlDataAdapter(strSQL, con)
      For intI As Integer = 0 To objPrm.Length - 1
        da.SelectCommand.Parameters.AddWithValue("p" & intI, objPrm(intI))
      Next
      Dim dtb As New DataTable
      da.Fill(dtb)
      Return dtb
    End Using
  End Function

  ''' <summary>Takes the next print sequence number from the database.</summary>
  Public Sub subPrintSEQ_Get()
    mintPrintSEQ_999 = fncSelect("SELECT nextval('print_seq')").Rows(0)(0)
  End Sub

End Class
