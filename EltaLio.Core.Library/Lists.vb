' Defines the CSLA business objects and lookup lists that read and write preferred vendors,
' work-order assignments, file locations, company settings and combo-box name/value lists in SQL
' Server. Each public shared factory builds a private Criteria object and hands it to the CSLA
' DataPortal, which calls the matching DataPortal_Fetch, DataPortal_Update or DataPortal_Delete
' override on a fresh instance. Those overrides open a Connection, run a stored procedure or
' parameterised text command, and fill the object or collection from a SafeDataReader that is
' closed in a Finally block. Editable collections save removed children before current ones and
' then clear the removed list. Vehicle makes are trimmed and upper-cased on the way in, so lookups
' and stored rows compare in that form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CSLA
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

''' <summary>
''' Editable, data-bindable collection of PreferredVendor children, each linking a vendor profile
''' number to a vehicle make; instances come only from the shared factories because the constructor
''' is protected.
''' </summary>
<Serializable()> _
Public Class PreferredVendors
    Inherits BusinessCollectionBase
    Implements ITypedList

#Region "Business Methods"

    ''' <summary>
    ''' Casts the stored child back to PreferredVendor; an index outside 0 to Count - 1 throws from
    ''' the underlying list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As PreferredVendor
        Get
            Return CType(List(Index), PreferredVendor)
        End Get
    End Property

    ''' <summary>
    ''' The make is trimmed and upper-cased before the child is created so it matches the form used
    ''' by Criteria and Contains; the collection passes itself as the child's parent. VehicleMake
    ''' must not be Nothing, since Trim is called on it.
    ''' </summary>
    Public Sub Add(ByVal VendorID As Integer, ByVal VehicleMake As String)
        List.Add(PreferredVendor.NewPreferredVendor(Me, VendorID, VehicleMake.Trim.ToUpper))
    End Sub

    ''' <summary>
    ''' CSLA's base collection keeps removed children in deletedList, which ContainsDeleted reads
    ''' and DataPortal_Update saves.
    ''' </summary>
    Public Sub Remove(ByVal Child As PreferredVendor)
        List.Remove(Child)
    End Sub

#End Region

#Region "ITypedList"

    ''' <summary>
    ''' Gives grid and combo binding the PreferredVendor property list when asked for the top level,
    ''' either as Nothing or as a single Nothing accessor; any deeper accessor path returns Nothing
    ''' because the children expose no nested lists.
    ''' </summary>
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties

        If listAccessors Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(PreferredVendor))
        Else
            If listAccessors.Length = 1 AndAlso _
                listAccessors(0) Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(PreferredVendor))
            Else
                Return Nothing
            End If
        End If

    End Function

    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName

        Return ""

    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Matches on vendor ID plus make, with both sides trimmed and upper-cased, so the caller's
    ''' casing and spacing do not matter; neither the stored make nor the argument may be Nothing.
    ''' </summary>
    Public Function Contains(ByVal VendorID As Integer, ByVal VehicleMake As String) As Boolean

        For Each pv As PreferredVendor In Me.List
            ' Example: a child with VendorID 12 and make "FORD" matches Contains(12, " ford ")
            ' because both sides become "FORD".
            If pv.VendorID = VendorID AndAlso pv.VehicleMake.Trim.ToUpper = VehicleMake.Trim.ToUpper Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Relies on PreferredVendor's Equals to decide identity, scanning only the current,
    ''' non-removed children.
    ''' </summary>
    Public Function Contains(ByVal Item As PreferredVendor) As Boolean

        For Each c As PreferredVendor In Me.List
            If c.Equals(Item) Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Same test as Contains but over children already removed and waiting to be deleted on the
    ''' next save.
    ''' </summary>
    Public Function ContainsDeleted(ByVal Item As PreferredVendor) As Boolean

        For Each c As PreferredVendor In Me.deletedList
            If c.Equals(Item) Then
                Return True
            End If
        Next

        Return False

    End Function

#End Region

