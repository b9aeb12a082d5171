' Exposes one row of a marketing market search as a read-only business object: each value property
' reads its field by name through the inherited Getter and converts it with CType or CStr to the
' declared type. The constructors only forward container, data row, schema or serialization state
' to BusinessObject, so where the values come from is settled there. ContainerType ties the item
' to MarketingMarketSearchViewList. The shared PropertyDescriptors builds the bindable property
' list for the interface's API type in a fixed display order.
Imports System
Imports System.ComponentModel
Imports CALNENIX
Imports CALNENIX.API.Core.TypeCacheExtensions
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.TypeCacheDelegates
Imports CALNENIX.API.MarketingInfo


Namespace MarketingInfo

    ''' <summary>
    ''' Serializable lets instances go through .NET serialization, and the Description attribute
    ''' gives component tools a caption for the type.
    ''' </summary>
    <Serializable(), _
    Description("Marketing Market Search View")> _
    Public Class MarketingMarketSearchView

        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView

        'Constructors
        Public Sub New()
            ' Parameterless form, which takes whatever defaults BusinessObject's own parameterless
            ' constructor sets.
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Passes Nothing as the row, so this call attaches the object to its container without
            ' a backing DataRow.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' Form for a row that already exists; the container and the DataRow both go to the
            ' base unchanged.
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            ' Builds the object from a schema alone, with no container.
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor; the SerializationInfo and StreamingContext are passed
            ' on untouched, so the base restores all state.
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection class this item belongs to, so code holding only an item
                ' can find the matching list type.
                Return GetType(MarketingMarketSearchViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property RowNumber() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.RowNumber
            Get
                ' Every value property follows this pattern: Getter is asked for the named field
                ' and the result is cast to the declared type. CType of Nothing to String yields
                ' Nothing, while a value of a non-convertible type raises InvalidCastException.
                Return CType(Getter("RowNumber"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property Organization() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.Organization
            Get
                Return CType(Getter("Organization"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property OrganizationUnit() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.OrganizationUnit
            Get
                Return CType(Getter("OrganizationUnit"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property MarketCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.MarketCode
            Get
                Return CType(Getter("MarketCode"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.ActiveFlag
            Get
                ' For the value types Boolean, Date, Integer and Decimal, a Nothing from Getter
                ' converts to the type's default. That is False here, Date.MinValue for the three
                ' dates, and 0 for AgencySubCustomer and MarketingCost.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
        End Property


        Public Overridable ReadOnly Property ValidFrom() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.ValidFrom
            Get
                Return CType(Getter("ValidFrom"), Date)
            End Get
        End Property


        Public Overridable ReadOnly Property ValidTo() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.ValidTo
            Get
                Return CType(Getter("ValidTo"), Date)
            End Get
        End Property


        Public Overridable ReadOnly Property MarketDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.MarketDate
            Get
                Return CType(Getter("MarketDate"), Date)
            End Get
        End Property


        Public Overridable ReadOnly Property AgencyMasterCustomer() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.AgencyMasterCustomer
            Get
                Return CType(Getter("AgencyMasterCustomer"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property AgencySubCustomer() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.AgencySubCustomer
            Get
                Return CType(Getter("AgencySubCustomer"), Integer)
            End Get
        End Property


        Public Overridable ReadOnly Property MarketingCost() As Decimal Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.MarketingCost
            Get
                Return CType(Getter("MarketingCost"), Decimal)
            End Get
        End Property


        Public Overridable ReadOnly Property Subsystem() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.Subsystem
            Get
                Return CType(Getter("Subsystem"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.ParentProduct
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.ProductCode
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property CampaignCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.CampaignCode
            Get
                ' The code properties return the ICode object itself, and a value that does not
                ' implement ICode fails the cast.
                Return CType(Getter("CampaignCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        Public ReadOnly Property CampaignCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.CampaignCodeString
            Get
                ' The string form calls Getter with True as a second argument and converts the
                ' result with CStr, so callers get plain text for the same CampaignCode field
                ' instead of an ICode. DepartmentCodeString and PromotionCodeString do the same
                ' for their fields.
                Return CStr(Getter("CampaignCode", True))
            End Get
        End Property

        Public Overridable ReadOnly Property DepartmentCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.DepartmentCode
            Get
                Return CType(Getter("DepartmentCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        Public ReadOnly Property DepartmentCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.DepartmentCodeString
            Get
                Return CStr(Getter("DepartmentCode", True))
            End Get
        End Property

        Public Overridable ReadOnly Property PromotionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.PromotionCode
            Get
                Return CType(Getter("PromotionCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        Public ReadOnly Property PromotionCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketSearchView.PromotionCodeString
            Get
                Return CStr(Getter("PromotionCode", True))
            End Get
        End Property

        'Dynamically generated property description
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attributes As System.Attribute()
            Dim descriptors As PropertyDescriptorCollection
            ' A bound of 17 gives 18 slots, indices 0 to 17, one per name assigned below; adding a
            ' property to the order means raising this bound too.
            Dim propertyOrder(17) As String
            ' One-element array that holds the Bindable filter set further down.
            attributes = New System.Attribute(0) {}
            propertyOrder(0) = "RowNumber"
            propertyOrder(1) = "Organization"
            propertyOrder(2) = "OrganizationUnit"
            propertyOrder(3) = "MarketCode"
            propertyOrder(4) = "Description"
            propertyOrder(5) = "ActiveFlag"
            propertyOrder(6) = "ValidFrom"
            propertyOrder(7) = "ValidTo"
            propertyOrder(8) = "MarketDate"
            propertyOrder(9) = "AgencyMasterCustomer"
            propertyOrder(10) = "AgencySubCustomer"
            propertyOrder(11) = "MarketingCost"
            propertyOrder(12) = "Subsystem"
            propertyOrder(13) = "ParentProduct"
            propertyOrder(14) = "ProductCode"
            propertyOrder(15) = "CampaignCode"
            propertyOrder(16) = "DepartmentCode"
            propertyOrder(17) = "PromotionCode"
            ' BindableAttribute(True) is the only attribute passed to TypeCache.GetProperties with
            ' the request.
            attributes(0) = New BindableAttribute(True)
            ' Descriptors come from the API type that App resolves for IMarketingMarketSearchView
            ' rather than from this class directly, so the type registered for that interface
            ' decides which properties appear.
            descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMarketSearchView)), attributes)
            ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
            ' properties first, in array order, and any others after them alphabetically. The
            ' three String-suffixed properties are not named in the array, so if they are present
            ' they fall into that trailing part.
            Return descriptors.Sort(propertyOrder)
        End Function

    End Class
End Namespace
