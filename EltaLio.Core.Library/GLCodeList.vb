Imports System.Data.SqlClient
Imports CSLA.Data
Imports EltaLio.Core.DataAccess

<Serializable()> _
Public Class GLCodeList
  Inherits BindableNameValueList

#Region " Enumune "
  ''' <summary>
  ''' Chooses which rows DataPortal_Fetch keeps; the procedure is called without parameters, and the
  ''' filtering happens in the read loop.
  ''' </summary>
  Public Enum ListTypes
    AllCodes
    AllPartCodes
    AllLaborCodes
    Op1Codes
    Op2Codes
    Op3Codes
  End Enum
#End Region

#Region " Factory Methods "
  Public Shared Function GetList(ByVal ListType As GLCodeList.ListTypes) As GLCodeList
    Return CType(CSLA.DataPortal.Fetch(New Criteria(ListType)), EltaLio.Core.Library.GLCodeList)
  End Function
#End Region


  <Serializable()> _
  Private Class Criteria
    ''' <summary>
    ''' Carried through the data portal to DataPortal_Fetch, which needs it to choose the filter.
    ''' </summary>
    Public ListType As ListTypes
    Public Sub New(ByVal ListType As ListTypes)
      Me.ListType = ListType
    End Sub
  End Class

#Region " Constructors "
  Protected Sub New()
  End Sub  'New
  Private Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region " Private Methods "
  Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)
    Dim cmdStatement As SqlCommand
    Dim dataConnection As Connection
    Dim Filter As EltaLio.Core.Library.GLCodeList.Criteria = CType(Criteria, EltaLio.Core.Library.GLCodeList.Criteria)
    dataConnection = New Connection(False)
    cmdStatement = New SqlCommand("dbo.getGLCodeList")
    cmdStatement.CommandType = CommandType.StoredProcedure
    Dim dr As SafeDataReader = dataConnection.GetReader(cmdStatement)
    Try
    Do While dr.Read
      Dim addItem As Boolean = False
      With dr
        ' AllPartCodes and Op1Codes keep the same rows (labor flag false); Op2Codes keeps labor
        ' rows other than code RL; Op3Codes keeps only code RL, whatever its labor flag; AllCodes
        ' falls to Case Else and keeps every row.
        Select Case Filter.ListType
          Case ListTypes.AllLaborCodes
            If .GetBoolean("GLLaborFlag") = True Then addItem = True
          Case ListTypes.AllPartCodes, ListTypes.Op1Codes
            If .GetBoolean("GLLaborFlag") = False Then addItem = True
          Case ListTypes.Op2Codes
            ' A labor row with code RL is therefore kept by AllLaborCodes and Op3Codes but dropped
            ' by Op2Codes.
            If .GetBoolean("GLLaborFlag") = True AndAlso .GetString("GLCode") <> "RL" Then addItem = True
          Case ListTypes.Op3Codes
            If .GetString("GLCode") = "RL" Then addItem = True
          Case Else
            addItem = True
        End Select
        If addItem Then
          ' The key shows code and description, and the value is the code alone: GLCode 100 with
          ' description Parts gives key "100 - Parts" and value "100".
          Add(.GetString("GLCode") & " - " & .GetString("GLDescription"), .GetString("GLCode"))
          addItem = False
        End If
      End With
    Loop

    Finally
    ' close the data connection
    dataConnection.CloseReader(dr)
    End Try

  End Sub

#End Region

End Class
