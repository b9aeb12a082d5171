Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo


Namespace ExhibitionInfo
''' <summary>
''' The Product Location object has all the location information (Facility/customer/floor/dimensions) for a product.  
''' </summary>
''' <remarks>
''' The Exhbition Product Location object is a child of Exhibition Product.  This framework is the main framework 
''' when it comes to working with an exhibition product in CALNENIX.  Exhibition product represents a product for an specific
''' exhibition.  It contains dimensional information for Height/Width/Depth as well as a list of booth numbers
''' and a color.
''' </remarks>
    <Serializable()> _
    <Description("Exhibition Product Location")> _
    Public Class ExhibitionProductLocation
        Inherits BusinessObject
        Implements IExhibitionProductLocation

#Region " Instance variables "


        ''' <summary>
        ''' Friend, so other code in this assembly can fill these values without going through
        ''' Setter. Neither field travels through the Getter/Setter field store the properties use.
        ''' </summary>
        Friend _IsBoothHistoryExisting As Boolean
        Friend _FacilityName As String = String.Empty
#End Region

#Region " Constructors "

        Public Sub New()
        End Sub


        ''' <summary>
        ''' Nothing is passed as the row, so the object is bound to its container but starts with no
        ''' backing DataRow.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Container and row are both handed to the base, which owns them from then on. This class
        ''' keeps no reference of its own.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The runtime calls this signature when deserializing an ISerializable type. Removing it
        ''' breaks deserialization of this class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Serialization overrides "
        ''' <summary>
        ''' returns the type of the container.  This is used by the serialization processing.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Serialization takes the container type from here, so it must name the collection
                ' class these objects belong to. Pointing it at another class makes a deserialized
                ' object report the wrong container type.
                Return GetType(CALNENIX.API.Generated.ExhibitionInfo.ExhibitionProductLocations)
            End Get
        End Property

#End Region

