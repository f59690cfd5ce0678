' Runs SQL text or stored procedures over one SqlConnection per instance, opening it for each call
' and closing it afterwards. The public overloads build a SqlCommand from bare SQL, from SQL with
' positional parameters, or take a caller's command, then hand it to one of four private
' executors. Server, database, user and password are shared by all instances. A reader from
' GetReader keeps the connection open until it is passed to CloseReader, so no other call should
' be made on that instance before then.
Imports System.Data.SqlClient
Imports CSLA.Data

Public Class Connection

#Region " Factory Properties "

  ''' <summary>
  ''' The single connection every command from this instance runs on; the executors open and close
  ''' it.
  ''' </summary>
  Private mCN As SqlConnection
  ''' <summary>
  ''' Decides the CommandType that GetCommand gives every command it builds.
  ''' </summary>
  Private mUseProcs As Boolean = False

  ''' <summary>
  ''' Shared values are kept for the whole process and are read by the parameterless constructor.
  ''' </summary>
  Private Shared mUserID As String = ""
  Public Shared Property UserID() As String
    Get
      Return mUserID
    End Get
    Set(ByVal Value As String)
      mUserID = Value
    End Set
  End Property

  Private Shared mPassword As String = ""
  Public Shared Property Password() As String
    Get
      Return mPassword
    End Get
    Set(ByVal Value As String)
      mPassword = Value
    End Set
  End Property

  Private Shared mDatabase As String = ""
  Public Shared Property Database() As String
    Get
      Return mDatabase
    End Get
    Set(ByVal Value As String)
      mDatabase = Value
    End Set
  End Property

  Private Shared mServer As String = ""
  Public Shared Property Server() As String
    Get
      Return mServer
    End Get
    Set(ByVal Value As String)
      mServer = Value
    End Set
  End Property


    ''' <summary>
    ''' Overwrites the shared credentials as well as building this instance's connection, so later
    ''' instances made with New() reuse these values.
    ''' </summary>
    Sub New(ByVal UserID As String, ByVal Password As String, ByVal Database As String, ByVal Server As String, Optional ByVal UseStoredProcedures As Boolean = False)
        mUserID = UserID
        mPassword = Password
        mDatabase = Database
        mServer = Server
        Dim CNString As String = "Persist Security Info=True;Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=" & UserID & ";Password=" & Password & ";"
        mCN = New SqlConnection(CNString)
        mUseProcs = UseStoredProcedures
    End Sub

  ''' <summary>
  ''' Uses whatever shared values were last set; if none were ever set, every part of the connection
  ''' string is empty.
  ''' </summary>
  Sub New(Optional ByVal UseStoredProcedures As Boolean = False)

    Dim CNString As String = "Persist Security Info=True;Data Source=" & mServer & ";Initial Catalog=" & mDatabase & ";User ID=" & mUserID & ";Password=" & mPassword & ";"
    mCN = New SqlConnection(CNString)
    mUseProcs = UseStoredProcedures

  End Sub

  Public Property UseStoredProcedures() As Boolean
    Get
      Return mUseProcs
    End Get
    Set(ByVal Value As Boolean)
      mUseProcs = Value
    End Set
  End Property

#End Region

