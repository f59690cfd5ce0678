' Loads a single read-only snapshot of company settings for reports: name, mailing and physical
' address, tax IDs, phone and fax, disclaimers, accounting flags and outgoing-mail settings.
' Callers go through GetROCompanyInformation, which hands an empty Criteria to the CSLA
' DataPortal. DataPortal_Fetch then fills the private fields from the first CompanyInfo row and
' from the Notes rows tagged 'CompanyInfo'. After the fetch the object only exposes values, plus a
' few properties that join several fields into printable lines. Identity, hashing and ToString all
' rest on the company name.
Imports CSLA
Imports CSLA.Data

<Serializable()> _
Public Class ROReportInformation
    Inherits ReadOnlyBase

#Region " Business Methods "

    ''' <summary>
    ''' Every field starts as an empty string, zero or False, so an empty CompanyInfo table or
    ''' missing Notes rows leave these defaults in place rather than Nothing.
    ''' </summary>
    Private mName As String = ""

    Private mMailAdd1 As String = ""
    Private mMailAdd2 As String = ""
    Private mMailCity As String = ""
    Private mMailState As String = ""
    Private mMailZip As String = ""

    Private mPhyAdd1 As String = ""
    Private mPhyAdd2 As String = ""
    Private mPhyCity As String = ""
    Private mPhyState As String = ""
    Private mPhyZip As String = ""
    Private mFedTaxID As String = ""
    Private mStateTaxID As String = ""
    Private mPhoneNumb As String = ""
    Private mFaxNumb As String = ""
    Private mDisclaim As String = ""
    Private mAcctSystem As String = ""
    Private mBMPct As Double = 0
    Private mPMPct As Double = 0
    Private mUseRO As Boolean = False
    Private mStartingWONumber As Integer = 0
    Private mCombineEstimates As Boolean = False
    Private mShowWhatsNew As Boolean = False
    Private mAnyGLCode As Boolean = False
    Private mUseResponsibility As Boolean = False

    Private mEstDisclaim As String = ""
    Private mWODisclaim As String = ""
    Private mInvDisclaim As String = ""
    Private mPODisclaim As String = ""

    Private mSMTPServer As String = ""
    Private mReplyAddress As String = ""


    ''' <summary>
    ''' Email counts as available when a reply address was loaded. The SMTP server value is not
    ''' checked here, so a reply address alone is enough to return True.
    ''' </summary>
    Public Function IsEmailConfigured() As Boolean

        Return Not (mReplyAddress = "")

    End Function

    Public ReadOnly Property CompanyName() As String
        Get
            Return mName
        End Get
    End Property

    ''' <summary>
    ''' The two street lines are joined with a comma only when the second is non-empty: "A" and ""
    ''' give "A", while "A" and "B" give "A, B".
    ''' </summary>
    Public ReadOnly Property MailingAddressL1() As String
        Get
            If mMailAdd2 = "" Then
                Return mMailAdd1
            Else
                Return mMailAdd1 & ", " & mMailAdd2
            End If
        End Get
    End Property

    ''' <summary>
    ''' The separators are always inserted, so city "C", state "S" and zip "Z" give "C, S Z". When
    ''' all parts are empty the result is still a comma followed by two spaces.
    ''' </summary>
    Public ReadOnly Property MailingAddressL2() As String
        Get
            Return mMailCity & ", " & mMailState & " " & mMailZip
        End Get
    End Property

    ''' <summary>
    ''' Built through the PhoneNumber and FaxNumber properties, with the labels always present:
    ''' phone "P" and fax "F" give "Phone: P Fax: F", and empty numbers leave bare labels.
    ''' </summary>
    Public ReadOnly Property PhoneList() As String
        Get
            Return "Phone: " & PhoneNumber & " Fax: " & FaxNumber
        End Get
    End Property


    Public ReadOnly Property MailAdd1() As String
        Get
            Return mMailAdd1
        End Get
    End Property
    Public ReadOnly Property MailAdd2() As String
        Get
            Return mMailAdd2
        End Get
    End Property
    Public ReadOnly Property MailCity() As String
        Get
            Return mMailCity
        End Get
    End Property

    Public ReadOnly Property MailState() As String
        Get
            Return mMailState
        End Get
    End Property
    Public ReadOnly Property MailZip() As String
        Get
            Return mMailZip
        End Get
    End Property

    Public ReadOnly Property PhyAdd1() As String
        Get
            Return mPhyAdd1
        End Get
    End Property
    Public ReadOnly Property PhyAdd2() As String
        Get
            Return mPhyAdd2
        End Get
    End Property
    Public ReadOnly Property PhyCity() As String
        Get
            Return mPhyCity
        End Get
    End Property

    Public ReadOnly Property PhyState() As String
        Get
            Return mPhyState
        End Get
    End Property
    Public ReadOnly Property PhyZip() As String
        Get
            Return mPhyZip
        End Get
    End Property

    Public ReadOnly Property FedTaxID() As String
        Get
            Return mFedTaxID
        End Get
    End Property

    Public ReadOnly Property StateTaxID() As String
        Get
            Return mStateTaxID
        End Get
    End Property

    Public ReadOnly Property PhoneNumber() As String
        Get
            Return mPhoneNumb
        End Get
    End Property

    Public ReadOnly Property FaxNumber() As String
        Get
            Return mFaxNumb
        End Get

    End Property

    Public ReadOnly Property ReportDisclaimer() As String
        Get
            Return mDisclaim
        End Get
    End Property

    Public ReadOnly Property AcctSystem() As String
        Get
            Return mAcctSystem
        End Get
    End Property

    Public ReadOnly Property BMPct() As Double
        Get
            Return mBMPct
        End Get
    End Property

    Public ReadOnly Property PMPct() As Double
        Get
            Return mPMPct
        End Get
    End Property

    Public ReadOnly Property UseRO() As Boolean
        Get
            Return mUseRO
        End Get
    End Property

    Public ReadOnly Property StartingWONumber() As Integer
        Get
            Return mStartingWONumber
        End Get
    End Property

    Public ReadOnly Property CombineEstimates() As Boolean
        Get
            Return mCombineEstimates
        End Get
    End Property

    Public ReadOnly Property ShowWhatsNew() As Boolean
        Get
            Return mShowWhatsNew
        End Get
    End Property

    Public ReadOnly Property UseAnyGLCode() As Boolean
        Get
            Return mAnyGLCode
        End Get
    End Property

    Public ReadOnly Property UseResponsibility() As Boolean
        Get
            Return mUseResponsibility
        End Get
    End Property

    Public ReadOnly Property EstimateDisclaimer() As String
        Get
            Return mEstDisclaim
        End Get
    End Property

    Public ReadOnly Property WorkorderDisclaimer() As String
        Get
            Return mWODisclaim
        End Get
    End Property

    Public ReadOnly Property InvoiceDisclaimer() As String
        Get
            Return mInvDisclaim
        End Get
    End Property

    Public ReadOnly Property PODisclaimer() As String
        Get
            Return mPODisclaim
        End Get
    End Property

    ''' <summary>
    ''' Server used for outgoing emails.
    ''' </summary>
    Public ReadOnly Property SMTPServer() As String
        Get
            Return mSMTPServer
        End Get
    End Property

    ''' <summary>
    ''' Default email reply address.
    ''' </summary>
    Public ReadOnly Property ReplyAddress() As String
        Get
            Return mReplyAddress
        End Get
    End Property

    ''' <summary>
    ''' Returns the company name, so any list or binding that displays the object as text shows that
    ''' name.
    ''' </summary>
    Public Overrides Function ToString() As String

        Return CompanyName

    End Function

    ''' <summary>
    ''' Two instances are equal when their company names match, whatever their other fields hold.
    ''' obj must not be Nothing, because its CompanyName is read directly.
    ''' </summary>
    Public Overloads Function Equals(ByVal obj As ROReportInformation) As Boolean

        Return (Me.CompanyName = obj.CompanyName)

    End Function

    ''' <summary>
    ''' Hashes the same value that Equals compares, so instances that are equal also give equal hash
    ''' codes.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer

        Return Me.CompanyName.GetHashCode

    End Function

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Takes no arguments because only the first CompanyInfo row is ever loaded. The object built
    ''' by DataPortal.Fetch is cast back to this type.
    ''' </summary>
    Public Shared Function GetROCompanyInformation() As ROReportInformation

        Dim Criteria As New Criteria

        Return CType(DataPortal.Fetch(Criteria), ROReportInformation)

    End Function

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Protected, so outside code obtains instances through GetROCompanyInformation instead of
    ''' constructing them.
    ''' </summary>
    Protected Sub New()

    End Sub

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Carries no data. It exists because DataPortal.Fetch needs a criteria object, and CSLA finds
    ''' the business class to create from the class this criteria is nested in.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

    End Class

    ''' <summary>
    ''' Runs two queries in order through the same connection object: company fields first, then
    ''' disclaimer notes. Each reader is closed in its own Finally block before the next reader is
    ''' opened. An exception in the first block propagates, so the notes query is then not run.
    ''' </summary>
    Protected Overrides Sub DataPortal_Fetch(ByVal Criteria As Object)
        Dim myCriteria As Criteria = CType(Criteria, Criteria)


        Dim l_cn As New DataAccess.Connection(False)

        ' Because of TOP 1 the loop below runs at most once, and with no rows every field keeps
        ' its default. Columns are read by name, so renaming a CompanyInfo column breaks this
        ' fetch.
        Dim dr As SafeDataReader = l_cn.GetReader("SELECT TOP 1 * FROM CompanyInfo")

        Try
            While dr.Read


                With dr

                    ' SafeDataReader returns empty strings, zero or False for database nulls, so
                    ' nullable columns still yield usable values here.
                    mName = .GetString("CompanyName")
                    mMailAdd1 = .GetString("MailAdd1")
                    mMailAdd2 = .GetString("MailAdd2")
                    mMailCity = .GetString("MailCity")
                    mMailState = .GetString("MailState")
                    mMailZip = .GetString("MailZip")

                    mPhyAdd1 = .GetString("PhyAdd1")
                    mPhyAdd2 = .GetString("PhyAdd2")
                    mPhyCity = .GetString("PhyCity")
                    mPhyState = .GetString("PhyState")
                    mPhyZip = .GetString("PhyZip")

                    mFedTaxID = .GetString("FedTaxID")
                    mStateTaxID = .GetString("StateTaxID")
                    mPhoneNumb = .GetString("PhoneNumb")
                    mFaxNumb = .GetString("FaxNumb")
                    mDisclaim = .GetString("Disclaim")
                    mAcctSystem = .GetString("AcctSystem")
                    mBMPct = .GetDouble("BMPct")
                    mPMPct = .GetDouble("PMPct")
                    mUseRO = .GetBoolean("UseRO")
                    mStartingWONumber = .GetInt32("StartingWONumber")

                    mCombineEstimates = .GetBoolean("CombineEstimates")
                    mShowWhatsNew = .GetBoolean("ShowWhatsNew")
                    mAnyGLCode = .GetBoolean("AnyGLCode")
                    mUseResponsibility = .GetBoolean("UseResponsibility")
                    mSMTPServer = .GetString("SMTPServer")
                    mReplyAddress = .GetString("ReplyAddress")



                End With

            End While

        Finally
            l_cn.CloseReader(dr)
        End Try

        ' Disclaimers are kept in the separate Notes table, and the AcctNumber column of each row
        ' selects which document type the note belongs to.
        dr = l_cn.GetReader("SELECT * FROM [Notes] WHERE Process = 'CompanyInfo'")

        Try
            While dr.Read

                ' Numbers 1 to 4 map to the estimate, work order, invoice and purchase order
                ' disclaimers, and any other number is ignored. When several rows share a number,
                ' the last one read wins, because each assignment overwrites the previous one.
                Select Case CInt(dr("AcctNumber"))

                    Case 1
                        mEstDisclaim = dr.GetString("Notes")

                    Case 2
                        mWODisclaim = dr.GetString("Notes")

                    Case 3
                        mInvDisclaim = dr.GetString("Notes")

                    Case 4
                        mPODisclaim = dr.GetString("Notes")

                End Select

            End While

        Finally
            l_cn.CloseReader(dr)
        End Try


    End Sub

#End Region

End Class