#Region " Properties "

        ''' <summary>
        ''' Holds the Product ID that the location is linked to.
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The Product ID that the location is linked to.</value>
        <BindableAttribute(True)> _
        Public Overridable Property ProductId() As Int64 Implements IExhibitionProductLocation.ProductId
            Get
                ' If Getter returns Nothing, CType gives 0 for an Int64 rather than throwing. A
                ' ProductId of 0 therefore cannot be told apart from an unset value.
                Return CType(Getter("ProductId"), Int64)
            End Get
            Set(value As Int64)
                Setter("ProductId", value)
            End Set
        End Property


        ''' <summary>
        ''' Holds the facility master customer that the location is linked to.
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The facility master customer that the location is linked to.</value>
        <BindableAttribute(True)> _
        Public Overridable Property FacilityMasterCustomer() As String Implements IExhibitionProductLocation.FacilityMasterCustomer
            Get
                ' FacilityMasterCustomer is a String while FacilitySubCustomer is an Integer.
                ' Callers that match a facility on both must compare them as those two different
                ' types.
                Return CType(Getter("FacilityMasterCustomer"), String)
            End Get
            Set(value As String)
                Setter("FacilityMasterCustomer", value)
            End Set
        End Property


        ''' <summary>
        ''' Holds the facility subcustomer that the location is linked to.
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The facility subcustomer that the location is linked to.</value>
        <BindableAttribute(True)> _
        Public Overridable Property FacilitySubCustomer() As Integer Implements IExhibitionProductLocation.FacilitySubCustomer
            Get
                ' As with ProductId, a Nothing value reads back as 0 here.
                Return CType(Getter("FacilitySubCustomer"), Integer)
            End Get
            Set(value As Integer)
                Setter("FacilitySubCustomer", value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the ID of the user who added this object. 
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The ID of the user who added this object. </value>
        Public Overridable ReadOnly Property AddedBy() As String Implements IExhibitionProductLocation.AddedBy
            Get
                ' The audit properties have no setter, so these values can only come from the
                ' loaded data. Callers cannot stamp them.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Holds the date/time this object was added to the database. 
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The date/time this object was added to the database. </value>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IExhibitionProductLocation.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Holds the ID of the last user to change this object. 
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The ID of the user who last changed this object. </value>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IExhibitionProductLocation.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Holds the date/time this object was last changed. 
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The date/time this object was last changed. </value>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IExhibitionProductLocation.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' This value is incremented every time the record is changed. The main purpose
        ''' is to aid multiple access in multi-user environments by pre-warning if
        ''' someone has changed the data since it was read. This is used internally
        ''' but sometimes needs to be told by the user interface when ignoring the
        ''' other person’s change - or may want to tell the user if the record has
        ''' changed since the user started to edit it.  
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The value used to implement the pessimistic concurrency model. </value>
        Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IExhibitionProductLocation.ConcurrencyId
            Get
                ' This is read-only here, so the value can only change through the underlying
                ' field store, not through this property.
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property


        ''' <summary>
        ''' Returns the collection of booth requests for this Exhibitionproduct and customer/subcustomer.
        ''' This collection is only populated when called.  
        ''' </summary>
        ''' <remarks>If the object is new, no values will be returned.</remarks>
        ''' <value>Returns the collection of booth requests for a given Product Location.</value>
        Public Overridable ReadOnly Property BoothRequests As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests Implements IExhibitionProductLocation.BoothRequests
            Get
                Return CType(Getter("BoothRequests"), IExhibitionBoothRequests)
            End Get
        End Property

        ''' <summary>
        ''' Returns the collection of active booths for the Exhibitionproduct and customer/subcustomer.
        ''' This collection is only populated when called.  
        ''' </summary>
        ''' <remarks>If the object is new, no values will be returned.</remarks>
        ''' <value>Returns the collection of active booths for a given Product Location.</value>
        Public Overridable ReadOnly Property Booths As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths Implements IExhibitionProductLocation.Booths
            Get
                Return CType(Getter("Booths"), CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Product information for this location. 
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>Returns the Product information for this location. </value>
        Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements IExhibitionProductLocation.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), IProduct)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Customer information for this location. 
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>Returns the Customer information for this location. </value>
        Public Overridable ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomer Implements IExhibitionProductLocation.CustomerInfo
            Get
                Return CType(Getter("CustomerInfo"), ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Tells the calling App/user if this location has any existing booth history, either in a 
        ''' pending, approved, canceled, or denied status for an exhibitions before today. 
        ''' </summary>
        ''' <value>Returns true if there is existing booth history.</value>
        ''' <remarks>This value is not populated when called directly from the base or generated layers.
        ''' It can only be populated through the collection of locations, when populated through a visible
        ''' method.  As an example, if you execute the GetExhibitionProductLocation method, this value will not 
        ''' be populated.  However, thel GetExhibitionProductLocations will populate this value.</remarks>
        Public Overridable ReadOnly Property IsBoothHistoryExisting As Boolean Implements IExhibitionProductLocation.IsBoothHistoryExisting
            Get
                ' This stays False until Friend code sets the field. A False here can mean "not
                ' loaded" as well as "no history".
                Return _IsBoothHistoryExisting
            End Get
        End Property

        ''' <summary>
        ''' Holds the location that is assigned to this product.
        ''' </summary>
        ''' <remarks></remarks>
        ''' <value>The location that is assigned to this product.</value>
        <Bindable(True)> _
        Public Overridable Property Location() As String Implements IExhibitionProductLocation.Location
            Get
                Return CType(Getter("Location"), String)
            End Get
            Set(value As String)
                Setter("Location", value)
            End Set
        End Property

        ''' <summary>
        ''' Gets the name of the facility for the location.  
        ''' </summary>
        ''' <remarks>This is essentially a calculated, non saved field that can be populated by execution the 
        ''' GetExhibitionProductLocations  or GetExhibitionProductLocation logic.  It does not automatically
        ''' link to another object to harvest the name.</remarks>
        ''' <value>Gets the name of the facility.  </value>
        <BindableAttribute(True)> _
        Public Overridable ReadOnly Property FacilityName() As String Implements IExhibitionProductLocation.FacilityName
            Get
                ' This starts as String.Empty, so an object that was never filled returns "" here,
                ' not Nothing. There is no setter; only Friend code can change it.
                Return _FacilityName
            End Get
        End Property


#End Region


#Region " Methods "

        ''' <summary>
        ''' Replicates all booths from one location to another.  
        ''' </summary>
        ''' <param name="oBoothToReplicate">Booth to be replicated from the TO location.</param>
        ''' <param name="FromBoothNumber">Number to start from.  Since all booths must be a number (despite the booth being alphanumeric,
        ''' the booth number is always numeric.  This is used in conjunction with the prefix/suffix.  </param>
        ''' <param name="ToBoothNumber">Number to end with. Since all booths must be a number (despite the booth being alphanumeric,
        ''' the booth number is always numeric.  This is used in conjunction with the prefix/suffix.  </param>
        ''' <param name="Interval">the amount to increment each booth number.</param>
        ''' <param name="Prefix">the character to prefix the booth number with.</param>
        ''' <param name="Suffix">the character to suffix the booth number with.</param>
        ''' <returns>Returns true/false was successful.</returns>
        ''' <remarks>This method is used to replicate the booth for a popular booth.  For example, if the customer uses
        ''' a 305 booth every year, this method will replicate all of the information from another location for all of the
        ''' uniquie booth numbers for the location making it easier to copy from one location to another.</remarks>
        Public Overridable Function ReplicateBooth(oBoothToReplicate As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth, FromBoothNumber As Integer, ToBoothNumber As Integer, Interval As Integer, Prefix As String, Suffix As String) As Boolean Implements IExhibitionProductLocation.ReplicateBooth
            ' This always throws here. A derived class must override ReplicateBooth before any
            ' caller can use it, and the interface call reaches this body unless it is overridden.
            Throw New System.NotImplementedException(" ReplicateBooth is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Sets the PrimaryLocation flag to true for the selected item..  
        ''' </summary>
        ''' <returns>Returns true/false was successful.</returns>
        ''' <remarks>This indicates that this location is the primary one by the end user for the active exhibition.</remarks>
        Public Overridable Function SetPrimaryLocation() As Boolean Implements IExhibitionProductLocation.SetPrimaryLocation
            ' Same as ReplicateBooth: this body always throws, so SetPrimaryLocation only works
            ' through an override.
            Throw New System.NotImplementedException(" SetPrimaryLocation is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region " Property Descriptors "
        ''' <summary>
        ''' Returns a collection of PropertyDescriptors for the fields in this object.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>Used by the grid control.</remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim pdc As PropertyDescriptorCollection
            ' VB sizes an array by its upper bound, so properties(8) has nine slots, 0 through 8.
            ' Adding a field to the list means raising this bound too, or the new assignment
            ' throws IndexOutOfRangeException.
            Dim properties(8) As String
            Dim attributes(0) As Attribute
            properties(0) = "ProductId"
            properties(1) = "FacilityMasterCustomer"
            properties(2) = "FacilitySubCustomer"
            properties(3) = "AddedBy"
            properties(4) = "AddedOn"
            properties(5) = "ChangedBy"
            properties(6) = "ChangedOn"
            properties(7) = "ConcurrencyId"
            properties(8) = "Location"
            ' The filter uses a single attribute, so attributes() is sized to one slot.
            attributes(0) = New BindableAttribute(True)
            ' Only descriptors carrying BindableAttribute(True) pass this filter. The type is the
            ' one App resolves for IExhibitionProductLocation, not GetType(Me), so the grid
            ' follows whichever class that mapping returns.
            pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IExhibitionProductLocation)), attributes)
            ' Sort puts the descriptors named in this array first, in this order, and the
            ' remaining descriptors after them. A renamed property left out of the list still
            ' appears, but loses its place in the grid's column order.
            Return pdc.Sort(properties)
        End Function
#End Region


    End Class
End Namespace
