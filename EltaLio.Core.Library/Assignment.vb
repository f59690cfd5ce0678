' Represents one work assignment that ties an employee to a workorder, with a description, notes
' and four dates, and saves itself through stored procedures when its parent collection calls
' Update. Objects come from NewAssignment, which runs DataPortal_Create to fill the employee, the
' workorder and the assigned date, or from GetAssignment, which copies the current reader row and
' marks the object old. Every setter marks the object dirty only on a real change. Update reads
' the deleted, new and dirty flags to choose between delete, insert, update or no database call.
Option Strict On
Imports System.data.sqlclient
Imports EltaLio.Core.DataAccess
Imports CSLA

<Serializable()> _
Public Class Assignment
  Inherits BusinessBase

#Region " Business Methods "

  ''' <summary>
  ''' Stays 0 on a new object until Update runs addAssignment and reads the generated key back from
  ''' the output parameter.
  ''' </summary>
  Private mAssignmentID As Integer = 0
  Private mDescription As String = ""
  Private mWOID As Integer = 0
  Private mEmployeeID As Integer = 0
  ''' <summary>
  ''' SmartDates built from an empty string start blank. The string properties below read and write
  ''' their Text, and Update sends their DBValue.
  ''' </summary>
  Private mAssigned As SmartDate = New SmartDate("")
  Private mStarted As SmartDate = New SmartDate("")
  Private mDue As SmartDate = New SmartDate("")
  Private mCompleted As SmartDate = New SmartDate("")
  Private mNotes As String = ""

  ''' <summary>
  ''' This shared field initializer loads the list once, when the type is first used, and the same
  ''' instance serves every Assignment.
  ''' </summary>
  Private Shared mEmployeeList As ProfileList = ProfileList.GetList("Employee")

  Public Shared ReadOnly Property Employees() As ProfileList
    Get
      Return mEmployeeList
    End Get
  End Property

  Public Shared ReadOnly Property DefaultEmployee() As Integer
    Get
      ' An empty list has no first entry, so 0 is returned as the default employee ID.
      If mEmployeeList.Count <> 0 Then
        Return CType(mEmployeeList.Item(0), Integer)
      Else
        Return 0
      End If
    End Get
  End Property

  Public ReadOnly Property Employee() As String
    Get
      ' Looks up the display text in the shared list, using the employee ID rendered as a string.
      Return Employees.Key(Me.mEmployeeID.ToString)
    End Get
  End Property

  Public Property Notes() As String
    Get
      Return mNotes
    End Get

    Set(ByVal Value As String)
      ' Comparing first keeps the object clean when a binding writes back unchanged text. Every
      ' setter in this class follows the same pattern.
      If mNotes <> Value Then
        mNotes = Value
        MarkDirty()
      End If
    End Set
  End Property

#Region "Date methods"

  Public Property Completed() As String
    Get
      Return mCompleted.Text
    End Get

    Set(ByVal Value As String)
      If mCompleted.Text <> Value Then
        mCompleted.Text = Value
        MarkDirty()
      End If
    End Set
  End Property

  Public Property Due() As String
    Get
      Return mDue.Text
    End Get

    Set(ByVal Value As String)
      If mDue.Text <> Value Then
        mDue.Text = Value
        MarkDirty()
      End If
    End Set
  End Property

  Public Property Started() As String
    Get
      Return mStarted.Text
    End Get

    Set(ByVal Value As String)
      If mStarted.Text <> Value Then
        mStarted.Text = Value
        MarkDirty()
      End If
    End Set
  End Property

  Public Property Assigned() As String
    Get
      Return mAssigned.Text
    End Get

    Set(ByVal Value As String)
      If mAssigned.Text <> Value Then
        mAssigned.Text = Value
        MarkDirty()
      End If
    End Set
  End Property
#End Region

  Public Property Description() As String
    Get
      Return mDescription
    End Get

    Set(ByVal Value As String)
      If mDescription <> Value Then
        mDescription = Value
        MarkDirty()
      End If
    End Set
  End Property

  Public ReadOnly Property EmployeeID() As Integer
    Get
      Return mEmployeeID
    End Get
  End Property

  Public ReadOnly Property EmployeeIDAsString() As String
    Get
      Return mEmployeeID.ToString()
    End Get

  End Property

  Public ReadOnly Property WOID() As Integer
    Get
      Return mWOID
    End Get
  End Property

  Public ReadOnly Property AssignmentID() As Integer
    Get
      Return mAssignmentID
    End Get
  End Property

  Public Function GetEmployee() As Profile
    Return Profile.GetProfile(mEmployeeID)
  End Function

  Public Function GetWorkorder() As Workorder
    Return Workorder.GetWorkorder(mWOID)
  End Function

  Public Overrides Function ToString() As String
    Return mDescription
  End Function

  ''' <summary>
  ''' Compares the database key only, so two objects loaded from the same row are equal whatever
  ''' their other fields hold.
  ''' </summary>
  Public Overloads Function Equals(ByVal obj As Assignment) As Boolean
    Return mAssignmentID = obj.AssignmentID
  End Function

  Public Overrides Function GetHashCode() As Integer
    ' Hashes the key and the description joined as text: ID 7 with description "Wire" hashes the
    ' string "7Wire".
    Return (mAssignmentID.ToString + mDescription).GetHashCode()
  End Function

