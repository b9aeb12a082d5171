' A data-bound business object for one product component: most properties read and write named
' fields through the base class Getter and Setter, converting the returned value with CType to the
' property's type. A second group of flags and strings lives in Friend fields on the instance, so
' only code in the same assembly can set the read-only ones. Code-valued fields come in pairs: an
' ICode property and a String twin that reads through the two-argument Getter overload and writes
' by resolving the text against the current code's List. The shared PropertyDescriptors function
' supplies the bindable properties in a fixed order, and both priority-move methods throw here.
Option Strict On
Option Explicit On
Option Infer Off
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports Microsoft.VisualBasic


Namespace ProductInfo
    
    <System.Serializable(),
     System.ComponentModel.Description("Product Component")>
    Public Class ProductComponent
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.ProductInfo.IProductComponent

        #Region " Public Interface "

        #Region " Constructors "

        Public Sub New()
            MyBase.New
        End Sub
        ''' <summary>
        ''' Builds an object that belongs to a collection but has no row yet, passing Nothing for
        ''' the row to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Wraps an existing DataRow that is already owned by the given collection; the base class
        ''' receives both unchanged.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
                       ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Deserialization constructor that hands the serialized state straight to the base class.
        ''' It goes with the Serializable attribute so an instance can be rebuilt from a stream.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        #End Region

        #Region " Properties "

        #Region " IBusinessObject "

        ''' <summary>
        ''' Reports the generated ProductComponents collection type, which lives under the Generated
        ''' namespace rather than the ProductInfo namespace of the interface.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(CALNENIX.API.Generated.ProductInfo.ProductComponents)
            End Get
        End Property
        
        ''' <summary>
        ''' Value-typed properties like this one cast the Getter result with CType, which under VB
        ''' rules turns a Nothing object into 0, False or the zero Date instead of failing.
        ''' </summary>
        Public Overridable Property ProductId() As Long Implements IProductComponent.ProductId
            Get
                Return CType(Getter("ProductId"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property
        
        Public Overridable Property ComponentProductId() As Long Implements IProductComponent.ComponentProductId
            Get
                Return CType(Getter("ComponentProductId"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ComponentProductId", Value)
            End Set
        End Property
        
        Public Overridable Property ComponentQuantity() As Long Implements IProductComponent.ComponentQuantity
            Get
                Return CType(Getter("ComponentQuantity"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ComponentQuantity", Value)
            End Set
        End Property
        
        Public Overridable Property ActiveFlag() As Boolean Implements IProductComponent.ActiveFlag
            Get
                Return CType(Getter("ActiveFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property
        
        Public Overridable Property RateMethodCode() As CALNENIX.API.Core.ICode Implements IProductComponent.RateMethodCode
            Get
                Return CType(Getter("RateMethodCode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RateMethodCode", Value)
            End Set
        End Property
        
         ''' <summary>
         ''' Not Overridable, unlike the ICode property it mirrors. The setter needs RateMethodCode
         ''' to be non-Nothing already, because it calls List on the current code to look up the new
         ''' text. It then stores the converted code object back through the RateMethodCode setter.
         ''' </summary>
         Public Property RateMethodCodeString() As string Implements IProductComponent.RateMethodCodeString
            Get
                Return Ctype(Getter("RateMethodCode", true),string)
            End Get
            Set(value As string)
                Me.RateMethodCode = Me.RateMethodCode.List(value).ToCodeObject()
            End Set
         End Property
         
        Public Overridable Property WaiveShippingFlag() As Boolean Implements IProductComponent.WaiveShippingFlag
            Get
                Return CType(Getter("WaiveShippingFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("WaiveShippingFlag", Value)
            End Set
        End Property
        
        Public Overridable Property StandingOrderStatusCode() As CALNENIX.API.Core.ICode Implements IProductComponent.StandingOrderStatusCode
            Get
                Return CType(Getter("StandingOrderStatusCode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("StandingOrderStatusCode", Value)
            End Set
        End Property
        
         ''' <summary>
         ''' Same pattern as RateMethodCodeString: reading casts the two-argument Getter result to
         ''' String. Writing requires StandingOrderStatusCode to be set first, since its List
         ''' resolves the text into the new code object.
         ''' </summary>
         Public Property StandingOrderStatusCodeString() As string Implements CALNENIX.API.ProductInfo.IProductComponent.StandingOrderStatusCodeString
            Get
                Return Ctype(Getter("StandingOrderStatusCode", true),string)
            End Get
            Set(value As string)
                Me.StandingOrderStatusCode = Me.StandingOrderStatusCode.List(value).ToCodeObject()
            End Set
         End Property
         
        Public Overridable Property StandingOrderShipDate() As Date Implements IProductComponent.StandingOrderShipDate
            Get
                Return CType(Getter("StandingOrderShipDate"),Date)
            End Get
            Set(ByVal Value As Date)
                Setter("StandingOrderShipDate", Value)
            End Set
        End Property
        
        Public Overridable Property OrderLinesToBeCreated() As Long Implements IProductComponent.OrderLinesToBeCreated
            Get
                Return CType(Getter("OrderLinesToBeCreated"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("OrderLinesToBeCreated", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn, plus ConcurrencyId, are
        ''' read-only here; nothing in this class writes them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IProductComponent.AddedBy
            Get
                Return CType(Getter("AddedBy"),String)
            End Get
        End Property
        
        Public Overridable ReadOnly Property AddedOn() As Date Implements IProductComponent.AddedOn
            Get
                Return CType(Getter("AddedOn"),Date)
            End Get
        End Property
        
        Public Overridable ReadOnly Property ChangedBy() As String Implements IProductComponent.ChangedBy
            Get
                Return CType(Getter("ChangedBy"),String)
            End Get
        End Property
        
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IProductComponent.ChangedOn
            Get
                Return CType(Getter("ChangedOn"),Date)
            End Get
        End Property
        
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IProductComponent.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"),Long)
            End Get
        End Property
        
        Public Overridable Property PrioritySeq() As Long Implements IProductComponent.PrioritySeq
            Get
                Return CType(Getter("PrioritySeq"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("PrioritySeq", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Returns a value held on the instance instead of going through Getter. It stays an empty
        ''' string unless code in the same assembly assigns _Subsystem.
        ''' </summary>
        Public Overridable ReadOnly Property Subsystem() As String Implements IProductComponent.Subsystem
            Get
                Return _Subsystem
            End Get
        End Property
        Friend _Subsystem As String = String.Empty
        
        ''' <summary>
        ''' Returns the owning product from the field named "Parent", cast to IProduct.
        ''' </summary>
        Public Overridable ReadOnly Property Parent() As CALNENIX.API.ProductInfo.IProduct Implements IProductComponent.Parent
            Get
                Return CType(Getter("Parent"),CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property
        
        ''' <summary>
        ''' This and the other Is… flags below are backed by Friend Boolean fields that start as
        ''' False. Only assembly code can change them, except IsProductValidated, which has a public
        ''' setter.
        ''' </summary>
        Public Overridable ReadOnly Property IsComponentValid() As Boolean Implements IProductComponent.IsComponentValid
            Get
                Return _IsComponentValid
            End Get
        End Property
        Friend _IsComponentValid As Boolean

        ''' <summary>
        ''' Kept in a plain field rather than passed through Setter, so assigning it does not touch
        ''' the field set that Getter and Setter handle. ParentProduct and Description work the same
        ''' way.
        ''' </summary>
        Public Overridable Property ProductCode() As String Implements IProductComponent.ProductCode
            Get
                Return _ProductCode
            End Get
            Set(ByVal Value As String)
                _ProductCode = Value
            End Set
        End Property
        Friend _ProductCode As String = String.Empty

        Public Overridable Property ParentProduct() As String Implements IProductComponent.ParentProduct
            Get
                Return _ParentProduct
            End Get
            Set(ByVal Value As String)
                _ParentProduct = Value
            End Set
        End Property
        Friend _ParentProduct As String = String.Empty

        Public Overridable Property Description() As String Implements IProductComponent.Description
            Get
                Return _Description
            End Get
            Set(ByVal Value As String)
                _Description = Value
            End Set
        End Property
        Friend _Description As String = String.Empty

        Public Overridable ReadOnly Property IsRateStructureValid() As Boolean Implements IProductComponent.IsRateStructureValid
            Get
                Return _IsRateStructureValid
            End Get
        End Property
        Friend _IsRateStructureValid As Boolean

        Public Overridable ReadOnly Property IsRateCodeValid() As Boolean Implements IProductComponent.IsRateCodeValid
            Get
                Return _IsRateCodeValid
            End Get
        End Property
        Friend _IsRateCodeValid As Boolean

        ''' <summary>
        ''' The only Is… flag with a public setter, so callers outside the assembly can mark the
        ''' product as validated.
        ''' </summary>
        Public Overridable Property IsProductValidated() As Boolean Implements IProductComponent.IsProductValidated
            Get
                Return _IsProductValidated
            End Get
            Set(ByVal Value As Boolean)
                _IsProductValidated = Value
            End Set
        End Property
        Friend _IsProductValidated As Boolean

        Public Overridable ReadOnly Property IsComponentValidForParent() As Boolean Implements IProductComponent.IsComponentValidForParent
            Get
                Return _IsComponentValidForParent
            End Get
        End Property
        Friend _IsComponentValidForParent As Boolean

        ''' <summary>
        ''' Stored through Setter like the other id fields and listed among the bindable properties
        ''' in PropertyDescriptors.
        ''' </summary>
        Public Overridable Property RelatedProductComponentId() As Long Implements IProductComponent.RelatedProductComponentId
            Get
                Return CType(Getter("RelatedProductComponentId"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("RelatedProductComponentId", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' The component product, its chooser view and the related component product info are
        ''' exposed read-only through Getter. No setters exist for them in this class.
        ''' </summary>
        Public Overridable ReadOnly Property ComponentProduct() As CALNENIX.API.ProductInfo.IProduct Implements IProductComponent.ComponentProduct
            Get
                Return CType(Getter("ComponentProduct"),CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property
        
        Public Overridable ReadOnly Property ComponentProductChooserView() As CALNENIX.API.ProductInfo.IProductChooserView Implements IProductComponent.ComponentProductChooserView
            Get
                Return CType(Getter("ComponentProductChooserView"),CALNENIX.API.ProductInfo.IProductChooserView)
            End Get
        End Property
        
        Public Overridable Property RateStructure() As CALNENIX.API.Core.ICode Implements IProductComponent.RateStructure
            Get
                Return CType(Getter("RateStructure"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RateStructure", Value)
            End Set
        End Property
        
         ''' <summary>
         ''' Follows the same string-twin pattern: RateStructure must already hold a code so that
         ''' its List can resolve the assigned text.
         ''' </summary>
         Public Property RateStructureString() As string Implements IProductComponent.RateStructureString
            Get
                Return Ctype(Getter("RateStructure", true),string)
            End Get
            Set(value As string)
                Me.RateStructure = Me.RateStructure.List(value).ToCodeObject()
            End Set
         End Property
         
        ''' <summary>
        ''' Returns _RateCodeList, which is Nothing until assembly code assigns it. Unlike RateCode
        ''' it is not read through Getter.
        ''' </summary>
        Public Overridable ReadOnly Property RateCodeList() As CALNENIX.API.Core.ICode Implements IProductComponent.RateCodeList
            Get
                Return _RateCodeList
            End Get
        End Property
        Friend _RateCodeList As CALNENIX.API.Core.ICode

        Public Overridable Property RateCode() As CALNENIX.API.Core.ICode Implements IProductComponent.RateCode
            Get
                Return CType(Getter("RateCode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RateCode", Value)
            End Set
        End Property
        
         ''' <summary>
         ''' Reads the string form of the RateCode field. Writing resolves the text through the
         ''' current RateCode's List, so RateCode must not be Nothing at that point.
         ''' </summary>
         Public Property RateCodeString() As string Implements IProductComponent.RateCodeString
            Get
                Return Ctype(Getter("RateCode", true),string)
            End Get
            Set(value As string)
                Me.RateCode = Me.RateCode.List(value).ToCodeObject()
            End Set
         End Property
         
        Public Overridable ReadOnly Property IsRateMethodCodeSpecific() As Boolean Implements IProductComponent.IsRateMethodCodeSpecific
            Get
                Return _IsRateMethodCodeSpecific
            End Get
        End Property
        Friend _IsRateMethodCodeSpecific As Boolean

        Public Overridable ReadOnly Property RelatedComponentProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements IProductComponent.RelatedComponentProductInfo
            Get
                Return CType(Getter("RelatedComponentProductInfo"),CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property
        
        #End Region

        #End Region

        #Region " Methods "

        #Region " IBusinessObject "

        ''' <summary>
        ''' Always throws NotImplementedException in this class. The message points callers to the
        ''' method of the same name in the base layer.
        ''' </summary>
        Public Overridable Sub MovePrioritySequenceUp() Implements IProductComponent.MovePrioritySequenceUp
            Throw New System.NotImplementedException(" MovePrioritySequenceUp is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        
        ''' <summary>
        ''' Always throws NotImplementedException, with the same redirect as MovePrioritySequenceUp.
        ''' </summary>
        Public Overridable Sub MovePrioritySequenceDown() Implements IProductComponent.MovePrioritySequenceDown
            Throw New System.NotImplementedException(" MovePrioritySequenceDown is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        
        #End Region

        #End Region

        #Region " Shared "

        ''' <summary>
        ''' Shadows the base class's shared PropertyDescriptors. It returns the bindable properties
        ''' of the type registered for IProductComponent, ordered for data binding.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim attributes As System.Attribute()
            Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
            ' The upper bound 17 gives 18 slots, one per name assigned below. Adding a property to
            ' the ordering means raising this bound and appending a line.
            Dim strNames(17) As String
            ' One slot is enough, because the only attribute passed on is Bindable(True).
            ReDim attributes(0)
            ' The names cover only the fields read through Getter; the String twins, Parent, the
            ' related objects and the Friend-backed properties are not in this list.
            strNames(0) = "ProductId"
            strNames(1) = "ComponentProductId"
            strNames(2) = "ComponentQuantity"
            strNames(3) = "ActiveFlag"
            strNames(4) = "RateMethodCode"
            strNames(5) = "WaiveShippingFlag"
            strNames(6) = "StandingOrderStatusCode"
            strNames(7) = "StandingOrderShipDate"
            strNames(8) = "OrderLinesToBeCreated"
            strNames(9) = "AddedBy"
            strNames(10) = "AddedOn"
            strNames(11) = "ChangedBy"
            strNames(12) = "ChangedOn"
            strNames(13) = "ConcurrencyId"
            strNames(14) = "PrioritySeq"
            strNames(15) = "RelatedProductComponentId"
            strNames(16) = "RateStructure"
            strNames(17) = "RateCode"
            ' Bindable(True) is the attribute set handed to TypeCache.GetProperties together with
            ' the resolved type.
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Resolves the API type through GetAPITypeForInterface instead of using
            ' GetType(ProductComponent). Descriptors therefore come from whatever type the
            ' application maps to the interface.
            descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductComponent)), attributes)
            ' PropertyDescriptorCollection.Sort places the named properties first, in array order,
            ' with ProductId first and RateCode eighteenth. It then sorts any other returned
            ' descriptors by name after them. Names that match no descriptor are skipped.
            Return descriptors.Sort(strNames)
        End Function

        #End Region

        #End Region

    End Class
    
End Namespace