#Region "Shared Factory Methods"

    ''' <summary>
    ''' Uses DataPortal.Create, so no rows are read here; the make is normalised here and again in
    ''' the Criteria constructor, which gives the same result.
    ''' </summary>
    Public Shared Function NewCollection(ByVal VehicleMake As String) As PreferredVendors

        Return CType(DataPortal.Create(New Criteria(VehicleMake.Trim.ToUpper)), PreferredVendors)

    End Function

    ''' <summary>
    ''' An empty make selects the fetch branch that loads preferred vendors for every make.
    ''' </summary>
    Public Shared Function GetCollection() As PreferredVendors

        Return CType(DataPortal.Fetch(New Criteria("")), PreferredVendors)

    End Function

    ''' <summary>
    ''' Loads only rows whose stored make equals the trimmed, upper-cased argument.
    ''' </summary>
    Public Shared Function GetCollection(ByVal VehicleMake As String) As PreferredVendors

        Return CType(DataPortal.Fetch(New Criteria(VehicleMake.Trim.ToUpper)), PreferredVendors)

    End Function

    ''' <summary>
    ''' Removes every preferred-vendor row for the normalised make through the
    ''' deletePreferredVendors stored procedure, without loading the collection first.
    ''' </summary>
    Public Shared Sub DeleteCollection(ByVal VehicleMake As String)

        DataPortal.Delete(New Criteria(VehicleMake.Trim.ToUpper))

    End Sub

    ''' <summary>
    ''' Runs three cleanup deletes in order, then writes one EditNotes entry with the current time
    ''' and Connection.UserID; a failure in any step is rethrown and the later steps, including the
    ''' note, do not run.
    ''' </summary>
    Public Shared Sub CleanPreferredVendorList()

        Dim cnDB As New Connection(False)
        ' First pass drops rows with vendor ID 0.
        Dim cmdSQL As New SqlCommand("DELETE FROM PreferredVendor WHERE VendorId = 0")

        Try
            cmdSQL.CommandType = CommandType.Text
            cnDB.ExecuteSQL(cmdSQL)

            ' Second pass drops rows whose vendor ID has no matching profile of type Vendor.
            cmdSQL.CommandText = "DELETE FROM PreferredVendor WHERE VendorId NOT IN (SELECT ProfileNumber FROM Profile WHERE Type = 'Vendor')"
            cnDB.ExecuteSQL(cmdSQL)

            ' Third pass drops rows whose make is empty or only spaces.
            cmdSQL.CommandText = "DELETE FROM PreferredVendor WHERE LTRIM(RTRIM(VehicleMake)) = ''"
            cnDB.ExecuteSQL(cmdSQL)

            cmdSQL.CommandText = "INSERT INTO EditNotes(EntryDate, Action, UserName, EditDescription) VALUES(@EntryDate, @Action, @UserName, @EditDescription)"
            With cmdSQL
                ' The same command object is reused for the audit insert, so its parameter
                ' collection is cleared before the four insert parameters are added.
                .Parameters.Clear()
                .Parameters.Add("@EntryDate", DateTime.Now)
                .Parameters.Add("@Action", "Clean Preferred Vendor List")
                .Parameters.Add("@UserName", Connection.UserID)
                .Parameters.Add("@EditDescription", "Cleaned preferred vendor list to remove records that may cause an issue in parts management")
            End With
            cnDB.ExecuteSQL(cmdSQL)

        Catch ex As SqlException
            Throw (ex)

        Catch ex As Exception
            Throw (ex)

        Finally
            cnDB = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Deletes all preferred-vendor rows for one make and records the removal in EditNotes under
    ''' the current user.
    ''' </summary>
    Public Shared Sub NukePreferredVendorVehicleMake(ByVal VehicleMake As String)

        Dim cnDB As New Connection(False)
        ' The make is compared exactly as passed, not trimmed or upper-cased, so callers must pass
        ' the stored form, for example "FORD" rather than "ford".
        Dim cmdSQL As New SqlCommand("DELETE FROM PreferredVendor WHERE VehicleMake = @VehicleMake")

        cmdSQL.CommandType = CommandType.Text
        ' A Nothing make is sent as an empty string, which then deletes only rows whose make is
        ' exactly empty.
        cmdSQL.Parameters.Add("@VehicleMake", If(VehicleMake, ""))

        Try
            cnDB.ExecuteSQL(cmdSQL)
            cmdSQL.CommandText = "INSERT INTO EditNotes(EntryDate, Action, UserName, EditDescription) VALUES(@EntryDate, @Action, @UserName, @EditDescription)"
            With cmdSQL
                .Parameters.Clear()
                .Parameters.Add("@EntryDate", DateTime.Now)
                .Parameters.Add("@Action", "Remove Vehicle Make")
                .Parameters.Add("@UserName", Connection.UserID)
                ' The note text embeds the make as passed; concatenating Nothing in VB yields an
                ' empty segment rather than an error.
                .Parameters.Add("@EditDescription", "Removed veichle make '" & VehicleMake & "' from preferred vendor list.")
            End With
            cnDB.ExecuteSQL(cmdSQL)

        Catch ex As SqlException
            Throw (ex)

        Catch ex As Exception
            Throw (ex)

        Finally
            cnDB = Nothing
        End Try

    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Protected so instances come from the shared factories or from the DataPortal.
    ''' </summary>
    Protected Sub New()

    End Sub