#End Region

#Region " Factory Methods "

  <Serializable()> _
  Private class Criteria
    Public EmployeeID As integer
    Public WOID As Integer
    Public AssignmentID As Integer

    Public Sub New(ByVal EmployeeID as Integer, ByVal WOID As Integer)
      Me.EmployeeID = EmployeeID
      Me.WOID = WOID
    End Sub
    Public Sub New(ByVal AssignmentID as Integer)
      Me.AssignmentID = AssignmentID
    End Sub
  End Class
  Public Shared Function NewAssignment( ByVal EmployeeID as Integer,  ByVal WOID As Integer) As Assignment
    ' The data portal builds the object, calls DataPortal_Create with this criteria, and the
    ' result is cast back.
    Return CType(DataPortal.Create(New Criteria(EmployeeID,WOID)), Assignment)
  End Function

  ''' <summary>
  ''' Fetch reads columns without advancing the reader, so the caller must already have positioned
  ''' sdr on a row.
  ''' </summary>
  Friend Shared Function GetAssignment(ByVal sdr As Data.SafeDataReader) As Assignment
    Dim obj As New Assignment()
    obj.Fetch(sdr)
    Return obj
  End Function

  Private Sub New()
    ' As a child, the object is saved through its parent collection's Update rather than on its
    ' own.
    MarkAsChild()
  End Sub
  

#End Region

#Region " Data Access "
  ''' <summary>
  ''' RunLocal keeps creation on the calling side; this method only sets fields and makes no
  ''' database call.
  ''' </summary>
  <RunLocal()> _
  Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
    Dim temp As Assignment.Criteria = CType(Criteria, Assignment.Criteria)
    mEmployeeID = temp.EmployeeID
    mWOID = temp.WOID
    ' A new assignment starts with the current date and time as its assigned date; the other three
    ' dates stay blank.
    mAssigned.Date =Now()
  End Sub
  Private Shadows Sub Fetch(ByVal sdr As Data.SafeDataReader)
    With sdr
      mAssignmentID = .GetInt32("AssignmentID")
      mDescription = .GetString("Description")
      mWOID = .GetInt32("WOID")
      mEmployeeID = .GetInt32("EmployeeID")
      mAssigned = .GetSmartDate("Assigned")
      mStarted = .GetSmartDate("Started")
      mDue = .GetSmartDate("Due")
      mCompleted = .GetSmartDate("Completed")
      mNotes = .GetString("Notes")
      End With
      ' MarkOld clears the new and dirty flags, so a freshly loaded row is not written back unless
      ' it is edited.
      MarkOld()
  End Sub

  Friend Shadows Sub Update(ByVal Parent As AssignmentsByWOID)
    Dim cn As New Connection(False)
    Dim cm As New sqlclient.sqlcommand()
    cm.commandtype = commandtype.storedprocedure
    ' Only a deleted object that was already stored reaches deleteAssignment. A never-saved one
    ' has no row to delete. Either way the object is marked new afterwards.
    If me.isdeleted then
      If Not Me.isnew Then
        cm.commandtext = "dbo.deleteAssignment"
        cm.parameters.add("@AssignmentID", mAssignmentID)
        cn.ExecuteSQL(cm)
      End if
      markNew()
    Else
      With cm.parameters
        ' Passing a SqlDbType selects the typed overload, which creates the key parameter with no
        ' value. An insert turns it into an output parameter, and an update fills in the value.
        .add("@AssignmentID", sqldbtype.Int)
        .add("@Description", mDescription)
        .add("@WOID", mWOID)
        .add("@EmployeeID", mEmployeeID)
        .add("@Assigned", mAssigned.DBValue)
        .add("@Started", mStarted.DBValue)
        .add("@Due", mDue.DBValue)
        .add("@Completed", mCompleted.DBValue)
        .add("@Notes", mNotes)
      End With
      If Me.IsNew Then
        cm.CommandText = "dbo.addAssignment"
        cm.Parameters("@AssignmentID").Direction = ParameterDirection.Output
        cn.ExecuteSQL(cm)
        Me.mAssignmentID = CType(cm.Parameters("@AssignmentID").Value, Integer)
      Else
        ' An unchanged stored object skips the database call but is still marked old below.
        If me.isdirty then
          cm.commandtext = "dbo.updateAssignment"
          cm.parameters("@AssignmentID").Value = mAssignmentID
          cn.ExecuteSQL(cm)
        End if
      End If
      markOld()
    End if
  End Sub

  
#End Region

End Class
