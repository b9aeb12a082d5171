' Wraps one organization record as a business object in which every persisted property is a thin
' accessor that reads through the base class's Getter and writes through its Setter, keyed by the
' property's own name, so the base class holds the state and this class only names and types it.
' Scalar fields convert the returned Object with CType, and each code-list field comes as a pair:
' an ICode property and a String property that share one key. Collection properties are read-only
' and cast to their interface types. GLAccountRegularExpression is the exception: it is an
' auto-property with its own backing field and never passes through Getter or Setter. The shared
' PropertyDescriptors function gives binding code an ordered set of bindable properties, and
' ComputeAccountMask only throws here, so a subclass must supply its body.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ApplicationInfo

	''' <summary>
	''' Generated object for Business Object
	''' </summary>
	''' <remarks>
	''' Do not put code changes in the generated layer. All code customizations should 
	''' be in the CodeFluent Entities model. You can extend generated Business Objects 
	''' in the Base layer but beware that changes to the generated layer will override 
	''' Base layer changes.
	''' </remarks>
	''' <CodeFluent>
	''' "_Base/01_Application_Info/ApplicationOrganization.vb" Generate "Class" "ApplicationOrganization"
	''' "Application Organization" "" "538e9adb-5e5a-4b27-94ec-e7c92085484a"
	''' Model {"7f76cd0a-b4a9-441f-8367-e936a4b19273"} Technology {"5a4a3608-b1f6-4fd3-8ad9-5a382d6f4c84"}
	''' </CodeFluent>
	<Serializable, System.ComponentModel.Description("Application Organization")> _
	Public Class ApplicationOrganization
    Inherits Core.BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization

#Region "Generated Constructor"
		''' <summary>
		''' The constructors add no logic of their own; each forwards its arguments unchanged to the
		''' matching Core.BusinessObject constructor, so all setup of storage happens in the base
		''' class.
		''' </summary>
		Public Sub New()
	' Parameterless form, which creates the object without a container, row or schema.
	MyBase.New()
		End Sub
				        
		''' <summary>
		''' Ties the object to an owning collection without source data.
		''' </summary>
		Public Sub New(ByVal Container as IBusinessObjectCollection)
	' Passes Nothing for the row, which makes this the same as the two-argument form called with
	' no DataRow.
	MyBase.New(Container, Nothing)
		End Sub
				        
		''' <summary>
		''' Builds the object over an existing DataRow inside its owning collection; the row is
		''' handed to the base class as is.
		''' </summary>
		Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row as System.Data.DataRow)
	' Container and row go to the base class in the same order they arrive.
	MyBase.New(Container, Row)
		End Sub
    
		''' <summary>
		''' Starts the object from a schema description rather than from a container or row.
		''' </summary>
		Public Sub New(ByVal Schema as ISchema)
	' Hands the schema to the base class unchanged.
	MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This signature is the one .NET serialization calls for a type that handles its own
		''' serialization; the class is marked Serializable.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo,ByVal context As StreamingContext)
	' Restoring state is left entirely to the base class; nothing is read from info here.
	MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		''' Reports the collection type that owns objects of this class, so code working through the
		''' base class can learn the container type without knowing this class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type 
    Get
      ' Always the same type, whatever container was passed to the constructor.
      Return GetType(ApplicationOrganizations)
    End Get
    End Property

#Region "Generated Organization Id property"

		''' <CodeFluent>
		''' Generate "Property" "OrganizationId" "string" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
		''' </CodeFluent>
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.OrganizationId
    	Get
      		' Getter takes the key "OrganizationId", the same key the setter below uses; the two
      		' must match or a written value would not be read back.
      		Return CType(Getter("OrganizationId"), String)
    	End Get
    	Set(ByVal value As String)
    	  	' Value goes through Setter, so any change tracking belongs to the base class, not to
    	  	' this property.
    	  	Setter("OrganizationId", Value)
    	End Set
    	End Property
#End Region
#Region "Generated Organization Name property"

		''' <CodeFluent>
		''' Generate "Property" "OrganizationName" "string" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
		''' </CodeFluent>
		Public Overridable Property OrganizationName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.OrganizationName
    	Get
      		' Same key pattern as OrganizationId: getter and setter share the literal
      		' "OrganizationName".
      		Return CType(Getter("OrganizationName"), String)
    	End Get
    	Set(ByVal value As String)
    	  	' Stored under "OrganizationName" with no checks or trimming here.
    	  	Setter("OrganizationName", Value)
    	End Set
    	End Property
