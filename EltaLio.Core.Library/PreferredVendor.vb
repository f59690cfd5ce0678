' Represents one preferred-vendor pairing, a vendor ID with a vehicle make, as a CSLA child object
' owned by a PreferredVendors collection. New pairings go through DataPortal.Create with a
' Criteria carrying the parent, the ID and the make. Stored pairings are filled from a reader that
' the parent positions on a row. The parent later calls Update, which deletes a removed pairing or
' inserts a new one; an existing pairing is left alone because it has no other fields. The make is
' trimmed and upper-cased on the way in and on the way out, so comparisons and stored keys ignore
' spacing and case.
Imports System.Data.SqlClient
Imports CSLA
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

<Serializable()> Public Class PreferredVendor
    Inherits BusinessBase

#Region " Structures "

    ''' <summary>
    ''' Carries the creation arguments to DataPortal_Create, which normalizes the make again; the
    ''' make must not be Nothing because Trim is called on it.
    ''' </summary>
    <Serializable()> Private Class Criteria
        Public Parent As PreferredVendors
        Public VendorID As Integer
        Public VehicleMake As String
        Sub New(ByRef Parent As PreferredVendors, ByVal VendorID As Integer, ByVal VehicleMake As String)
            Me.Parent = Parent
            Me.VendorID = VendorID
            Me.VehicleMake = VehicleMake.Trim.ToUpper
        End Sub
    End Class

#End Region

#Region " Attributes "

    Private mVendorID As Integer = 0
    Private mVehicleMake As String = ""
    ''' <summary>
    ''' Marked NonSerialized and NotUndoable, so the parent link is not copied with the object or
    ''' its undo state; the factory, DataPortal_Create and Update set it again.
    ''' </summary>
    <NonSerialized(), NotUndoableAttribute()> Private mParent As PreferredVendors

#End Region

#Region " Properties "

    Public ReadOnly Property Parent() As PreferredVendors
        Get
            Return mParent
        End Get
    End Property

    Public ReadOnly Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
    End Property

    Public ReadOnly Property VehicleMake() As String
        Get
            Return mVehicleMake.Trim.ToUpper
        End Get
    End Property

    ''' <summary>
    ''' Each read looks the profile up through GetVendor; nothing is cached.
    ''' </summary>
    Public ReadOnly Property Vendor() As String
        Get
            Return GetVendor.CompanyName
        End Get
    End Property
#End Region

#Region " Return Data "

    Public Function GetVendor() As IProfileVendor
        Return Profile.GetProfile(mVendorID)
    End Function

#End Region

#Region " System Overrides "
    Public Overrides Function ToString() As String
        Return mVendorID & " " & mVehicleMake.Trim.ToUpper
    End Function

    Public Overloads Function Equals(ByVal obj As PreferredVendor) As Boolean
        ' ToString builds text such as "12 FORD", so comparing that text compares vendor ID and
        ' make.
        Return String.Equals(ToString, obj.ToString)
    End Function

    ''' <summary>
    ''' Hashes the same text that ToString builds, so two objects that Equals treats as equal give
    ''' the same hash.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return (mVendorID & " " & mVehicleMake.Trim.ToUpper).GetHashCode
    End Function

#End Region

#Region " Factory Functions "

    Friend Shared Function NewPreferredVendor(ByRef Parent As PreferredVendors, ByVal VendorID As Integer, ByVal VehicleMake As String) As PreferredVendor
        Return CType(DataPortal.Create(New Criteria(Parent, VendorID, VehicleMake.Trim.ToUpper)), PreferredVendor)
    End Function

    Friend Shared Function GetPreferredVendor(ByRef Parent As PreferredVendors, ByVal dr As SafeDataReader) As PreferredVendor
        Dim PrefVendor As New PreferredVendor
        PrefVendor.mParent = Parent
        ' Fetch marks the object old, so a later Update neither inserts it again nor writes it.
        PrefVendor.Fetch(dr)
        Return PrefVendor
    End Function

#End Region

#Region " Constructors "

    ''' <summary>
    ''' MarkAsChild means the object is saved only through its parent's Update.
    ''' </summary>
    Protected Sub New()
        'Prevent direct creation
        MarkAsChild()
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' RunLocal keeps creation in the calling process; it only copies the criteria and touches no
    ''' database.
    ''' </summary>
    <RunLocal()> _
    Protected Overrides Sub DataPortal_Create(ByVal Criteria As Object)
        Dim crit As Criteria = CType(Criteria, Criteria)
        mParent = crit.Parent
        mVendorID = crit.VendorID
        mVehicleMake = crit.VehicleMake.Trim.ToUpper
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        With dr
            mVendorID = dr.GetInt32("VendorID")
            mVehicleMake = dr.GetString("VehicleMake").Trim.ToUpper
        End With

        MarkOld()
    End Sub

    Friend Sub Update(ByRef Parent As PreferredVendors)

        Dim cn As New Connection(False), cmd As New SqlCommand
        mParent = Parent
        cmd.CommandType = CommandType.StoredProcedure

        If Me.IsDeleted Then
            'Delete from the database.
            If Not Me.IsNew Then
                cmd.CommandText = "dbo.deletePreferredVendor"
                cmd.Parameters.Add("@VendorID", mVendorID)
                cmd.Parameters.Add("@VehicleMake", mVehicleMake.Trim.ToUpper)
                cn.ExecuteSQL(cmd)
            End If

            ' After the delete the object counts as unsaved, so it no longer stands for a stored
            ' row.
            Me.MarkNew()
        Else
            'Update in the database.

            'Set Parameters.
            With cmd.Parameters
                .Add("@VendorID", VendorID)
                .Add("@VehicleMake", VehicleMake.Trim.ToUpper)
            End With

            If Me.IsNew Then
                'Add into database.

                cmd.CommandText = "dbo.addPreferredVendor"
                Try
                    cn.ExecuteSQL(cmd)
                Catch ex As Exception
                    Throw (ex)
                End Try
            Else
                'Nothing to update
            End If

            ' Marking old after the insert stops a second Update from inserting the same pair
            ' again.
            MarkOld()

        End If

    End Sub

#End Region

End Class