#End Region

#Region "Criteria Structure"

    ''' <summary>
    ''' Carries the make filter to DataPortal_Fetch and DataPortal_Delete; it is serialisable so the
    ''' DataPortal can pass it across a remoting boundary.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

        Public VehicleMake As String

        Public Sub New(ByVal VehicleMake As String)
            ' Normalises again so every path reaching the data methods sees the trimmed,
            ' upper-cased form; a Nothing make throws here.
            Me.VehicleMake = VehicleMake.Trim.ToUpper
        End Sub

    End Class

#End Region

#Region "Data Access Portal Methods"

    ''' <summary>
    ''' Loads the children in make order, choosing between all makes and one make based on whether
    ''' the criteria make is empty.
    ''' </summary>
    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim _sdrAssignments As SafeDataReader
        Dim cnDB As New Connection(False)
        Dim cmdSQL As SqlCommand

        ' An empty make means no filter; GetCollection() reaches this branch by passing an empty
        ' string.
        If _Crit.VehicleMake = "" Then
            ' Only vendors whose profile is of type Vendor, not inactive, and whose last name does
            ' not start with '@' are loaded, so rows for other profiles stay in the table but
            ' never appear in the collection.
            cmdSQL = New SqlCommand("SELECT VehicleMake, VendorID FROM PreferredVendor WHERE VendorID IN (SELECT ProfileNumber FROM Profile WHERE LEFT(LastName,1) != '@' AND Inactive = 0 AND Type = 'Vendor') ORDER BY VehicleMake")
            cmdSQL.CommandType = CommandType.Text
        Else
            cmdSQL = New SqlCommand("SELECT VehicleMake, VendorID FROM PreferredVendor WHERE VendorID IN (SELECT ProfileNumber FROM Profile WHERE LEFT(LastName,1) != '@' AND Inactive = 0 AND Type = 'Vendor' ) AND VehicleMake = @VehicleMake ORDER BY VehicleMake")
            cmdSQL.CommandType = CommandType.Text
            ' The criteria make is already upper-cased, so this matches stored rows only if they
            ' were saved upper-cased, as Add does.
            cmdSQL.Parameters.Add("@VehicleMake", _Crit.VehicleMake.Trim)
        End If


        ' Open Connection
        _sdrAssignments = cnDB.GetReader(cmdSQL)

        Try
            While _sdrAssignments.Read
                ' Each row becomes a child that is given this collection as its parent.
                List.Add(PreferredVendor.GetPreferredVendor(Me, _sdrAssignments))
            End While

        Finally
            ' close the reader and connection
            cnDB.CloseReader(_sdrAssignments)
        End Try

    End Sub

    ''' <summary>
    ''' Saves removed children first, then every current child; each child's Update is given this
    ''' collection and decides from its own state what to write.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()

        For Each c As PreferredVendor In deletedList
            c.Update(Me)
        Next

        ' Clearing after the deletes stops a second save from processing the same removed children
        ' again.
        deletedList.Clear()

        ' now loop through all of the new or changed
        ' objects, causing them to be saved
        For Each c As PreferredVendor In List
            c.Update(Me)
        Next

    End Sub

    ''' <summary>
    ''' Deletes by make only; the collection's in-memory contents are not consulted.
    ''' </summary>
    Protected Overrides Sub DataPortal_Delete(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim cnDB As New Connection(False)
        Dim cmdSQL As New SqlCommand("dbo.deletePreferredVendors")

        ' Set cmd as stored proc and add params
        cmdSQL.CommandType = CommandType.StoredProcedure
        cmdSQL.Parameters.Add("@VehicleMake", _Crit.VehicleMake.Trim.ToUpper)

        ' Open Connection
        cnDB.ExecuteSQL(cmdSQL)

    End Sub

#End Region

End Class

''' <summary>
''' Editable collection of Assignment children for one work order, bindable like PreferredVendors.
''' </summary>
<Serializable()> _
Public Class AssignmentsByWOID
    Inherits BusinessCollectionBase
    Implements ITypedList

