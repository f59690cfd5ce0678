' Reads the CompanyInfo WorkingFolder value through the data access Connection and returns it as
' text, closing the reader even on failure.
Imports EltaLio.Core.DataAccess

Friend Module Utility

  Friend Function DatabasePath() As String

    Dim DB As New Connection(False)
    Dim Reader As CSLA.Data.SafeDataReader
    Dim Path As String = ""

    Reader = DB.GetReader("SELECT WorkingFolder FROM CompanyInfo")
    Try
      Path = Reader("WorkingFolder").ToString
    Finally
      DB.CloseReader(Reader)
    End Try

    Return Path

  End Function

End Module
