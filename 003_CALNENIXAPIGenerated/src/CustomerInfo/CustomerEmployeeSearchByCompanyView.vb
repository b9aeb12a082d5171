Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Shared

Namespace CustomerInfo

    ''' <summary>
    ''' Object providing functionality and data for a read-only Customer Employee Search By Company view.
    ''' </summary>
    <Serializable(), Description("Customer Employee Search By Company View")>
    Public Class CustomerEmployeeSearchByCompanyView
        Inherits Core.BusinessObject
        Implements ICustomerEmployeeSearchByCompanyView

#Region " Public Constructors "
        ''' <summary>
        ''' Create a new instance of a Customer Employee Search By Company View object.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Create a new instance of a customer employee search by company view object belonging to
        ''' the specified container.
        ''' </summary>
        ''' <param name="Container">The collection that contains this object</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Passing Nothing as the row leaves the base class to start the object without data
            ' from a DataRow. It is still attached to the given collection.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Create a new instance of a customer employee search by company view object initialized from
        ''' a DataRow.
        ''' </summary>
        ''' <param name="Container">The collection that contains this object</param>
        ''' <param name="Row">The DataRow object with which to initialize this object</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            ' The row and the container go to the base class unchanged. Any copying or validation
            ' of the row is up to Core.BusinessObject.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a new customer employee search by company view object from its schema
        ''' </summary>
        ''' <param name="Schema">Specifies the schema from which to create the view.</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            ' This builds the object from a schema alone, with no container and no row.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization Constructor.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' Constructors are not inherited in Visual Basic. A Serializable subclass needs its
            ' own (SerializationInfo, StreamingContext) overload to pass deserialization on to the
            ' base class.
            MyBase.New(info, context)

        End Sub
#End Region

#Region " Implementation of abstract classes "
        ''' <summary>
        ''' Overriden. Specifies the type of the container of this type of objects.
        ''' </summary>
        ''' <value>Type of the container</value>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' The list type returned here must be the collection type that holds these view
                ' objects. Code that creates or checks containers from this property depends on it
                ' matching.
                Return GetType(CustomerEmployeeSearchByCompanyViewList)
            End Get
        End Property
