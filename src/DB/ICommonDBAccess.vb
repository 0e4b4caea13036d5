' Data-access contract: three Boolean write operations plus single-row and all-row selects
' returning DataTables.
Namespace DB
Public Interface ICommonDBAccess

  Function Insert() As Boolean

  Function Update() As Boolean

  Function Delete() As Boolean

  Function SelectOne() As DataTable

  Function SelectAll() As DataTable

End Interface
End Namespace
