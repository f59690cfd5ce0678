Imports EltaLio.Core.DataAccess

Friend Module Utility

  Friend Function DatabasePath() As String

    Dim DB As New Connection(False)
    Dim Reader As CSLA.Data.SafeDataReader
    Dim Path As String = ""

    Reader = DB.GetReader("SELECT WorkingFolder FROM CompanyInfo")
    ' The column value is converted to text; the reader is closed before the path is returned.
    Path = Reader("WorkingFolder").ToString
    DB.CloseReader(Reader)

    Return Path

  End Function

End Module
