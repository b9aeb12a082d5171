Imports System.Runtime.Serialization
Imports System.ComponentModel


Namespace WebInfo
    ''' <summary>
    ''' Represents a relationship between an employer organization and an employee.
    ''' </summary>
    <Serializable()> <Description("Web Seg Employment Employees Info View")> Public Class WebSegEmploymentEmployeesInfoView
        Inherits CALNENIX.API.Core.BusinessObject

        Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection without a backing row, because Nothing is passed for
        ''' the row.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow owned by the given collection. Every Getter and
        ''' Setter in this class then reads or writes fields by name on that row's data.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Mirrors the base class's serialization constructor. Formatters look for this exact
        ''' signature when rebuilding a serialized instance of this &lt;Serializable()&gt; type, so
        ''' removing or changing it stops such instances from being restored.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type that holds instances of this record. It must stay the
                ' list type for this view, or code that builds containers from ContainerType gets
                ' the wrong collection.
                Return GetType(WebSegEmploymentEmployeesInfoViewList)
            End Get
        End Property


        ''' <summary>
        ''' Gets the master customer ID of the employer.
        ''' </summary>
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the subcustomer ID of the employer.
        ''' </summary>
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.SubCustomerId
            Get
                ' CInt turns Nothing into 0, so a missing value cannot be told apart from a real
                ' zero. A DBNull value or a non-numeric string throws InvalidCastException.
                Return CInt(Getter("SubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the organization ID of the employer.
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the organization unit ID of the employer.
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the label name of the employer.
        ''' </summary>
        Public Overridable ReadOnly Property LabelName() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.LabelName
            Get
                Return CStr(Getter("LabelName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the search name of the employer.
        ''' </summary>
        Public Overridable ReadOnly Property SearchName() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.SearchName
            Get
                Return CStr(Getter("SearchName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the primary phone number for the employer.
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryPhone() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.PrimaryPhone
            Get
                Return CStr(Getter("PrimaryPhone"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the primary fax number for the employer.
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryFax() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.PrimaryFax
            Get
                Return CStr(Getter("PrimaryFax"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the primary e-mail address for the employer.
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.PrimaryEmailAddress
            Get
                Return CStr(Getter("PrimaryEmailAddress"))
            End Get
        End Property

        ''' <summary>
        ''' Gets a value that indicates whether the employer allows
        ''' the use of the preferred email address.
        ''' </summary>
        Public Overridable ReadOnly Property AllowEmailFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.AllowEmailFlag
            Get
                ' CBool turns Nothing into False, so an unset flag reads the same as an explicit
                ' False. The same holds for the other Boolean flags in this class.
                Return CBool(Getter("AllowEmailFlag"))
            End Get
        End Property

        ''' <summary>
        ''' Gets a value that indicates whether the employer
        ''' publishes the primary email address.
        ''' </summary>
        Public Overridable ReadOnly Property PublishPrimaryEmailFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.PublishPrimaryEmailFlag
            Get
                Return CBool(Getter("PublishPrimaryEmailFlag"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the customer relationship ID.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerRelationshipId() As Long Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.CustomerRelationshipId
            Get
                ' CLng turns Nothing into 0, and DBNull throws InvalidCastException. The same
                ' applies to ReciprocalId.
                Return CLng(Getter("CustomerRelationshipId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the relationship type.
        ''' </summary>
        Public Overridable ReadOnly Property RelationshipType() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.RelationshipType
            Get
                Return CStr(Getter("RelationshipType"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the relationship code.
        ''' </summary>
        Public Overridable ReadOnly Property RelationshipCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.RelationshipCode
            Get
                ' CType to ICode returns Nothing when Getter returns Nothing. It throws
                ' InvalidCastException if the stored value is some other type. Callers must check
                ' for Nothing before using the code.
                Return CType(Getter("RelationshipCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the relationship code.
        ''' </summary>
        Public ReadOnly Property RelationshipCodeString() As String
            Get
                ' Unlike RelationshipCode, this passes True to Getter and converts the result to
                ' String rather than ICode. It is neither Overridable nor part of the interface,
                ' so callers that only hold IWebSegEmploymentEmployeesInfoView cannot reach it.
                Return CStr(Getter("RelationshipCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Gets the reciprocal code.
        ''' </summary>
        Public Overridable ReadOnly Property ReciprocalCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.ReciprocalCode
            Get
                Return CType(Getter("ReciprocalCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the reciprocal code.
        ''' </summary>
        Public ReadOnly Property ReciprocalCodeString() As String
            Get
                ' Same pattern as RelationshipCodeString: the same field is read with True passed
                ' to Getter and returned as String. This is reachable only through the concrete
                ' class.
                Return CStr(Getter("ReciprocalCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Gets the reciprocal ID.
        ''' </summary>
        Public Overridable ReadOnly Property ReciprocalId() As Long Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.ReciprocalId
            Get
                Return CLng(Getter("ReciprocalId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the related master customer ID.
        ''' </summary>
        Public Overridable ReadOnly Property RelatedMasterCustomerId() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.RelatedMasterCustomerId
            Get
                Return CStr(Getter("RelatedMasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the related subcustomer ID.
        ''' </summary>
        Public Overridable ReadOnly Property RelatedSubCustomerId() As Integer Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.RelatedSubCustomerId
            Get
                Return CInt(Getter("RelatedSubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the begin date of the relationship.
        ''' </summary>
        Public Overridable ReadOnly Property BeginDate() As Date Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.BeginDate
            Get
                ' CDate turns Nothing into Date.MinValue (1/1/0001), and DBNull throws
                ' InvalidCastException. Range checks against BeginDate need to account for that
                ' minimum.
                Return CDate(Getter("BeginDate"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the end date of the relationship.
        ''' </summary>
        Public Overridable ReadOnly Property EndDate() As Date Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.EndDate
            Get
                ' As with BeginDate, a missing EndDate reads as Date.MinValue, which is earlier
                ' than any real BeginDate. A test such as EndDate >= Today would then treat an
                ' open-ended relationship as already ended.
                Return CDate(Getter("EndDate"))
            End Get
        End Property

        ''' <summary>
        ''' Gets a value that indicates whether this is the primary employer.
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryEmployerFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.PrimaryEmployerFlag
            Get
                Return CBool(Getter("PrimaryEmployerFlag"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the job function code.
        ''' </summary>
        Public Overridable ReadOnly Property JobFunctionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.JobFunctionCode
            Get
                Return CType(Getter("JobFunctionCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the job function code.
        ''' </summary>
        Public ReadOnly Property JobFunctionCodeString() As String
            Get
                ' Same pattern as RelationshipCodeString, applied to the JobFunctionCode field,
                ' and also reachable only through the concrete class.
                Return CStr(Getter("JobFunctionCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Gets the supervisor name.
        ''' </summary>
        Public Overridable ReadOnly Property SupervisorName() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.SupervisorName
            Get
                Return CStr(Getter("SupervisorName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the address1 - postal label.
        ''' </summary>
        Public Overridable ReadOnly Property Address1() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.Address1
            Get
                Return CStr(Getter("Address1"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the address2 - house or street number.
        ''' </summary>
        Public Overridable ReadOnly Property Address2() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.Address2
            Get
                Return CStr(Getter("Address2"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the address3 - apartment or suite number.
        ''' </summary>
        Public Overridable ReadOnly Property Address3() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.Address3
            Get
                Return CStr(Getter("Address3"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the address4 - box.
        ''' </summary>
        Public Overridable ReadOnly Property Address4() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.Address4
            Get
                Return CStr(Getter("Address4"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the city name on the address.
        ''' </summary>
        Public Overridable ReadOnly Property City() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.City
            Get
                Return CStr(Getter("City"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the state name on the address.
        ''' </summary>
        Public Overridable ReadOnly Property State() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.State
            Get
                Return CStr(Getter("State"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the postal code on the address.
        ''' </summary>
        Public Overridable ReadOnly Property PostalCode() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.PostalCode
            Get
                Return CStr(Getter("PostalCode"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the fully formatted postal address.
        ''' </summary>
        Public Overridable ReadOnly Property FormattedAddress() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.FormattedAddress
            Get
                Return CStr(Getter("FormattedAddress"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the name of the company.
        ''' </summary>
        Public Overridable ReadOnly Property CompanyName() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.CompanyName
            Get
                Return CStr(Getter("CompanyName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the title of the job.
        ''' </summary>
        Public Overridable ReadOnly Property JobTitle() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.JobTitle
            Get
                Return CStr(Getter("JobTitle"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the segment rule code.
        ''' </summary>
        Public Overridable ReadOnly Property SegmentRuleCode() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.SegmentRuleCode
            Get
                Return CStr(Getter("SegmentRuleCode"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the first segment qualifier.
        ''' </summary>
        Public Overridable ReadOnly Property SegmentQualifier1() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.SegmentQualifier1
            Get
                Return CStr(Getter("SegmentQualifier1"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the second segment qualifier.
        ''' </summary>
        Public Overridable ReadOnly Property SegmentQualifier2() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.SegmentQualifier2
            Get
                Return CStr(Getter("SegmentQualifier2"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the segment description.
        ''' </summary>
        Public Overridable ReadOnly Property SegmentDescription() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.SegmentDescription
            Get
                Return CStr(Getter("SegmentDescription"))
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the employee ID.  This is the customer ID associated with the
        ''' relationship record for this employee.
        ''' </summary>
        Public Overridable Property CustomerId() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.CustomerId
            Get
                ' CStr passes Nothing through as Nothing, so the string properties in this class
                ' can return Nothing as well as an empty string.
                Return CStr(Getter("CustomerId"))
            End Get
            Set(ByVal Value As String)
                ' CustomerId and FullTimeFlag are the only properties in this class with setters;
                ' every other member is read-only. The field name given to Setter must match the
                ' one given to Getter, or a written value will not be read back.
                Setter("CustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets a value that indicates whether the employee is employed in a full time position.
        ''' </summary>
        Public Overridable Property FullTimeFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.FullTimeFlag
            Get
                Return CBool(Getter("FullTimeFlag"))
            End Get
            Set(ByVal Value As Boolean)
                ' Value is passed to Setter as a Boolean. A read before any write goes through
                ' CBool, so an unset field returns False.
                Setter("FullTimeFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets the employee rank code
        ''' </summary>
        Public Overridable ReadOnly Property Rank() As String Implements CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView.Rank
            Get
                Return CStr(Getter("Rank"))
            End Get
        End Property

        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Returns the bindable property descriptors of the type registered for
            ' IWebSegEmploymentEmployeesInfoView, rather than of this class directly. Only
            ' properties marked Bindable(True) are kept. Shadows hides the base class member of
            ' the same name, so calls through a BusinessObject reference reach the base version
            ' instead. PropertyDescriptorCollection.Sort places the listed names first, in this
            ' order, and puts any remaining descriptors after them in the default, usually
            ' alphabetical, order. A new interface property needs its name added here to keep a
            ' fixed position. Renaming a property without updating this list moves it to the
            ' unlisted tail.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSegEmploymentEmployeesInfoView)), New Attribute() {New ComponentModel.BindableAttribute(True)}).Sort(New String() _
                         {"MasterCustomerId", _
                          "SubCustomerId", _
                          "OrganizationId", _
                          "OrganizationUnitId", _
                          "LabelName", _
                          "SearchName", _
                          "PrimaryPhone", _
                          "PrimaryFax", _
                          "PrimaryEmailAddress", _
                          "AllowEmailFlag", _
                          "PublishPrimaryEmailFlag", _
                          "CustomerRelationshipId", _
                          "RelationshipType", _
                          "RelationshipCode", _
                          "ReciprocalCode", _
                          "ReciprocalId", _
                          "RelatedMasterCustomerId", _
                          "RelatedSubCustomerId", _
                          "BeginDate", _
                          "EndDate", _
                          "PrimaryEmployerFlag", _
                          "JobFunctionCode", _
                          "SupervisorName", _
                          "Address1", _
                          "Address2", _
                          "Address3", _
                          "Address4", _
                          "City", _
                          "State", _
                          "PostalCode", _
                          "FormattedAddress", _
                          "CompanyName", _
                          "JobTitle", _
                          "SegmentRuleCode", _
                          "SegmentQualifier1", _
                          "SegmentQualifier2", _
                          "SegmentDescription", _
                          "CustomerId", _
                          "FullTimeFlag", _
                          "Rank"})
        End Function
    End Class
End Namespace
