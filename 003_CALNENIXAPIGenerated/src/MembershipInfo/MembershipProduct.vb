' Wraps one membership product record as a serializable business object whose field values are
' kept by the base BusinessObject and reached by field name through Getter and Setter. Most
' properties map one-to-one onto a named field. Each ICode property has a String twin that reads
' the field's text form and writes by looking the text up in the code's own list, so writes still
' go through the typed property and its Setter. A few values, such as the subgroup totals, product
' code, master flag and membership dates, sit in Friend fields that other code in the assembly
' fills, so outside callers can only read them. The shared PropertyDescriptors method supplies the
' bindable properties in a fixed display order.
Namespace MembershipInfo

    <Serializable()>
    <ComponentModel.Description("Membership Product")>
    Public Class MembershipProduct
        Inherits CALNENIX.API.Core.BusinessObject

      Implements CALNENIX.API.MembershipInfo.IMembershipProduct

      ''' <summary>
      ''' Parameterless form that leaves all setup to the base constructor.
      ''' </summary>
      Public Sub New()
        MyBase.New()
      End Sub

      ''' <summary>
      ''' Attaches the object to an owning collection with no data row, passing Nothing where the
      ''' row would go.
      ''' </summary>
      Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
      End Sub

      ''' <summary>
      ''' Hands both the owning collection and an existing data row to the base constructor.
      ''' </summary>
      Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
      End Sub

      ''' <summary>
      ''' Builds the object from a schema alone, with no collection or row.
      ''' </summary>
      Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
      ''' signature; restoring state is left entirely to the base class.
      ''' </summary>
      Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
      End Sub

      Public Overrides ReadOnly Property ContainerType As Type
        Get
          ' Names MembershipProducts as the collection type meant to hold instances of this class.
          Return GetType(MembershipProducts)
        End Get
      End Property


      ''' <summary>
      ''' Field-backed properties like this one keep nothing locally. The getter and setter pass the
      ''' field name as a string, so that string must match the field name the base class knows.
      ''' </summary>
      Public Overridable Property ProductId As Long Implements CALNENIX.API.MembershipInfo.IMembershipProduct.ProductId
        Get
          Return Getter("ProductId")
        End Get
        Set(Value As Long)
          Setter("ProductId", Value)
        End Set
      End Property

      Public Overridable Property OrganizationId As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.OrganizationId
        Get
          Return Getter("OrganizationId")
        End Get
        Set(Value As String)
          Setter("OrganizationId", Value)
        End Set
      End Property

      Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.OrganizationUnitId
        Get
          Return Getter("OrganizationUnitId")
        End Get
        Set(Value As String)
          Setter("OrganizationUnitId", Value)
        End Set
      End Property

      ''' <summary>
      ''' Holds the member group as an ICode object; MemberGroupString below gives text access to
      ''' the same field.
      ''' </summary>
      Public Overridable Property MemberGroup As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProduct.MemberGroup
        Get
          Return Getter("MemberGroup")
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
          Setter("MemberGroup", Value)
        End Set
      End Property

      Public Property MemberGroupString As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.MemberGroupString
        Get
          ' Reads the same MemberGroup field, but the two-argument Getter call with True is used
          ' for the text form of the code rather than the ICode object.
          Return Getter("MemberGroup", True)
        End Get
        Set(Value As String)
          ' Looks the text up in the list supplied by the ICode currently held. It converts the
          ' matched item back to a code object and assigns it through MemberGroup, so the write
          ' still passes through Setter. This depends on MemberGroup already holding a code object
          ' to supply the list.
          Me.MemberGroup = Me.MemberGroup.List().Item(Value).ToCodeObject
        End Set
      End Property

      Public Overridable Property Level1 As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Level1
        Get
          Return Getter("Level1")
        End Get
        Set(Value As String)
          Setter("Level1", Value)
        End Set
      End Property


      Public Overridable Property Level2 As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Level2
        Get
          Return Getter("Level2")
        End Get
        Set(Value As String)
          Setter("Level2", Value)
        End Set
      End Property


      Public Overridable Property Level3 As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Level3
        Get
          Return Getter("Level3")
        End Get
        Set(Value As String)
          Setter("Level3", Value)
        End Set
      End Property


      Public Overridable Property Description As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Description
        Get
          Return Getter("Description")
        End Get
        Set(Value As String)
          Setter("Description", Value)
        End Set
      End Property


      ''' <summary>
      ''' Same typed-code and String-twin pairing as MemberGroup, applied to the default end mask.
      ''' </summary>
      Public Overridable Property DefaultEndMask As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProduct.DefaultEndMask
        Get
          Return Getter("DefaultEndMask")
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
          Setter("DefaultEndMask", Value)
        End Set
      End Property

      Public Property DefaultEndMaskString As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.DefaultEndMaskString
        Get
          Return Getter("DefaultEndMask", True)
        End Get
        Set(Value As String)
          ' Same lookup as MemberGroupString, run against the list of the DefaultEndMask code
          ' already held.
          Me.DefaultEndMask = Me.DefaultEndMask.List().Item(Value).ToCodeObject
        End Set
      End Property

      Public Overridable Property RecalculateRenewalFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipProduct.RecalculateRenewalFlag
        Get
          Return Getter("RecalculateRenewalFlag")
        End Get
        Set(Value As Boolean)
          Setter("RecalculateRenewalFlag", Value)
        End Set
      End Property


      Public Overridable Property RenewAllComponentsFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipProduct.RenewAllComponentsFlag
        Get
          Return Getter("RenewAllComponentsFlag")
        End Get
        Set(Value As Boolean)
          Setter("RenewAllComponentsFlag", Value)
        End Set
      End Property


      Public Overridable Property SubgroupMasterCustomer As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.SubgroupMasterCustomer
        Get
          Return Getter("SubgroupMasterCustomer")
        End Get
        Set(Value As String)
          Setter("SubgroupMasterCustomer", Value)
        End Set
      End Property


      Public Overridable Property SubgroupSubCustomer As Integer Implements CALNENIX.API.MembershipInfo.IMembershipProduct.SubgroupSubCustomer
        Get
          Return Getter("SubgroupSubCustomer")
        End Get
        Set(Value As Integer)
          Setter("SubgroupSubCustomer", Value)
        End Set
      End Property


      ''' <summary>
      ''' The audit fields from here through ConcurrencyId have getters only. This type offers no
      ''' public way to change them; any change has to happen below the base class's Getter.
      ''' </summary>
      Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.AddedBy
        Get
          Return Getter("AddedBy")
        End Get
      End Property


      Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.MembershipInfo.IMembershipProduct.AddedOn
        Get
          Return Getter("AddedOn")
        End Get
      End Property


      Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.ChangedBy
        Get
          Return Getter("ChangedBy")
        End Get
      End Property


      Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.MembershipInfo.IMembershipProduct.ChangedOn
        Get
          Return Getter("ChangedOn")
        End Get
      End Property


      Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MembershipInfo.IMembershipProduct.ConcurrencyId
        Get
          Return Getter("ConcurrencyId")
        End Get
      End Property


      ''' <summary>
      ''' Related objects such as Counts, PostalLinks and Product are fetched by name just like
      ''' plain fields and are read-only here. How and when they are filled is left to Getter.
      ''' </summary>
      Public Overridable ReadOnly Property Counts As CALNENIX.API.MembershipInfo.IMembershipCounts Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Counts
        Get
          Return Getter("Counts")
        End Get
      End Property


      Public Overridable ReadOnly Property PostalLinks As CALNENIX.API.MembershipInfo.IMembershipProductPostalLinks Implements CALNENIX.API.MembershipInfo.IMembershipProduct.PostalLinks
        Get
          Return Getter("PostalLinks")
        End Get
      End Property


      Public Overridable ReadOnly Property Product As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Product
        Get
          Return Getter("Product")
        End Get
      End Property


      Public Overridable Property DefaultStartMask As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProduct.DefaultStartMask
        Get
          Return Getter("DefaultStartMask")
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
          Setter("DefaultStartMask", Value)
        End Set
      End Property

      Public Property DefaultStartMaskString As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.DefaultStartMaskString
        Get
          Return Getter("DefaultStartMask", True)
        End Get
        Set(Value As String)
          ' Same lookup pattern, using the list of the DefaultStartMask code already held.
          Me.DefaultStartMask = Me.DefaultStartMask.List().Item(Value).ToCodeObject
        End Set
      End Property

      Public Overridable ReadOnly Property Subscriptions As CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Subscriptions
        Get
          Return Getter("Subscriptions")
        End Get
      End Property


      Public Overridable ReadOnly Property SubGroupCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MembershipInfo.IMembershipProduct.SubGroupCustomer
        Get
          Return Getter("SubGroupCustomer")
        End Get
      End Property


      ''' <summary>
      ''' Unlike the field-backed properties, this total lives in a Friend field on the object
      ''' itself. Only code in the same assembly can set it, and it reads 0 until then.
      ''' </summary>
      Friend _TotalSubGroupProductCurrentActiveMemberCount As Integer
      Public Overridable ReadOnly Property TotalSubGroupProductCurrentActiveMemberCount As Integer Implements CALNENIX.API.MembershipInfo.IMembershipProduct.TotalSubGroupProductCurrentActiveMemberCount
        Get
          Return _TotalSubGroupProductCurrentActiveMemberCount
        End Get
      End Property


      ''' <summary>
      ''' Filled the same way as the active member total above, and likewise 0 until set.
      ''' </summary>
      Friend _TotalSubGroupProductProformaMemberCount As Integer
      Public Overridable ReadOnly Property TotalSubGroupProductProformaMemberCount As Integer Implements CALNENIX.API.MembershipInfo.IMembershipProduct.TotalSubGroupProductProformaMemberCount
        Get
          Return _TotalSubGroupProductProformaMemberCount
        End Get
      End Property


      ''' <summary>
      ''' Starts as String.Empty, so ProductCode reads as an empty string rather than Nothing until
      ''' assembly code assigns it.
      ''' </summary>
      Friend _ProductCode As String = String.Empty
      Public Overridable ReadOnly Property ProductCode As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.ProductCode
        Get
          Return _ProductCode
        End Get
      End Property


      ''' <summary>
      ''' Kept in a plain field with a public setter. Values assigned to it never pass through
      ''' Setter, and Level1List is not among the names ordered in PropertyDescriptors.
      ''' </summary>
      Friend _Level1List As CALNENIX.API.Core.ICodeList
      Public Overridable Property Level1List As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.MembershipInfo.IMembershipProduct.Level1List
        Get
          Return _Level1List
        End Get
        Set(Value As CALNENIX.API.Core.ICodeList)
          _Level1List = Value
        End Set
      End Property


      Public Overridable ReadOnly Property MembershipGroupDetail As CALNENIX.API.MembershipInfo.IMembershipGroupDetail Implements CALNENIX.API.MembershipInfo.IMembershipProduct.MembershipGroupDetail
        Get
          Return Getter("MembershipGroupDetail")
        End Get
      End Property


      Public Overridable Property IncludeInCountFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipProduct.IncludeInCountFlag
        Get
          Return Getter("IncludeInCountFlag")
        End Get
        Set(Value As Boolean)
          Setter("IncludeInCountFlag", Value)
        End Set
      End Property


      ''' <summary>
      ''' False until code in the assembly sets it.
      ''' </summary>
      Friend _MasterProductFlag As Boolean
      Public Overridable ReadOnly Property MasterProductFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipProduct.MasterProductFlag
        Get
          Return _MasterProductFlag
        End Get
      End Property


      ''' <summary>
      ''' Both membership dates hold the default Date value until code in the assembly assigns them.
      ''' </summary>
      Friend _MembershipStartDate As Date
      Public Overridable ReadOnly Property MembershipStartDate As Date Implements CALNENIX.API.MembershipInfo.IMembershipProduct.MembershipStartDate
        Get
          Return _MembershipStartDate
        End Get
      End Property


      Friend _MembershipEndDate As Date
      Public Overridable ReadOnly Property MembershipEndDate As Date Implements CALNENIX.API.MembershipInfo.IMembershipProduct.MembershipEndDate
        Get
          Return _MembershipEndDate
        End Get
      End Property


      Public Overridable Property AssociateClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProduct.AssociateClassCode
        Get
          Return Getter("AssociateClassCode")
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
          Setter("AssociateClassCode", Value)
        End Set
      End Property

      Public Property AssociateClassCodeString As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.AssociateClassCodeString
        Get
          Return Getter("AssociateClassCode", True)
        End Get
        Set(Value As String)
          ' Same lookup pattern, using the list of the AssociateClassCode code already held.
          Me.AssociateClassCode = Me.AssociateClassCode.List().Item(Value).ToCodeObject
        End Set
      End Property

      Public Overridable ReadOnly Property MemberProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MembershipInfo.IMembershipProduct.MemberProductInfo
        Get
          Return Getter("MemberProductInfo")
        End Get
      End Property


      Public Overridable Property OnlineContentURL As String Implements CALNENIX.API.MembershipInfo.IMembershipProduct.OnlineContentURL
        Get
          Return Getter("OnlineContentURL")
        End Get
        Set(Value As String)
          Setter("OnlineContentURL", Value)
        End Set
      End Property


      ''' <summary>
      ''' Always throws NotImplementedException in this class, and none of the postal arguments is
      ''' read. Because the method is Overridable, a working version can only come from a class that
      ''' overrides it.
      ''' </summary>
      Public Overridable Function CreatePostalLink(CountryCode As String, Optional StateCode As String = Nothing, Optional PostalCodeFrom As String = Nothing, Optional PostalCodeTo As String = Nothing) As CALNENIX.API.MembershipInfo.IMembershipProductPostalLink Implements CALNENIX.API.MembershipInfo.IMembershipProduct.CreatePostalLink
        Throw New System.NotImplementedException(" CreatePostalLink is not implemeted in the generated layer.  Please use the base layer method.")
      End Function


      ''' <summary>
      ''' Returns descriptors only for properties marked Bindable(True) on the runtime type that the
      ''' application maps IMembershipProduct to, reordered by the name array below.
      ''' </summary>
      Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim PropertyDescriptorAttributes() As Attribute
        Dim rData As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 21 gives 22 slots, one for each name assigned below, so adding a name
        ' means raising the bound to match.
        Dim PropertiesToSort(21) As String
        ' Resizes to a single slot, which is filled with the Bindable filter just before the
        ' lookup.
        ReDim PropertyDescriptorAttributes(0)
        ' Only field-backed names appear here. String twins, related objects and Friend-backed
        ' values are left out, so any of them that pass the Bindable filter follow these in the
        ' collection's default order.
        PropertiesToSort(0) = "ProductId"
        PropertiesToSort(1) = "OrganizationId"
        PropertiesToSort(2) = "OrganizationUnitId"
        PropertiesToSort(3) = "MemberGroup"
        PropertiesToSort(4) = "Level1"
        PropertiesToSort(5) = "Level2"
        PropertiesToSort(6) = "Level3"
        PropertiesToSort(7) = "Description"
        PropertiesToSort(8) = "DefaultEndMask"
        PropertiesToSort(9) = "RecalculateRenewalFlag"
        PropertiesToSort(10) = "RenewAllComponentsFlag"
        PropertiesToSort(11) = "SubgroupMasterCustomer"
        PropertiesToSort(12) = "SubgroupSubCustomer"
        PropertiesToSort(13) = "AddedBy"
        PropertiesToSort(14) = "AddedOn"
        PropertiesToSort(15) = "ChangedBy"
        PropertiesToSort(16) = "ChangedOn"
        PropertiesToSort(17) = "ConcurrencyId"
        PropertiesToSort(18) = "DefaultStartMask"
        PropertiesToSort(19) = "IncludeInCountFlag"
        PropertiesToSort(20) = "AssociateClassCode"
        PropertiesToSort(21) = "OnlineContentURL"
        PropertyDescriptorAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The type comes from GetAPITypeForInterface rather than GetType(MembershipProduct), so
        ' the descriptors reflect whatever class the application registers for the interface,
        ' which may be a derived class.
        rData = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipProduct)), PropertyDescriptorAttributes)
        ' Sort returns a reordered collection: names in PropertiesToSort come first in array
        ' order, and every other descriptor follows in the default order. For example, ProductId
        ' leads and OnlineContentURL is the twenty-second entry whenever both pass the filter.
        Return rData.Sort(PropertiesToSort)
      End Function


    End Class

End Namespace
