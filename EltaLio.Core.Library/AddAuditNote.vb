Imports CSLA
Imports CSLA.Data
Imports System.Data.SqlClient
Imports EltaLio.Core.DataAccess


<Serializable()> _
Public Class AddAuditNote
  Inherits CommandBase

  Private mNote As String = ""

#Region " Static Methods "

  ''' <summary>
  ''' Wraps the note in a command object and sends it through the data portal, which calls
  ''' DataPortal_Update; the caller gets nothing back and sees any database error as an exception.
  ''' </summary>
  Public Shared Sub SetAddAuditNote(ByVal Note As String)

    CSLA.DataPortal.Update(New AddAuditNote(Note))

  End Sub
#End Region

#Region " Command Methods "

  ''' <summary>
  ''' Private, so SetAddAuditNote is the only way to run the command.
  ''' </summary>
  Private Sub New(ByVal Note As String)
    mNote = Note
  End Sub

  Protected Overrides Sub DataPortal_Update()
    ' update the database
    Dim dataConnection As Connection
    Dim cmdStatement As SqlCommand

    dataConnection = New Connection(False)
    cmdStatement = New SqlCommand
    With cmdStatement
      .CommandType = CommandType.StoredProcedure
      .CommandText = "dbo.addAuditNote"
      .Parameters.Add("@Note", mNote)
    End With
    Try
      dataConnection.ExecuteSQL(cmdStatement)
    Catch ex As Exception
      Throw
    End Try


  End Sub

#End Region

End Class
