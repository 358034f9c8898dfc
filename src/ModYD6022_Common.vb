Option Strict Off
Option Explicit On

''' <summary>
''' Name look-ups in the masters. An unknown code gives "".
''' </summary>
Public Module ModYD6022_Common

  ''' <summary>The product name that SubSyohn_Get found.</summary>
  Public gstrJAN_Name As String

  ''' <summary>The store's name from the store master.</summary>
  Public Function fncTenpo_Nm_Get(ByVal intTenpo As Integer) As String
    Return fncName_Get("SELECT tenpo_nm FROM m_tenpo WHERE tenpo_cd = @p0", intTenpo)
  End Function

  ''' <summary>The department's name from the department master.</summary>
  Public Function fncBusyo_Nm_Get(ByVal intBusyo As Integer) As String
    Return fncName_Get("SELECT busyo_nm FROM m_busyo WHERE busyo_cd = @p0", intBusyo)
  End Function

  ''' <summary>Leaves the product's name from the product master in gstrJAN_Name.</summary>
  Public Sub SubSyohn_Get(ByVal intTenpo As Integer, ByVal lngSyohn As Long)
    gstrJAN_Name = fncName_Get("SELECT syohn_nm FROM m_syohn WHERE syohn_cd = @p0", lngSyohn)
  End Sub

  Private Function fncName_Get(ByVal strSQL As String, ByVal objCode As Object) As String
    Dim dtb As DataTable = gobjCommDB.fncSelect(strSQL, objCode)
    If dtb.Rows.Count = 0 Then Return ""
    Return dtb.Rows(0)(0)
  End Function

End Module
