' Wraps one subscription qualification record as a business object whose typed properties read and
' write through the inherited Getter and Setter, keyed by the property's own name as a string.
' Coded fields come in pairs: an ICode property, and a hidden string twin. The twin reads the same
' key with a True flag. It writes by looking the string up in the current code object's List and
' assigning the result back through the ICode property. Audit values and linked objects are
' read-only here, and IsMostRecentPublicationInfo lives in a field rather than behind Getter.
' Every constructor hands its arguments straight to the base class, and the shared
' PropertyDescriptors method returns the bindable properties of the API type registered for the
' interface, in a fixed display order.
Imports System.ComponentModel, System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.CustomerInfo
    
Namespace SubscriptionInfo
            ''' <summary>
            ''' Each key string passed to Getter or Setter below is the literal property name, so
            ''' renaming a property without changing its string would split it from its stored
            ''' value. The Serializable attribute pairs with the SerializationInfo constructor
            ''' further down.
            ''' </summary>
            <Serializable()> _
    <Description("Subscription Qual Master")> _
    Public Class SubscriptionQualMaster

        Inherits Core.BusinessObject

#Region " Class Implementation "
        Implements ISubscriptionQualMaster
    
        ''' <summary>
        ''' Friend, so other code in the same assembly can set it. Nothing in this class writes it,
        ''' so it holds the Boolean default False unless that code does.
        ''' </summary>
        Friend _IsMostRecentPublicationInfo As Boolean
    