#Region " Private Command Procedures "

  Private Function GetCommand(ByVal SQL As String) As SqlCommand
    Dim cm As New SqlCommand(SQL, mCN)
    If mUseProcs Then
      cm.CommandType = CommandType.StoredProcedure
    Else
      cm.CommandType = CommandType.Text
    End If
    Return cm

  End Function

  Private Function GetCommand(ByVal SQL As String, ByVal ParamArray Parms() As Object) As SqlCommand
    Dim cm As New SqlCommand(SQL, mCN)
    If mUseProcs Then
      cm.CommandType = CommandType.StoredProcedure
    Else
      cm.CommandType = CommandType.Text
    End If
    Dim i As Integer
    ' Parameter i is named @p0, @p1, ... in array order, as the SQL names them. An empty array adds none.
    For i = 0 To Parms.Length - 1
      cm.Parameters.Add("@p" & i, Parms(i))
      ' For non-null string values the parameter Size is set to the value's length, e.g. "abc"
      ' gives Size 3; Item(i) and Count - 1 are the same parameter because exactly one is added
      ' per pass.
      If cm.Parameters.Item(i).DbType = DbType.String AndAlso Parms(i) IsNot DBNull.Value Then
        cm.Parameters.Item(cm.Parameters.Count - 1).Size = _
                Len(Parms(i))
      End If
    Next
    Return cm
  End Function


  ''' <summary>
  ''' Returns the rows affected; Finally closes the connection whether the command succeeds or
  ''' throws.
  ''' </summary>
  Private Function cmExecute(ByVal cm As SqlCommand) As Integer
    Try
      mCN.Open()
      Return cm.ExecuteNonQuery
    Catch ex As SqlException
      Throw ex
    Catch ex As Exception
      Throw ex
    Finally
      mCN.Close()
    End Try
  End Function

  Private Function cmExecuteID(ByVal cm As SqlCommand) As Integer
    Try
      mCN.Open()
      cm.ExecuteNonQuery()
      Dim dm As SqlCommand = GetCommand("SELECT @@IDENTITY")
      ' Forced to Text because GetCommand would mark it a stored procedure when mUseProcs is set.
      dm.CommandType = CommandType.Text
      Return CType(dm.ExecuteScalar, Integer)
    Catch ex As SqlException
      Throw ex
    Catch ex As Exception
      Throw ex
    Finally
      mCN.Close()
    End Try
  End Function

  ''' <summary>
  ''' Closes the connection only on failure; on success it stays open for the returned reader.
  ''' </summary>
  Private Function cmReader(ByVal cm As SqlCommand) As SafeDataReader
    Dim dr As SqlDataReader
    Try
      mCN.Open()
      dr = cm.ExecuteReader()
    Catch ex As Exception
      mCN.Close()
      Throw ex
    Finally
    End Try
    Return New SafeDataReader(dr)
  End Function

  ''' <summary>
  ''' Returns the first column of the first row, then closes the connection.
  ''' </summary>
  Private Function cmScalar(ByVal cm As SqlCommand) As Object
    Try
      mCN.Open()
      Return cm.ExecuteScalar
    Catch ex As SqlException
      Throw ex
    Finally
      mCN.Close()
    End Try
  End Function

#End Region

#Region " Public Methods "

  Public Function ExecuteSQL(ByVal SQL As String) As Integer
    Dim cm As SqlCommand = GetCommand(SQL)
    Return cmExecute(cm)
  End Function

  Public Function ExecuteSQL(ByVal SQL As String, ByVal ParamArray Parms() As Object) As Integer
    Dim cm As SqlCommand = GetCommand(SQL, Parms)
    Return cmExecute(cm)
  End Function

  ''' <summary>
  ''' Rebinds the caller's command to this instance's connection before running it.
  ''' </summary>
  Public Function ExecuteSQL(ByRef cm As SqlCommand) As Integer
    cm.Connection = mCN
    Return cmExecute(cm)
  End Function


#Region " ExecuteSQLID Methods "

  Public Function ExecuteSQLID(ByVal SQL As String) As Integer
    Dim cm As SqlCommand = GetCommand(SQL)
    Return cmExecuteID(cm)
  End Function

  Public Function ExecuteSQLID(ByVal SQL As String, ByVal ParamArray Parms() As Object) As Integer
    Dim cm As SqlCommand = GetCommand(SQL, Parms)
    Return cmExecuteID(cm)
  End Function

#End Region


#Region " GetReader Methods "

  Public Function GetReader(ByVal SQL As String) As SafeDataReader
    Dim cm As SqlCommand = GetCommand(SQL)
    Return cmReader(cm)
  End Function

  Public Function GetReader(ByVal SQL As String, ByVal ParamArray Parms() As Object) As SafeDataReader
    Dim cm As SqlCommand = GetCommand(SQL, Parms)
    Return cmReader(cm)
  End Function

  Public Function GetReader(ByRef cm As SqlCommand) As SafeDataReader
    cm.Connection = mCN
    Return cmReader(cm)
  End Function

#End Region

#Region " GetScalar Methods "

  Public Function GetScalar(ByVal SQL As String) As Object
    Dim cm As SqlCommand = GetCommand(SQL)
    Return cmScalar(cm)
  End Function

  Public Function GetScalar(ByVal SQL As String, ByVal ParamArray Parms() As Object) As Object
    Dim cm As SqlCommand = GetCommand(SQL, Parms)
    Return cmScalar(cm)
  End Function

  Public Function GetScalar(ByRef cm As SqlCommand) As Object
    cm.Connection = mCN
    Return cmScalar(cm)
  End Function

#End Region

  ''' <summary>
  ''' Closes the reader first and then the connection that cmReader left open.
  ''' </summary>
  Public Sub CloseReader(ByVal dr As SafeDataReader)
    dr.Close()
    mCN.Close()
  End Sub

#End Region

End Class
