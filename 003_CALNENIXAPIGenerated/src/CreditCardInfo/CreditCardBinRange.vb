Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace CreditCardInfo
    ''' <summary>
    ''' One BIN range record. Every Getter and Setter below addresses its value by the property Name
    ''' declared in CreditCardBinRanges.InitializeSchema, so the strings here and there must match
    ''' exactly. The compiler does not catch a mismatch.
    ''' </summary>
    <Description("CreditCard Bin Range"), Serializable()>
    Public Class CreditCardBinRange
        Inherits BusinessObject
        Implements ICreditCardBinRange

#Region " Constructors "

        ''' <summary>
        '''  Parameterless constructor.  Needed for Serialization.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        '''  Constructor for a new, empty, object.
        ''' </summary>
        ''' <param name="Container"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal [Container] As IBusinessObjectCollection)

            'Overload New-default-obj
            MyBase.new([Container], Nothing)

        End Sub

        ''' <summary>
        '''  Constructor intended for Fill operations.
        ''' </summary>
        ''' <param name="Container"></param>
        ''' <param name="Row"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal [Container] As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

            'Overload New-fill-obj
            MyBase.new([Container], Row)

        End Sub

        ''' <summary>
        '''  Private constructor used to create schemas.
        ''' </summary>
        ''' <param name="Schema"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal [Schema] As ISchema)

            MyBase.New([Schema])

        End Sub

#End Region

#Region " Serialization "

        ''' <summary>
        '''  Deserialization constructor.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks>This constructor is common to all BusinessObjects (except for the ApplicationDataLayer object).</remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region

#Region " ICreditCardBinRange | Class-derived Behaviors "

#Region " ContainerType "

        ''' <summary>
        '''  Returns the this object's associated Container type.
        ''' </summary>
        ''' <value></value>
        ''' <remarks>The base class BusinessObject uses this value when initializing an object and/or querying its schema.</remarks>
        Public Overrides ReadOnly Property ContainerType() As System.Type

            Get

                ' The base class uses this type to find the schema, so the collection named here
                ' must be the one whose InitializeSchema declares the names used below.
                Return GetType(CreditCardBinRanges)

            End Get

        End Property

#End Region

#Region " CreditCardBinRangeId Property "

        ''' <summary>
        ''' XmlIgnore affects only XmlSerializer. Binary serialization goes through the
        ''' deserialization constructor above and is not affected by it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable Property CreditCardBinRangeId() As Long Implements ICreditCardBinRange.CreditCardBinRangeId
            Get
                Return Me.Getter(Of Long)("CreditCardBinRangeId")
            End Get
            Set(ByVal Value As Long)
                Me.Setter("CreditCardBinRangeId", Value)
            End Set
        End Property

#End Region

#Region " BinRangeCode Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the BinRangeCode property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Code property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable Property BinRangeCode() As ICode Implements ICreditCardBinRange.BinRangeCode
            Get
                ' The non-generic Getter returns Object, and CType throws if the stored value is
                ' not an ICode.
                Return CType(Me.Getter("BinRangeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("BinRangeCode", Value)
            End Set
        End Property

        ''' <summary>
        '''  Specifies the STRING that represents the BinRangeCode property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Code property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property BinRangeCodeString() As String Implements ICreditCardBinRange.BinRangeCodeString
            Get
                ' The True argument asks for the code's string form, which is why the result is
                ' cast to String rather than ICode.
                Return CType(Me.Getter("BinRangeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The new code is looked up through the current BinRangeCode object. If
                ' BinRangeCode is Nothing when a string is assigned, this line throws
                ' NullReferenceException.
                Me.BinRangeCode = Me.BinRangeCode.List(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region " Lower Limit Property "

        ''' <summary>
        '''  Specifies the Objective that represents the Lower Limit property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable Property LowerLimit() As String Implements ICreditCardBinRange.LowerLimit
            Get
                Return Me.Getter(Of String)("LowerLimit")
            End Get
            Set(ByVal Value As String)
                Me.Setter("LowerLimit", Value)
            End Set
        End Property

#End Region

#Region " Higher Limit Property "

        ''' <summary>
        '''  Specifies the Objective that represents the Higher Limit property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable Property HigherLimit() As String Implements ICreditCardBinRange.HigherLimit
            Get
                Return Me.Getter(Of String)("HigherLimit")
            End Get
            Set(ByVal Value As String)
                Me.Setter("HigherLimit", Value)
            End Set
        End Property

#End Region

#Region " Active Flag Property "

        ''' <summary>
        '''  Specifies the Objective that represents the Active flag property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable Property ActiveFlag() As Boolean Implements ICreditCardBinRange.ActiveFlag
            Get
                Return Me.Getter(Of Boolean)("ActiveFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("ActiveFlag", Value)
            End Set
        End Property

#End Region

#Region " AddedBy Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the AddedBy property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable ReadOnly Property AddedBy() As String Implements ICreditCardBinRange.AddedBy
            Get
                ' No setter is exposed and this class never assigns the audit values, so they come
                ' from whatever filled the object.
                Return Me.Getter(Of String)("AddedBy")
            End Get
        End Property

#End Region

#Region " AddedOn Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the AddedOn property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable ReadOnly Property AddedOn() As Date Implements ICreditCardBinRange.AddedOn
            Get
                Return Me.Getter(Of Date)("AddedOn")
            End Get
        End Property

#End Region

#Region " ChangedBy Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the ChangedBy property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable ReadOnly Property ChangedBy() As String Implements ICreditCardBinRange.ChangedBy
            Get
                Return Me.Getter(Of String)("ChangedBy")
            End Get
        End Property

#End Region

#Region " ChangedOn Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the ChangedOn property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICreditCardBinRange.ChangedOn
            Get
                Return Me.Getter(Of Date)("ChangedOn")
            End Get
        End Property

#End Region

#Region " ConcurrencyId Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the ConcurrencyId property.
        ''' </summary>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICreditCardBinRange.ConcurrencyId
            Get
                Return Me.Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

#End Region

#End Region

#Region " Property Descriptors "

        ''' <summary>
        '''  Returns this object's property descriptors.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' attributes(0) declares a one-element array, which holds just the Bindable filter.
            Dim attributes(0) As System.Attribute
            Dim members As PropertyDescriptorCollection

            ' properties(9) declares ten slots, indexes 0 to 9. Adding a bindable property means
            ' raising this bound before assigning properties(10).
            Dim properties(9) As String

            'Add the names of the properties that are to be exposed to bindings here.  
            '  All other properties and attached properties will still be accessible 
            '  except that they will not be bindable.
            properties(0) = "CreditCardBinRangeId"
            properties(1) = "BinRangeCode"
            properties(2) = "LowerLimit"
            properties(3) = "HigherLimit"
            properties(4) = "ActiveFlag"
            properties(5) = "AddedBy"
            properties(6) = "AddedOn"
            properties(7) = "ChangedBy"
            properties(8) = "ChangedOn"
            properties(9) = "ConcurrencyId"

            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Only members marked Bindable(True) on the concrete item class are returned. A
            ' property without that attribute is left out even if it is named above.
            members = [App].TypeCache.GetProperties([App].GetAPITypeForInterface(GetType(ICreditCardBinRange)), attributes)

            ' Sort puts the named properties first, in array order, and the remaining ones after
            ' them in the collection's default order.
            Return members.Sort(properties)

        End Function

#End Region

    End Class
End Namespace
