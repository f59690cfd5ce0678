' Holds one vehicle of a work order as a CSLA child business object. NewVehicle goes through the
' data portal to DataPortal_Create, which links the new object to its Workorder and copies the
' work order's WOID. GetVehicle instead fills the fields from the current row of a caller-supplied
' SafeDataReader and marks the object old. Each setter marks the object dirty only on a real
' change, and the IsDirtyChanged handler passes that up to the parent work order. Update, called
' with the owning work order, deletes, inserts or updates the row through stored procedures
' according to the IsDeleted, IsNew and IsDirty flags.
Imports CSLA
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

<Serializable()> _
Public Class Vehicle
    Inherits BusinessBase

    ''' <summary>
    ''' Stays 0 for a new vehicle until Update copies in the ID returned by dbo.addVehicle.
    ''' </summary>
    Private mVehicleID As Integer = 0
    Private mWOID As Integer = 0
    ''' <summary>
    ''' String fields start empty, so a new vehicle's report lines and setter comparisons work on
    ''' empty text. Year and Mileage are kept as text, not numbers.
    ''' </summary>
    Private mVIN As String = ""
    Private mPlateNumber As String = ""
    Private mPlateState As String = ""
    Private mCondition As String = ""
    Private mYear As String = ""
    Private mMake As String = ""
    Private mModel As String = ""
    Private mStyle As String = ""
    Private mEngine As String = ""
    Private mMileage As String = ""
    Private mColor As String = ""
    ''' <summary>
    ''' Tones and Stages are the only integer attributes besides the IDs, and Fetch reads them with
    ''' GetInt32.
    ''' </summary>
    Private mTones As Integer = 0
    Private mStages As Integer = 0
    Private mOptions As String = ""
    Private mPaintCode As String = ""
    Private mTrimCode As String = ""
    Private mMileageOut As String = ""
    'Parent Properties
    <NonSerialized()> <NotUndoable()> Private mParent As Workorder

    'Properties
    Public ReadOnly Property Parent() As Workorder
        Get
            Return mParent
        End Get
    End Property
    Public ReadOnly Property VehicleID() As Integer
        Get
            Return mVehicleID
        End Get
    End Property
    Public ReadOnly Property WOID() As Integer
        Get
            Return mWOID
        End Get
    End Property
    Public Overridable Property VIN() As String
        Get
            Return mVIN
        End Get
        Set(ByVal Value As String)
            ' Comparing before assigning means that setting an unchanged value does not mark the
            ' object dirty. Every setter below follows the same pattern.
            If mVIN <> Value Then
                mVIN = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property PlateNumber() As String
        Get
            Return mPlateNumber
        End Get
        Set(ByVal Value As String)
            If mPlateNumber <> Value Then
                mPlateNumber = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property PlateState() As String
        Get
            Return mPlateState
        End Get
        Set(ByVal Value As String)
            If mPlateState <> Value Then
                mPlateState = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Condition() As String
        Get
            Return mCondition
        End Get
        Set(ByVal Value As String)
            If mCondition <> Value Then
                mCondition = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Year() As String
        Get
            Return mYear
        End Get
        Set(ByVal Value As String)
            If mYear <> Value Then
                mYear = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Make() As String
        Get
            Return mMake
        End Get
        Set(ByVal Value As String)
            If mMake <> Value Then
                mMake = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Model() As String
        Get
            Return mModel
        End Get
        Set(ByVal Value As String)
            If mModel <> Value Then
                mModel = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Style() As String
        Get
            Return mStyle
        End Get
        Set(ByVal Value As String)
            If mStyle <> Value Then
                mStyle = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Engine() As String
        Get
            Return mEngine
        End Get
        Set(ByVal Value As String)
            If mEngine <> Value Then
                mEngine = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Mileage() As String
        Get
            Return mMileage
        End Get
        Set(ByVal Value As String)
            If mMileage <> Value Then
                mMileage = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Color() As String
        Get
            Return mColor
        End Get
        Set(ByVal Value As String)
            If mColor <> Value Then
                mColor = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Tones() As Integer
        Get
            Return mTones
        End Get
        Set(ByVal Value As Integer)
            If mTones <> Value Then
                mTones = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Stages() As Integer
        Get
            Return mStages
        End Get
        Set(ByVal Value As Integer)
            If mStages <> Value Then
                mStages = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property Options() As String
        Get
            Return mOptions
        End Get
        Set(ByVal Value As String)
            If mOptions <> Value Then
                mOptions = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property PaintCode() As String
        Get
            Return mPaintCode
        End Get
        Set(ByVal Value As String)
            If mPaintCode <> Value Then
                mPaintCode = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property TrimCode() As String
        Get
            Return mTrimCode
        End Get
        Set(ByVal Value As String)
            If mTrimCode <> Value Then
                mTrimCode = Value
                MarkDirty()
            End If
        End Set
    End Property
    Public Overridable Property MileageOut() As String
        Get
            Return mMileageOut
        End Get
        Set(ByVal Value As String)
            If mMileageOut <> Value Then
                mMileageOut = Value
                MarkDirty()
            End If
        End Set
    End Property
    'Ween into Reports
    Public ReadOnly Property ServiceItemDescriptionL1() As String
        Get
            ' Year "2004", Make "Ford" and Model "Focus" give "2004 Ford Focus". An empty field
            ' still leaves its separating space.
            Return Me.mYear & " " & Me.mMake & " " & Me.mModel
        End Get
    End Property
    Public ReadOnly Property ServiceItemDescriptionL2() As String
        Get
            ' Trim drops the stray space when either plate part is empty. VIN "X1", state "TX" and
            ' an empty number give "VIN: X1 Plate: TX".
            Return "VIN: " & Me.mVIN & " Plate: " & Trim(Me.mPlateState & " " & Me.mPlateNumber)
        End Get
    End Property
    Public ReadOnly Property ServiceItemDescriptionL3() As String
        Get
            Return Me.mColor
        End Get
    End Property

    'Child Events
    Private Sub Child_IsDirtyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.IsDirtyChanged
        ' Needs mParent to be set, which both factories do before the object can become dirty.
        Me.Parent.OnChildDirtyChanged(sender, e)
    End Sub

    'Business Methods
    Protected Overrides Sub AddBusinessRules()
      ' No rules are registered, so CheckRules only evaluates an empty set for this object.
      With BrokenRules
        .SetTargetObject(Me)
        .CheckRules()
      End With
    End Sub

    'Public Methods
    Public Overrides Function ToString() As String
        ' Lists and combo boxes that call ToString show the year, make and model line.
        Return Me.ServiceItemDescriptionL1()
    End Function
    ''' <summary>
    ''' Two vehicles are equal when the fields in GetHashCode match.
    ''' </summary>
    Public Overloads Function Equals(ByVal obj As Vehicle) As Boolean
        ' VehicleID is 0 until the vehicle is inserted, so two unsaved vehicles on the same work
        ' order with the same year, make and model compare equal.
        Return Me.VehicleID = obj.VehicleID AndAlso Me.ServiceItemDescriptionL1 = obj.ServiceItemDescriptionL1 AndAlso Me.WOID = obj.WOID
    End Function
    Public Overrides Function GetHashCode() As Integer
        ' The fields are joined as text before hashing. VehicleID 5, "2004 Ford Focus" and WOID 17
        ' hash the string "52004 Ford Focus17".
        Return (Me.VehicleID & Me.ServiceItemDescriptionL1 & Me.WOID).GetHashCode
    End Function

    'Factory Methods
    Friend Shared Function NewVehicle(ByRef Parent As Workorder) As Vehicle
        ' The Criteria passes VehicleID 0, so the result is a new child with IsNew set until
        ' Update inserts it.
        Dim mVehicle As Vehicle = CType(CSLA.DataPortal.Create(New Criteria(0, Parent)), Vehicle)
        Return mVehicle
    End Function
    Friend Shared Function GetVehicle(ByRef Parent As Workorder, ByVal dr As SafeDataReader) As Vehicle
        ' The caller owns the reader and its position. Fetch reads only the current row and never
        ' advances or closes the reader.
        Dim mVehicle As New Vehicle()
        mVehicle.mParent = Parent
        mVehicle.Fetch(dr)
        Return mVehicle
    End Function

    'Private Constructors
    Protected Sub New()
        ' MarkAsChild means the object is saved through its parent's Update, not by its own Save.
        ' The Protected constructor leaves the factories as the way to obtain an instance.
        MarkAsChild()
        AddBusinessRules()
    End Sub

    'Data Access
    <Serializable()> _
    Private Class Criteria
        Public Parent As Workorder
        Public VehicleID As Integer
        Public Sub New(ByVal VehicleID As Integer, ByRef Parent As Workorder)
            Me.Parent = Parent
            Me.VehicleID = VehicleID
        End Sub
    End Class
    ''' <summary>
    ''' RunLocal keeps creation in the calling process. It keeps the work order as the parent and
    ''' copies its WOID.
    ''' </summary>
    <RunLocal()> _
    Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        Dim mCriteria As Criteria = CType(Criteria, Criteria)
        mParent = mCriteria.Parent
        ' Keeps the parent's WOID so that Update can send it as @WOID.
        mWOID = mCriteria.Parent.WOID
    End Sub
    Private Sub Fetch(ByVal dr As SafeDataReader)
        With dr
            ' Column names must match the result set supplied by the caller. CSLA's SafeDataReader
            ' returns defaults such as empty strings and zero for database nulls.
            mVehicleID = .GetInt32("VehicleID")
            mWOID = .GetInt32("WOID")
            mVIN = .GetString("VIN")
            mPlateNumber = .GetString("PlateNumber")
            mPlateState = .GetString("PlateState")
            mCondition = .GetString("Condition")
            mYear = .GetString("Year")
            mMake = .GetString("Make")
            mModel = .GetString("Model")
            mStyle = .GetString("Style")
            mEngine = .GetString("Engine")
            mMileage = .GetString("Mileage")
            mColor = .GetString("Color")
            mTones = .GetInt32("Tones")
            mStages = .GetInt32("Stages")
            mOptions = .GetString("Options")
            mPaintCode = .GetString("PaintCode")
            mTrimCode = .GetString("TrimCode")
            mMileageOut = .GetString("MileageOut")
        End With
        ' MarkOld clears the new and dirty flags, so a freshly loaded vehicle is not written back
        ' by the next Update.
        MarkOld()
        BrokenRules.CheckRules()
    End Sub
  Friend Sub Update(ByRef Parent As Workorder)
        Dim db As New Connection(False)
        Dim cmdSQL As New SqlClient.SqlCommand
        cmdSQL.CommandType = CommandType.StoredProcedure
        ' A vehicle that is new and deleted never had a row, so no delete is sent. MarkNew
        ' afterwards records that the object no longer has a database row.
        If Me.IsDeleted Then
            If Not Me.IsNew Then
                cmdSQL.CommandText = "dbo.deleteVehicle"
                cmdSQL.Parameters.Add("@VehicleID", mVehicleID)
                db.ExecuteSQL(cmdSQL)
            End If
            MarkNew()
        Else
            With cmdSQL.Parameters
                ' @VehicleID is declared with a type only. Its direction or value is chosen below,
                ' because the insert and update procedures share this parameter list.
                .Add("@VehicleID", SqlDbType.Int)
                .Add("@VIN", Me.VIN)
                .Add("@WOID", Me.WOID)
                .Add("@PlateNumber", Me.PlateNumber)
                .Add("@PlateState", Me.PlateState)
                .Add("@Condition", Me.Condition)
                .Add("@Year", Me.Year)
                .Add("@Make", Me.Make)
                .Add("@Model", Me.Model)
                .Add("@Style", Me.Style)
                .Add("@Engine", Me.Engine)
                .Add("@Mileage", Me.Mileage)
                .Add("@Color", Me.Color)
                .Add("@Tones", Me.Tones)
                .Add("@Stages", Me.Stages)
                ' Options is sent as SqlDbType.Text, sized to its current length; for example,
                ' 1200 characters give size 1200. The value is assigned on the next line.
                .Add("@Options", SqlDbType.Text, Len(Me.Options))
                .Item("@Options").Value = Me.Options
                .Add("@PaintCode", Me.PaintCode)
                .Add("@TrimCode", Me.TrimCode)
                .Add("@MileageOut", Me.MileageOut)
            End With
            ' An insert reads the new identity back through the output parameter. An old vehicle
            ' that is not dirty runs no command at all.
            If Me.IsNew Then
                cmdSQL.CommandText = "dbo.addVehicle"
                cmdSQL.Parameters("@VehicleID").Direction = ParameterDirection.Output
                db.ExecuteSQL(cmdSQL)
                mVehicleID = CInt(cmdSQL.Parameters("@VehicleID").Value)
            ElseIf Me.IsDirty Then
                cmdSQL.CommandText = "dbo.updateVehicle"
                cmdSQL.Parameters("@VehicleID").Value = mVehicleID
                db.ExecuteSQL(cmdSQL)
            End If
            ' Clears the dirty flag after a successful insert or update.
            MarkOld()
        End If
  End Sub
End Class
