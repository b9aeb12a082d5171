' Holds one credit card transaction record as a business object. Every field is stored and read
' through the inherited Getter and Setter, keyed by a string equal to the property name. The
' constructors only forward to the base class, so setup for a new, collection-owned, row-backed,
' schema-built or deserialized instance happens there. ContainerType names
' CreditCardPCChargeTransactions as the collection type. The shared PropertyDescriptors function
' gives editors the bindable properties of the API type registered for
' ICreditCardPCChargeTransaction, ordered by a fixed name list that mirrors the properties
' declared here.
Imports System.ComponentModel

Namespace CreditCardInfo
''' <summary>
''' The Description text is what component-model tools show for the type, and Serializable marks it
''' for runtime serialization, which uses the SerializationInfo constructor below when reading an
''' instance back.
''' </summary>
<Description("CreditCard PCCharge Transaction"),Serializable()> _
Public Class CreditCardPCChargeTransaction
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction

	''' <summary>
	''' Parameterless construction leaves all setup to the base class, and no field values are
	''' assigned here.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Passes Nothing for the row, so the object is tied to the collection without an existing
	''' DataRow, and the base class decides what happens in that case.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	''' <summary>
	''' Hands both the owning collection and an existing DataRow to the base class, and this class
	''' does not touch the row itself.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub
	''' <summary>
	''' Builds the object from a schema instead of a container, with the base class handling the
	''' schema.
	''' </summary>
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard signature the runtime looks for on
    ''' ISerializable types, and all restoring of state is left to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

	''' <summary>
	''' Overrides the base to report which collection type holds these objects, so keep it pointing
	''' at the matching collection class if either is renamed.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(CreditCardPCChargeTransactions)
		End Get
	End Property


	''' <summary>
	''' Each property below follows the same pattern: the getter calls Getter(Of T) and the setter
	''' calls Setter with a key string identical to the property name. Renaming a property therefore
	''' means changing that string and the matching entry in PropertyDescriptors too, or the value
	''' and editor ordering will refer to a different or missing field.
	''' </summary>
	Public Overridable Property PccTransactionId() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.PccTransactionId
		Get
			Return Getter(Of String)("PccTransactionId")
		End Get
		Set
			Setter("PccTransactionId", Value)
		End Set
	End Property

	''' <summary>
	''' Read through Getter(Of Boolean), and the type argument is the only thing that differs from
	''' the String fields.
	''' </summary>
	Public Overridable Property SettledFlag() As Boolean Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.SettledFlag
		Get
			Return Getter(Of Boolean)("SettledFlag")
		End Get
		Set
			Setter("SettledFlag", Value)
		End Set
	End Property

	Public Overridable Property Ticket() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Ticket
		Get
			Return Getter(Of String)("Ticket")
		End Get
		Set
			Setter("Ticket", Value)
		End Set
	End Property

	''' <summary>
	''' Ddate is a Date while Time beside it is a String, and this class keeps them as separate
	''' fields and never combines them.
	''' </summary>
	Public Overridable Property Ddate() As Date Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Ddate
		Get
			Return Getter(Of Date)("Ddate")
		End Get
		Set
			Setter("Ddate", Value)
		End Set
	End Property

	Public Overridable Property Time() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Time
		Get
			Return Getter(Of String)("Time")
		End Get
		Set
			Setter("Time", Value)
		End Set
	End Property

	Public Overridable Property Station() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Station
		Get
			Return Getter(Of String)("Station")
		End Get
		Set
			Setter("Station", Value)
		End Set
	End Property

	Public Overridable Property Processor() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Processor
		Get
			Return Getter(Of String)("Processor")
		End Get
		Set
			Setter("Processor", Value)
		End Set
	End Property

	Public Overridable Property Tid() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Tid
		Get
			Return Getter(Of String)("Tid")
		End Get
		Set
			Setter("Tid", Value)
		End Set
	End Property

	''' <summary>
	''' Card and Encryptedcard are two independent string fields, and this class neither transforms
	''' nor masks either value.
	''' </summary>
	Public Overridable Property Card() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Card
		Get
			Return Getter(Of String)("Card")
		End Get
		Set
			Setter("Card", Value)
		End Set
	End Property

	Public Overridable Property Issuer() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Issuer
		Get
			Return Getter(Of String)("Issuer")
		End Get
		Set
			Setter("Issuer", Value)
		End Set
	End Property

	Public Overridable Property Member() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Member
		Get
			Return Getter(Of String)("Member")
		End Get
		Set
			Setter("Member", Value)
		End Set
	End Property

	Public Overridable Property Expdate() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Expdate
		Get
			Return Getter(Of String)("Expdate")
		End Get
		Set
			Setter("Expdate", Value)
		End Set
	End Property

	''' <summary>
	''' Action and Manual are plain Integers with no range check here, so any value is passed to
	''' Setter as given.
	''' </summary>
	Public Overridable Property Action() As Integer Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Action
		Get
			Return Getter(Of Integer)("Action")
		End Get
		Set
			Setter("Action", Value)
		End Set
	End Property

	Public Overridable Property Manual() As Integer Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Manual
		Get
			Return Getter(Of Integer)("Manual")
		End Get
		Set
			Setter("Manual", Value)
		End Set
	End Property

	Public Overridable Property Retaci() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Retaci
		Get
			Return Getter(Of String)("Retaci")
		End Get
		Set
			Setter("Retaci", Value)
		End Set
	End Property

	Public Overridable Property Respcode() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Respcode
		Get
			Return Getter(Of String)("Respcode")
		End Get
		Set
			Setter("Respcode", Value)
		End Set
	End Property

	Public Overridable Property Downgrade() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Downgrade
		Get
			Return Getter(Of String)("Downgrade")
		End Get
		Set
			Setter("Downgrade", Value)
		End Set
	End Property

	''' <summary>
	''' Transdate and Transtime are stored as strings, independent of the Date-typed Ddate, and
	''' nothing here converts between them.
	''' </summary>
	Public Overridable Property Transdate() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Transdate
		Get
			Return Getter(Of String)("Transdate")
		End Get
		Set
			Setter("Transdate", Value)
		End Set
	End Property

	Public Overridable Property Transtime() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Transtime
		Get
			Return Getter(Of String)("Transtime")
		End Get
		Set
			Setter("Transtime", Value)
		End Set
	End Property

	Public Overridable Property Encryptedcard() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Encryptedcard
		Get
			Return Getter(Of String)("Encryptedcard")
		End Get
		Set
			Setter("Encryptedcard", Value)
		End Set
	End Property

	''' <summary>
	''' Periodicpayment is an Integer passed to Setter unchecked, like Action and Manual.
	''' </summary>
	Public Overridable Property Periodicpayment() As Integer Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Periodicpayment
		Get
			Return Getter(Of Integer)("Periodicpayment")
		End Get
		Set
			Setter("Periodicpayment", Value)
		End Set
	End Property

	''' <summary>
	''' Batchnumber and Itemnumber use Long rather than Integer, so values above Integer.MaxValue
	''' (2,147,483,647), such as 3,000,000,000, still fit.
	''' </summary>
	Public Overridable Property Batchnumber() As Long Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Batchnumber
		Get
			Return Getter(Of Long)("Batchnumber")
		End Get
		Set
			Setter("Batchnumber", Value)
		End Set
	End Property

	Public Overridable Property Itemnumber() As Long Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Itemnumber
		Get
			Return Getter(Of Long)("Itemnumber")
		End Get
		Set
			Setter("Itemnumber", Value)
		End Set
	End Property

	Public Overridable Property Cvv2Resp() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Cvv2Resp
		Get
			Return Getter(Of String)("Cvv2Resp")
		End Get
		Set
			Setter("Cvv2Resp", Value)
		End Set
	End Property

	''' <summary>
	''' Amount, Taxamount, PostAmount and TotalAuth are all separate Decimal fields, and no property
	''' here derives one from the others. Setting Amount to 10.00 and Taxamount to 0.80 leaves
	''' TotalAuth unchanged until it is set itself.
	''' </summary>
	Public Overridable Property Amount() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Amount
		Get
			Return Getter(Of Decimal)("Amount")
		End Get
		Set
			Setter("Amount", Value)
		End Set
	End Property

	Public Overridable Property Reference() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Reference
		Get
			Return Getter(Of String)("Reference")
		End Get
		Set
			Setter("Reference", Value)
		End Set
	End Property

	''' <summary>
	''' Zip and Street are passed to Setter as given, with no format or length check in this class.
	''' </summary>
	Public Overridable Property Zip() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Zip
		Get
			Return Getter(Of String)("Zip")
		End Get
		Set
			Setter("Zip", Value)
		End Set
	End Property

	Public Overridable Property Street() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Street
		Get
			Return Getter(Of String)("Street")
		End Get
		Set
			Setter("Street", Value)
		End Set
	End Property

	Public Overridable Property Result() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Result
		Get
			Return Getter(Of String)("Result")
		End Get
		Set
			Setter("Result", Value)
		End Set
	End Property

	Public Overridable Property Auth() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Auth
		Get
			Return Getter(Of String)("Auth")
		End Get
		Set
			Setter("Auth", Value)
		End Set
	End Property

	Public Overridable Property ResultReference() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.ResultReference
		Get
			Return Getter(Of String)("ResultReference")
		End Get
		Set
			Setter("ResultReference", Value)
		End Set
	End Property

	Public Overridable Property ResultAdd() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.ResultAdd
		Get
			Return Getter(Of String)("ResultAdd")
		End Get
		Set
			Setter("ResultAdd", Value)
		End Set
	End Property

	Public Overridable Property Response() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Response
		Get
			Return Getter(Of String)("Response")
		End Get
		Set
			Setter("Response", Value)
		End Set
	End Property

	Public Overridable Property Cidnumber() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Cidnumber
		Get
			Return Getter(Of String)("Cidnumber")
		End Get
		Set
			Setter("Cidnumber", Value)
		End Set
	End Property

	Public Overridable Property Taxamount() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Taxamount
		Get
			Return Getter(Of Decimal)("Taxamount")
		End Get
		Set
			Setter("Taxamount", Value)
		End Set
	End Property

	Public Overridable Property PostAmount() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.PostAmount
		Get
			Return Getter(Of Decimal)("PostAmount")
		End Get
		Set
			Setter("PostAmount", Value)
		End Set
	End Property

	Public Overridable Property TotalAuth() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.TotalAuth
		Get
			Return Getter(Of Decimal)("TotalAuth")
		End Get
		Set
			Setter("TotalAuth", Value)
		End Set
	End Property

	Public Overridable Property Ind() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Ind
		Get
			Return Getter(Of String)("Ind")
		End Get
		Set
			Setter("Ind", Value)
		End Set
	End Property

	Public Overridable Property Tranid() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Tranid
		Get
			Return Getter(Of String)("Tranid")
		End Get
		Set
			Setter("Tranid", Value)
		End Set
	End Property

	Public Overridable Property Valcode() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Valcode
		Get
			Return Getter(Of String)("Valcode")
		End Get
		Set
			Setter("Valcode", Value)
		End Set
	End Property

	Public Overridable Property Msi() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Msi
		Get
			Return Getter(Of String)("Msi")
		End Get
		Set
			Setter("Msi", Value)
		End Set
	End Property

	Public Overridable Property Ret() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Ret
		Get
			Return Getter(Of String)("Ret")
		End Get
		Set
			Setter("Ret", Value)
		End Set
	End Property

	Public Overridable Property Pem() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Pem
		Get
			Return Getter(Of String)("Pem")
		End Get
		Set
			Setter("Pem", Value)
		End Set
	End Property

	''' <summary>
	''' TransIndicator, like Action and Periodicpayment, is an Integer stored without any check in
	''' this class.
	''' </summary>
	Public Overridable Property TransIndicator() As Integer Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.TransIndicator
		Get
			Return Getter(Of Integer)("TransIndicator")
		End Get
		Set
			Setter("TransIndicator", Value)
		End Set
	End Property

#Region "REFLECTION HELPER"

	''' <summary>
	''' Reqaci sits inside the reflection region but is an ordinary read/write field like the ones
	''' above, and it is listed in PropertyDescriptors.
	''' </summary>
	Public Overridable Property Reqaci() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction.Reqaci
		Get
			Return Getter(Of String)("Reqaci")
		End Get
		Set
			Setter("Reqaci", Value)
		End Set
	End Property


	''' <summary>
	''' AddedBy and AddedOn have no setter here: they satisfy IAddTrace as read-only values obtained
	''' through Getter, so this class gives callers no way to change them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.Core.IAddTrace.AddedBy
		Get
			Return Getter(Of String)("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.Core.IAddTrace.AddedOn
		Get
			Return Getter(Of Date)("AddedOn")
		End Get
	End Property


    '''<Summary>
    '''Provides the metadata and collection of property descriptors for the editor.
    '''</Summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Fixed display order for the editor, whose entries must match property names exactly.
        ' Sort matches descriptors by name, so a misspelled entry simply has no effect on the
        ' ordering.
        Dim Properties() As String = _
            {"PccTransactionId", "SettledFlag", "Ticket", "Ddate", "Time", "Station", "Processor", "Tid", "Card", "Issuer", "Member", "Expdate", "Action", "Manual", "Retaci", "Respcode", "Downgrade", "Transdate", "Transtime", "Encryptedcard", "Periodicpayment", "Batchnumber", "Itemnumber", "Cvv2Resp", "Amount", "Reference", "Zip", "Street", "Result", "Auth", "ResultReference", "ResultAdd", "Response", "Cidnumber", "Taxamount", "PostAmount", "TotalAuth", "Ind", "Tranid", "Valcode", "Msi", "Ret", "Pem", "TransIndicator", "Reqaci", "AddedBy", "AddedOn"}
        ' A one-element filter so that only properties carrying BindableAttribute(True) are
        ' requested.
        Dim Attributes(0) As Attribute : Attributes(0) = New BindableAttribute(True)
        ' Descriptors come from the API type that Global.App maps to the interface, not
        ' necessarily this class, and are looked up through the shared TypeCache with the bindable
        ' filter.
        Dim pdc As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction)), Attributes)

        ' Sort returns a new collection with the names in Properties first, in that order, and any
        ' other returned descriptors after them in the default alphabetical order. A bindable
        ' property missing from the list would therefore appear after AddedOn.
        Return pdc.Sort(Properties)

    End Function

#End Region

End Class

End Namespace