#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Gets the Master Customer ID associated with the employer sub-customer referenced by this view.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerMasterCustomerId As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerMasterCustomerId
            Get
                ' CStr returns Nothing, not an empty string, when Getter returns Nothing. String
                ' members should not be called on the result without a check.
                Return CStr(Getter("EmployerMasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Sub-Cust ID  being referenced. Defaults to 0 for the Master Cust ID.
        ''' </summary>
        ''' <value>An integer.</value>
        ''' <returns>An integer value.</returns>
        Public Overridable ReadOnly Property EmployerSubCustomerId As Integer _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerSubCustomerId
            Get
                ' CInt turns Nothing into 0. A missing value therefore reads the same as the
                ' sub-customer 0 that stands for the master customer. A non-numeric value makes
                ' CInt throw InvalidCastException.
                Return CInt(Getter("EmployerSubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Search name value used for searches on the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerSearchName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerSearchName
            Get
                Return CStr(Getter("EmployerSearchName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Print name value used for the label or mailing name on the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerLabelName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerLabelName
            Get
                Return CStr(Getter("EmployerLabelName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Prefix of the employer name used for the employment company that this view references (e.g. M., Miss, Mr. , Mrs., Ms., Dr. ).  Key value keyed on CUST_NAME_PREFIX in the CTL_Customer_Info table and defaulted from CFG_Customer_Info.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerNamePrefix As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerNamePrefix
            Get
                Return CStr(Getter("EmployerNamePrefix"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the First name used for the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerFirstName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerFirstName
            Get
                Return CStr(Getter("EmployerFirstName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Middle name used for the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerMiddleName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerMiddleName
            Get
                Return CStr(Getter("EmployerMiddleName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Last name used for the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerLastName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerLastName
            Get
                Return CStr(Getter("EmployerLastName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Suffix name used for the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerNameSuffix As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerNameSuffix
            Get
                Return CStr(Getter("EmployerNameSuffix"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Credentials used with the nameed used for the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerNameCredentials As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerNameCredentials
            Get
                Return CStr(Getter("EmployerNameCredentials"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Employer's Nickname
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerNickname As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerNickname
            Get
                Return CStr(Getter("EmployerNickname"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The formal salutation used for the name used for the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerFormalSalutation As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerFormalSalutation
            Get
                Return CStr(Getter("EmployerFormalSalutation"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The informal salutation used for the name used for the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerInformalSalutation As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerInformalSalutation
            Get
                Return CStr(Getter("EmployerInformalSalutation"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Identifies how the company that this view references class is identified in the system.  Since this identifies a company as an employer and possibly as an employee this can only be "CP".
        ''' </summary>
        ''' <value>An object of type <see cref="CALNENIX.API.Core.ICode">ICode</see>.</value>
        ''' <returns>A <see cref="CALNENIX.API.Core.ICode">ICode</see> object.</returns>
        Public Overridable Property EmployerCustomerClassCode As ICode _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerCustomerClassCode
            Get
                ' CType returns Nothing when no code is stored and throws if the stored object
                ' does not implement ICode. The ...String setter below depends on this not being
                ' Nothing.
                Return CType(Getter("EmployerCustomerClassCode"), ICode)
            End Get
            Set(value As ICode)
                ' The value is written through Setter under the same field name the getter and
                ' EmployerCustomerClassCodeString read. Renaming one of them breaks the link.
                Setter("EmployerCustomerClassCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the string value of the <see cref="EmployerCustomerClassCode">EmployerCustomerClassCode</see> property.
        ''' </summary>
        ''' <value>A string that contains the code value of the EmployerCustomerClassCode property.</value>
        ''' <returns>A string that contains the code value of the EmployerCustomerClassCode property.</returns>
        Public Property EmployerCustomerClassCodeString As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerCustomerClassCodeString
            Get
                ' This reads the same "EmployerCustomerClassCode" field as the ICode property,
                ' only with the extra True argument. Both properties therefore always reflect one
                ' stored value.
                Return CStr(Getter("EmployerCustomerClassCode", True))
            End Get
            Set(value As String)
                ' The lookup goes through the List of the code object the property holds now. The
                ' property must already hold a code object before a string can be assigned. The
                ' result is written back through the Overridable property, so an override of
                ' EmployerCustomerClassCode also sees this assignment.
                EmployerCustomerClassCode = EmployerCustomerClassCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Gets the Identifies the status of a the company that this view references.
        ''' </summary>
        ''' <value>An object of type <see cref="CALNENIX.API.Core.ICode">ICode</see>.</value>
        ''' <returns>A <see cref="CALNENIX.API.Core.ICode">ICode</see> object.</returns>
        Public Overridable Property EmployerCustomerStatusCode As ICode _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerCustomerStatusCode
            Get
                Return CType(Getter("EmployerCustomerStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("EmployerCustomerStatusCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the string value of the <see cref="EmployerCustomerStatusCode">EmployerCustomerStatusCode</see> property.
        ''' </summary>
        ''' <value>A string that contains the code value of the EmployerCustomerStatusCode property.</value>
        ''' <returns>A string that contains the code value of the EmployerCustomerStatusCode property.</returns>
        Public Property EmployerCustomerStatusCodeString As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerCustomerStatusCodeString
            Get
                ' This reads the same field as EmployerCustomerStatusCode, with the extra True
                ' argument, so the string and the code object cannot drift apart.
                Return CStr(Getter("EmployerCustomerStatusCode", True))
            End Get
            Set(value As String)
                ' As with the class code, the string is resolved through the current status code
                ' object's List. The assignment goes through the Overridable
                ' EmployerCustomerStatusCode property rather than calling Setter directly.
                EmployerCustomerStatusCode = EmployerCustomerStatusCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Gets the The effective date of the current status code
        ''' </summary>
        ''' <value>A date value.</value>
        ''' <returns>A date value.</returns>
        Public Overridable ReadOnly Property EmployerCustomerStatusDate As Date _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerCustomerStatusDate
            Get
                ' CDate turns Nothing into the default Date, 1/1/0001 at midnight. Callers cannot
                ' tell a missing status date from that value. Text that is not a date makes CDate
                ' throw.
                Return CDate(Getter("EmployerCustomerStatusDate"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Indicates what type of record the company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerRecordType As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerRecordType
            Get
                Return CStr(Getter("EmployerRecordType"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The primary phone number of the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerPrimaryPhone As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerPrimaryPhone
            Get
                Return CStr(Getter("EmployerPrimaryPhone"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The primary URL of the employment company that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerPrimaryUrl As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerPrimaryUrl
            Get
                Return CStr(Getter("EmployerPrimaryUrl"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The employer's city
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerCity As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerCity
            Get
                Return CStr(Getter("EmployerCity"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The employer's state
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerState As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerState
            Get
                Return CStr(Getter("EmployerState"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The employer's postal code
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerPostalCode As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerPostalCode
            Get
                Return CStr(Getter("EmployerPostalCode"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The employer's country
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerCountryCode As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerCountryCode
            Get
                Return CStr(Getter("EmployerCountryCode"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The Master Customer ID associated with the employee sub-customer referenced by this view.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeMasterCustomerId As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeMasterCustomerId
            Get
                Return CStr(Getter("EmployeeMasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Sub-Cust ID  being referenced. Defaults to 0 for the Master Cust ID.
        ''' </summary>
        ''' <value>An integer.</value>
        ''' <returns>An integer value.</returns>
        Public Overridable ReadOnly Property EmployeeSubCustomerId As Integer _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeSubCustomerId
            Get
                ' As with EmployerSubCustomerId, Nothing reads as 0, the master customer. A
                ' non-numeric value makes CInt throw.
                Return CInt(Getter("EmployeeSubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Search name value used for searches on the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeSearchName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeSearchName
            Get
                Return CStr(Getter("EmployeeSearchName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Print name value used for the label or mailing name on the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeLabelName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeLabelName
            Get
                Return CStr(Getter("EmployeeLabelName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Prefix of the employee name in this company (e.g. M., Miss, Mr. , Mrs., Ms., Dr. ).  Key value keyed on CUST_NAME_PREFIX in the CTL_Customer_Info table and defaulted from CFG_Customer_Info.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeNamePrefix As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeNamePrefix
            Get
                Return CStr(Getter("EmployeeNamePrefix"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the First name used for the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeFirstName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeFirstName
            Get
                Return CStr(Getter("EmployeeFirstName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Middle name used for the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeMiddleName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeMiddleName
            Get
                Return CStr(Getter("EmployeeMiddleName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Last name used for the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeLastName As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeLastName
            Get
                Return CStr(Getter("EmployeeLastName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Suffix name used for the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeNameSuffix As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeNameSuffix
            Get
                Return CStr(Getter("EmployeeNameSuffix"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Credentials used with employee name that this view references
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeNameCredentials As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeNameCredentials
            Get
                Return CStr(Getter("EmployeeNameCredentials"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Employee's Nickname
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeNickname As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeNickname
            Get
                Return CStr(Getter("EmployeeNickname"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The formal salutation used for the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeFormalSalutation As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeFormalSalutation
            Get
                Return CStr(Getter("EmployeeFormalSalutation"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The informal salutation used for the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeInformalSalutation As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeInformalSalutation
            Get
                Return CStr(Getter("EmployeeInformalSalutation"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the The primary job function of this employee for this employer.
        ''' </summary>
        ''' <value>An object of type <see cref="CALNENIX.API.Core.ICode">ICode</see>.</value>
        ''' <returns>A <see cref="CALNENIX.API.Core.ICode">ICode</see> object.</returns>
        Public Overridable Property EmployerJobFunctionCode As ICode _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerJobFunctionCode
            Get
                Return CType(Getter("EmployerJobFunctionCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("EmployerJobFunctionCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the string value of the <see cref="EmployerJobFunctionCode">EmployerJobFunctionCode</see> property.
        ''' </summary>
        ''' <value>A string that contains the code value of the EmployerJobFunctionCode property.</value>
        ''' <returns>A string that contains the code value of the EmployerJobFunctionCode property.</returns>
        Public Property EmployerJobFunctionCodeString As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerJobFunctionCodeString
            Get
                ' This reads the same field as EmployerJobFunctionCode, with the extra True
                ' argument, so the string and the code object cannot drift apart.
                Return CStr(Getter("EmployerJobFunctionCode", True))
            End Get
            Set(value As String)
                ' As with the other code strings, this needs a job function code object to be
                ' present already. Its List turns the text into the new code object that is
                ' stored.
                EmployerJobFunctionCode = EmployerJobFunctionCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Gets the The primary job title of this employee for this employer.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeePrimaryJobTitle As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeePrimaryJobTitle
            Get
                Return CStr(Getter("EmployeePrimaryJobTitle"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Identifies the employee sub-customer that this view references.
        ''' </summary>
        ''' <value>An object of type <see cref="CALNENIX.API.Core.ICode">ICode</see>.</value>
        ''' <returns>A <see cref="CALNENIX.API.Core.ICode">ICode</see> object.</returns>
        Public Overridable Property EmployeeCustomerClassCode As ICode _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeCustomerClassCode
            Get
                Return CType(Getter("EmployeeCustomerClassCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("EmployeeCustomerClassCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the string value of the <see cref="EmployeeCustomerClassCode">EmployeeCustomerClassCode</see> property.
        ''' </summary>
        ''' <value>A string that contains the code value of the EmployeeCustomerClassCode property.</value>
        ''' <returns>A string that contains the code value of the EmployeeCustomerClassCode property.</returns>
        Public Property EmployeeCustomerClassCodeString As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeCustomerClassCodeString
            Get
                ' This reads the same field as EmployeeCustomerClassCode, with the extra True
                ' argument, so the string and the code object cannot drift apart.
                Return CStr(Getter("EmployeeCustomerClassCode", True))
            End Get
            Set(value As String)
                ' As with the other code strings, the employee class code must already hold a code
                ' object. Its List resolves the text before the result is stored.
                EmployeeCustomerClassCode = EmployeeCustomerClassCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Gets the Identifies the status of a the employee  that this view references.
        ''' </summary>
        ''' <value>An object of type <see cref="CALNENIX.API.Core.ICode">ICode</see>.</value>
        ''' <returns>A <see cref="CALNENIX.API.Core.ICode">ICode</see> object.</returns>
        Public Overridable Property EmployeeCustomerStatusCode As ICode _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeCustomerStatusCode
            Get
                Return CType(Getter("EmployeeCustomerStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("EmployeeCustomerStatusCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the string value of the <see cref="EmployeeCustomerStatusCode">EmployeeCustomerStatusCode</see> property.
        ''' </summary>
        ''' <value>A string that contains the code value of the EmployeeCustomerStatusCode property.</value>
        ''' <returns>A string that contains the code value of the EmployeeCustomerStatusCode property.</returns>
        Public Property EmployeeCustomerStatusCodeString As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeCustomerStatusCodeString
            Get
                ' This reads the same field as EmployeeCustomerStatusCode, with the extra True
                ' argument, so the string and the code object cannot drift apart.
                Return CStr(Getter("EmployeeCustomerStatusCode", True))
            End Get
            Set(value As String)
                ' As with the other code strings, the employee status code must already hold a
                ' code object. Its List resolves the text before the result is stored.
                EmployeeCustomerStatusCode = EmployeeCustomerStatusCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Gets the The effective date of the current status code
        ''' </summary>
        ''' <value>A date value.</value>
        ''' <returns>A date value.</returns>
        Public Overridable ReadOnly Property EmployeeCustomerStatusDate As Date _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeCustomerStatusDate
            Get
                ' As with the employer status date, Nothing becomes 1/1/0001. Text that is not a
                ' date makes CDate throw.
                Return CDate(Getter("EmployeeCustomerStatusDate"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Indicates what type of record the employee sub-customer that this view references represents in the system.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeRecordType As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeRecordType
            Get
                Return CStr(Getter("EmployeeRecordType"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Code that identifies the type of reciprocal record created in the company record of the related customer.  A relationship code is only established when one employer is entered into the system as an employee at one or more other companies.  If the employer adds an employee account to the system as an employee of the employer, a reciprocal record will be established in all the companies that the employer indicates are employers of the employee.  Currently "A" is the only Employment_Relation code established in the system as a default.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeeReciprocalCode As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeReciprocalCode
            Get
                Return CStr(Getter("EmployeeReciprocalCode"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Indicates if the employer  that this view references is the primary employer for the  employee.  Values on this flag are "Y" or "N".
        ''' </summary>
        ''' <value>A boolean.</value>
        ''' <returns>A boolean value.</returns>
        Public Overridable ReadOnly Property PrimaryEmployerFlag As Boolean _
          Implements ICustomerEmployeeSearchByCompanyView.PrimaryEmployerFlag
            Get
                ' CBool accepts a Boolean, a number, or the text "True" or "False". It does not
                ' accept "Y" or "N". The stored flag must reach here in one of the accepted forms.
                ' Nothing converts to False.
                Return CBool(Getter("PrimaryEmployerFlag"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Employment start date based on the relationship between the employee and the employment company
        ''' </summary>
        ''' <value>A date value.</value>
        ''' <returns>A date value.</returns>
        Public Overridable ReadOnly Property EmploymentBeginDate As Date _
          Implements ICustomerEmployeeSearchByCompanyView.EmploymentBeginDate
            Get
                ' Nothing becomes 1/1/0001 here. A check such as "begin date before today" would
                ' then pass for a record that has no begin date.
                Return CDate(Getter("EmploymentBeginDate"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Employment end date based on the relationship between the employee and the employment company
        ''' </summary>
        ''' <value>A date value.</value>
        ''' <returns>A date value.</returns>
        Public Overridable ReadOnly Property EmploymentEndDate As Date _
          Implements ICustomerEmployeeSearchByCompanyView.EmploymentEndDate
            Get
                ' Nothing becomes 1/1/0001. A row with no end date reads as an end date far in the
                ' past, not as an open-ended employment, so callers that compare dates need to
                ' treat that value specially.
                Return CDate(Getter("EmploymentEndDate"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Indicates if the employee has an arranged employment agreement with the employer.
        ''' </summary>
        ''' <value>A boolean.</value>
        ''' <returns>A boolean value.</returns>
        Public Overridable ReadOnly Property CurrentEmploymentFlag As Boolean _
          Implements ICustomerEmployeeSearchByCompanyView.CurrentEmploymentFlag
            Get
                ' As with PrimaryEmployerFlag, CBool needs a Boolean, a number, or "True"/"False"
                ' text. Nothing reads as False, so a missing flag looks the same as a stored
                ' False.
                Return CBool(Getter("CurrentEmploymentFlag"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Primary search group returned with the employee for this employer.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployeePrimarySearchGroup As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeePrimarySearchGroup
            Get
                Return CStr(Getter("EmployeePrimarySearchGroup"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Primary search group returned with the employer for this employee.
        ''' </summary>
        ''' <value>A string.</value>
        ''' <returns>A string value.</returns>
        Public Overridable ReadOnly Property EmployerPrimarySearchGroup As String _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerPrimarySearchGroup
            Get
                Return CStr(Getter("EmployerPrimarySearchGroup"))
            End Get
        End Property

        ''' <summary>
        ''' Gets Customer Info  from employee's company record represents the returned employee/sub-customer
        ''' </summary>
        ''' <value>An object of type <see cref="CALNENIX.API.CustomerInfo.ICustomer">ICustomer</see></value>
        ''' <returns>An <see cref="CALNENIX.API.CustomerInfo.ICustomer">ICustomer</see> object.</returns>
        Public Overridable ReadOnly Property EmployeeInfo As ICustomer _
          Implements ICustomerEmployeeSearchByCompanyView.EmployeeInfo
            Get
                ' CType passes Nothing through unchanged and throws InvalidCastException for an
                ' object that does not implement ICustomer. Callers must allow for a Nothing
                ' result.
                Return CType(Getter("EmployeeInfo"), ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Gets Company Info represents  employer
        ''' </summary>
        ''' <value>An object of type <see cref="CALNENIX.API.CustomerInfo.ICustomer">ICustomer</see></value>
        ''' <returns>An <see cref="CALNENIX.API.CustomerInfo.ICustomer">ICustomer</see> object.</returns>
        Public Overridable ReadOnly Property EmployerInfo As ICustomer _
          Implements ICustomerEmployeeSearchByCompanyView.EmployerInfo
            Get
                ' As with EmployeeInfo, a missing employer record comes back as Nothing. An object
                ' of another type makes CType throw.
                Return CType(Getter("EmployerInfo"), ICustomer)
            End Get
        End Property

#End Region

#Region "PropertyDescriptors"
        ''' <summary>
        ''' Enumerates the list of property descriptors for this class.
        ''' </summary>
        ''' <returns>A reference to the collection of property descriptors for this class.</returns>
        ''' <remarks>The application uses this subroutine to supply design-time attribute information
        ''' to the Visual Designer command "Show all Properties" for making this object data-bindable
        ''' on a Windows Form.</remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Declares 49 slots, indexes 0 to 48, because a Visual Basic array bound is the last
            ' index, not the count. A new bindable property needs both a larger bound and a new
            ' entry, or it drops to the unordered tail of the list.
            Dim _order(48) As String

            _order(0) = "EmployerMasterCustomerId"
            _order(1) = "EmployerSubCustomerId"
            _order(2) = "EmployerSearchName"
            _order(3) = "EmployerLabelName"
            _order(4) = "EmployerNamePrefix"
            _order(5) = "EmployerFirstName"
            _order(6) = "EmployerMiddleName"
            _order(7) = "EmployerLastName"
            _order(8) = "EmployerNameSuffix"
            _order(9) = "EmployerNameCredentials"
            _order(10) = "EmployerNickname"
            _order(11) = "EmployerFormalSalutation"
            _order(12) = "EmployerInformalSalutation"
            _order(13) = "EmployerCustomerClassCode"
            _order(14) = "EmployerCustomerStatusCode"
            _order(15) = "EmployerCustomerStatusDate"
            _order(16) = "EmployerRecordType"
            _order(17) = "EmployerPrimaryPhone"
            _order(18) = "EmployerPrimaryUrl"
            _order(19) = "EmployerCity"
            _order(20) = "EmployerState"
            _order(21) = "EmployerPostalCode"
            _order(22) = "EmployerCountryCode"
            _order(23) = "EmployeeMasterCustomerId"
            _order(24) = "EmployeeSubCustomerId"
            _order(25) = "EmployeeSearchName"
            _order(26) = "EmployeeLabelName"
            _order(27) = "EmployeeNamePrefix"
            _order(28) = "EmployeeFirstName"
            _order(29) = "EmployeeMiddleName"
            _order(30) = "EmployeeLastName"
            _order(31) = "EmployeeNameSuffix"
            _order(32) = "EmployeeNameCredentials"
            _order(33) = "EmployeeNickname"
            _order(34) = "EmployeeFormalSalutation"
            _order(35) = "EmployeeInformalSalutation"
            _order(36) = "EmployerJobFunctionCode"
            _order(37) = "EmployeePrimaryJobTitle"
            _order(38) = "EmployeeCustomerClassCode"
            _order(39) = "EmployeeCustomerStatusCode"
            _order(40) = "EmployeeCustomerStatusDate"
            _order(41) = "EmployeeRecordType"
            _order(42) = "EmployeeReciprocalCode"
            _order(43) = "PrimaryEmployerFlag"
            _order(44) = "EmploymentBeginDate"
            _order(45) = "EmploymentEndDate"
            _order(46) = "CurrentEmploymentFlag"
            _order(47) = "EmployeePrimarySearchGroup"
            ' The order follows the declaration order of the properties above. The one exception
            ' is that EmployerJobFunctionCode sits among the employee fields, after
            ' EmployeeInformalSalutation.
            _order(48) = "EmployerPrimarySearchGroup"

            ' Only properties marked Bindable(True) pass this filter. A property without that
            ' attribute is left out of the result even if it is in the order list.
            Dim attributes(0) As System.Attribute
            attributes(0) = New BindableAttribute(True)
            ' Descriptors come from the type the application maps to the view interface, not from
            ' GetType(Me). A subclass registered for that interface supplies its own properties,
            ' and this order is then applied to them.
            Dim descriptors As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerEmployeeSearchByCompanyView)), attributes)
            ' Sort puts the named properties first, in array order, and the rest after them in
            ' alphabetical order. EmployerInfo, EmployeeInfo and the ...CodeString properties are
            ' not named here, so they follow the 49 listed fields. A name that matches no
            ' descriptor changes nothing.
            Return descriptors.Sort(_order)
        End Function
#End Region
    End Class
End Namespace