#Region "Collection Business Methods"

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Assignment
        Get
            Return CType(List(Index), Assignment)
        End Get
    End Property

    ''' <summary>
    ''' Creates a new Assignment for the employee and work order; unlike PreferredVendors.Add, no
    ''' parent reference is passed to the child.
    ''' </summary>
    Public Sub Add(ByVal EmployeeID As Integer, ByVal WOID As Integer)
        List.Add(Assignment.NewAssignment(EmployeeID, WOID))
    End Sub

    Public Sub Remove(ByVal Child As Assignment)
        List.Remove(Child)
    End Sub

    Public Function Contains(ByVal Item As Assignment) As Boolean

        For Each c As Assignment In Me.List
            If c.Equals(Item) Then
                Return True
            End If
        Next

        Return False

    End Function

    Public Function ContainsDeleted(ByVal Item As Assignment) As Boolean

        For Each c As Assignment In Me.deletedList
            If c.Equals(Item) Then
                Return True
            End If
        Next

        Return False

    End Function

    ' This is Needed to Fill Combo Boxes
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties

        If listAccessors Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(Assignment))
        Else
            If listAccessors.Length = 1 AndAlso _
                listAccessors(0) Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(Assignment))
            Else
                Return Nothing
            End If
        End If

    End Function

    ' Also Needed to Load Combo Boxes with Data
    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName

        Return ""

    End Function

#End Region

