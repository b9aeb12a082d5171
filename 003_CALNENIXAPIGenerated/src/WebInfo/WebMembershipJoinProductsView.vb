' Exposes one row of the web membership join products view as typed properties on a
' BusinessObject. Each property reads its column by name through the inherited Getter and casts
' the result to its own type. The writable properties pass their new value to Setter under the
' same column name. The constructors only forward to the base class, so the object can be made
' empty, from a collection with or without a DataRow, from a schema, or during deserialization.
' The shared PropertyDescriptors function gives data binding the bindable properties in the same
' order as the column list.
Imports CALNENIX.API.Core
Imports System.Reflection

Namespace WebInfo
	<Serializable()> _
	<System.ComponentModel.Description("Web Membership Join Products View")> _
	Public Class WebMembershipJoinProductsView : Inherits BusinessObject : Implements CALNENIX.API.WebInfo.IWebMembershipJoinProductsView
	
		Public Sub New()
			MyBase.New()
		End Sub
		
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Casting Nothing to DataRow picks the base constructor that takes a container and a
			' row, so the object starts with no row, as the one-argument form of the next
			' constructor.
			MyBase.New(Container, CType(Nothing, System.Data.DataRow))
		End Sub
		
        Public Sub New(ByVal Container As IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

        ''' <summary>
        ''' Tells the base class which collection type holds these objects, so it must name the list
        ''' class that pairs with this view.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(WebMembershipJoinProductsViewList)
            End Get
        End Property

         Public Overloads Overridable Property ProductId() As Long
            Get
                ' The string passed to Getter is the column name, so a property renamed without
                ' changing this string would still read the old column.
                Return CType(Getter("ProductId"),Long)
            End Get
            Set(Value as Long)
                ' Setter takes the same column name string as Getter above, so the two must be
                ' kept identical or writes and reads will use different columns.
                Setter("ProductId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only properties such as this one have no Setter call, so their columns cannot be
        ''' changed through this object.
        ''' </summary>
        Public Overloads Overridable ReadOnly Property OrganizationId() As String
            Get
                Return CType(Getter("OrganizationId"),String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property OrganizationUnitId() As String
            Get
                Return CType(Getter("OrganizationUnitId"),String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ProductCode() As String
            Get
                Return CType(Getter("ProductCode"),String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ShortName() As String
            Get
                Return CType(Getter("ShortName"),String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property WebShortDescription() As String
            Get
                Return CType(Getter("WebShortDescription"),String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property WebLongDescription() As String
            Get
                Return CType(Getter("WebLongDescription"),String)
            End Get
        End Property

         Public Overloads Overridable Property SmallImageFileName() As String
            Get
                Return CType(Getter("SmallImageFileName"),String)
            End Get
            Set(Value as String)
                Setter("SmallImageFileName", Value)
            End Set
        End Property

         Public Overloads Overridable Property LargeImageFileName() As String
            Get
                Return CType(Getter("LargeImageFileName"),String)
            End Get
            Set(Value as String)
                Setter("LargeImageFileName", Value)
            End Set
        End Property

         Public Overloads Overridable Property LanguageShort() As String
            Get
                Return CType(Getter("LanguageShort"),String)
            End Get
            Set(Value as String)
                Setter("LanguageShort", Value)
            End Set
        End Property

        Public Overloads Overridable ReadOnly Property UniqueId() As Long
            Get
                Return CType(Getter("UniqueId"),Long)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property LockedForCurrency() As String
            Get
                Return CType(Getter("LockedForCurrency"),String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property AddToCartFlag() As Boolean
            Get
                ' The value from Getter is cast to Boolean, unlike the other flag-like column
                ' LockedForCurrency, which stays a String.
                Return CType(Getter("AddToCartFlag"),Boolean)
            End Get
        End Property

         Public Overloads Overridable Property QuestionnaireTitle() As String
            Get
                Return CType(Getter("QuestionnaireTitle"),String)
            End Get
            Set(Value as String)
                Setter("QuestionnaireTitle", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns a wrapped PropertyDescriptorCollection containing all the properties exposed by this object
        ''' </summary>
        ''' <returns>a wrapped PropertyDescriptorCollection containing all the properties exposed by this object</returns>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim s() As String
            ' An upper bound of 13 gives slots 0 to 13, which is 14 names, one for each property
            ' below, so adding a property means raising this bound and filling the new slot.
            ReDim s(13)   ' The size is "one less than" the number of properties
            Dim a() As System.Attribute
            ' One slot holds the single attribute used as the filter for the property lookup.
            ReDim a(0)

            s(0) = "ProductId"
            s(1) = "OrganizationId"
            s(2) = "OrganizationUnitId"
            s(3) = "ProductCode"
            s(4) = "ShortName"
            s(5) = "WebShortDescription"
            s(6) = "WebLongDescription"
            s(7) = "SmallImageFileName"
            s(8) = "LargeImageFileName"
            s(9) = "LanguageShort"
            s(10) = "UniqueId"
            s(11) = "LockedForCurrency"
            s(12) = "AddToCartFlag"
            s(13) = "QuestionnaireTitle"

            ' Only properties matching this Bindable(True) attribute are asked for from the type
            ' cache.
            a(0) = New System.ComponentModel.BindableAttribute(True)
            ' Properties are looked up on the type that App.GetAPITypeForInterface returns for the
            ' interface, not directly on this class.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebMembershipJoinProductsView)), a)
            ' Sort puts the named descriptors first, in the order of s, so bound columns appear as
            ' ProductId through QuestionnaireTitle.
            Return pdc.Sort(s)
        End Function
	
	End Class

End Namespace
