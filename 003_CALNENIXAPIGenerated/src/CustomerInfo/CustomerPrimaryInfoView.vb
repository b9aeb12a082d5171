' Exposes one customer view record as read-only typed properties on top of the BusinessObject
' base: identity keys, name parts, contact permissions, tax and demographic codes, phones,
' organization keys and one set of address fields. Each property passes its own name as a string
' key to the inherited Getter, stores the result in a typed local and returns it, and nothing in
' the class writes a value. Code-valued fields have two readers: the interface property typed
' ICode, and a matching ...String property that calls Getter with True as a second argument and
' that the interface does not declare. Instances come from base constructors fed by an owning
' collection, a row, a schema or serialization data. The shared PropertyDescriptors function
' returns the bindable properties in the interface's declared order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel

Namespace CustomerInfo
    '''<summary>
    ''' Customer Primary Info View
    '''</summary>
    <Serializable> _
    <Description("Customer Primary Info View")> _
Public Class CustomerPrimaryInfoView
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView
    
    ''' <summary>
    ''' Constructs an object of class CALNENIX.API.Generated.CustomerInfo.CustomerPrimaryInfoView
    ''' </summary>
    ''' 
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Attaches the instance to its owning collection but passes Nothing for the row, so until data
    ''' is supplied every property read depends entirely on how the base treats a missing row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands both the owning collection and the DataRow straight to the base; this class adds no
    ''' checks of its own on either argument.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Schema-based construction is forwarded unchanged; this class holds no schema logic, so any
    ''' column or type rules come from the base and the schema object.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the signature the .NET serialization runtime calls when it rebuilds an ISerializable
    ''' object. Together with the Serializable attribute it lets instances round-trip, with all
    ''' state restored by the base from info and context.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    ''' <summary>
    ''' ContainerType for this BusinessObject is CALNENIX.API.Generated.CustomerInfo.CustomerPrimaryInfoViewList
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Tells the framework which list type holds these objects; it must stay in step with
            ' CustomerPrimaryInfoViewList if that list class is renamed or replaced.
            Return GetType(CustomerPrimaryInfoViewList)
        End Get
    End Property
    
    ''' <summary>
    ''' The key string passed to Getter matches the property name exactly, and the compiler cannot
    ''' check it. If a property is renamed without changing its key, or the key is edited alone, the
    ''' mismatch only shows up at run time.
    ''' </summary>
    Public Overridable ReadOnly Property MasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.MasterCustomerId ' string
        Get
            ' The declared type of the local, not Getter, fixes what the property returns; any
            ' conversion from the value Getter yields happens on this assignment.
            Dim out As String  = Getter("MasterCustomerId")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property SubCustomerId As Integer Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.SubCustomerId ' int
        Get
            ' Because the local is an Integer, a value that cannot convert to Integer fails on
            ' this line inside the getter rather than later in the caller.
            Dim out As Integer  = Getter("SubCustomerId")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' The key is passed exactly as spelled here, including its unusual casing, so renaming the
    ''' property to a tidier form would also change the lookup key.
    ''' </summary>
    Public Overridable ReadOnly Property Cusmastsubid As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.Cusmastsubid ' string
        Get
            Dim out As String  = Getter("Cusmastsubid")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Like every member of the class it has no setter, so a record's type cannot be changed
    ''' through this object.
    ''' </summary>
    Public Overridable ReadOnly Property RecordType As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.RecordType
        Get
            Dim out As String  = Getter("RecordType")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' CustomerLabelName, SearchName and the name parts that follow are each read from their own
    ''' key. None of them is built from the others here, so a caller cannot assume they agree.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerLabelName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CustomerLabelName ' string
        Get
            Dim out As String  = Getter("CustomerLabelName")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property SearchName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.SearchName ' string
        Get
            Dim out As String  = Getter("SearchName")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property NamePrefix As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.NamePrefix ' string
        Get
            Dim out As String  = Getter("NamePrefix")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' FirstName, MiddleName and LastName are returned as Getter yields them, with no trimming or
    ''' joining in this class.
    ''' </summary>
    Public Overridable ReadOnly Property FirstName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FirstName ' string
        Get
            Dim out As String  = Getter("FirstName")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property MiddleName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.MiddleName ' string
        Get
            Dim out As String  = Getter("MiddleName")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' LastFirstName further down has its own key, so changing LastName's source does not change
    ''' LastFirstName through this class.
    ''' </summary>
    Public Overridable ReadOnly Property LastName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.LastName ' string
        Get
            Dim out As String  = Getter("LastName")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property NameSuffix As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.NameSuffix ' string
        Get
            Dim out As String  = Getter("NameSuffix")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property NameCredentials As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.NameCredentials ' string
        Get
            Dim out As String  = Getter("NameCredentials")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property Nickname As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.Nickname ' string
        Get
            Dim out As String  = Getter("Nickname")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Both salutations come straight from their own keys rather than being assembled from
    ''' NamePrefix and LastName, so formatting rules for greetings live outside this class.
    ''' </summary>
    Public Overridable ReadOnly Property FormalSalutation As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FormalSalutation ' string
        Get
            Dim out As String  = Getter("FormalSalutation")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property InformalSalutation As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.InformalSalutation ' string
        Get
            Dim out As String  = Getter("InformalSalutation")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' This ICode reader and CustomerClassCodeString read the same key, so both describe one stored
    ''' value through two types. Changing the key in one and not the other would make them disagree.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CustomerClassCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("CustomerClassCode")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' There is no Implements clause and it is not Overridable, so callers holding only the
    ''' interface cannot reach it and subclasses cannot replace it. It is also absent from the name
    ''' list used for sorting in PropertyDescriptors.
    ''' </summary>
    Public ReadOnly Property CustomerClassCodeString As String
        Get
            ' Passing True as the second argument is the only difference from the
            ' CustomerClassCode read above; the result is assigned to a String instead of ICode.
            Dim out As String  = Getter("CustomerClassCode", True)
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Status follows the same pairing as the class code: ICode through the interface, and a string
    ''' form through CustomerStatusCodeString.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CustomerStatusCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("CustomerStatusCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property CustomerStatusCodeString As String
        Get
            ' The True flag selects the string form of the same key that CustomerStatusCode reads.
            Dim out As String  = Getter("CustomerStatusCode", True)
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Each Allow...Flag is read independently and none is combined here, so code deciding whether
    ''' any contact channel is permitted must test each flag itself.
    ''' </summary>
    Public Overridable ReadOnly Property AllowFaxFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AllowFaxFlag ' bool
        Get
            ' Assigning to a Boolean local means conversion from Getter's result happens here. If
            ' Getter yields Nothing, Visual Basic turns it into False, which looks the same as an
            ' explicit "not allowed".
            Dim out As Boolean  = Getter("AllowFaxFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AllowEmailFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AllowEmailFlag ' bool
        Get
            Dim out As Boolean  = Getter("AllowEmailFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AllowPhoneFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AllowPhoneFlag ' bool
        Get
            Dim out As Boolean  = Getter("AllowPhoneFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AllowLabelSalesFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AllowLabelSalesFlag ' bool
        Get
            Dim out As Boolean  = Getter("AllowLabelSalesFlag")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' The solicitation permission is separate from the fax, email and phone permissions; setting
    ''' one says nothing about the others in this class.
    ''' </summary>
    Public Overridable ReadOnly Property AllowSolicitationFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AllowSolicitationFlag ' bool
        Get
            Dim out As Boolean  = Getter("AllowSolicitationFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AllowInternalMailFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AllowInternalMailFlag ' bool
        Get
            Dim out As Boolean  = Getter("AllowInternalMailFlag")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' TaxableFlag and the three tax identifiers below are separate reads. Nothing here ties a
    ''' non-empty TaxExemptId to TaxableFlag being False.
    ''' </summary>
    Public Overridable ReadOnly Property TaxableFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.TaxableFlag ' bool
        Get
            Dim out As Boolean  = Getter("TaxableFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property FederalTaxId As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FederalTaxId ' string
        Get
            Dim out As String  = Getter("FederalTaxId")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property VATId As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.VATId ' string
        Get
            Dim out As String  = Getter("VATId")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property TaxExemptId As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.TaxExemptId ' string
        Get
            Dim out As String  = Getter("TaxExemptId")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' The value is returned exactly as Getter yields it, with no masking or formatting applied in
    ''' this class.
    ''' </summary>
    Public Overridable ReadOnly Property SSN As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.SSN
        Get
            Dim out As String  = Getter("SSN")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Gender uses the same ICode and string pairing, with GenderCodeString reading the same key
    ''' with the True flag.
    ''' </summary>
    Public Overridable ReadOnly Property GenderCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.GenderCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("GenderCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property GenderCodeString As String
        Get
            ' Same key as GenderCode; the True flag selects the string form.
            Dim out As String  = Getter("GenderCode", True)
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Date is a value type. If Getter yields Nothing, Visual Basic converts it to the default Date
    ''' (1/1/0001), so through this property a missing birth date cannot be told apart from that
    ''' value.
    ''' </summary>
    Public Overridable ReadOnly Property BirthDate As Date Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.BirthDate
        Get
            Dim out As Date  = Getter("BirthDate")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' The ethnicity, income, job function, revenue and staff range codes that follow all use the
    ''' same two-reader pattern over a single key each.
    ''' </summary>
    Public Overridable ReadOnly Property EthnicityCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.EthnicityCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("EthnicityCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property EthnicityCodeString As String
        Get
            ' The string form of EthnicityCode comes from the same key with the True flag.
            Dim out As String  = Getter("EthnicityCode", True)
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AnnualIncomeRangeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AnnualIncomeRangeCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("AnnualIncomeRangeCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property AnnualIncomeRangeCodeString As String
        Get
            ' The string form of AnnualIncomeRangeCode comes from the same key with the True flag.
            Dim out As String  = Getter("AnnualIncomeRangeCode", True)
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property JobFunctionCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.JobFunctionCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("JobFunctionCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property JobFunctionCodeString As String
        Get
            ' The string form of JobFunctionCode comes from the same key with the True flag.
            Dim out As String  = Getter("JobFunctionCode", True)
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property RevenueRangeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.RevenueRangeCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("RevenueRangeCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property RevenueRangeCodeString As String
        Get
            ' The string form of RevenueRangeCode comes from the same key with the True flag.
            Dim out As String  = Getter("RevenueRangeCode", True)
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property StaffRangeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.StaffRangeCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("StaffRangeCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property StaffRangeCodeString As String
        Get
            ' The string form of StaffRangeCode comes from the same key with the True flag.
            Dim out As String  = Getter("StaffRangeCode", True)
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property FoundationFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FoundationFlag ' bool
        Get
            Dim out As Boolean  = Getter("FoundationFlag")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' FundRaisingMatchingFlag is not checked against the percent or limit below, so a caller may
    ''' see a non-zero percent while the flag is False.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingMatchingFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FundRaisingMatchingFlag ' bool
        Get
            Dim out As Boolean  = Getter("FundRaisingMatchingFlag")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Decimal avoids binary rounding on the stored value. This class does not state the scale of
    ''' the percent, and it does not combine the percent with FundRaisingMatchingLimit; callers must
    ''' apply both.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingMatchingPercent As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FundRaisingMatchingPercent ' Decimal
        Get
            Dim out As Decimal  = Getter("FundRaisingMatchingPercent")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property FundRaisingMatchingLimit As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FundRaisingMatchingLimit ' Decimal
        Get
            ' Nothing from Getter would convert to 0 here, which cannot be told apart from a
            ' genuine zero limit.
            Dim out As Decimal  = Getter("FundRaisingMatchingLimit")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Only read here; nothing in this class blocks or allows order placement based on it.
    ''' </summary>
    Public Overridable ReadOnly Property CanPlaceOrderFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CanPlaceOrderFlag ' bool
        Get
            Dim out As Boolean  = Getter("CanPlaceOrderFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property HomePhone As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.HomePhone ' string
        Get
            Dim out As String  = Getter("HomePhone")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property WorkPhone As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.WorkPhone ' string
        Get
            Dim out As String  = Getter("WorkPhone")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' PrimaryPhone has its own key and is not chosen here between HomePhone and WorkPhone, so it
    ''' can differ from both.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryPhone As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.PrimaryPhone ' string
        Get
            Dim out As String  = Getter("PrimaryPhone")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' The location of the primary phone is a code pair like the others, with
    ''' PrimaryPhoneLocationCodeString reading the same key with the True flag.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryPhoneLocationCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.PrimaryPhoneLocationCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("PrimaryPhoneLocationCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property PrimaryPhoneLocationCodeString As String
        Get
            Dim out As String  = Getter("PrimaryPhoneLocationCode", True)
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property PrimaryFax As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.PrimaryFax ' string
        Get
            Dim out As String  = Getter("PrimaryFax")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Returned unvalidated; no address-format check takes place in this class.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryEmailAddress As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.PrimaryEmailAddress ' string
        Get
            Dim out As String  = Getter("PrimaryEmailAddress")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property PrimaryUrl As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.PrimaryUrl ' string
        Get
            Dim out As String  = Getter("PrimaryUrl")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' A single stored flag; this class does not look up or verify any employer record.
    ''' </summary>
    Public Overridable ReadOnly Property BillPrimaryEmployerFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.BillPrimaryEmployerFlag ' bool
        Get
            Dim out As Boolean  = Getter("BillPrimaryEmployerFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property LastFirstName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.LastFirstName ' string
        Get
            Dim out As String  = Getter("LastFirstName")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' LabelName and CustomerLabelName above come from different keys and are not reconciled here.
    ''' </summary>
    Public Overridable ReadOnly Property LabelName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.LabelName ' string
        Get
            Dim out As String  = Getter("LabelName")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' From here the properties describe one set of address fields tied to the row, identified by
    ''' CustomerAddressId below.
    ''' </summary>
    Public Overridable ReadOnly Property AddressTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AddressTypeCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("AddressTypeCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property AddressTypeCodeString As String
        Get
            ' The string form of AddressTypeCode comes from the same key with the True flag.
            Dim out As String  = Getter("AddressTypeCode", True)
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Long holds identifiers beyond the Integer range. Nothing from Getter would become 0, so 0
    ''' cannot be told apart from "no address".
    ''' </summary>
    Public Overridable ReadOnly Property CustomerAddressId As Long Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CustomerAddressId ' long
        Get
            Dim out As Long  = Getter("CustomerAddressId")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' FormattedDetail is read as stored and is not rebuilt here from CompanyName, JobTitle or
    ''' MailStop.
    ''' </summary>
    Public Overridable ReadOnly Property FormattedDetail As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FormattedDetail ' string
        Get
            Dim out As String  = Getter("FormattedDetail")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property CompanyName As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CompanyName ' string
        Get
            Dim out As String  = Getter("CompanyName")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property JobTitle As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.JobTitle ' string
        Get
            Dim out As String  = Getter("JobTitle")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property MailStop As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.MailStop ' string
        Get
            Dim out As String  = Getter("MailStop")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AttentionLine As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AttentionLine ' string
        Get
            Dim out As String  = Getter("AttentionLine")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property PersonalLine As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.PersonalLine ' string
        Get
            Dim out As String  = Getter("PersonalLine")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' ShipToFlag and BillToFlag are independent reads, so one address may carry both, either or
    ''' neither.
    ''' </summary>
    Public Overridable ReadOnly Property ShipToFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.ShipToFlag ' bool
        Get
            Dim out As Boolean  = Getter("ShipToFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property BillToFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.BillToFlag ' bool
        Get
            Dim out As Boolean  = Getter("BillToFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property ConfidentialFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.ConfidentialFlag ' bool
        Get
            Dim out As Boolean  = Getter("ConfidentialFlag")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Only reported here; nothing in this class prevents the address being used again.
    ''' </summary>
    Public Overridable ReadOnly Property OneTimeUseFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.OneTimeUseFlag ' bool
        Get
            Dim out As Boolean  = Getter("OneTimeUseFlag")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' The address status has its own code pair, separate from CustomerStatusCode, so an address
    ''' and its customer can carry different statuses.
    ''' </summary>
    Public Overridable ReadOnly Property AddressStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AddressStatusCode
        Get
            Dim out As CALNENIX.API.Core.ICode  = Getter("AddressStatusCode")
            Return out
        End Get
    End Property
    
    Public ReadOnly Property AddressStatusCodeString As String
        Get
            ' The string form of AddressStatusCode comes from the same key with the True flag.
            Dim out As String  = Getter("AddressStatusCode", True)
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Address1 to Address4 are four separate lines, never joined here; the combined text comes
    ''' from FormattedAddress's own key.
    ''' </summary>
    Public Overridable ReadOnly Property Address1 As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.Address1 ' string
        Get
            Dim out As String  = Getter("Address1")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property Address2 As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.Address2 ' string
        Get
            Dim out As String  = Getter("Address2")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property Address3 As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.Address3 ' string
        Get
            Dim out As String  = Getter("Address3")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property Address4 As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.Address4 ' string
        Get
            Dim out As String  = Getter("Address4")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property City As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.City ' string
        Get
            Dim out As String  = Getter("City")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property State As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.State ' string
        Get
            Dim out As String  = Getter("State")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property PostalCode As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.PostalCode ' string
        Get
            Dim out As String  = Getter("PostalCode")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' CountryCode and CountryDescription come from separate keys; no lookup from code to
    ''' description happens in this class, so they can disagree if the source does.
    ''' </summary>
    Public Overridable ReadOnly Property CountryCode As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CountryCode ' string
        Get
            Dim out As String  = Getter("CountryCode")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property CountryDescription As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.CountryDescription ' string
        Get
            Dim out As String  = Getter("CountryDescription")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property County As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.County ' string
        Get
            Dim out As String  = Getter("County")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' FormattedAddress, AddressLabel and AddressLabelReversed are stored strings, not built in
    ''' this class from the line and city fields above.
    ''' </summary>
    Public Overridable ReadOnly Property FormattedAddress As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.FormattedAddress ' string
        Get
            Dim out As String  = Getter("FormattedAddress")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AddressLabel As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AddressLabel ' string
        Get
            Dim out As String  = Getter("AddressLabel")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property AddressLabelReversed As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.AddressLabelReversed ' string
        Get
            Dim out As String  = Getter("AddressLabelReversed")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' Only exposes the stored preference; this class does not apply it to the label or formatted
    ''' address properties.
    ''' </summary>
    Public Overridable ReadOnly Property DisplayAddressDetailFirstFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.DisplayAddressDetailFirstFlag ' bool
        Get
            Dim out As Boolean  = Getter("DisplayAddressDetailFirstFlag")
            Return out
        End Get
    End Property
    
    Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.OrganizationId ' string
        Get
            Dim out As String  = Getter("OrganizationId")
            Return out
        End Get
    End Property
    
    ''' <summary>
    ''' OrganizationUnitId is read separately from OrganizationId; no check links the unit to the
    ''' organization here.
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView.OrganizationUnitId ' string
        Get
            Dim out As String  = Getter("OrganizationUnitId")
            Return out
        End Get
    End Property
    
    '''<summary>
    ''' BO.Shared PropertyDescriptorCollection
    '''</summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' The names follow the interface properties' declared order and control only the order of
        ' the result. The ...String properties are not listed, and any bindable property not
        ' listed is still returned, after the listed ones.
        Dim propertyNames As String () = {"MasterCustomerId", "SubCustomerId", "Cusmastsubid", "RecordType", "CustomerLabelName", "SearchName", "NamePrefix", "FirstName", "MiddleName", "LastName", "NameSuffix", "NameCredentials", "Nickname", "FormalSalutation", "InformalSalutation", "CustomerClassCode", "CustomerStatusCode", "AllowFaxFlag", "AllowEmailFlag", "AllowPhoneFlag", "AllowLabelSalesFlag", "AllowSolicitationFlag", "AllowInternalMailFlag", "TaxableFlag", "FederalTaxId", "VATId", "TaxExemptId", "SSN", "GenderCode", "BirthDate", "EthnicityCode", "AnnualIncomeRangeCode", "JobFunctionCode", "RevenueRangeCode", "StaffRangeCode", "FoundationFlag", "FundRaisingMatchingFlag", "FundRaisingMatchingPercent", "FundRaisingMatchingLimit", "CanPlaceOrderFlag", "HomePhone", "WorkPhone", "PrimaryPhone", "PrimaryPhoneLocationCode", "PrimaryFax", "PrimaryEmailAddress", "PrimaryUrl", "BillPrimaryEmployerFlag", "LastFirstName", "LabelName", "AddressTypeCode", "CustomerAddressId", "FormattedDetail", "CompanyName", "JobTitle", "MailStop", "AttentionLine", "PersonalLine", "ShipToFlag", "BillToFlag", "ConfidentialFlag", "OneTimeUseFlag", "AddressStatusCode", "Address1", "Address2", "Address3", "Address4", "City", "State", "PostalCode", "CountryCode", "CountryDescription", "County", "FormattedAddress", "AddressLabel", "AddressLabelReversed", "DisplayAddressDetailFirstFlag", "OrganizationId", "OrganizationUnitId"}
        ' The filter is a single-element array, holding only BindableAttribute(True), which is
        ' passed to GetProperties to ask for bindable properties.
        Dim attributes(0) As Attribute
        attributes(0) = New BindableAttribute(True)
        ' Descriptors are taken from the type App maps to the interface, not from
        ' GetType(CustomerPrimaryInfoView) directly, so the result follows whichever
        ' implementation App registers.
        Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView)), attributes)
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection: listed
        ' names first in array order, then the rest alphabetically. For example, descriptors City,
        ' FirstName and MasterCustomerId come back as MasterCustomerId, FirstName, City.
        Return pdc.Sort(propertyNames)
    End Function
        
    
End Class
End Namespace
