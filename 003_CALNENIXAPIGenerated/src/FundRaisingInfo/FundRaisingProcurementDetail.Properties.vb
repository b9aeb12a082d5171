' Supplies the data-facing half of FundRaisingProcurementDetail, implementing each member of
' IFundRaisingProcurementDetail through the inherited Getter and Setter, keyed by the property's
' own name. Values therefore live wherever the base object keeps them, not in fields here. The
' identifiers and the two quantities are read-write, while the audit columns, ConcurrencyId and
' the related-object properties expose only a getter. LocationName and ProcurementItemName differ:
' they read Friend fields declared in the other half of the class. PropertyDescriptors gives
' binding code the bindable properties, with the stored columns placed first in a fixed order.
Imports System
Imports System.ComponentModel

Namespace FundRaisingInfo
    Partial Public Class FundRaisingProcurementDetail

        ''' <summary>
        ''' Property: FundRaisingProcurementDetailId
        ''' </summary>
        Public Overridable Property FundRaisingProcurementDetailId() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.FundRaisingProcurementDetailId
            Get
                ' The key string must match the property name exactly. CType turns a Nothing value
                ' into 0 for Long, but a DBNull or non-numeric value makes it throw
                ' InvalidCastException.
                Return CType(Me.Getter("FundRaisingProcurementDetailId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Writes go through Setter with the same key the getter reads, so renaming the key
                ' on one side alone would split the value.
                Me.Setter("FundRaisingProcurementDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Property: FundRaisingProcurementId
        ''' </summary>
        Public Overridable Property FundRaisingProcurementId() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.FundRaisingProcurementId
            Get
                ' Uses the same keyed pattern. ProcurementInfo is read under its own key, so the
                ' id and the related object are fetched separately.
                Return CType(Me.Getter("FundRaisingProcurementId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("FundRaisingProcurementId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Property: FundRaisingProcurementLocationId
        ''' </summary>
        Public Overridable Property FundRaisingProcurementLocationId() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.FundRaisingProcurementLocationId
            Get
                Return CType(Me.Getter("FundRaisingProcurementLocationId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("FundRaisingProcurementLocationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Property: UnassignedQuantity
        ''' </summary>
        Public Overridable Property UnassignedQuantity() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.UnassignedQuantity
            Get
                ' Nothing in this class ties this value to AssignedQuantity; any Long passed in
                ' goes straight to Setter.
                Return CType(Me.Getter("UnassignedQuantity"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("UnassignedQuantity", Value)
            End Set
        End Property

        ''' <summary>
        ''' Property: AddedBy
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.AddedBy
            Get
                ' This property has no setter here. A Nothing value comes back as Nothing, because
                ' CType to String leaves it unchanged.
                Return CType(Me.Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Property: AddedOn
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.AddedOn
            Get
                ' A Nothing value converts to the default Date rather than raising an error, so an
                ' unset value looks the same as that default.
                Return CType(Me.Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Property: ChangedBy
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.ChangedBy
            Get
                Return CType(Me.Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Property: ChangedOn
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.ChangedOn
            Get
                Return CType(Me.Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Property: ConcurrencyId
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.ConcurrencyId
            Get
                ' There is no setter, so callers through this type can read ConcurrencyId but
                ' cannot assign it here.
                Return CType(Me.Getter("ConcurrencyId"), Long)
            End Get
        End Property


        ''' <summary>
        ''' Property: Histories
        ''' </summary>
        Public Overridable ReadOnly Property Histories() As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementHistories Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.Histories
            Get
                ' Related-object members cast the stored object to the interface type. A stored
                ' value of another type makes CType throw, and Nothing passes through as Nothing.
                Return CType(Me.Getter("Histories"), Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementHistories)
            End Get
        End Property


        ''' <summary>
        ''' Property: LocationInfo
        ''' </summary>
        Public Overridable ReadOnly Property LocationInfo() As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.LocationInfo
            Get
                Return CType(Me.Getter("LocationInfo"), Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation)
            End Get
        End Property


        ''' <summary>
        ''' Property: LocationName
        ''' </summary>
        Public Overridable ReadOnly Property LocationName() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.LocationName
            Get
                ' Reads the Friend field directly instead of calling Getter. Its value starts as
                ' String.Empty and changes only when code in the same assembly assigns the field.
                Return _LocationName
            End Get
        End Property


        ''' <summary>
        ''' Property: ProcurementInfo
        ''' </summary>
        Public Overridable ReadOnly Property ProcurementInfo() As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.ProcurementInfo
            Get
                Return CType(Me.Getter("ProcurementInfo"), Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement)
            End Get
        End Property


        ''' <summary>
        ''' Property: ProcurementItemName
        ''' </summary>
        Public Overridable ReadOnly Property ProcurementItemName() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.ProcurementItemName
            Get
                ' Follows the same field-backed pattern as LocationName, so this value is not
                ' reached through Getter or the keyed store.
                Return _ProcurementItemName
            End Get
        End Property


        ''' <summary>
        ''' Property: FundRaisingEventDetailId
        ''' </summary>
        Public Overridable Property FundRaisingEventDetailId() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.FundRaisingEventDetailId
            Get
                ' Links the detail to an event detail. FundRaisingEventInfo reads the related
                ' object under a separate key.
                Return CType(Me.Getter("FundRaisingEventDetailId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Property: AssignedQuantity
        ''' </summary>
        Public Overridable Property AssignedQuantity() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.AssignedQuantity
            Get
                ' Read through the keyed store like UnassignedQuantity, with the same CType
                ' conversion rules for Nothing and DBNull.
                Return CType(Me.Getter("AssignedQuantity"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("AssignedQuantity", Value)
            End Set
        End Property

        ''' <summary>
        ''' Property: FundRaisingEventInfo
        ''' </summary>
        Public Overridable ReadOnly Property FundRaisingEventInfo() As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail.FundRaisingEventInfo
            Get
                Return CType(Me.Getter("FundRaisingEventInfo"), Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
            End Get
        End Property


        ''' <summary>
        ''' Gets the available Property Descriptors for the object
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' The interface is first mapped to a concrete type, whose properties are then fetched
            ' with a BindableAttribute(True) argument. Sort places the eleven named columns first,
            ' in this order, and orders any other returned property by name. A grid thus shows
            ' FundRaisingProcurementDetailId first and AssignedQuantity eleventh, with unlisted
            ' properties such as Histories after it.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail)), _
                New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort( _
                New String() {"FundRaisingProcurementDetailId", _
                              "FundRaisingProcurementId", _
                              "FundRaisingProcurementLocationId", _
                              "UnassignedQuantity", _
                              "AddedBy", _
                              "AddedOn", _
                              "ChangedBy", _
                              "ChangedOn", _
                              "ConcurrencyId", _
                              "FundRaisingEventDetailId", _
                              "AssignedQuantity"})

        End Function

    End Class

End Namespace
