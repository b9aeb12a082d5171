' A read-only record for one household member's membership order line. Each column property reads
' a named column through the base class's Getter and converts it with CType to the type the
' interface declares. The three code columns come in pairs: one returns an ICode, and its String
' twin asks Getter for the code's string form. The constructors hand all construction to
' BusinessObject, from a container, a DataRow, a schema or serialized data. ContainerType names
' the list class that holds these objects, and the shared PropertyDescriptors returns the bindable
' properties in a fixed display order.
Imports System.Data
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
	
  <Serializable(), DescriptionAttribute("Order Membership Info Household Member View")> _
  Partial Public Class OrderMembershipInfoHouseholdMemberView
    Inherits BusinessObject
    Implements IOrderMembershipInfoHouseholdMemberView


#Region " Public Constructors "

    'Required by framework.
    Public Sub New()

      ' Passes nothing to the base class; this class adds no fields of its own to set up.
      MyBase.New()
      
    End Sub

    'Required by framework.
    Public Sub New(ByVal Container As IBusinessObjectCollection)

      ' Passes Nothing as the row, so the object is tied to its collection before any column data
      ' is bound to it.
      MyBase.New(Container, Nothing)
      
    End Sub
    'Required by framework.
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

      ' Binds the object to both its owning collection and the row that later Getter calls read
      ' from.
      MyBase.New(Container, Row)
      
    End Sub
    
    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row given here.
    ''' </summary>
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub
    
    ''' <summary>
    ''' This signature, together with the Serializable attribute, is what the runtime uses during
    ''' deserialization; the base class restores all state.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    
    ''' <summary>
    ''' The framework uses this to learn which collection type owns these objects, so it must stay
    ''' in step with OrderMembershipInfoHouseholdMemberViewList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type Implements IBusinessObject.ContainerType
      Get
        ' This is a type, not an instance; it is returned the same way whether or not a container
        ' was passed to a constructor.
        Return GetType(OrderMembershipInfoHouseholdMemberViewList)
      End Get
    End Property

#End Region

#Region " Public/Protected Properties "

    '''<summary>
    '''Generated from column CustomerHouseholdMemberId
    '''</summary>
    Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements IOrderMembershipInfoHouseholdMemberView.CustomerHouseholdMemberId
      Get
        ' CType throws InvalidCastException if Getter returns DBNull or a value that cannot become
        ' a Long, so handling of null columns rests with Getter; a Nothing result becomes 0.
        Return CType(Getter("CustomerHouseholdMemberId"), Long)
      End Get
    End Property

    '''<summary>
    '''Generated from column CustomerHouseholdId
    '''</summary>
    Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements IOrderMembershipInfoHouseholdMemberView.CustomerHouseholdId
      Get
        ' CType of Nothing to String yields Nothing rather than an empty string, so callers must
        ' allow for a null id.
        Return CType(Getter("CustomerHouseholdId"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column LastFirstName
    '''</summary>
    Public Overridable ReadOnly Property LastFirstName() As String Implements IOrderMembershipInfoHouseholdMemberView.LastFirstName
      Get
        Return CType(Getter("LastFirstName"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column Association
    '''</summary>
    Public Overridable ReadOnly Property Association() As String Implements IOrderMembershipInfoHouseholdMemberView.Association
      Get
        Return CType(Getter("Association"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column Primaryassociationflag
    '''</summary>
    Public Overridable ReadOnly Property Primaryassociationflag() As Boolean Implements IOrderMembershipInfoHouseholdMemberView.Primaryassociationflag
      Get
        ' CType to Boolean accepts numbers and the strings "True" and "False": a boxed 1 becomes
        ' True and 0 becomes False, while another string throws.
        Return CType(Getter("Primaryassociationflag"), Boolean)
      End Get
    End Property

    '''<summary>
    '''Generated from column Membership
    '''</summary>
    Public Overridable ReadOnly Property Membership() As String Implements IOrderMembershipInfoHouseholdMemberView.Membership
      Get
        Return CType(Getter("Membership"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column InitialBeginDate
    '''</summary>
    Public Overridable ReadOnly Property InitialBeginDate() As Date Implements IOrderMembershipInfoHouseholdMemberView.InitialBeginDate
      Get
        ' A Nothing from Getter becomes the default Date (1 January 0001) rather than failing, so
        ' a missing date cannot be told apart from that value.
        Return CType(Getter("InitialBeginDate"), Date)
      End Get
    End Property

    '''<summary>
    '''Generated from column CycleBeginDate
    '''</summary>
    Public Overridable ReadOnly Property CycleBeginDate() As Date Implements IOrderMembershipInfoHouseholdMemberView.CycleBeginDate
      Get
        Return CType(Getter("CycleBeginDate"), Date)
      End Get
    End Property

    '''<summary>
    '''Generated from column CycleEndDate
    '''</summary>
    Public Overridable ReadOnly Property CycleEndDate() As Date Implements IOrderMembershipInfoHouseholdMemberView.CycleEndDate
      Get
        Return CType(Getter("CycleEndDate"), Date)
      End Get
    End Property

    '''<summary>
    '''Generated from column GraceDate
    '''</summary>
    Public Overridable ReadOnly Property GraceDate() As Date Implements IOrderMembershipInfoHouseholdMemberView.GraceDate
      Get
        Return CType(Getter("GraceDate"), Date)
      End Get
    End Property

    '''<summary>
    '''Generated from column LineStatusCode
    '''</summary>
    Public Overridable ReadOnly Property LineStatusCode() As ICode Implements IOrderMembershipInfoHouseholdMemberView.LineStatusCode
      Get
        ' A reference cast: an ICode comes back as it is, Nothing stays Nothing, and any other
        ' object throws InvalidCastException.
        Return CType(Getter("LineStatusCode"), ICode)
      End Get
    End Property

    '''<summary>
    '''Returns string value of Code for LineStatusCode
    '''</summary>
    Public ReadOnly Property LineStatusCodeString() As String
      Get
        ' The True argument asks Getter for the code's string form of the same LineStatusCode
        ' column. The property is neither Overridable nor on the interface, so only callers
        ' holding this concrete class can reach it.
        Return CType(Getter("LineStatusCode", True), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column LineStatusDescr
    '''</summary>
    Public Overridable ReadOnly Property LineStatusDescr() As String Implements IOrderMembershipInfoHouseholdMemberView.LineStatusDescr
      Get
        Return CType(Getter("LineStatusDescr"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column FulfillStatusCode
    '''</summary>
    Public Overridable ReadOnly Property FulfillStatusCode() As ICode Implements IOrderMembershipInfoHouseholdMemberView.FulfillStatusCode
      Get
        ' Reads the same way as LineStatusCode: Getter's result is cast to ICode.
        Return CType(Getter("FulfillStatusCode"), ICode)
      End Get
    End Property

    '''<summary>
    '''Returns string value of Code for FulfillStatusCode
    '''</summary>
    Public ReadOnly Property FulfillStatusCodeString() As String
      Get
        ' Same column name as FulfillStatusCode, with True asking for its string form; both
        ' properties must keep naming the same column.
        Return CType(Getter("FulfillStatusCode", True), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column FulfillStatusDescr
    '''</summary>
    Public Overridable ReadOnly Property FulfillStatusDescr() As String Implements IOrderMembershipInfoHouseholdMemberView.FulfillStatusDescr
      Get
        Return CType(Getter("FulfillStatusDescr"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column ShipMasterCustomerId
    '''</summary>
    Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IOrderMembershipInfoHouseholdMemberView.ShipMasterCustomerId
      Get
        ' The ship-to customer comes as two parts: this string master id and the integer sub id
        ' read next.
        Return CType(Getter("ShipMasterCustomerId"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column ShipSubCustomerId
    '''</summary>
    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IOrderMembershipInfoHouseholdMemberView.ShipSubCustomerId
      Get
        ' CType to Integer throws OverflowException if the stored value is outside Integer's
        ' range. For example, a boxed Long of 3000000000 fails, while 42 converts.
        Return CType(Getter("ShipSubCustomerId"), Integer)
      End Get
    End Property

    '''<summary>
    '''Generated from column OrganizationId
    '''</summary>
    Public Overridable ReadOnly Property OrganizationId() As String Implements IOrderMembershipInfoHouseholdMemberView.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column OrganizationUnitId
    '''</summary>
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IOrderMembershipInfoHouseholdMemberView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column OrderNumber
    '''</summary>
    Public Overridable ReadOnly Property OrderNumber() As String Implements IOrderMembershipInfoHouseholdMemberView.OrderNumber
      Get
        Return CType(Getter("OrderNumber"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column OrderLineNumber
    '''</summary>
    Public Overridable ReadOnly Property OrderLineNumber() As Integer Implements IOrderMembershipInfoHouseholdMemberView.OrderLineNumber
      Get
        ' An integer line number; together with OrderNumber it identifies the order line this row
        ' reflects.
        Return CType(Getter("OrderLineNumber"), Integer)
      End Get
    End Property

    '''<summary>
    '''Generated from column OrderDate
    '''</summary>
    Public Overridable ReadOnly Property OrderDate() As Date Implements IOrderMembershipInfoHouseholdMemberView.OrderDate
      Get
        ' Has the same Date behaviour as the other date columns: Nothing becomes the default Date
        ' rather than raising an error.
        Return CType(Getter("OrderDate"), Date)
      End Get
    End Property

    '''<summary>
    '''Generated from column ProductId
    '''</summary>
    Public Overridable ReadOnly Property ProductId() As Long Implements IOrderMembershipInfoHouseholdMemberView.ProductId
      Get
        ' Read as Long, so a value too large for Integer still fits here.
        Return CType(Getter("ProductId"), Long)
      End Get
    End Property

    '''<summary>
    '''Generated from column ProductCode
    '''</summary>
    Public Overridable ReadOnly Property ProductCode() As String Implements IOrderMembershipInfoHouseholdMemberView.ProductCode
      Get
        Return CType(Getter("ProductCode"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column ParentProduct
    '''</summary>
    Public Overridable ReadOnly Property ParentProduct() As String Implements IOrderMembershipInfoHouseholdMemberView.ParentProduct
      Get
        Return CType(Getter("ParentProduct"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column PrimaryLevelFlag
    '''</summary>
    Public Overridable ReadOnly Property PrimaryLevelFlag() As Boolean Implements IOrderMembershipInfoHouseholdMemberView.PrimaryLevelFlag
      Get
        Return CType(Getter("PrimaryLevelFlag"), Boolean)
      End Get
    End Property

    '''<summary>
    '''Generated from column CorporateMasterCustomerID
    '''</summary>
    Public Overridable ReadOnly Property CorporateMasterCustomerID() As String Implements IOrderMembershipInfoHouseholdMemberView.CorporateMasterCustomerID
      Get
        ' The corporate customer is a string master id plus the integer sub id on the next
        ' property, converted the same way as the ship-to pair.
        Return CType(Getter("CorporateMasterCustomerID"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column CorporateSubCustomerID
    '''</summary>
    Public Overridable ReadOnly Property CorporateSubCustomerID() As Integer Implements IOrderMembershipInfoHouseholdMemberView.CorporateSubCustomerID
      Get
        Return CType(Getter("CorporateSubCustomerID"), Integer)
      End Get
    End Property

    '''<summary>
    '''Generated from column CorpName
    '''</summary>
    Public Overridable ReadOnly Property CorpName() As String Implements IOrderMembershipInfoHouseholdMemberView.CorpName
      Get
        Return CType(Getter("CorpName"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column AssociateClassCode
    '''</summary>
    Public Overridable ReadOnly Property AssociateClassCode() As String Implements IOrderMembershipInfoHouseholdMemberView.AssociateClassCode
      Get
        Return CType(Getter("AssociateClassCode"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column RecordTypeCode
    '''</summary>
    Public Overridable ReadOnly Property RecordTypeCode() As ICode Implements IOrderMembershipInfoHouseholdMemberView.RecordTypeCode
      Get
        ' Like the other code columns, this returns an ICode, and RecordTypeCodeString gives its
        ' string form.
        Return CType(Getter("RecordTypeCode"), ICode)
      End Get
    End Property

    '''<summary>
    '''Returns string value of Code for RecordTypeCode
    '''</summary>
    Public ReadOnly Property RecordTypeCodeString() As String
      Get
        ' The True flag switches Getter to the code's string form of RecordTypeCode, so this
        ' returns a String, not an ICode.
        Return CType(Getter("RecordTypeCode", True), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column DonationFlag
    '''</summary>
    Public Overridable ReadOnly Property DonationFlag() As Boolean Implements IOrderMembershipInfoHouseholdMemberView.DonationFlag
      Get
        Return CType(Getter("DonationFlag"), Boolean)
      End Get
    End Property

    '''<summary>
    '''Generated from column AssociateClassDescr
    '''</summary>
    Public Overridable ReadOnly Property AssociateClassDescr() As String Implements IOrderMembershipInfoHouseholdMemberView.AssociateClassDescr
      Get
        Return CType(Getter("AssociateClassDescr"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column AssociateStatusDescr
    '''</summary>
    Public Overridable ReadOnly Property AssociateStatusDescr() As String Implements IOrderMembershipInfoHouseholdMemberView.AssociateStatusDescr
      Get
        Return CType(Getter("AssociateStatusDescr"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column AssociateStatusDate
    '''</summary>
    Public Overridable ReadOnly Property AssociateStatusDate() As Date Implements IOrderMembershipInfoHouseholdMemberView.AssociateStatusDate
      Get
        Return CType(Getter("AssociateStatusDate"), Date)
      End Get
    End Property

    '''<summary>
    '''Generated from column IncludeInMemberCountsFlag
    '''</summary>
    Public Overridable ReadOnly Property IncludeInMemberCountsFlag() As Boolean Implements IOrderMembershipInfoHouseholdMemberView.IncludeInMemberCountsFlag
      Get
        Return CType(Getter("IncludeInMemberCountsFlag"), Boolean)
      End Get
    End Property

    '''<summary>
    '''Generated from column CorporateCustomer
    '''</summary>
    Public Overridable ReadOnly Property CorporateCustomer() As ICustomer Implements IOrderMembershipInfoHouseholdMemberView.CorporateCustomer
      Get
        ' Getter's result is cast to ICustomer, so it holds a customer object rather than the raw
        ' id values held in CorporateMasterCustomerID and CorporateSubCustomerID.
        Return CType(Getter("CorporateCustomer"), ICustomer)
      End Get
    End Property

    '''<summary>
    '''Generated from column CurrencyCode
    '''</summary>
    Public Overridable ReadOnly Property CurrencyCode() As String Implements IOrderMembershipInfoHouseholdMemberView.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), String)
      End Get
    End Property

    '''<summary>
    '''Generated from column IsAssociateFlag
    '''</summary>
    Public Overridable ReadOnly Property IsAssociateFlag() As Boolean Implements IOrderMembershipInfoHouseholdMemberView.IsAssociateFlag
      Get
        ' The last interface property, and also the last name in the display order built below.
        Return CType(Getter("IsAssociateFlag"), Boolean)
      End Get
    End Property

#End Region

#Region "Shared Interface"

    ''' <summary>
    ''' Builds the descriptor set shared by every instance, with no object needed. Properties are
    ''' filtered to bindable ones and then put in a fixed column order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim Attributes() As Attribute
      Dim properties As System.ComponentModel.PropertyDescriptorCollection
      ' A VB array bound of 36 gives 37 slots, indices 0 to 36, one for each name assigned below.
      ' Adding a column means raising this bound as well as adding an entry, or the new assignment
      ' throws IndexOutOfRangeException.
      Dim order(36) As String

      ' Sizes the filter array to exactly one element, index 0, for the single attribute set
      ' below.
      ReDim Attributes(0)
      
      ' The names follow the property declaration order. CorporateCustomer has no entry, and
      ' neither do the three String code twins.
      order(0)="CustomerHouseholdMemberId"
      order(1)="CustomerHouseholdId"
      order(2)="LastFirstName"
      order(3)="Association"
      order(4)="Primaryassociationflag"
      order(5)="Membership"
      order(6)="InitialBeginDate"
      order(7)="CycleBeginDate"
      order(8)="CycleEndDate"
      order(9)="GraceDate"
      order(10)="LineStatusCode"
      order(11)="LineStatusDescr"
      order(12)="FulfillStatusCode"
      order(13)="FulfillStatusDescr"
      order(14)="ShipMasterCustomerId"
      order(15)="ShipSubCustomerId"
      order(16)="OrganizationId"
      order(17)="OrganizationUnitId"
      order(18)="OrderNumber"
      order(19)="OrderLineNumber"
      order(20)="OrderDate"
      order(21)="ProductId"
      order(22)="ProductCode"
      order(23)="ParentProduct"
      order(24)="PrimaryLevelFlag"
      order(25)="CorporateMasterCustomerID"
      order(26)="CorporateSubCustomerID"
      order(27)="CorpName"
      order(28)="AssociateClassCode"
      order(29)="RecordTypeCode"
      order(30)="DonationFlag"
      order(31)="AssociateClassDescr"
      order(32)="AssociateStatusDescr"
      order(33)="AssociateStatusDate"
      order(34)="IncludeInMemberCountsFlag"
      order(35)="CurrencyCode"
      order(36)="IsAssociateFlag"


      ' The single filter: only descriptors that match BindableAttribute(True) are requested from
      ' the type cache.
      Attributes(0) = New BindableAttribute(True)

      ' Descriptors are taken from the type GetAPITypeForInterface gives for the interface, not
      ' from GetType of this class, so the interface's type decides the starting set.
      Properties = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IOrderMembershipInfoHouseholdMemberView)), Attributes)

      
      ' PropertyDescriptorCollection.Sort(String()) returns a new collection: the listed names
      ' come first in array order, then any remaining descriptors in the default sort, and names
      ' with no matching descriptor are skipped.
      Return properties.Sort(order)

    End Function

#End Region

  End Class

End Namespace
