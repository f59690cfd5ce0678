Imports System.Data.SqlClient

''' <summary>
''' Test helper: the sample database behind the SQL Server stand-in (scripts/test.sh starts it fresh),
''' signing in as the host does, and direct reads to check what a job stored.
''' </summary>
Public Module Db

  Public ReadOnly Server As String = If(Environment.GetEnvironmentVariable("ELTALIO_SERVER"), "127.0.0.1")
  Public Database As String = "EltaLio"

  ''' <summary>
  ''' Signs in through VBExtender on the UI thread, as the host does, and returns it. Each sign-in
  ''' opens a new catalog, which the stand-in makes from database/, so every test starts on the sample data.
  ''' </summary>
  Public Function Host(Optional ByVal user As String = "admin", Optional ByVal password As String = "admin") As IEltaLio
    Database = "T" & Guid.NewGuid.ToString("N").Substring(0, 12)
    Dim h As IEltaLio = New VBExtender
    Ui.Run(Sub() h.Login(user, password, Database, Server))
    Return h
  End Function

  Public Function Scalar(ByVal sql As String, ParamArray ByVal values() As Object) As Object
    Using cn As New SqlConnection("Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=admin;Password=admin;")
      cn.Open()
      Dim cm As New SqlCommand(sql, cn)
      For i As Integer = 0 To values.Length - 1
        cm.Parameters.AddWithValue("@p" & i, values(i))
      Next
      Return cm.ExecuteScalar
    End Using
  End Function

End Module
