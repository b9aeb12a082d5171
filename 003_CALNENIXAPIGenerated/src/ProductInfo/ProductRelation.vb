Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
''' <summary>
''' One link from a product to a related product, with relation type, date range, text and audit
''' values kept through the base Getter and Setter.
''' </summary>
<Global.System.Serializable(), Description("Product Relation")> _
Public Class ProductRelation

    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductRelation

    ''' <summary>
    ''' These flags are plain fields rather than Getter/Setter values, so they are not held in the
    ''' data row. They are Friend so code in the same assembly can set the ones that are read-only
    ''' here. All Booleans start as False.
    ''' </summary>
    Friend _SkipRelatedProductValidation As Boolean
    Friend _IsRelatedProductValid As Boolean
    Friend _IsRelatedProductValidated As Boolean
    Friend _IsStartDateValid As Boolean
    ''' <summary>
    ''' Starts as String.Empty, so the getter returns Nothing only if Nothing is assigned.
    ''' </summary>
    Friend _ProductCode As String = String.Empty
    Friend _ParentProduct As String = String.Empty
    Friend _Description As String = String.Empty
    Friend _IsEndDateValid As Boolean
    Friend _IsRelationTypeValid As Boolean
    Friend _IsActive As Boolean


#Region "Constructors"

    ''' <summary>
    ''' Create a new instance of the ProductRelation class
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Create a new instance of the ProductRelation class
    ''' </summary>
    ''' <param name="Container">The collection containing the object to be created</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

        ' The explicit cast picks the (Container, DataRow) base constructor. A bare Nothing could
        ' match more than one overload. The object starts with no row.
        MyBase.New(Container, CType(Nothing, Global.System.Data.DataRow))

    End Sub


    ''' <summary>
    ''' Create a new instance of the ProductRelation class
    ''' </summary>
    ''' <param name="Container">The collection containing the object to be created</param>
    ''' <param name="Row">The DataRow to map values into</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)

        MyBase.New(Container, Row)

    End Sub


    ''' <summary>
    ''' Create a new instance of the ProductRelation class
    ''' </summary>
    ''' <param name="Schema">The schema containing the class definition</param>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

        MyBase.New(Schema)

    End Sub


    ''' <summary>
    ''' Create a new instance of the ProductRelation class from serialization
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        ' Deserialization looks for a constructor with exactly this signature and hands the stored
        ' state to the base class.
        MyBase.New(info, context)

    End Sub


#End Region

#Region "ContainerType"

    ''' <summary>
    ''' Gets the type of the corresponding collection class
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type that holds ProductRelation objects. It must match the
            ' class that creates these objects as its items.
            Return GetType(CALNENIX.API.Generated.ProductInfo.ProductRelations)
        End Get
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets and sets the ProductId for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable Property ProductId() As Long Implements CALNENIX.API.ProductInfo.IProductRelation.ProductId


        Get
            ' If Getter returns Nothing, CType gives 0. The DateTime properties give
            ' DateTime.MinValue the same way. A DBNull value would not convert and would throw.
            Return CType(Getter("ProductId"), Long)

        End Get

        Set(ByVal value As Long)

            Setter("ProductId", Value)

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the RelatedProductId for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable Property RelatedProductId() As Long Implements CALNENIX.API.ProductInfo.IProductRelation.RelatedProductId


        Get
            Return CType(Getter("RelatedProductId"), Long)

        End Get

        Set(ByVal value As Long)

            Setter("RelatedProductId", Value)

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the RelationTypeCode for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable Property RelationTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductRelation.RelationTypeCode


        Get
            Return CType(Getter("RelationTypeCode"), CALNENIX.API.Core.ICode)

        End Get

        Set(ByVal value As CALNENIX.API.Core.ICode)

            Setter("RelationTypeCode", Value)

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the RelationTypeCode for this ProductRelation as a string
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Property RelationTypeCodeString() As String Implements CALNENIX.API.ProductInfo.IProductRelation.RelationTypeCodeString


        Get
            ' Reads the same stored value as RelationTypeCode, with the extra True argument passed
            ' to Getter, and casts the result to String.
            Return CType(Getter("RelationTypeCode", True), String)

        End Get

        Set(ByVal value As String)

            ' Looks the string up in the code list reached through the current RelationTypeCode
            ' value. This means RelationTypeCode must already hold an ICode before the setter is
            ' called. The setter is not Overridable, so derived classes change it by overriding
            ' RelationTypeCode.
            RelationTypeCode = RelationTypeCode.List(Value).ToCodeObject

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the StartDate for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable Property StartDate() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductRelation.StartDate


        Get
            Return CType(Getter("StartDate"), System.DateTime)

        End Get

        Set(ByVal value As System.DateTime)

            Setter("StartDate", Value)

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the ExpirationDate for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable Property ExpirationDate() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductRelation.ExpirationDate


        Get
            Return CType(Getter("ExpirationDate"), System.DateTime)

        End Get

        Set(ByVal value As System.DateTime)

            Setter("ExpirationDate", Value)

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the TextId for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable Property TextId() As Long Implements CALNENIX.API.ProductInfo.IProductRelation.TextId


        Get
            Return CType(Getter("TextId"), Long)

        End Get

        Set(ByVal value As Long)

            Setter("TextId", Value)

        End Set

    End Property


    ''' <summary>
    ''' Gets the AddedBy for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy() As String


        Get
            ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter. They can
            ' only be filled through the base row mapping.
            Return CType(Getter("AddedBy"), String)

        End Get

    End Property


    ''' <summary>
    ''' Gets the AddedOn for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedOn() As System.DateTime


        Get
            Return CType(Getter("AddedOn"), System.DateTime)

        End Get

    End Property


    ''' <summary>
    ''' Gets the ChangedBy for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ChangedBy() As String


        Get
            Return CType(Getter("ChangedBy"), String)

        End Get

    End Property


    ''' <summary>
    ''' Gets the ChangedOn for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime


        Get
            Return CType(Getter("ChangedOn"), System.DateTime)

        End Get

    End Property


    ''' <summary>
    ''' Gets the ConcurrencyId for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long


        Get
            Return CType(Getter("ConcurrencyId"), Long)

        End Get

    End Property


    ''' <summary>
    ''' Gets the Product for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductRelation.Product


        Get
            Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)

        End Get

    End Property


    ''' <summary>
    ''' Gets the ProductChooserView for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ProductChooserView() As CALNENIX.API.ProductInfo.IProductChooserView


        Get
            Return CType(Getter("ProductChooserView"), CALNENIX.API.ProductInfo.IProductChooserView)

        End Get

    End Property


    ''' <summary>
    ''' Gets the Parent for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property Parent() As CALNENIX.API.ProductInfo.IProduct


        Get
            Return CType(Getter("Parent"), CALNENIX.API.ProductInfo.IProduct)

        End Get

    End Property


    ''' <summary>
    ''' Gets and sets the SkipRelatedProductValidation for this ProductRelation
    ''' </summary>
    Public Overridable Property SkipRelatedProductValidation() As Boolean Implements CALNENIX.API.ProductInfo.IProductRelation.SkipRelatedProductValidation


        Get
            ' Only the plain field is stored here. Whatever skips validation must read this
            ' property itself.
            Return _SkipRelatedProductValidation

        End Get

        Set(ByVal value As Boolean)

            _SkipRelatedProductValidation = Value

        End Set

    End Property


    ''' <summary>
    ''' Gets the IsRelatedProductValid for this ProductRelation
    ''' </summary>
    Public Overridable ReadOnly Property IsRelatedProductValid() As Boolean


        Get
            ' Only code in the same assembly can change this value; the class exposes no setter
            ' for it.
            Return _IsRelatedProductValid

        End Get

    End Property


    ''' <summary>
    ''' Gets and sets the IsRelatedProductValidated for this ProductRelation
    ''' </summary>
    Public Overridable Property IsRelatedProductValidated() As Boolean


        Get
            Return _IsRelatedProductValidated

        End Get

        Set(ByVal value As Boolean)

            _IsRelatedProductValidated = Value

        End Set

    End Property


    ''' <summary>
    ''' Gets the IsStartDateValid for this ProductRelation
    ''' </summary>
    Public Overridable ReadOnly Property IsStartDateValid() As Boolean


        Get
            Return _IsStartDateValid

        End Get

    End Property


    ''' <summary>
    ''' Gets and sets the ProductCode for this ProductRelation
    ''' </summary>
    Public Overridable Property ProductCode() As String Implements CALNENIX.API.ProductInfo.IProductRelation.ProductCode


        Get
            Return _ProductCode

        End Get

        Set(ByVal value As String)

            _ProductCode = Value

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the ParentProduct for this ProductRelation
    ''' </summary>
    Public Overridable Property ParentProduct() As String


        Get
            Return _ParentProduct

        End Get

        Set(ByVal value As String)

            _ParentProduct = Value

        End Set

    End Property


    ''' <summary>
    ''' Gets and sets the Description for this ProductRelation
    ''' </summary>
    Public Overridable Property Description() As String Implements CALNENIX.API.ProductInfo.IProductRelation.Description


        Get
            Return _Description

        End Get

        Set(ByVal value As String)

            _Description = Value

        End Set

    End Property


    ''' <summary>
    ''' Gets the IsEndDateValid for this ProductRelation
    ''' </summary>
    Public Overridable ReadOnly Property IsEndDateValid() As Boolean


        Get
            Return _IsEndDateValid

        End Get

    End Property


    ''' <summary>
    ''' Gets the IsRelationTypeValid for this ProductRelation
    ''' </summary>
    Public Overridable ReadOnly Property IsRelationTypeValid() As Boolean


        Get
            Return _IsRelationTypeValid

        End Get

    End Property


    ''' <summary>
    ''' Gets the TextDefinition for this ProductRelation
    ''' </summary>
    <Global.System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property TextDefinition() As CALNENIX.API.ProductInfo.IProductTextList Implements CALNENIX.API.ProductInfo.IProductRelation.TextDefinition


        Get
            Return CType(Getter("TextDefinition"), CALNENIX.API.ProductInfo.IProductTextList)

        End Get

    End Property


    ''' <summary>
    ''' Gets the IsActive for this ProductRelation
    ''' </summary>
    Public Overridable ReadOnly Property IsActive() As Boolean Implements CALNENIX.API.ProductInfo.IProductRelation.IsActive


        Get
            Return _IsActive

        End Get

    End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' Creates a new ProductText and adds it to the Text collection 
    ''' </summary>
    ''' <param name="RelatedText">The Text that defines the ProductRelation</param>
    Public Overridable Function AddRelatedProductText(ByVal RelatedText As String) As CALNENIX.API.ProductInfo.IProductText Implements CALNENIX.API.ProductInfo.IProductRelation.AddRelatedProductText

        ' This version always throws NotImplementedException. Callers must go through a derived
        ' class that overrides it.
        Throw New System.NotImplementedException(" AddRelatedProductText is not implemeted in the generated layer.  Please use the base layer method.")

    End Function

#End Region

#Region "Type Descriptor"

    ''' <summary>
    ''' Returns the PropertyDescriptorCollection for this class
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection

        ' Builds the descriptor list from the API type registered for IProductRelation, which need
        ' not be this class. Only properties marked Bindable(True) are included, so the
        ' plain-field flags and ProductCode, ParentProduct and Description never appear. The
        ' listed names come first in exactly this order. The other bindable properties
        ' (RelationTypeCodeString, Product, ProductChooserView, Parent, TextDefinition) follow
        ' after them. Shadows hides the base version, so calls made through the base type do not
        ' reach this one.
        Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductRelation)), New Global.System.Attribute() {New Global.System.ComponentModel.BindableAttribute(True)}).Sort(New String() {"ProductId", "RelatedProductId", "RelationTypeCode", "StartDate", "ExpirationDate", "TextId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"})

    End Function


#End Region

End Class
End Namespace
