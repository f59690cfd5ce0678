' Holds one profile record (names, contacts, two addresses, six phone numbers with notes and
' extensions, terms and an export date) as a CSLA editable business object, and exposes part of it
' through IProfileVendor under vendor-style names. Callers get instances from the shared
' NewProfile and GetProfile factories, which go through DataPortal to DataPortal_Create or
' DataPortal_Fetch; DeleteProfile reaches DataPortal_Delete. Each setter calls MarkDirty only on a
' real change. Save then runs DataPortal_Update, which picks the addProfile, updateProfile or
' deleteProfile stored procedure from the IsNew, IsDirty and IsDeleted flags. SortName drives
' ToString, Equals and GetHashCode.
Imports System.Data.SqlClient
Imports EltaLio.Core.DataAccess
Imports CSLA
Imports CSLA.Data

''' <summary>
''' Serializable because DataPortal may serialize the object when passing it to and from the data
''' portal.
''' </summary>
<Serializable()> _
Public Class Profile
  Inherits BusinessBase
  Implements IProfileVendor


  ''' <summary>
  ''' Zero until DataPortal_Fetch copies the requested number or DataPortal_Update reads it back
  ''' from addProfile's output parameter; no setter exists, so nothing else here changes it.
  ''' </summary>
  Private mProfileNumber As Integer = 0
  ''' <summary>
  ''' String fields start as empty strings, so a new profile's getters and the computed names built
  ''' from them never see Nothing; fetched values come from SafeDataReader, which turns database
  ''' nulls into empty strings.
  ''' </summary>
  Private mLastName As String = ""
  Private mFirstName As String = ""
  Private mContact1 As String = ""
  Private mContact2 As String = ""
  Private mContact3 As String = ""
  Private mTitle1 As String = ""
  Private mTitle2 As String = ""
  Private mTitle3 As String = ""
  Private mCategory As String = ""
  Private mType As String = ""
  Private mAdd1L1 As String = ""
  Private mAdd1L2 As String = ""
  Private mAdd1City As String = ""
  Private mAdd1State As String = ""
  Private mAdd1Zip As String = ""
  Private mAdd2L1 As String = ""
  Private mAdd2L2 As String = ""
  Private mAdd2City As String = ""
  Private mAdd2State As String = ""
  Private mAdd2Zip As String = ""
  ''' <summary>
  ''' Six phone slots, each paired by number with a note (mPhonNot) and an extension (mPhonExt)
  ''' field; slot 3 is exposed as the fax number.
  ''' </summary>
  Private mPhonNum1 As String = ""
  Private mPhonNum2 As String = ""
  Private mPhonNum3 As String = ""
  Private mPhonNum4 As String = ""
  Private mPhonNum5 As String = ""
  Private mPhonNum6 As String = ""
  Private mPhonNot1 As String = ""
  Private mPhonNot2 As String = ""
  Private mPhonNot3 As String = ""
  Private mPhonNot4 As String = ""
  Private mPhonNot5 As String = ""
  Private mPhonNot6 As String = ""
  ''' <summary>
  ''' Exposed as ProfitPct but read from and written to the GLDiscountLevel column and parameter.
  ''' </summary>
  Private mGLDiscountLevel As Integer = 0
  Private mEmpRate As Decimal = 0D
  Private mPhonExt1 As String = ""
  Private mPhonExt2 As String = ""
  Private mPhonExt3 As String = ""
  Private mPhonExt4 As String = ""
  Private mPhonExt5 As String = ""
  Private mPhonExt6 As String = ""
  ''' <summary>
  ''' Exposed as Email but stored in the ProfileEA column.
  ''' </summary>
  Private mProfileEA As String = ""
  Private mDisplayName As String = ""
  Private mPIN As String = ""
  Private mTerms As String = ""
  Private mDueDays As Integer = 0
  Private mDaysTillLate As Integer = 0
  ''' <summary>
  ''' Starts as an empty SmartDate; the Exported property reads and writes it as text and
  ''' DataPortal_Update sends its DBValue.
  ''' </summary>
  Private mExported As New SmartDate("")

  ''' <summary>
  ''' Read-only; the number is set only by fetch or by the add procedure's output parameter.
  ''' </summary>
  Public ReadOnly Property VendorID() As Integer Implements IProfileVendor.VendorID
    Get
      Return mProfileNumber
    End Get
  End Property

  Public Property CompanyName() As String Implements IProfileVendor.CompanyName
    Get
      Return mLastName
    End Get
    Set(ByVal Value As String)
      ' Returning on an equal value keeps MarkDirty, and so IsDirty, for real changes; an
      ' unchanged existing object skips updateProfile in DataPortal_Update. The other setters
      ' follow the same pattern.
      If mLastName = Value Then Return
      mLastName = Value
      MarkDirty()
    End Set
  End Property

  Public Property FirstName() As String
    Get
      Return mFirstName
    End Get
    Set(ByVal Value As String)
      If mFirstName = Value Then Return
      mFirstName = Value
      MarkDirty()
    End Set
  End Property

  Public ReadOnly Property SortName() As String
    Get
      Return _
        mLastName + " " + mFirstName + " " + mContact1 + " " + mAdd1L1
    End Get
  End Property

  ''' <summary>
  ''' AttnTo is the interface name for the first contact, stored in mContact1 and the Contact1
  ''' column.
  ''' </summary>
  Public Property AttnTo() As String Implements IProfileVendor.AttnTo
    Get
      Return mContact1
    End Get
    Set(ByVal Value As String)
      If mContact1 = Value Then Return
      mContact1 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Contact2() As String
    Get
      Return mContact2
    End Get
    Set(ByVal Value As String)
      If mContact2 = Value Then Return
      mContact2 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Contact3() As String
    Get
      Return mContact3
    End Get
    Set(ByVal Value As String)
      If mContact3 = Value Then Return
      mContact3 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Title1() As String
    Get
      Return mTitle1
    End Get
    Set(ByVal Value As String)
      If mTitle1 = Value Then Return
      mTitle1 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Title2() As String
    Get
      Return mTitle2
    End Get
    Set(ByVal Value As String)
      If mTitle2 = Value Then Return
      mTitle2 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Title3() As String
    Get
      Return mTitle3
    End Get
    Set(ByVal Value As String)
      If mTitle3 = Value Then Return
      mTitle3 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Category() As String
    Get
      Return mCategory
    End Get
    Set(ByVal Value As String)
      If mCategory = Value Then Return
      mCategory = Value
      MarkDirty()
    End Set
  End Property

  Public Property Type() As String
    Get
      Return mType
    End Get
    Set(ByVal Value As String)
      If mType = Value Then Return
      mType = Value
      MarkDirty()
    End Set
  End Property

  ''' <summary>
  ''' Folds both street lines into one: "12 Main St" and "Suite 4" give "12 Main St, Suite 4", while
  ''' an empty second line gives just "12 Main St".
  ''' </summary>
  Public ReadOnly Property Address1Line1() As String Implements IProfileVendor.Address1Line1
    Get
      If Add1L2.Length = 0 Then Return Add1L1 'no address 2, return address line 1
      Return Add1L1 + ", " + Add1L2 'concat line 1 and address and return
    End Get
  End Property

  ''' <summary>
  ''' City, state and zip in mailing order, e.g. "Springfield", "IL", "62701" gives "Springfield, IL
  ''' 62701"; with all three blank the result is a comma followed by two spaces, not an empty
  ''' string.
  ''' </summary>
  Public ReadOnly Property Address1Line2() As String Implements IProfileVendor.Address1Line2
    Get
      Return Add1City + ", " + Add1State + " " + Add1Zip
    End Get
  End Property

  Public Property Add1L1() As String
    Get
      Return mAdd1L1
    End Get
    Set(ByVal Value As String)
      If mAdd1L1 = Value Then Return
      mAdd1L1 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add1L2() As String
    Get
      Return mAdd1L2
    End Get
    Set(ByVal Value As String)
      If mAdd1L2 = Value Then Return
      mAdd1L2 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add1City() As String
    Get
      Return mAdd1City
    End Get
    Set(ByVal Value As String)
      If mAdd1City = Value Then Return
      mAdd1City = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add1State() As String
    Get
      Return mAdd1State
    End Get
    Set(ByVal Value As String)
      If mAdd1State = Value Then Return
      mAdd1State = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add1Zip() As String
    Get
      Return mAdd1Zip
    End Get
    Set(ByVal Value As String)
      If mAdd1Zip = Value Then Return
      mAdd1Zip = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add2L1() As String
    Get
      Return mAdd2L1
    End Get
    Set(ByVal Value As String)
      If mAdd2L1 = Value Then Return
      mAdd2L1 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add2L2() As String
    Get
      Return mAdd2L2
    End Get
    Set(ByVal Value As String)
      If mAdd2L2 = Value Then Return
      mAdd2L2 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add2City() As String
    Get
      Return mAdd2City
    End Get
    Set(ByVal Value As String)
      If mAdd2City = Value Then Return
      mAdd2City = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add2State() As String
    Get
      Return mAdd2State
    End Get
    Set(ByVal Value As String)
      If mAdd2State = Value Then Return
      mAdd2State = Value
      MarkDirty()
    End Set
  End Property

  Public Property Add2Zip() As String
    Get
      Return mAdd2Zip
    End Get
    Set(ByVal Value As String)
      If mAdd2Zip = Value Then Return
      mAdd2Zip = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNum1() As String Implements IProfileVendor.PhonNum1
    Get
      Return mPhonNum1
    End Get
    Set(ByVal Value As String)
      If mPhonNum1 = Value Then Return
      mPhonNum1 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNum2() As String
    Get
      Return mPhonNum2
    End Get
    Set(ByVal Value As String)
      If mPhonNum2 = Value Then Return
      mPhonNum2 = Value
      MarkDirty()
    End Set
  End Property

  Public Property FaxNum() As String Implements IProfileVendor.FaxNum
    Get
      Return mPhonNum3
    End Get
    Set(ByVal Value As String)
      If mPhonNum3 = Value Then Return
      mPhonNum3 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNum4() As String
    Get
      Return mPhonNum4
    End Get
    Set(ByVal Value As String)
      If mPhonNum4 = Value Then Return
      mPhonNum4 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNum5() As String
    Get
      Return mPhonNum5
    End Get
    Set(ByVal Value As String)
      If mPhonNum5 = Value Then Return
      mPhonNum5 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNum6() As String
    Get
      Return mPhonNum6
    End Get
    Set(ByVal Value As String)
      If mPhonNum6 = Value Then Return
      mPhonNum6 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNot1() As String
    Get
      Return mPhonNot1
    End Get
    Set(ByVal Value As String)
      ' Compares through the getter rather than the field; the outcome is the same because the
      ' getter returns mPhonNot1. PhonNot2 to PhonNot6 do likewise.
      If PhonNot1 = Value Then Return
      mPhonNot1 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNot2() As String
    Get
      Return mPhonNot2
    End Get
    Set(ByVal Value As String)
      If PhonNot2 = Value Then Return
      mPhonNot2 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNot3() As String
    Get
      Return mPhonNot3
    End Get
    Set(ByVal Value As String)
      If PhonNot3 = Value Then Return
      mPhonNot3 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNot4() As String
    Get
      Return mPhonNot4
    End Get
    Set(ByVal Value As String)
      If PhonNot4 = Value Then Return
      mPhonNot4 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNot5() As String
    Get
      Return mPhonNot5
    End Get
    Set(ByVal Value As String)
      If PhonNot5 = Value Then Return
      mPhonNot5 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonNot6() As String
    Get
      Return mPhonNot6
    End Get
    Set(ByVal Value As String)
      If PhonNot6 = Value Then Return
      mPhonNot6 = Value
      MarkDirty()
    End Set
  End Property

  ''' <summary>
  ''' The interface's ProfitPct is the GLDiscountLevel value under another name.
  ''' </summary>
  Public Property ProfitPct() As Integer Implements IProfileVendor.ProfitPct
    Get
      Return mGLDiscountLevel
    End Get
    Set(ByVal Value As Integer)
      ' Numeric setters use If Not ... Then instead of an early Return, with the same effect of
      ' marking dirty only on change.
      If Not mGLDiscountLevel = Value Then
        mGLDiscountLevel = Value
        MarkDirty()
      End If
    End Set
  End Property

  Public Property EmpRate() As Decimal
    Get
      Return mEmpRate
    End Get
    Set(ByVal Value As Decimal)
      If Not mEmpRate = Value Then
        mEmpRate = Value
        MarkDirty()
      End If
    End Set
  End Property

  Public Property PhonExt1() As String
    Get
      Return mPhonExt1
    End Get
    Set(ByVal Value As String)
      If mPhonExt1 = Value Then Return
      mPhonExt1 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonExt2() As String
    Get
      Return mPhonExt2
    End Get
    Set(ByVal Value As String)
      If mPhonExt2 = Value Then Return
      mPhonExt2 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonExt3() As String
    Get
      Return mPhonExt3
    End Get
    Set(ByVal Value As String)
      If mPhonExt3 = Value Then Return
      mPhonExt3 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonExt4() As String
    Get
      Return mPhonExt4
    End Get
    Set(ByVal Value As String)
      If mPhonExt4 = Value Then Return
      mPhonExt4 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonExt5() As String
    Get
      Return mPhonExt5
    End Get
    Set(ByVal Value As String)
      If mPhonExt5 = Value Then Return
      mPhonExt5 = Value
      MarkDirty()
    End Set
  End Property

  Public Property PhonExt6() As String
    Get
      Return mPhonExt6
    End Get
    Set(ByVal Value As String)
      If mPhonExt6 = Value Then Return
      mPhonExt6 = Value
      MarkDirty()
    End Set
  End Property

  Public Property Email() As String Implements IProfileVendor.Email
    Get
      Return mProfileEA
    End Get
    Set(ByVal Value As String)
      If mProfileEA = Value Then Return
      mProfileEA = Value
      MarkDirty()
    End Set
  End Property

  Public Property DisplayName() As String
    Get
      Return mDisplayName
    End Get
    Set(ByVal Value As String)
      If mDisplayName = Value Then Return
      mDisplayName = Value
      MarkDirty()
    End Set
  End Property

  Public Property PIN() As String
    Get
      Return mPIN
    End Get
    Set(ByVal Value As String)
      If mPIN = Value Then Return
      mPIN = Value
      MarkDirty()
    End Set
  End Property

  Public Property Terms() As String Implements IProfileVendor.Terms
    Get
      Return mTerms
    End Get
    Set(ByVal Value As String)
      If mTerms = Value Then Return
      mTerms = Value
      MarkDirty()
    End Set
  End Property

  Public Property DueDays() As Integer Implements IProfileVendor.DueDays
    Get
      Return mDueDays
    End Get
    Set(ByVal Value As Integer)
      If Not mDueDays = Value Then
        mDueDays = Value
        MarkDirty()
      End If
    End Set
  End Property

  Public Property DaysTillLate() As Integer Implements IProfileVendor.DaysTillLate
    Get
      Return mDaysTillLate
    End Get
    Set(ByVal Value As Integer)
      If Not mDaysTillLate = Value Then
        mDaysTillLate = Value
        MarkDirty()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Company (last) name then first name, e.g. "Smith, John"; with an empty first name just
  ''' "Smith". Unlike SortName, contact and address are left out.
  ''' </summary>
  Public ReadOnly Property FullName() As String
    Get
      If Not FirstName = "" Then      'does the profile have a first name?
        Return CompanyName + ", " + FirstName 'form full name
      End If
      Return CompanyName              'else return company name
    End Get
  End Property

  ''' <summary>
  ''' Text view of the export date; setting it hands the string to the SmartDate and marks dirty
  ''' only when the new string differs from the current text.
  ''' </summary>
  Public Property Exported() As String
    Get
      Return mExported.Text
    End Get
    Set(ByVal Value As String)
      If mExported.Text = Value Then Return
      mExported.Text = Value
      MarkDirty()
    End Set
  End Property

  Public ReadOnly Property ExportedSmart() As SmartDate
    Get
      Return mExported
    End Get
  End Property

  ''' <summary>
  ''' No rules are added here; it only points BrokenRules at this object and runs CheckRules. The
  ''' constructor calls it once, and DataPortal_Fetch rechecks after loading.
  ''' </summary>
  Protected Overrides Sub AddBusinessRules()
    With BrokenRules
      .SetTargetObject(Me)
      .CheckRules()
    End With
  End Sub

  ' convert object to string
  ' & return sortname
  Public Overrides Function ToString() As String
    ' Returns SortName, so the object's text form is the same value used for equality and hashing.
    Return Me.SortName
  End Function

  Public Overloads Function Equals(ByVal obj As Profile) As Boolean
    ' Equality is by SortName alone, so two profiles with different numbers but the same names,
    ' first contact and first address line compare equal; obj must not be Nothing.
    Return Me.SortName = obj.SortName
  End Function

  Public Overloads Overrides Function GetHashCode() As Integer
    ' Hashes the same SortName that Equals compares, so equal profiles hash alike; editing any of
    ' those four fields changes the hash.
    Return Me.SortName.GetHashCode()
  End Function

  ''' <summary>
  ''' Zero stands for no number yet; DataPortal_Create ignores the criteria and the real number
  ''' comes from addProfile on the first Save.
  ''' </summary>
  Public Shared Function NewProfile() As Profile
    Return CType(DataPortal. _
      Create(New Criteria(0)), Profile)
    'ProfileNumber = # of 0 to require user
    'to send a new # to the sproc that will send a new
    'top profile number
  End Function

  ''' <summary>
  ''' Runs DataPortal_Fetch with the number wrapped in Criteria.
  ''' </summary>
  Public Shared Function GetProfile(ByVal ProfileNumber As Integer) As Profile
    Return CType(DataPortal.Fetch( _
      New Criteria(ProfileNumber)), Profile)
  End Function

  ''' <summary>
  ''' Deletes by number directly through DataPortal_Delete, without loading the object first.
  ''' </summary>
  Public Shared Sub DeleteProfile(ByVal ProfileNumber As Integer)
    DataPortal.Delete(New Criteria(ProfileNumber))
  End Sub

  ''' <summary>
  ''' The base Save is reached only after the loop has committed every open BeginEdit level with
  ''' ApplyEdit, so pending edits are kept, not undone. The result is whatever the base Save
  ''' returns.
  ''' </summary>
  Public Overrides Function Save() As BusinessBase Implements IProfileVendor.Save
    ' finish editing before save
    While EditLevel <> 0
      ApplyEdit()
    End While
    ' save business object
    Return MyBase.Save()
  End Function

  ''' <summary>
  ''' Carries only the profile number through DataPortal and is serializable so it can travel with
  ''' the call.
  ''' </summary>
  <Serializable()> _
  Private Class Criteria
    Public ProfileNumber As Integer
    Public Sub New(ByVal ProfileNumber As Integer)
      Me.ProfileNumber = ProfileNumber
    End Sub
  End Class


  ' constructor - how object begins
  ' add business rules
  Protected Sub New()
    ' A protected constructor leaves creation to the shared factories and DataPortal.
    AddBusinessRules()
  End Sub

  ''' <summary>
  ''' RunLocal keeps creation on the calling side; nothing is read from the database, so the new
  ''' object keeps its field defaults.
  ''' </summary>
  <RunLocal()> _
  Protected Overrides Sub DataPortal_Create( _
    ByVal Criteria As Object) Implements IProfileVendor.DataPortal_Create
    ' The cast is not otherwise used; passing something other than a Criteria raises
    ' InvalidCastException.
    Dim crit As Criteria = _
      CType(Criteria, Criteria)
    ' new object has fields with default values (i.e. blank)

  End Sub

  ' fetch uses GetReader to get a datareader
  Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)
    Dim crit As Criteria = _
      CType(Criteria, Criteria)

    Dim dplocation As New Connection(False)

    ' getProfile takes the single @ProfileNumber parameter; the column names read below must match
    ' its result set.
    Dim cmdProc As New SqlCommand("dbo.getProfile")
    cmdProc.CommandType = CommandType.StoredProcedure
    cmdProc.Parameters.Add( _
      "@ProfileNumber", crit.ProfileNumber)
    ' GetReader supplies the SafeDataReader read by the loop, and the same reader is handed back
    ' to CloseReader in the Finally block.
    Dim dr As SafeDataReader = _
      dplocation.GetReader(cmdProc)
    Try
      'initialize fields with dr
      While dr.Read
        With dr
          ' The number comes from the criteria, not from the result set.
          mProfileNumber = crit.ProfileNumber
          mLastName = .GetString("LastName")
          mFirstName = .GetString("FirstName")
          mContact1 = .GetString("Contact1")
          mContact2 = .GetString("Contact2")
          mContact3 = .GetString("Contact3")
          mTitle1 = .GetString("Title1")
          mTitle2 = .GetString("Title2")
          mTitle3 = .GetString("Title3")
          mCategory = .GetString("Category")
          mType = .GetString("Type")
          mAdd1L1 = .GetString("Add1L1")
          mAdd1L2 = .GetString("Add1L2")
          mAdd1City = .GetString("Add1City")
          mAdd1State = .GetString("Add1State")
          mAdd1Zip = .GetString("Add1Zip")
          mAdd2L1 = .GetString("Add2L1")
          mAdd2L2 = .GetString("Add2L2")
          mAdd2City = .GetString("Add2City")
          mAdd2State = .GetString("Add2State")
          mAdd2Zip = .GetString("Add2Zip")
          mPhonNum1 = .GetString("PhonNum1")
          mPhonNum2 = .GetString("PhonNum2")
          mPhonNum3 = .GetString("PhonNum3")
          mPhonNum4 = .GetString("PhonNum4")
          mPhonNum5 = .GetString("PhonNum5")
          mPhonNum6 = .GetString("PhonNum6")
          mPhonNot1 = .GetString("PhonNot1")
          mPhonNot2 = .GetString("PhonNot2")
          mPhonNot3 = .GetString("PhonNot3")
          mPhonNot4 = .GetString("PhonNot4")
          mPhonNot5 = .GetString("PhonNot5")
          mPhonNot6 = .GetString("PhonNot6")
          ' GLDiscountLevel, DueDays and DaysTillLate are read as Int32 and EmpRate as Decimal;
          ' the column types must fit these getters.
          mGLDiscountLevel = .GetInt32("GLDiscountLevel")
          mEmpRate = .GetDecimal("EmpRate")
          mPhonExt1 = .GetString("PhonExt1")
          mPhonExt2 = .GetString("PhonExt2")
          mPhonExt3 = .GetString("PhonExt3")
          mPhonExt4 = .GetString("PhonExt4")
          mPhonExt5 = .GetString("PhonExt5")
          mPhonExt6 = .GetString("PhonExt6")
          mProfileEA = .GetString("ProfileEA")
          mDisplayName = .GetString("DisplayName")
          mPIN = .GetString("PIN")
          mTerms = .GetString("Terms")
          mDueDays = .GetInt32("DueDays")
          mDaysTillLate = .GetInt32("DaysTillLate")
          ' Replaces the SmartDate instance rather than setting its Text.
          mExported = .GetSmartDate("Exported")
        End With
      End While
    Finally
      ' Finally closes the reader even when a column read throws.
      dplocation.CloseReader(dr)
    End Try

    ' Marks the object old and clean so a later Save updates rather than adds, then rechecks rules
    ' on the loaded values.
    MarkOld()
    BrokenRules.CheckRules()
  End Sub

  Protected Overrides Sub DataPortal_Update()
    Dim dplocation As New Connection(False)
    Dim cmdProc As New SqlCommand()
    cmdProc.CommandType = _
      CommandType.StoredProcedure

    ' A deleted object never reaches the add or update branch below.
    If IsDeleted Then
      ' if object is deleted go ahead and delete without 
      ' doing anything else
      If Not IsNew Then

        'first go to the DB and delete it with a call to the Server
        cmdProc.CommandText = "dbo.deleteProfile"
        'send parameters to the DB
        cmdProc.Parameters.Add( _
          "@ProfileNumber", mProfileNumber)

        'call to the Server
        dplocation.ExecuteSQL(cmdProc)
      End If
      ' After deletion the object is marked new, so saving the same instance again without
      ' deleting it goes down the add path.
      MarkNew()
    Else
      ' if object isn't deleted then do an 
      ' add or update as appropriate
      With cmdProc.Parameters
        ' Parameters are added before CommandText is chosen because add and update take the same
        ' set; @ProfileNumber is appended afterwards in each branch, as output for add and input
        ' for update. AttnTo feeds @Contact1, FaxNum @PhonNum3, ProfitPct @GLDiscountLevel and
        ' Email @ProfileEA.
        .Add("@LastName", CompanyName)
        .Add("@FirstName", FirstName)
        ' SortName is computed at save time, so the stored copy follows every edit of the fields
        ' it is built from.
        .Add("@SortName", SortName)
        .Add("@Contact1", AttnTo)
        .Add("@Contact2", Contact2)
        .Add("@Contact3", Contact3)
        .Add("@Title1", Title1)
        .Add("@Title2", Title2)
        .Add("@Title3", Title3)
        .Add("@Category", Category)
        .Add("@Type", Type)
        .Add("@Add1L1", Add1L1)
        .Add("@Add1L2", Add1L2)
        .Add("@Add1City", Add1City)
        .Add("@Add1State", Add1State)
        .Add("@Add1Zip", Add1Zip)
        .Add("@Add2L1", Add2L1)
        .Add("@Add2L2", Add2L2)
        .Add("@Add2City", Add2City)
        .Add("@Add2State", Add2State)
        .Add("@Add2Zip", Add2Zip)
        .Add("@PhonNum1", PhonNum1)
        .Add("@PhonNum2", PhonNum2)
        .Add("@PhonNum3", FaxNum)
        .Add("@PhonNum4", PhonNum4)
        .Add("@PhonNum5", PhonNum5)
        .Add("@PhonNum6", PhonNum6)
        .Add("@PhonNot1", PhonNot1)
        .Add("@PhonNot2", PhonNot2)
        .Add("@PhonNot3", PhonNot3)
        .Add("@PhonNot4", PhonNot4)
        .Add("@PhonNot5", PhonNot5)
        .Add("@PhonNot6", PhonNot6)
        .Add("@GLDiscountLevel", ProfitPct)
        .Add("@EmpRate", EmpRate)
        .Add("@PhonExt1", PhonExt1)
        .Add("@PhonExt2", PhonExt2)
        .Add("@PhonExt3", PhonExt3)
        .Add("@PhonExt4", PhonExt4)
        .Add("@PhonExt5", PhonExt5)
        .Add("@PhonExt6", PhonExt6)
        .Add("@ProfileEA", Email)
        .Add("@DisplayName", DisplayName)
        .Add("@PIN", PIN)
        .Add("@Terms", Terms)
        .Add("@DueDays", DueDays)
        .Add("@DaysTillLate", DaysTillLate)
        ' DBValue is sent instead of the text so that an empty export date reaches the database as
        ' a null.
        .Add("@Exported", mExported.DBValue)
      End With
      If Me.IsNew Then
        'new entry go to server for a new number
        cmdProc.CommandText = "dbo.addProfile"
        'add a 0 parameter for ProfileNumber to get # 
        'from sp
        cmdProc.Parameters.Add("@ProfileNumber", SqlDbType.Int)

        'output parameter
        cmdProc.Parameters("@ProfileNumber").Direction = _
              ParameterDirection.Output
        ' The output value is read only after ExecuteSQL returns; a null output would make the
        ' CInt below throw.
        dplocation.ExecuteSQL(cmdProc)

        ' The new number replaces 0 so later updates and deletes address the inserted row.
        mProfileNumber = CInt(cmdProc.Parameters("@ProfileNumber").Value)
      ElseIf Me.IsDirty Then
        'changed existing go to server once
        cmdProc.CommandText = "dbo.updateProfile"
        ' When the object is neither new nor dirty, no procedure runs, yet MarkOld below still
        ' runs.
        cmdProc.Parameters.Add("@ProfileNumber", mProfileNumber)
        dplocation.ExecuteSQL(cmdProc)
      End If

      ' MarkOld clears IsNew and IsDirty, so the next Save writes again only after another change.
      MarkOld()
    End If
  End Sub

  Protected Overrides Sub DataPortal_Delete( _
    ByVal Criteria As Object)
    ' The profile number is the only input; whether a row existed is not checked here.
    Dim crit As Criteria = _
      CType(Criteria, Criteria)

    Dim dplocation As New Connection(False)
    ' The same deleteProfile procedure is used by the IsDeleted branch of DataPortal_Update.
    Dim cmdProc As New SqlCommand("dbo.deleteProfile")
    cmdProc.CommandType = CommandType.StoredProcedure
    cmdProc.Parameters.Add( _
      "@ProfileNumber", crit.ProfileNumber)
    dplocation.ExecuteSQL(cmdProc)
  End Sub

End Class