#End Region
#Region "Generated GL Account Length property"

		''' <CodeFluent>
		''' Generate "Property" "GLAccountLength" "int" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
		''' </CodeFluent>
		Public Overridable Property GLAccountLength() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLAccountLength
    	Get
      		' CType to Integer turns Nothing into 0, so a missing value reads as 0; a value that
      		' cannot be converted raises InvalidCastException.
      		Return CType(Getter("GLAccountLength"), Integer)
    	End Get
    	Set(ByVal value As Integer)
    	  	' No range check is done here, so any Integer, negative or zero included, is handed to
    	  	' Setter.
    	  	Setter("GLAccountLength", Value)
    	End Set
    	End Property
#End Region
#Region "Generated Accounting Method code property"

		''' <CodeFluent>
		''' Generate "Property" "AccountingMethodCode" "CALNENIX.API.Core.ICode" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
		''' </CodeFluent>
		Public Overridable Property AccountingMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.AccountingMethodCode
    	Get
      		' Returns the stored code object cast to ICode; a stored value that does not implement
      		' ICode throws InvalidCastException.
      		Return CType(Getter("AccountingMethodCode"), CALNENIX.API.Core.ICode)
    	End Get
    	Set(ByVal value As CALNENIX.API.Core.ICode)
    	  	' Writes under "AccountingMethodCode", the key the String form below also reads, which
    	  	' is how the two stay in step.
    	  	Setter("AccountingMethodCode", Value)
    	End Set
    	End Property

		''' <summary>
		''' This String form is not part of IApplicationOrganization, so it is reachable only
		''' through the class itself, unlike AccountingMethodCode.
		''' </summary>
		<System.ComponentModel.Category("Code Value"), System.ComponentModel.Description("Code value can be accessed either through this property, or 'AccountingMethodCode' property.")>
		Public Property AccountingMethodCodeString() As String
            Get
                ' Reads the same key as AccountingMethodCode but passes True as the second
                ' argument, and the result is converted to String.
                Return CType(Getter("AccountingMethodCode", True), String)
            End Get
            Set(value As String)
                ' Looks the text up in the list reached from the current AccountingMethodCode and
                ' stores the found code through the ICode property; it depends on
                ' AccountingMethodCode already holding an object, since a Nothing value makes the
                ' List call throw NullReferenceException.
                AccountingMethodCode = AccountingMethodCode.List(Value).ToCodeObject
            End Set
        End Property
        #End Region
        #Region "Generated GL Close Date property"

        ''' <CodeFluent>
        ''' Generate "Property" "GLCloseDate" "date" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property GLCloseDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLCloseDate
            Get
                ' CType to Date turns Nothing into Date.MinValue (1 January 0001), which is what
                ' callers see when no close date is stored.
                Return CType(Getter("GLCloseDate"), Date)
            End Get
            Set(ByVal value As Date)
                ' No check that the date is later or earlier than any other date; Setter receives
                ' it unchanged.
                Setter("GLCloseDate", Value)
            End Set
        End Property
        #End Region
        #Region "Generated Fiscal Year End (month#) property"

        ''' <CodeFluent>
        ''' Generate "Property" "FiscalYearEnd" "int" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property FiscalYearEnd() As Integer
            Get
                ' FiscalYearEnd is not part of IApplicationOrganization, so callers holding only
                ' the interface cannot reach it; Nothing reads as 0.
                Return CType(Getter("FiscalYearEnd"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' No check that the value lies between 1 and 12; whatever Integer arrives is
                ' stored.
                Setter("FiscalYearEnd", Value)
            End Set
        End Property
        #End Region
        #Region "Generated Tax Calc Level code property"

        ''' <CodeFluent>
        ''' Generate "Property" "TaxCalcLevelCode" "CALNENIX.API.Core.ICode" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property TaxCalcLevelCode() As CALNENIX.API.Core.ICode
            Get
                ' Unlike most code pairs, this ICode property is left out of the interface while
                ' its String form below is part of it.
                Return CType(Getter("TaxCalcLevelCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Stored under "TaxCalcLevelCode", the key TaxCalcLevelCodeString reads.
                Setter("TaxCalcLevelCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Interface callers reach the tax calculation level only through this String form.
        ''' </summary>
        <System.ComponentModel.Category("Code Value"), System.ComponentModel.Description("Code value can be accessed either through this property, or 'TaxCalcLevelCode' property.")>
        Public Property TaxCalcLevelCodeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.TaxCalcLevelCodeString
            Get
                ' Same key as TaxCalcLevelCode, read with the True argument and converted to
                ' String.
                Return CType(Getter("TaxCalcLevelCode", True), String)
            End Get
            Set(value As String)
                ' Resolves the text through the current TaxCalcLevelCode's List, so
                ' TaxCalcLevelCode must already be set; the found code is written back through the
                ' ICode property.
                TaxCalcLevelCode = TaxCalcLevelCode.List(Value).ToCodeObject
            End Set
        End Property
        #End Region
        #Region "Generated Default Credit Terms code property"

        ''' <CodeFluent>
        ''' Generate "Property" "DefaultCreditTerms" "CALNENIX.API.Core.ICode" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property DefaultCreditTerms() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.DefaultCreditTerms
            Get
                ' Both DefaultCreditTerms and its String form belong to the interface.
                Return CType(Getter("DefaultCreditTerms"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Written under "DefaultCreditTerms", the key shared with
                ' DefaultCreditTermsString.
                Setter("DefaultCreditTerms", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Description attribute points to the ICode property, since both expose one stored
        ''' value.
        ''' </summary>
        <System.ComponentModel.Category("Code Value"), System.ComponentModel.Description("Code value can be accessed either through this property, or 'DefaultCreditTerms' property.")>
        Public Property DefaultCreditTermsString() As String Implements API.ApplicationInfo.IApplicationOrganization.DefaultCreditTermsString
            Get
                ' Same key as DefaultCreditTerms, with the True argument, converted to String.
                Return CType(Getter("DefaultCreditTerms", True), String)
            End Get
            Set(value As String)
                ' Text is resolved through the List of the current DefaultCreditTerms value, which
                ' must not be Nothing.
                DefaultCreditTerms = DefaultCreditTerms.List(Value).ToCodeObject
            End Set
        End Property
        #End Region
        #Region "Generated Ack Invoice Method code property"

        ''' <CodeFluent>
        ''' Generate "Property" "AckInvoiceMethodCode" "CALNENIX.API.Core.ICode" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property AckInvoiceMethodCode() As CALNENIX.API.Core.ICode
            Get
                ' Neither AckInvoiceMethodCode nor its String form is part of
                ' IApplicationOrganization.
                Return CType(Getter("AckInvoiceMethodCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Written under "AckInvoiceMethodCode", the key the String form also reads.
                Setter("AckInvoiceMethodCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String view over the same stored value as AckInvoiceMethodCode.
        ''' </summary>
        <System.ComponentModel.Category("Code Value"), System.ComponentModel.Description("Code value can be accessed either through this property, or 'AckInvoiceMethodCode' property.")>
        Public Property AckInvoiceMethodCodeString() As String
            Get
                ' Same key as the ICode property, read with True and converted to String.
                Return CType(Getter("AckInvoiceMethodCode", True), String)
            End Get
            Set(value As String)
                ' The lookup starts from the current AckInvoiceMethodCode, so setting text while
                ' that property is Nothing throws.
                AckInvoiceMethodCode = AckInvoiceMethodCode.List(Value).ToCodeObject
            End Set
        End Property
        #End Region
        #Region "Generated Packing Slip Method code property"

        ''' <CodeFluent>
        ''' Generate "Property" "PackingSlipMethodCode" "CALNENIX.API.Core.ICode" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property PackingSlipMethodCode() As CALNENIX.API.Core.ICode
            Get
                ' Class-only code property, like AckInvoiceMethodCode; interface callers cannot
                ' reach it.
                Return CType(Getter("PackingSlipMethodCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Written under "PackingSlipMethodCode", shared with PackingSlipMethodCodeString.
                Setter("PackingSlipMethodCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String view over the same stored value as PackingSlipMethodCode.
        ''' </summary>
        <System.ComponentModel.Category("Code Value"), System.ComponentModel.Description("Code value can be accessed either through this property, or 'PackingSlipMethodCode' property.")>
        Public Property PackingSlipMethodCodeString() As String
            Get
                ' Same key as the ICode property, read with True and converted to String.
                Return CType(Getter("PackingSlipMethodCode", True), String)
            End Get
            Set(value As String)
                ' The current PackingSlipMethodCode supplies the List used to resolve the text, so
                ' it must already hold a code object.
                PackingSlipMethodCode = PackingSlipMethodCode.List(Value).ToCodeObject
            End Set
        End Property
        #End Region
        #Region "Generated GL Segment Validation Indicator property"

        ''' <CodeFluent>
        ''' Generate "Property" "ValidateGLSegmentFlag" "bool" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property ValidateGLSegmentFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.ValidateGLSegmentFlag
            Get
                ' CType to Boolean turns Nothing into False, so an unset flag reads as False.
                Return CType(Getter("ValidateGLSegmentFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                ' Stored as given; no other property is changed when this flag is set.
                Setter("ValidateGLSegmentFlag", Value)
            End Set
        End Property
        #End Region
        #Region "Generated Report Server base URL property"

        ''' <CodeFluent>
        ''' Generate "Property" "ReportBaseUrl" "string" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property ReportBaseUrl() As String
            Get
                ' ReportBaseUrl is class-only; no URL format check is made on reading or writing.
                Return CType(Getter("ReportBaseUrl"), String)
            End Get
            Set(ByVal value As String)
                ' Stored under "ReportBaseUrl" unchanged.
                Setter("ReportBaseUrl", Value)
            End Set
        End Property
        #End Region
        #Region "Generated GL Account Separator property"

        ''' <CodeFluent>
        ''' Generate "Property" "GLAccountSeparator" "string" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property GLAccountSeparator() As String Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLAccountSeparator
            Get
                ' Returned as stored; Nothing stays Nothing after CType to String.
                Return CType(Getter("GLAccountSeparator"), String)
            End Get
            Set(ByVal value As String)
                ' No length or content check on the separator here.
                Setter("GLAccountSeparator", Value)
            End Set
        End Property
        #End Region
        #Region "Generated GL Account Mask property"

        ''' <CodeFluent>
        ''' Generate "Property" "GLAccountMask" "string" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property GLAccountMask() As String Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLAccountMask
            Get
                ' Read as stored. ComputeAccountMask is part of the same interface, but in this
                ' class it only throws, so no mask is built here.
                Return CType(Getter("GLAccountMask"), String)
            End Get
            Set(ByVal value As String)
                ' Written unchanged under "GLAccountMask".
                Setter("GLAccountMask", Value)
            End Set
        End Property
        #End Region
        #Region "Generated Added By property"

        ''' <CodeFluent>
        ''' Generate "Property" "AddedBy" "string" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                ' AddedBy and the other audit fields below have no setter, so this class never
                ' writes them; their values come only from what Getter returns.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        #End Region
        #Region "Generated Added On property"

        ''' <CodeFluent>
        ''' Generate "Property" "AddedOn" "date" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property AddedOn() As Date
            Get
                ' Nothing becomes Date.MinValue through CType, as with GLCloseDate.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
        #End Region
        #Region "Generated Changed By property"

        ''' <CodeFluent>
        ''' Generate "Property" "ChangedBy" "string" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                ' Read-only like AddedBy; no Setter call exists for this key in the class.
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        #End Region
        #Region "Generated Changed On property"

        ''' <CodeFluent>
        ''' Generate "Property" "ChangedOn" "date" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property ChangedOn() As Date
            Get
                ' Nothing reads as Date.MinValue.
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
        #End Region
        #Region "Generated Concurrency Id property"

        ''' <CodeFluent>
        ''' Generate "Property" "ConcurrencyId" "long" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                ' Read-only Long; Nothing reads as 0 through CType.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
        #End Region
        #Region "Generated OrganizationUnits property"

        ''' <CodeFluent>
        ''' Generate "Property" "OrganizationUnits" "CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property OrganizationUnits() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.OrganizationUnits
            Get
                ' Collection properties have no setter, so callers get the object Getter returns
                ' and can change its contents but cannot replace it through this class.
                Return CType(Getter("OrganizationUnits"), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
            End Get
        End Property
        #End Region
        #Region "Generated GL Account Master property"

        ''' <CodeFluent>
        ''' Generate "Property" "GLAccountMasters" "CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property GLAccountMasters() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLAccountMasters
            Get
                ' Cast to IGLAccountMasters; a stored object of any other type throws
                ' InvalidCastException.
                Return CType(Getter("GLAccountMasters"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
            End Get
        End Property
        #End Region
        #Region "Generated GL Account Structure property"

        ''' <CodeFluent>
        ''' Generate "Property" "GLAccountStructures" "CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property GLAccountStructures() As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLAccountStructures
            Get
                ' Same read-only pattern, cast to IGLAccountStructures.
                Return CType(Getter("GLAccountStructures"), CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures)
            End Get
        End Property
        #End Region
        #Region "Generated GL Company property"

        ''' <CodeFluent>
        ''' Generate "Property" "GLCompanies" "CALNENIX.API.GeneralLedgerInfo.IGLCompanies" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable ReadOnly Property GLCompanies() As CALNENIX.API.GeneralLedgerInfo.IGLCompanies Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLCompanies
            Get
                ' Same read-only pattern, cast to IGLCompanies.
                Return CType(Getter("GLCompanies"), CALNENIX.API.GeneralLedgerInfo.IGLCompanies)
            End Get
        End Property
        #End Region
        #Region "Generated Currency code property"

        ''' <CodeFluent>
        ''' Generate "Property" "CurrencyCode" "CALNENIX.API.Core.ICode" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property CurrencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.CurrencyCode
            Get
                ' Part of the interface, along with its String form below.
                Return CType(Getter("CurrencyCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Written under "CurrencyCode", the key CurrencyCodeString reads.
                Setter("CurrencyCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String view over the same stored value as CurrencyCode.
        ''' </summary>
        <System.ComponentModel.Category("Code Value"), System.ComponentModel.Description("Code value can be accessed either through this property, or 'CurrencyCode' property.")>
        Public Property CurrencyCodeString() As String Implements API.ApplicationInfo.IApplicationOrganization.CurrencyCodeString
            Get
                ' Same key as CurrencyCode, read with True and converted to String.
                Return CType(Getter("CurrencyCode", True), String)
            End Get
            Set(value As String)
                ' The current CurrencyCode supplies the List used to resolve the text, so it must
                ' not be Nothing when this setter runs.
                CurrencyCode = CurrencyCode.List(Value).ToCodeObject
            End Set
        End Property
        #End Region
        #Region "Generated Country code property"

        ''' <CodeFluent>
        ''' Generate "Property" "DefaultCountryCode" "CALNENIX.API.Core.ICode" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property DefaultCountryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.DefaultCountryCode
            Get
                ' Part of the interface, along with its String form below.
                Return CType(Getter("DefaultCountryCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                ' Written under "DefaultCountryCode", shared with DefaultCountryCodeString.
                Setter("DefaultCountryCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String view over the same stored value as DefaultCountryCode.
        ''' </summary>
        <System.ComponentModel.Category("Code Value"), System.ComponentModel.Description("Code value can be accessed either through this property, or 'DefaultCountryCode' property.")>
        Public Property DefaultCountryCodeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.DefaultCountryCodeString
            Get
                ' Same key as DefaultCountryCode, read with True and converted to String.
                Return CType(Getter("DefaultCountryCode", True), String)
            End Get
            Set(value As String)
                ' The lookup starts from the current DefaultCountryCode and stores the result back
                ' through that property.
                DefaultCountryCode = DefaultCountryCode.List(Value).ToCodeObject
            End Set
        End Property
        #End Region
        #Region "Generated GL Account Regular Expression property"

        ''' <CodeFluent>
        ''' Generate "Property" "GLAccountRegularExpression" "string" ""
        ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
        ''' </CodeFluent>
        Public Overridable Property GLAccountRegularExpression As String = string.Empty Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.GLAccountRegularExpression
    	#End Region
    	#Region "Generated CustomerBasisHistories property"

		''' <CodeFluent>
		''' Generate "Property" "CustomerBasisHistories" "CALNENIX.API.CustomerInfo.ICustomerBasisHistories" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
		''' </CodeFluent>
		Public Overridable ReadOnly Property CustomerBasisHistories() As CALNENIX.API.CustomerInfo.ICustomerBasisHistories
    	Get
      		' Read-only collection, class-only, cast to ICustomerBasisHistories.
      		Return CType(Getter("CustomerBasisHistories"), CALNENIX.API.CustomerInfo.ICustomerBasisHistories)
    	End Get
    	End Property
#End Region
    #Region "Generated CustomerCEs property"

    ''' <CodeFluent>
    ''' Generate "Property" "CustomerCEs" "CALNENIX.API.CustomerInfo.ICustomerCEs" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
    ''' </CodeFluent>
    Public Overridable ReadOnly Property CustomerCEs() As CALNENIX.API.CustomerInfo.ICustomerCEs
      Get
        ' Read-only collection, class-only, cast to ICustomerCEs.
        Return CType(Getter("CustomerCEs"), CALNENIX.API.CustomerInfo.ICustomerCEs)
      End Get
    End Property
    #End Region
    #Region "Generated CustomerCertifications property"

    ''' <CodeFluent>
    ''' Generate "Property" "CustomerCertifications" "CALNENIX.API.CustomerInfo.ICustomerCertifications" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
    ''' </CodeFluent>
    Public Overridable ReadOnly Property CustomerCertifications() As CALNENIX.API.CustomerInfo.ICustomerCertifications
      Get
        ' Read-only collection, class-only, cast to ICustomerCertifications.
        Return CType(Getter("CustomerCertifications"), CALNENIX.API.CustomerInfo.ICustomerCertifications)
      End Get
    End Property
    #End Region
    #Region "Generated GL Intercompany Account property"

    ''' <CodeFluent>
    ''' Generate "Property" "GLIntercompanyAccounts" "CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
    ''' </CodeFluent>
    Public Overridable ReadOnly Property GLIntercompanyAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts
      Get
        ' Read-only collection, class-only, cast to IGLIntercompanyAccounts.
        Return CType(Getter("GLIntercompanyAccounts"), CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts)
      End Get
    End Property
    #End Region
    #Region "Generated GL Account Length Fixed Indicator property"

    ''' <CodeFluent>
    ''' Generate "Property" "FixedGLAcctLengthFlag" "bool" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
    ''' </CodeFluent>
    Public Overridable Property FixedGLAcctLengthFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.FixedGLAcctLengthFlag
      Get
        ' Nothing reads as False through CType.
        Return CType(Getter("FixedGLAcctLengthFlag"), Boolean)
      End Get
      Set(ByVal value As Boolean)
        ' Stored as given; GLAccountLength is not touched when this flag changes.
        Setter("FixedGLAcctLengthFlag", Value)
      End Set
    End Property
    #End Region
    #Region "Generated ApplicationCountries property"

    ''' <CodeFluent>
    ''' Generate "Property" "DefaultCountryInfo" "CALNENIX.API.ApplicationInfo.IApplicationCountries" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
    ''' </CodeFluent>
    Public Overridable ReadOnly Property DefaultCountryInfo() As CALNENIX.API.ApplicationInfo.IApplicationCountries
      Get
        ' The key "DefaultCountryInfo" is separate from "DefaultCountryCode", so setting the
        ' country code does not go through this property.
        Return CType(Getter("DefaultCountryInfo"), CALNENIX.API.ApplicationInfo.IApplicationCountries)
      End Get
    End Property
    #End Region
    #Region "Generated PersonaSecurityOrganizationMember property"

    ''' <CodeFluent>
    ''' Generate "Property" "UserOrganization" "CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
    ''' </CodeFluent>
    Public Overridable ReadOnly Property UserOrganization() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember
      Get
        ' Read-only, class-only, cast to IPersonaSecurityOrganizationMember.
        Return CType(Getter("UserOrganization"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)
      End Get
    End Property
  #End Region
		
    #Region "Generated Method ComputeAccountMask"

		''' <CodeFluent>
		''' Generate "Method" "ComputeAccountMask" "Void" "" ""
    ''' Model "7f76cd0a-b4a9-441f-8367-e936a4b19273"
		''' </CodeFluent>
		Public Overridable Sub ComputeAccountMask() Implements CALNENIX.API.ApplicationInfo.IApplicationOrganization.ComputeAccountMask
    ' Every call on this class throws, so the interface member works only on a subclass that
    ' overrides it.
    Throw New System.NotImplementedException(" ComputeAccountMask is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
	#End Region
	#Region "Generated Property Descriptors"

    ''' <summary>
    ''' Builds the descriptor set for binding: properties of the API type for
    ''' IApplicationOrganization that carry Bindable(True), in a fixed order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Comma-separated with no spaces, so Split yields exact property names; a space after a
      ' comma would become part of the name and that property would drop out of the fixed order.
      Const cExternallyDefined As String = "OrganizationId,OrganizationName,GLAccountLength,AccountingMethodCode,GLCloseDate,FiscalYearEnd,TaxCalcLevelCode,DefaultCreditTerms,AckInvoiceMethodCode,PackingSlipMethodCode,ValidateGLSegmentFlag,ReportBaseUrl,GLAccountSeparator,GLAccountMask,AddedBy,AddedOn,ChangedBy,ChangedOn,ConcurrencyId,CurrencyCode,DefaultCountryCode,FixedGLAcctLengthFlag"
      ' True limits the lookup to properties marked Bindable(True).
      Const cBindableProperty As Boolean = True
      Dim vProperties As System.ComponentModel.PropertyDescriptorCollection

      ' Splitting the constant gives 22 names, in the order the descriptors should appear.
      Dim vNames() As String = cExternallyDefined.Split(New Char() {","c})
      ' One-slot array, since the only filter is the Bindable attribute.
      Dim vAttributes(0) As Attribute
      vAttributes(0) = New System.ComponentModel.BindableAttribute(cBindableProperty)
      ' Gets the properties of the type that App.GetAPITypeForInterface returns for the interface,
      ' filtered by the attribute array, through App.TypeCache.
      vProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganization)), vAttributes)
      ' PropertyDescriptorCollection.Sort with names puts the listed properties first in list
      ' order, then the rest in its default order; for example OrganizationId comes first and
      ' FixedGLAcctLengthFlag twenty-second among those present, and listed names with no matching
      ' descriptor are skipped.
      Return vProperties.Sort(vNames)
    End Function

	#End Region
	End Class

End Namespace
