' Fetches, read-only, the technician name tied to one work order ID and GL code by calling the
' dbo.getLaborTechFromTotals stored procedure. GetRWSReportInformation wraps the two values in a
' Criteria and passes it to the CSLA DataPortal, which runs DataPortal_Fetch to fill the only
' field. Equality, hashing and ToString all use that name.
Imports CSLA
Imports CSLA.Data

<Serializable()> _
Public Class RWSReportInformation
    Inherits ReadOnlyBase

#Region " Business Methods "

    Private mTechName As String = ""

    Public ReadOnly Property TechName() As String
        Get
            Return mTechName
        End Get
    End Property


    Public Overrides Function ToString() As String

        Return TechName

    End Function

    Public Overloads Function Equals(ByVal obj As RWSReportInformation) As Boolean

        Return (Me.TechName = obj.TechName)

    End Function

    Public Overrides Function GetHashCode() As Integer

        Return Me.TechName.GetHashCode

    End Function

#End Region

#Region " Shared Methods "

    Public Shared Function GetRWSReportInformation(ByVal WOID As Integer, ByVal GLCode As String) As RWSReportInformation

        Dim Criteria As New Criteria(WOID, GLCode)

        Return CType(DataPortal.Fetch(Criteria), RWSReportInformation)

    End Function

#End Region

#Region " Constructors "

    Protected Sub New()



    End Sub

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Holds the work order ID and GL code between the factory and DataPortal_Fetch. It is
    ''' Serializable because the DataPortal may carry it across a process boundary.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

        Public WOID As Integer
        Public GLCode As String

        Public Sub New(ByVal WOID As Integer, ByVal GLCode As String)

            Me.WOID = WOID
            Me.GLCode = GLCode

        End Sub

    End Class

    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)

        Dim myCriteria As Criteria = CType(Criteria, Criteria)


        Dim l_cn As New DataAccess.Connection(False)

        Dim cm As New SqlClient.SqlCommand("dbo.getLaborTechFromTotals")
        cm.CommandType = CommandType.StoredProcedure

        With cm.Parameters

            ' set up the parameters
            .Add("@WOID", myCriteria.WOID)
            .Add("@GLCode", myCriteria.GLCode)
        End With

        Dim dr As SafeDataReader = l_cn.GetReader(cm)

        Try
            ' Each returned row overwrites the name, so the last row wins. With no rows, TechName
            ' stays an empty string.
            While dr.Read

                mTechName = dr.GetString("TechName")

            End While

        Finally
            l_cn.CloseReader(dr)
        End Try


    End Sub

#End Region

End Class