''' <summary>
''' Parameterless construction leaves all setup to the base class.
''' </summary>
Public Sub New()
MyBase.new()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row argument, unlike the overload below that supplies a DataRow
        ''' along with the collection.
        ''' </summary>
        Public Sub New( _
ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New( _
ByVal Container As IBusinessObjectCollection, _
ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row given.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the Serializable pattern; the .NET formatter
        ''' calls it with the saved data and the base class restores state from it.
        ''' </summary>
        Public Sub New( _
            ByVal info As SerializationInfo, _
            ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Returns the Type of the collection class, not an instance of it.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(SubscriptionQualMasters)
            End Get
        End Property

        '''<inheritdocs/>
        Public Overridable Property MasterCustomerId() As System.String Implements ISubscriptionQualMaster.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), System.String)
        End Get
        Set(Value As System.String)
            ' Must use the same key as the getter above, or a written value would never be read
            ' back.
            Setter("MasterCustomerId", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property SubCustomerId() As System.Int32 Implements ISubscriptionQualMaster.SubCustomerId
        Get
            ' Getter returns Object; if it yields Nothing for this key, CType turns it into 0
            ' under Visual Basic conversion rules rather than failing.
            Return CType(Getter("SubCustomerId"), System.Int32)
        End Get
        Set(Value As System.Int32)
            Setter("SubCustomerId", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property ProductId() As System.Int64 Implements ISubscriptionQualMaster.ProductId
        Get
            Return CType(Getter("ProductId"), System.Int64)
        End Get
        Set(Value As System.Int64)
            Setter("ProductId", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property ResponderName() As System.String Implements ISubscriptionQualMaster.ResponderName
        Get
            Return CType(Getter("ResponderName"), System.String)
        End Get
        Set(Value As System.String)
            Setter("ResponderName", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property PersonalInfo() As System.String Implements ISubscriptionQualMaster.PersonalInfo
        Get
            Return CType(Getter("PersonalInfo"), System.String)
        End Get
        Set(Value As System.String)
            Setter("PersonalInfo", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property IndustryCode() As Core.ICode Implements ISubscriptionQualMaster.IndustryCode
        Get
            ' A reference type, so a missing value comes back as Nothing rather than a default
            ' code.
            Return CType(Getter("IndustryCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("IndustryCode", Value)
        End Set
        End Property
        ''' <summary>
        ''' Hidden from the property grid. It reads the same IndustryCode key as the ICode property
        ''' but passes True to Getter and casts the result to String. Setting it to a code value
        ''' looks that value up in the list of the current IndustryCode and stores the matching code
        ''' object.
        ''' </summary>
        <Browsable(False)> _
        Public Property IndustryCodeString() As System.String Implements ISubscriptionQualMaster.IndustryCodeString
        Get
            Return CType(Getter("IndustryCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' Needs IndustryCode to already hold a code object, because its List supplies the
            ' lookup. The assignment runs through the ICode setter, so the value is stored by the
            ' same Setter call under the same key.
            Me.IndustryCode = Me.IndustryCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property CompanySizeCode() As Core.ICode Implements ISubscriptionQualMaster.CompanySizeCode
        Get
            Return CType(Getter("CompanySizeCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("CompanySizeCode", Value)
        End Set
        End Property
        <Browsable(False)> _
        Public Property CompanySizeCodeString() As System.String Implements ISubscriptionQualMaster.CompanySizeCodeString
        Get
            Return CType(Getter("CompanySizeCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' Same lookup pattern as IndustryCodeString: the current CompanySizeCode provides the
            ' list, and the found code object goes back through the CompanySizeCode setter.
            Me.CompanySizeCode = Me.CompanySizeCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property JobTitleCode() As Core.ICode Implements ISubscriptionQualMaster.JobTitleCode
        Get
            Return CType(Getter("JobTitleCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("JobTitleCode", Value)
        End Set
        End Property
        <Browsable(False)> _
        Public Property JobTitleCodeString() As System.String Implements ISubscriptionQualMaster.JobTitleCodeString
        Get
            Return CType(Getter("JobTitleCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' The current JobTitleCode must exist before this twin can be set, since its List does
            ' the lookup.
            Me.JobTitleCode = Me.JobTitleCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property JobFunctionCode() As Core.ICode Implements ISubscriptionQualMaster.JobFunctionCode
        Get
            Return CType(Getter("JobFunctionCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("JobFunctionCode", Value)
        End Set
        End Property
        <Browsable(False)> _
        Public Property JobFunctionCodeString() As System.String Implements ISubscriptionQualMaster.JobFunctionCodeString
        Get
            Return CType(Getter("JobFunctionCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' Looks the value up in the list of the current JobFunctionCode and assigns the
            ' resulting code object back through that property.
            Me.JobFunctionCode = Me.JobFunctionCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property SicCode() As Core.ICode Implements ISubscriptionQualMaster.SicCode
        Get
            Return CType(Getter("SicCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("SicCode", Value)
        End Set
        End Property
        <Browsable(False)> _
        Public Property SicCodeString() As System.String Implements ISubscriptionQualMaster.SicCodeString
        Get
            Return CType(Getter("SicCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' Depends on the current SicCode for its list, as the other string twins do.
            Me.SicCode = Me.SicCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property AddedBy() As System.String Implements ISubscriptionQualMaster.AddedBy
        Get
            ' The audit properties from here through ConcurrencyId have getters only, so callers
            ' cannot assign them through this class.
            Return CType(Getter("AddedBy"), System.String)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements ISubscriptionQualMaster.AddedOn
        Get
            ' A Nothing result from Getter converts to DateTime.MinValue, the Date default, rather
            ' than raising an error.
            Return CType(Getter("AddedOn"), System.DateTime)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property ChangedBy() As System.String Implements ISubscriptionQualMaster.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), System.String)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements ISubscriptionQualMaster.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), System.DateTime)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements ISubscriptionQualMaster.ConcurrencyId
        Get
            ' Read-only, so code using this class can read the stored concurrency value but not
            ' replace it.
            Return CType(Getter("ConcurrencyId"), System.Int64)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property Details() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetails Implements ISubscriptionQualMaster.Details
        Get
            ' A linked detail collection fetched by key. It is not in the PropertyDescriptors
            ' order list, so if it is returned at all, it sorts after the listed names.
            Return CType(Getter("Details"), CALNENIX.API.SubscriptionInfo.ISubscriptionQualDetails)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property QualificationDate() As System.DateTime Implements ISubscriptionQualMaster.QualificationDate
        Get
            ' As with AddedOn, a Nothing result yields DateTime.MinValue.
            Return CType(Getter("QualificationDate"), System.DateTime)
        End Get
        Set(Value As System.DateTime)
            Setter("QualificationDate", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property QualificationBatch() As System.String Implements ISubscriptionQualMaster.QualificationBatch
        Get
            Return CType(Getter("QualificationBatch"), System.String)
        End Get
        Set(Value As System.String)
            Setter("QualificationBatch", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property OrganizationId() As System.String Implements ISubscriptionQualMaster.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), System.String)
        End Get
        Set(Value As System.String)
            Setter("OrganizationId", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property OrganizationUnitId() As System.String Implements ISubscriptionQualMaster.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), System.String)
        End Get
        Set(Value As System.String)
            Setter("OrganizationUnitId", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property QualificationMethodCode() As Core.ICode Implements ISubscriptionQualMaster.QualificationMethodCode
        Get
            Return CType(Getter("QualificationMethodCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("QualificationMethodCode", Value)
        End Set
        End Property
        <Browsable(False)> _
        Public Property QualificationMethodCodeString() As System.String Implements ISubscriptionQualMaster.QualificationMethodCodeString
        Get
            Return CType(Getter("QualificationMethodCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' The current QualificationMethodCode must be set before this twin can be, because its
            ' List does the lookup.
            Me.QualificationMethodCode = Me.QualificationMethodCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property ParentProduct() As System.String Implements ISubscriptionQualMaster.ParentProduct
        Get
            Return CType(Getter("ParentProduct"), System.String)
        End Get
        Set(Value As System.String)
            Setter("ParentProduct", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property ProductCode() As System.String Implements ISubscriptionQualMaster.ProductCode
        Get
            Return CType(Getter("ProductCode"), System.String)
        End Get
        Set(Value As System.String)
            Setter("ProductCode", Value)
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property QualificationSourceCode() As Core.ICode Implements ISubscriptionQualMaster.QualificationSourceCode
        Get
            Return CType(Getter("QualificationSourceCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("QualificationSourceCode", Value)
        End Set
        End Property
        <Browsable(False)> _
        Public Property QualificationSourceCodeString() As System.String Implements ISubscriptionQualMaster.QualificationSourceCodeString
        Get
            Return CType(Getter("QualificationSourceCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' Looks the value up in the current QualificationSourceCode's list and assigns the
            ' code object back through that property.
            Me.QualificationSourceCode = Me.QualificationSourceCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable Property AuditAgencyCode() As Core.ICode Implements ISubscriptionQualMaster.AuditAgencyCode
        Get
            Return CType(Getter("AuditAgencyCode"), Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("AuditAgencyCode", Value)
        End Set
        End Property
        <Browsable(False)> _
        Public Property AuditAgencyCodeString() As System.String Implements ISubscriptionQualMaster.AuditAgencyCodeString
        Get
            Return CType(Getter("AuditAgencyCode", True), System.String)
        End Get
        Set(Value As System.String)
            ' Follows the same pattern, with the current AuditAgencyCode supplying the list.
            Me.AuditAgencyCode = Me.AuditAgencyCode.List(Value).ToCodeObject
        End Set
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements ISubscriptionQualMaster.ProductInfo
        Get
            ' A linked product object with no setter, read through Getter like the stored values.
            Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property IsMostRecentPublicationInfo() As System.Boolean Implements ISubscriptionQualMaster.IsMostRecentPublicationInfo
        Get
            ' Reads the Friend field directly instead of calling Getter, so only in-assembly code
            ' writing that field changes this result.
            Return _IsMostRecentPublicationInfo
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property SubscriberCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements ISubscriptionQualMaster.SubscriberCustomer
        Get
            ' A linked customer object, read-only and fetched under its own key.
            Return CType(Getter("SubscriberCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
        End Property
        
        '''<inheritdocs/>
        Public Overridable ReadOnly Property SubscriptionProductInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct Implements ISubscriptionQualMaster.SubscriptionProductInfo
        Get
            ' A linked subscription product object, exposed read-only.
            Return CType(Getter("SubscriptionProductInfo"), CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
        End Get
        End Property
        
        ''' <summary>
        ''' UpdateForAllPublications is not implemeted in the generated layer.  Please use the base layer method.
        ''' </summary>
        Public Overridable Sub UpdateForAllPublications() Implements ISubscriptionQualMaster.UpdateForAllPublications
            ' Overridable, so a derived class can supply the behaviour. Calling it on an instance
            ' of this class alone always throws.
            Throw New NotImplementedException(" UpdateForAllPublications is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        
        ''' <summary>
        ''' SetSubscriptionQualMasterTypeCode is not implemeted in the generated layer.  Please use the base layer method.
        ''' </summary>
        Public Overridable Sub SetSubscriptionQualMasterTypeCode() Implements ISubscriptionQualMaster.SetSubscriptionQualMasterTypeCode
            ' Like UpdateForAllPublications, this only works when a subclass overrides it;
            ' otherwise the call always throws.
            Throw New NotImplementedException(" SetSubscriptionQualMasterTypeCode is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        
#End Region

#Region " Shared "
    ''' <summary>
    ''' Returns collection of property descriptors for the business object.
    ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            'The PropertyDescription list allows the developer to specify the properties
            'in the order desired when displayed in the Windows Forms property grid.
            Dim PropertyList(23) As String
            ' One-element array whose single attribute, set below, is passed as the filter for the
            ' property lookup.
            Dim Attributes(0) As System.Attribute
            ' The array was declared with upper bound 23, which gives exactly the 24 slots filled
            ' here. Adding a name means raising that bound too. Only the ICode property names
            ' appear, not their Browsable(False) string twins.
            PropertyList(0) = "MasterCustomerId"
            PropertyList(1) = "SubCustomerId"
            PropertyList(2) = "ProductId"
            PropertyList(3) = "ResponderName"
            PropertyList(4) = "PersonalInfo"
            PropertyList(5) = "IndustryCode"
            PropertyList(6) = "CompanySizeCode"
            PropertyList(7) = "JobTitleCode"
            PropertyList(8) = "JobFunctionCode"
            PropertyList(9) = "SicCode"
            PropertyList(10) = "AddedBy"
            PropertyList(11) = "AddedOn"
            PropertyList(12) = "ChangedBy"
            PropertyList(13) = "ChangedOn"
            PropertyList(14) = "ConcurrencyId"
            PropertyList(15) = "QualificationDate"
            PropertyList(16) = "QualificationBatch"
            PropertyList(17) = "OrganizationId"
            PropertyList(18) = "OrganizationUnitId"
            PropertyList(19) = "QualificationMethodCode"
            PropertyList(20) = "ParentProduct"
            PropertyList(21) = "ProductCode"
            PropertyList(22) = "QualificationSourceCode"
            PropertyList(23) = "AuditAgencyCode"
            ' BindableAttribute(True) is the only filter attribute passed to
            ' App.TypeCache.GetProperties.
            Attributes(0) = New BindableAttribute(True)
            ' The descriptors come from whatever type App.GetAPITypeForInterface maps
            ' ISubscriptionQualMaster to, which need not be this class.
            Dim coll As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISubscriptionQualMaster)), Attributes)
            ' PropertyDescriptorCollection.Sort with a name array returns a new collection. The
            ' listed names come first in array order, and any remaining descriptors follow
            ' alphabetically, for example a bindable ProductInfo would land after AuditAgencyCode.
            Return coll.Sort(PropertyList)
        End Function
#End Region

    End Class
            
End Namespace