#Region "Collection Static Creator Methods"

    ''' <summary>
    ''' Returns an empty collection directly, without a DataPortal call or a database read; the WOID
    ''' argument is not stored.
    ''' </summary>
    Public Shared Function NewAssignments(ByVal WOID As Integer) As AssignmentsByWOID

        Return New AssignmentsByWOID

    End Function

    ''' <summary>
    ''' Loads the assignments returned by getAssignmentsByWOID for the given work order.
    ''' </summary>
    Public Shared Function GetCollection(ByVal WOID As Integer) As AssignmentsByWOID

        Return CType(DataPortal.Fetch(New Criteria(WOID)), AssignmentsByWOID)

    End Function

    ''' <summary>
    ''' Deletes the work order's assignments through deleteAssignmentsByWOID without loading them
    ''' first.
    ''' </summary>
    Public Shared Sub DeleteCollection(ByVal WOID As Integer)

        DataPortal.Delete(New Criteria(WOID))

    End Sub


#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public WOID As Integer

        Public Sub New(ByVal WOID As Integer)
            Me.WOID = WOID
        End Sub

    End Class

#End Region

#Region "Collection Overridden Methods and Data Access Portal Methods"

    ''' <summary>
    ''' Private, so only the shared methods of this class and the DataPortal create instances.
    ''' </summary>
    Private Sub New()
        ' prevent direct creation

    End Sub

    ''' <summary>
    ''' Reads every row returned for the work order into the list in the order the procedure returns
    ''' them.
    ''' </summary>
    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim sdrSESSIONS As SafeDataReader
        Dim cnDB As New Connection(False)
        Dim cmdSQL As New SqlCommand("dbo.getAssignmentsByWOID")

        ' Set cmd as stored proc and add params
        cmdSQL.CommandType = CommandType.StoredProcedure
        cmdSQL.Parameters.Add("@WOID", _Crit.WOID)

        ' Open Connection
        Try
            sdrSESSIONS = cnDB.GetReader(cmdSQL)

            While sdrSESSIONS.Read
                List.Add(Assignment.GetAssignment(sdrSESSIONS))
            End While

        Finally
            ' close the reader and connection
            cnDB.CloseReader(sdrSESSIONS)
        End Try

    End Sub

    ''' <summary>
    ''' Processes removed assignments before current ones and clears the removed list in between, as
    ''' in PreferredVendors.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()

        For Each c As Assignment In deletedList
            c.Update(Me)
        Next

        deletedList.Clear()

        For Each c As Assignment In List
            c.Update(Me)
        Next

    End Sub

    ''' <summary>
    ''' Work-order ID is the only parameter; all assignments for that work order are removed.
    ''' </summary>
    Protected Overrides Sub DataPortal_Delete(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim cnDB As New Connection(False)
        Dim cmdSQL As New SqlCommand("dbo.deleteAssignmentsByWOID")

        ' Set cmd as stored proc and add params
        cmdSQL.CommandType = CommandType.StoredProcedure
        cmdSQL.Parameters.Add("@WOID", _Crit.WOID)

        ' Open Connection
        cnDB.ExecuteSQL(cmdSQL)

    End Sub

#End Region

End Class

Public Class Registration
    Sub New()

        Dim r As New zalsarex.ws.RegistrationService

    End Sub
End Class

''' <summary>
''' Read-only object holding the folder or path configured for one file type, falling back to the
''' database path when none is set.
''' </summary>
<Serializable()> _
Public Class FileLocation
    Inherits ReadOnlyBase

#Region "Enums"
    Public Enum FileTypes As Integer
        FT_ADP = 0
        FT_CCC = 1
        FT_MITCHELL = 2
        FT_COMPEST = 3
        FT_WURTH = 4
        FT_AUVECO = 5
        FT_QB = 6
        FT_BASF = 7
    End Enum
#End Region

#Region "Business Properties and Methods"

    ''' <summary>
    ''' Defaults keep the object usable before the fetch: type FT_ADP and an empty location.
    ''' </summary>
    Private mFileTypes As FileTypes = FileTypes.FT_ADP
    Private mFileLocation As String = ""

    Public ReadOnly Property FileType() As FileTypes
        Get
            Return mFileTypes
        End Get
    End Property

    Public ReadOnly Property FileLocation() As String
        Get
            Return mFileLocation
        End Get
    End Property

    ''' <summary>
    ''' Returns the location so a bound control shows the path.
    ''' </summary>
    Public Overrides Function ToString() As String

        Return FileLocation

    End Function

    Public Overloads Function Equals(ByVal obj As FileLocation) As Boolean

        ' Equality compares the file type and location, and obj must not be Nothing.
        Return (FileType = obj.FileType AndAlso FileLocation = obj.FileLocation)

    End Function

    ''' <summary>
    ''' Hashes the type's numeric text joined to the location, matching Equals: for example
    ''' FT_MITCHELL (2) with location "D" hashes the string "2D".
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer

        Return (CStr(FileType) & FileLocation).GetHashCode

    End Function

#End Region

#Region "Shared Factory Methods"

    ''' <summary>
    ''' Fetches the location stored for one file type.
    ''' </summary>
    Public Shared Function GetFileLocation(ByVal FileType As FileTypes) As FileLocation

        Return CType(DataPortal.Fetch(New Criteria(FileType)), FileLocation)

    End Function

#End Region

#Region "Constructor"

    Protected Sub New()
        ' prevent direct creation

    End Sub

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public FileType As FileTypes

        Public Sub New(ByVal FileType As FileTypes)
            Me.FileType = FileType
        End Sub

    End Class

#End Region

#Region "Data Access Portal Methods"

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim sdrCompanyInfo As SafeDataReader
        Dim cnDB As New Connection(False)

        ' Open Connection
        sdrCompanyInfo = cnDB.GetReader("SELECT FileLocation FROM FileLocations WHERE FileType = @p0", _Crit.FileType)

        Try
            While sdrCompanyInfo.Read
                ' If several rows share the type, the last one read wins.
                mFileLocation = sdrCompanyInfo.GetString("FileLocation")
            End While

        Finally
            ' close the reader and connection
            cnDB.CloseReader(sdrCompanyInfo)
        End Try

        ' An empty result, from no row or a blank stored value, falls back to
        ' Utility.DatabasePath().
        If mFileLocation = "" Then
            mFileLocation = Utility.DatabasePath()
        End If

        ' then copy the data we just got into the current object
        mFileTypes = _Crit.FileType

    End Sub

#End Region

End Class

''' <summary>
''' Read-only snapshot of the company name, lock date and supplement setting from the CompanyInfo
''' table.
''' </summary>
<Serializable()> _
Public Class CompanyInfo

    Inherits ReadOnlyBase

#Region "Business Properties and Methods"

    Private mCompanyName As String = ""
    ''' <summary>
    ''' Starts as an empty SmartDate so Locked returns empty text when no row has been read.
    ''' </summary>
    Private mLocked As New SmartDate("")
    Private mGenerateSupplement As Boolean = False

    Public ReadOnly Property CompanyName() As String
        Get
            Return mCompanyName
        End Get
    End Property

    ''' <summary>
    ''' Exposes the lock date as text rather than as a date value.
    ''' </summary>
    Public ReadOnly Property Locked() As String
        Get
            Return mLocked.Text
        End Get
    End Property

    Public ReadOnly Property GenerateSupplement() As Boolean
        Get
            Return mGenerateSupplement
        End Get
    End Property

    Public Overrides Function ToString() As String

        Return CompanyName

    End Function

    ''' <summary>
    ''' Compares only company names; the other two fields are ignored, and obj must not be Nothing.
    ''' </summary>
    Public Overloads Function Equals(ByVal obj As CompanyInfo) As Boolean

        Return (CompanyName = obj.CompanyName)

    End Function

    Public Overrides Function GetHashCode() As Integer

        Return (CompanyName).GetHashCode

    End Function

#End Region

#Region "Shared Factory Methods"

    ''' <summary>
    ''' The Criteria carries no data; the fetch always reads the whole table.
    ''' </summary>
    Public Shared Function GetCompanyInfo() As CompanyInfo

        Return CType(DataPortal.Fetch(New Criteria), CompanyInfo)

    End Function

#End Region

#Region "Constructor"

    Protected Sub New()
        ' prevent direct creation

    End Sub

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public Sub New()

        End Sub

    End Class

#End Region

#Region "Data Access Portal Methods"

    ''' <summary>
    ''' Every row is read in turn, so with several rows the last one supplies all three values; with
    ''' no rows the defaults stay in place.
    ''' </summary>
    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim sdrCompanyInfo As SafeDataReader
        Dim cnDB As New Connection(False)

        ' Open Connection
        sdrCompanyInfo = cnDB.GetReader("SELECT CompanyName, Locked, GenerateSupplement FROM CompanyInfo")

        Try
            While sdrCompanyInfo.Read
                mCompanyName = sdrCompanyInfo.GetString("CompanyName")
                mLocked = sdrCompanyInfo.GetSmartDate("Locked")
                mGenerateSupplement = sdrCompanyInfo.GetBoolean("GenerateSupplement")
            End While

        Finally
            ' close the reader and connection
            cnDB.CloseReader(sdrCompanyInfo)
        End Try

    End Sub

#End Region

End Class

''' <summary>
''' Read-only, bindable collection of all Assignment rows for one employee.
''' </summary>
<Serializable()> _
Public Class AssignmentsByEmployee
    Inherits CSLA.ReadOnlyCollectionBase
    Implements ITypedList

#Region "Collection Business Methods"

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Assignment
        Get
            Return DirectCast(List(Index), Assignment)
        End Get
    End Property


    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties

        If listAccessors Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(Assignment))
        Else
            If listAccessors.Length = 1 AndAlso _
                listAccessors(0) Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(GetType(Assignment))
            Else
                Return Nothing
            End If
        End If

    End Function

    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName

        Return ""

    End Function

    Public Function Contains(ByVal Item As Assignment) As Boolean

        For Each c As Assignment In Me.List
            If c.Equals(Item) Then
                Return True
            End If
        Next

        Return False

    End Function

#End Region

#Region "Collection Static Creator Methods"

    Public Shared Function GetAssignmentsByEmployee(ByVal EmployeeID As Integer) As AssignmentsByEmployee

        Return CType(DataPortal.Fetch(New Criteria(EmployeeID)), AssignmentsByEmployee)

    End Function

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public EmployeeID As Integer

        Public Sub New(ByVal EmployeeID As Integer)
            Me.EmployeeID = EmployeeID
        End Sub

    End Class

#End Region

#Region "Collection Overridden Methods and Data Access Portal Methods"

    Private Sub New()
        ' prevent direct creation

    End Sub

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        ' The read-only base keeps the list locked; it is unlocked here so the fetch can add
        ' items.
        Locked = False

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim sdrSESSIONS As SafeDataReader
        Dim cnDB As New Connection(False)
        Dim cmdSQL As New SqlCommand("dbo.getAssignmentsByEmployee")

        ' Set cmd as stored proc and add params
        cmdSQL.CommandType = CommandType.StoredProcedure
        cmdSQL.Parameters.Add("@EmployeeID", _Crit.EmployeeID)

        ' Open Connection
        Try
            sdrSESSIONS = cnDB.GetReader(cmdSQL)

            While sdrSESSIONS.Read
                List.Add(Assignment.GetAssignment(sdrSESSIONS))
            End While

        Finally

            ' close the reader and connection
            cnDB.CloseReader(sdrSESSIONS)
            ' Relocked in Finally so the collection is read-only again even if the read fails
            ' partway.
            Locked = True

        End Try

    End Sub

#End Region


End Class

''' <summary>
''' Name/value list of status descriptions from the getAutoLooks procedure, for binding to combo
''' boxes.
''' </summary>
<Serializable()> _
Public Class StatusList
    Inherits BindableNameValueList

#Region "Constructor"

    Protected Sub New()
        ' prevent direct creation

    End Sub

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public Sub New()

        End Sub

    End Class

#End Region

#Region "Shared Factory Methods"

    Public Shared Function GetList() As StatusList

        Return CType(DataPortal.Fetch(New Criteria), StatusList)

    End Function

#End Region

#Region "Data Access Portal Methods"

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim sdrStatus As SafeDataReader
        Dim cnDB As New Connection(False)
        Dim cmdSQL As New SqlCommand("dbo.getAutoLooks")

        ' Set cmd as stored proc and add params
        cmdSQL.CommandType = CommandType.StoredProcedure
        ' The @Type value selects which group of lookups the procedure returns.
        cmdSQL.Parameters.Add("@Type", "Status")

        ' Open Connection
        sdrStatus = cnDB.GetReader(cmdSQL)

        Try
            While sdrStatus.Read
                ' The description serves as both the name and the value.
                Add(sdrStatus.GetString("Description"), sdrStatus.GetString("Description"))
            End While

            ' Adds an empty pair after all rows, giving bound lists a blank choice as the last
            ' item.
            Add("", "")

        Finally
            cnDB.CloseReader(sdrStatus)
        End Try

    End Sub

#End Region

#Region "Serializable Custom Constructor"

    ''' <summary>
    ''' Passes serialisation data to the base so the list can be rebuilt when it is deserialised.
    ''' </summary>
    Private Sub New(ByVal info As  _
    System.Runtime.Serialization.SerializationInfo, ByVal context As  _
    System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub

#End Region

End Class

''' <summary>
''' Same pattern as StatusList, but loads the "Progress" lookup group, also ending with an empty
''' pair.
''' </summary>
<Serializable()> _
Public Class ProgressList
    Inherits BindableNameValueList

#Region "Constructor"

    Protected Sub New()
        ' prevent direct creation

    End Sub

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public Sub New()

        End Sub

    End Class

#End Region

#Region "Shared Factory Methods"

    Public Shared Function GetList() As ProgressList

        Return CType(DataPortal.Fetch(New Criteria), ProgressList)

    End Function

#End Region

#Region "Data Access Portal Methods"

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim sdrProgress As SafeDataReader
        Dim cnDB As New Connection(False)
        Dim cmdSQL As New SqlCommand("dbo.getAutoLooks")

        ' Set cmd as stored proc and add params
        cmdSQL.CommandType = CommandType.StoredProcedure
        cmdSQL.Parameters.Add("@Type", "Progress")

        ' Open Connection
        sdrProgress = cnDB.GetReader(cmdSQL)

        Try
            While sdrProgress.Read
                Add(sdrProgress.GetString("Description"), sdrProgress.GetString("Description"))
            End While

            Add("", "")
        Finally
            cnDB.CloseReader(sdrProgress)
        End Try

    End Sub

#End Region

#Region "Serializable Custom Constructor"

    Private Sub New(ByVal info As  _
    System.Runtime.Serialization.SerializationInfo, ByVal context As  _
    System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub

#End Region

End Class

''' <summary>
''' Name/value list of active profiles of one type, with the profile number as text for the value.
''' </summary>
<Serializable()> _
Public Class ProfileList

    Inherits BindableNameValueList

#Region "Constructor"

    Protected Sub New()
        ' prevent direct creation

    End Sub

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public Type As String

        Public Sub New(ByVal Type As String)
            Me.Type = Type
        End Sub

    End Class

#End Region

#Region "Shared Factory Methods"

    Public Shared Function GetList(ByVal Type As String) As ProfileList

        Return CType(DataPortal.Fetch(New Criteria(Type)), ProfileList)

    End Function

#End Region

#Region "Data Access Portal Methods"

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim sdrCustomers As SafeDataReader
        Dim cnDB As New Connection(False)
        ' Skips inactive profiles and last names starting with '@', sorted by last name; Contact1
        ' is returned blank for employees.
        Dim cmdSQL As New SqlCommand("SELECT ProfileNumber, LastName, FirstName, PhonNum1, Add1City, Add1State, Add1Zip, Type, Contact1 = CASE WHEN Type = 'Employee' THEN '' ELSE Contact1 END, Contact2, Contact3 FROM Profile WHERE Type = @Type AND Inactive = 0 AND LEFT(LastName,1) != '@' ORDER BY LastName")

        cmdSQL.CommandType = CommandType.Text
        ' A Nothing type is sent as an empty string, which matches only profiles whose type is
        ' empty.
        cmdSQL.Parameters.Add("@Type", If(_Crit.Type, ""))

        ' Open Connection
        sdrCustomers = cnDB.GetReader(cmdSQL)
        Try
            While sdrCustomers.Read
                ' Employees show as "LastName, FirstName", for example "Smith, Ann" with value
                ' "42"; every other type shows the last name alone.
                Select Case _Crit.Type
                    Case "Employee"
                        If Left(sdrCustomers.GetString("LastName"), 1) <> "@" Then
                            Add(sdrCustomers.GetString("LastName") & ", " & sdrCustomers.GetString("FirstName"), sdrCustomers.GetInt32("ProfileNumber").ToString)
                        End If
                    Case Else
                        Add(sdrCustomers.GetString("LastName"), sdrCustomers.GetInt32("ProfileNumber").ToString)
                End Select
            End While

        Finally
            cnDB.CloseReader(sdrCustomers)
        End Try

    End Sub

#End Region

#Region "Serializable Custom Constructor"

    Private Sub New(ByVal info As  _
    System.Runtime.Serialization.SerializationInfo, ByVal context As  _
    System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub

#End Region

End Class

''' <summary>
''' Name/value list of vendors linked to a vehicle make, showing upper-cased last names with the
''' vendor ID as the value.
''' </summary>
<Serializable()> _
Public Class PreferredVendorList

    Inherits BindableNameValueList

#Region "Constructor"

    Protected Sub New()
        ' prevent direct creation

    End Sub

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public Make As String

        Public Sub New(ByVal Make As String)
            Me.Make = Make
        End Sub

    End Class

#End Region

#Region "Shared Factory Methods"

    Public Shared Function GetList(ByVal Make As String) As PreferredVendorList

        ' The make is upper-cased but not trimmed here, so " ford" looks up " FORD"; a Nothing
        ' make throws.
        Return CType(DataPortal.Fetch(New Criteria(Make.ToUpper)), PreferredVendorList)

    End Function

    Public Shared Function GetList() As PreferredVendorList

        ' An empty make matches only rows whose stored make is exactly empty.
        Return CType(DataPortal.Fetch(New Criteria("")), PreferredVendorList)

    End Function

#End Region

#Region "Data Access Portal Methods"

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim _Crit As Criteria = CType(Criteria, Criteria)
        Dim sdrCustomers As SafeDataReader
        Dim cnDB As New Connection(False)

        ' Open Connection
        sdrCustomers = cnDB.GetReader("SELECT PV.VendorID, P.LastName FROM PreferredVendor PV, Profile P WHERE PV.VehicleMake = @p0 AND PV.VendorID = P.ProfileNumber ORDER BY P.LastName", _Crit.Make)

        Try
            While sdrCustomers.Read
                ' Names are upper-cased for display; the vendor ID is converted to text for the
                ' value.
                Add(sdrCustomers.GetString("LastName").ToUpper, sdrCustomers.GetInt32("VendorID").ToString)
            End While

        Finally
            cnDB.CloseReader(sdrCustomers)
        End Try

    End Sub

#End Region

#Region "Serializable Custom Constructor"

    Private Sub New(ByVal info As  _
    System.Runtime.Serialization.SerializationInfo, ByVal context As  _
    System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub

#End Region

End Class

''' <summary>
''' Name/value list of general-ledger codes and their descriptions from the getGLCodeList procedure.
''' </summary>
<Serializable()> _
Public Class GLCodes

    Inherits BindableNameValueList

#Region "Constructor"

    Protected Sub New()
        ' prevent direct creation

    End Sub

#End Region

#Region "Criteria Structure"

    <Serializable()> _
    Private Class Criteria

        Public Sub New()

        End Sub

    End Class

#End Region

#Region "Shared Factory Methods"

    Public Shared Function GetList() As GLCodes

        Return CType(DataPortal.Fetch(New Criteria), GLCodes)

    End Function

#End Region

#Region "Data Access Portal Methods"

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim cnDB As New Connection(False)
        Dim cmdSQL As New SqlCommand("dbo.getGLCodeList")

        ' Set cmd as stored proc
        cmdSQL.CommandType = CommandType.StoredProcedure

        ' Open Connection
        Dim sdrGLCodes As SafeDataReader = cnDB.GetReader(cmdSQL)

        Try
            While sdrGLCodes.Read
                With sdrGLCodes
                    ' Each row adds its code and its description as one pair, in the order the
                    ' procedure returns them.
                    Add(.GetString("GLCode"), .GetString("GLDescription"))
                End With
            End While

        Finally
            cnDB.CloseReader(sdrGLCodes)
        End Try

    End Sub

#End Region

#Region "Serializable Custom Constructor"

    ''' <summary>
    ''' Needed so the list can be deserialised; it forwards info and context to the base.
    ''' </summary>
    Private Sub New(ByVal info As  _
    System.Runtime.Serialization.SerializationInfo, ByVal context As  _
    System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub

#End Region

End Class
