' Exposes one row of a customer appearance view as a read-only business object, so each property
' has a getter and none can be set. Each property reads its value by name through the inherited
' Getter and casts it to the declared type. Code-valued fields come back as Core.ICode, and each
' one has a companion ...String property that calls Getter with True and returns a String.
' ContainerType ties the object to CustomerAppearanceViewList, and the shared PropertyDescriptors
' gives data binding the bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Reflection
Imports CALNENIX.Shared
Imports System.Runtime.Serialization
Imports System
Imports CALNENIX.Enumerations
Imports System.Data
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Enumerations



Namespace CustomerInfo
<Serializable()>
<Description("Customer Appearance View")>
Public Class CustomerAppearanceView
    Inherits BusinessObject
    Implements API.CustomerInfo.ICustomerAppearanceView


#Region "Constructors"

    ''' <summary>
    ''' Every constructor forwards to BusinessObject; the class declares no fields of its own.
    ''' </summary>
    Public  Sub New()
        MyBase.New()
    End Sub 

    Public  Sub New(
            Container as IBusinessObjectCollection)
        ' With only a container given, no DataRow is passed, so the base receives Nothing for the
        ' row.
        MyBase.New(Container, Nothing)
    End Sub 

    Public  Sub New(
            Container as IBusinessObjectCollection,
            Row as DataRow)
        ' Builds the object over an existing DataRow that belongs to the given container.
        MyBase.New(Container, Row)
    End Sub

    Public  Sub New(
            Schema as ISchema)
        MyBase.New(Schema)
    End Sub 

    Public Sub New(
            info As SerializationInfo, 
            context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "ContainerType"
    ''' <summary>
    ''' Names CustomerAppearanceViewList as the collection type that holds objects of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(CustomerAppearanceViewList)
        End Get
    End Property
#End Region


#Region " Properties "

    ''' <summary>
    ''' Gets the TableName property value.
    ''' </summary>
    <DescriptionAttribute("Table Name"), DisplayName("Table Name"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property TableName() As String Implements API.CustomerInfo.ICustomerAppearanceView.TableName
        Get 
            ' Getter is keyed by the property's own name, and the same names appear in
            ' PropertyDescriptors below. When Getter returns Nothing, the cast to String gives
            ' Nothing.
            Return CType(Getter("TableName"),string)
        End Get
    End Property

    ''' <summary>
    ''' Gets the MasterCustomerId property value.
    ''' </summary>
    <DescriptionAttribute("Master Customer Id"), DisplayName("Master Customer Id"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements API.CustomerInfo.ICustomerAppearanceView.MasterCustomerId
        Get 
            Return CType(Getter("MasterCustomerId"),string)
        End Get
    End Property

    ''' <summary>
    ''' Gets the SubCustomerId property value.
    ''' </summary>
    <DescriptionAttribute("Sub Customer Id"), DisplayName("Sub Customer Id"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements API.CustomerInfo.ICustomerAppearanceView.SubCustomerId
        Get 
            ' In Visual Basic, CType of Nothing to Integer yields 0, so if Getter returns Nothing
            ' this property reads 0.
            Return CType(Getter("SubCustomerId"),Integer)
        End Get
    End Property

    ''' <summary>
    ''' Gets the CusrelationCode property value.
    ''' </summary>
    <DescriptionAttribute("Cusrelation Code"), DisplayName("Cusrelation Code"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property CusrelationCode() As Core.ICode Implements API.CustomerInfo.ICustomerAppearanceView.CusrelationCode
        Get 
            ' Returns the code as an ICode object; CusrelationCodeString below reads the same
            ' field as a String.
            Return CType(Getter("CusrelationCode"),Core.ICode)
        End Get
    End Property
    Public ReadOnly Property CusrelationCodeString() As String Implements API.CustomerInfo.ICustomerAppearanceView.CusrelationCodeString
        Get
            ' Reads the same field as CusrelationCode, but calls Getter with True and casts the
            ' result to String; the other ...CodeString properties follow the same pattern.
            Return CType(Getter("CusrelationCode", True),string)
        End Get
    End Property
    ''' <summary>
    ''' Gets the Evaluation property value.
    ''' </summary>
    <DescriptionAttribute("Evaluation"), DisplayName("Evaluation"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property Evaluation() As String Implements API.CustomerInfo.ICustomerAppearanceView.Evaluation
        Get 
            Return CType(Getter("Evaluation"),string)
        End Get
    End Property

    ''' <summary>
    ''' Gets the ProductId property value.
    ''' </summary>
    <DescriptionAttribute("Product Id"), DisplayName("Product Id"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property ProductId() As Int64 Implements API.CustomerInfo.ICustomerAppearanceView.ProductId
        Get 
            ' ProductId is an Int64, so if Getter returns Nothing the property reads 0.
            Return CType(Getter("ProductId"),Int64)
        End Get
    End Property

    ''' <summary>
    ''' Gets the ParentProduct property value.
    ''' </summary>
    <DescriptionAttribute("Parent Product"), DisplayName("Parent Product"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property ParentProduct() As String Implements API.CustomerInfo.ICustomerAppearanceView.ParentProduct
        Get 
            Return CType(Getter("ParentProduct"),string)
        End Get
    End Property

    ''' <summary>
    ''' Gets the ProductCode property value.
    ''' </summary>
    <DescriptionAttribute("Product Code"), DisplayName("Product Code"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property ProductCode() As String Implements API.CustomerInfo.ICustomerAppearanceView.ProductCode
        Get 
            Return CType(Getter("ProductCode"),string)
        End Get
    End Property

    ''' <summary>
    ''' Gets the LongName property value.
    ''' </summary>
    <DescriptionAttribute("Title"), DisplayName("Title"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property LongName() As String Implements API.CustomerInfo.ICustomerAppearanceView.LongName
        Get 
            ' LongName is shown under the display name Title, while the Title property below is
            ' shown as Abstract/Feature, so here the display names and the property names do not
            ' match.
            Return CType(Getter("LongName"),string)
        End Get
    End Property

    ''' <summary>
    ''' Gets the ProductClassCode property value.
    ''' </summary>
    <DescriptionAttribute("Product Class Code"), DisplayName("Product Class Code"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property ProductClassCode() As Core.ICode Implements API.CustomerInfo.ICustomerAppearanceView.ProductClassCode
        Get 
            Return CType(Getter("ProductClassCode"),Core.ICode)
        End Get
    End Property
    Public ReadOnly Property ProductClassCodeString() As String Implements API.CustomerInfo.ICustomerAppearanceView.ProductClassCodeString
        Get
            Return CType(Getter("ProductClassCode", True),string)
        End Get
    End Property
    ''' <summary>
    ''' Gets the StartDate property value.
    ''' </summary>
    <DescriptionAttribute("Date"), DisplayName("Date"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property StartDate() As DateTime Implements API.CustomerInfo.ICustomerAppearanceView.StartDate
        Get 
            ' If Getter returns Nothing, the cast to DateTime gives DateTime.MinValue rather than
            ' Nothing.
            Return CType(Getter("StartDate"),DateTime)
        End Get
    End Property

    ''' <summary>
    ''' Gets the StartTime property value.
    ''' </summary>
    <DescriptionAttribute("Time"), DisplayName("Time"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property StartTime() As DateTime Implements API.CustomerInfo.ICustomerAppearanceView.StartTime
        Get 
            ' StartTime is read from its own field, separate from StartDate, and is also cast to
            ' DateTime.
            Return CType(Getter("StartTime"),DateTime)
        End Get
    End Property

    ''' <summary>
    ''' Gets the AbstractId property value.
    ''' </summary>
    <DescriptionAttribute("Abstract Id"), DisplayName("Abstract Id"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property AbstractId() As Int64 Implements API.CustomerInfo.ICustomerAppearanceView.AbstractId
        Get 
            ' AbstractId is an Int64 like ProductId, so a Nothing value reads as 0.
            Return CType(Getter("AbstractId"),Int64)
        End Get
    End Property

    ''' <summary>
    ''' Gets the Title property value.
    ''' </summary>
    <DescriptionAttribute("Abstract/Feature"), DisplayName("Abstract/Feature"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property Title() As String Implements API.CustomerInfo.ICustomerAppearanceView.Title
        Get 
            Return CType(Getter("Title"),string)
        End Get
    End Property

    ''' <summary>
    ''' Gets the GradeCode property value.
    ''' </summary>
    <DescriptionAttribute("Grade"), DisplayName("Grade"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property GradeCode() As Core.ICode Implements API.CustomerInfo.ICustomerAppearanceView.GradeCode
        Get 
            Return CType(Getter("GradeCode"),Core.ICode)
        End Get
    End Property
    Public ReadOnly Property GradeCodeString() As String Implements API.CustomerInfo.ICustomerAppearanceView.GradeCodeString
        Get
            Return CType(Getter("GradeCode", True),string)
        End Get
    End Property
    ''' <summary>
    ''' Gets the RelationStatusCode property value.
    ''' </summary>
    <DescriptionAttribute("Relation Status Code"), DisplayName("Relation Status Code"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property RelationStatusCode() As Core.ICode Implements API.CustomerInfo.ICustomerAppearanceView.RelationStatusCode
        Get 
            Return CType(Getter("RelationStatusCode"),Core.ICode)
        End Get
    End Property
    Public ReadOnly Property RelationStatusCodeString() As String Implements API.CustomerInfo.ICustomerAppearanceView.RelationStatusCodeString
        Get
            Return CType(Getter("RelationStatusCode", True),string)
        End Get
    End Property
    ''' <summary>
    ''' Gets the AbstractVersionCode property value.
    ''' </summary>
    <DescriptionAttribute("Version"), DisplayName("Version"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property AbstractVersionCode() As Core.ICode Implements API.CustomerInfo.ICustomerAppearanceView.AbstractVersionCode
        Get 
            Return CType(Getter("AbstractVersionCode"),Core.ICode)
        End Get
    End Property
    Public ReadOnly Property AbstractVersionCodeString() As String Implements API.CustomerInfo.ICustomerAppearanceView.AbstractVersionCodeString
        Get
            Return CType(Getter("AbstractVersionCode", True),string)
        End Get
    End Property
    ''' <summary>
    ''' Gets the StartTimeOffset property value.
    ''' </summary>
    <DescriptionAttribute("Start Time Offset"), DisplayName("Start Time Offset"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property StartTimeOffset() As Integer Implements API.CustomerInfo.ICustomerAppearanceView.StartTimeOffset
        Get 
            ' StartTimeOffset and Duration are both Integers, so a Nothing value reads as 0 for
            ' each of them.
            Return CType(Getter("StartTimeOffset"),Integer)
        End Get
    End Property

    ''' <summary>
    ''' Gets the Duration property value.
    ''' </summary>
    <DescriptionAttribute("Duration"), DisplayName("Duration"),[ReadOnly](true),ReadTime(true)> _
    Public Overridable ReadOnly Property Duration() As Integer Implements API.CustomerInfo.ICustomerAppearanceView.Duration
        Get 
            Return CType(Getter("Duration"),Integer)
        End Get
    End Property


#End Region  
    
    ''' <summary>
    ''' Returns the bindable properties as a PropertyDescriptorCollection, sorted in a fixed order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 18 gives 19 slots, indices 0 to 18, with one slot for each named
        ' property; adding a property means raising the bound and adding its name. Only the main
        ' properties are listed here, not the ...CodeString companions.
        Dim propertyNames(18) As String   
        ' A one-element attribute filter, so that only properties matching BindableAttribute(true)
        ' are requested.
        Dim attributes(0) As System.Attribute
        propertyNames(0) = "TableName"
        propertyNames(1) = "MasterCustomerId"
        propertyNames(2) = "SubCustomerId"
        propertyNames(3) = "CusrelationCode"
        propertyNames(4) = "Evaluation"
        propertyNames(5) = "ProductId"
        propertyNames(6) = "ParentProduct"
        propertyNames(7) = "ProductCode"
        propertyNames(8) = "LongName"
        propertyNames(9) = "ProductClassCode"
        propertyNames(10) = "StartDate"
        propertyNames(11) = "StartTime"
        propertyNames(12) = "AbstractId"
        propertyNames(13) = "Title"
        propertyNames(14) = "GradeCode"
        propertyNames(15) = "RelationStatusCode"
        propertyNames(16) = "AbstractVersionCode"
        propertyNames(17) = "StartTimeOffset"
        propertyNames(18) = "Duration"
        attributes(0) = New System.ComponentModel.BindableAttribute(true)
        ' Resolves the concrete type for ICustomerAppearanceView, asks App.TypeCache for its
        ' properties filtered by the attribute array, and casts the result. Sorting with the name
        ' array puts the named properties first in array order, and any remaining properties
        ' follow in the default sort.
        Return CType(App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerAppearanceView)), attributes),PropertyDescriptorCollection).Sort(propertyNames)
    End Function

End Class
End Namespace
