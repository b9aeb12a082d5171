' Defines the typed list for read-only credit card charge transaction records and the schema that
' maps each record property to a column of one database table. The collection's identity is set
' before its schema is built: InitializeClass stores the list and item interfaces and resolves
' concrete types for them, and InitializeSchema then reads the list interface's full name. Loading
' goes through Fill, which resets the shared Filter, keys it on the transaction id and calls the
' inherited parameterless Fill. The typed Item, Add, AddNew, CreateNew and Remove members pass
' through to the base collection, so callers work with the transaction interface instead of the
' generic business object.
Namespace CreditCardInfo
''' <summary>
''' The Serializable attribute goes with the constructor taking SerializationInfo and
''' StreamingContext, which rebuilds the collection when it is deserialized; the two binding
''' attributes mark the type for data binding as a bindable list.
''' </summary>
<System.Serializable(), _
System.ComponentModel.Bindable(True), _
System.ComponentModel.ListBindable(True), _
System.ComponentModel.Description("A collection of CreditCardPCChargeTransaction objects.")> _
Public Class CreditCardPCChargeTransactions
	Inherits Core.BusinessObjectCollection
	Implements API.CreditCardInfo.ICreditCardPCChargeTransactions

	''' <summary>
	''' Returns Nothing for an index outside the list instead of throwing, so callers must check the
	''' result for Nothing.
	''' </summary>
	Public Default ReadOnly Property Item(ByVal nIndex As Integer) As API.CreditCardInfo.ICreditCardPCChargeTransaction Implements API.CreditCardInfo.ICreditCardPCChargeTransactions.Item
		Get
			' With 3 items, indexes 0 to 2 pass; 3 or -1 fail the test and give Nothing. And
			' evaluates both sides here, which is harmless because both are plain comparisons.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				' The base item is an IBusinessObject and is returned here as the transaction
				' interface.
				Return MyBase.Item(nIndex)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Creates an empty collection with no organization or parent; all setup is left to the base
	''' constructor.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes the organization and organization unit ids to the base collection, which keeps them.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates the collection as a named child of ParentObject. A non-empty Name is kept by
	''' InitializeClass and is not replaced by the default.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor; the base restores its state from the SerializationInfo stream.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets the collection's identity. It must run before InitializeSchema, because that method
	''' reads _ListInterface.FullName and would fail if the interface were still unset.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' Only an empty name gets the default. A name already given through the (Name,
		' ParentObject) constructor stays as it was.
		If Name.Length = 0 Then
			Name = "CreditCardPCChargeTransactions"
		End If
		CALNENIXNamespace = Enumerations.NamespaceEnum.CreditCardInfo
		' The interface is stored first because the concrete list type is looked up from it on the
		' next line.
		_ListInterface = GetType(API.CreditCardInfo.ICreditCardPCChargeTransactions)
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

		_ItemInterface = GetType(API.CreditCardInfo.ICreditCardPCChargeTransaction)
		' The resolved item type is the one whose static PropertyDescriptors method is also looked
		' up by the shared PropertyDescriptors function below.
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' Loads the transactions that match one transaction id, which is the schema's key column at
	''' position 1.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal PccTransactionId As String)
		' Clearing the filter first stops criteria from an earlier Fill from being combined with
		' this one.
		Filter.Reset()
		Me.Filter.Add("PccTransactionId", PccTransactionId)
		' Calls the inherited parameterless Fill, which runs the query with the filter just set.
		Fill()
	End Sub

	''' <summary>
	''' Returns the index the new item is expected to have. With 2 items before the call, Count
	''' becomes 3 and the result is 2. This assumes the base Add puts the item at the end.
	''' </summary>
	Public Overloads Function Add(ByVal Item As API.CreditCardInfo.ICreditCardPCChargeTransaction) As Integer Implements API.CreditCardInfo.ICreditCardPCChargeTransactions.Add
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

	Public Overloads Function AddNew() As API.CreditCardInfo.ICreditCardPCChargeTransaction Implements API.CreditCardInfo.ICreditCardPCChargeTransactions.AddNew
		' The cast reaches the AddNew of the BindingList(Of IBusinessObject) base that this method
		' hides; calling Me.AddNew() here would call this method again without end.
		' BindingList.AddNew adds the new item to the list at once, and a bound control can still
		' cancel it.
		Return DirectCast(Me, System.ComponentModel.BindingList(Of Core.IBusinessObject)).AddNew()
	End Function

	''' <summary>
	''' Unlike AddNew, this builds the item through BaseCreateNew and does not go through the
	''' BindingList add path.
	''' </summary>
	Public Overloads Function CreateNew() As API.CreditCardInfo.ICreditCardPCChargeTransaction Implements API.CreditCardInfo.ICreditCardPCChargeTransactions.CreateNew
		Dim item As Core.IBusinessObject = BaseCreateNew()
		' Marks the item as new, so that later handling of it can tell it apart from an item
		' loaded by Fill.
		item.IsNewObjectFlag = True
		Return item
	End Function

	''' <summary>
	''' Takes the item out of the list through the base collection; no further handling is done
	''' here.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As API.CreditCardInfo.ICreditCardPCChargeTransaction) Implements API.CreditCardInfo.ICreditCardPCChargeTransactions.Remove
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Builds one schema for the table, with one property info for each mapped column, and
	''' registers it at the end. Every entry is set to AccessModifiers.Read.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim schema As Core.ISchema = New Core.Schema()
		' The schema is named after the list interface's full name, which InitializeClass must
		' already have set.
		schema.Name = Me._ListInterface.FullName
		schema.ItemCaption = "CreditCard PCCharge Transaction"
		schema.TableName = "CCP_PCCHARGE_TXN"
		' Marks the source as a table rather than another kind of database object.
		schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

		' Each entry pairs a property Name with its ColumnName, its type, a display Caption and a
		' TypeRef domain; string entries also get a MaxLength that caps their length.
		Dim pccTransactionIdInfo As New Core.StringValuePropertyInfo
		With pccTransactionIdInfo
			.Name = "PccTransactionId"
			.ColumnName = "PCC_TXN_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "PCC Txn Number"
			.Description = "This value property displays the PCC transaction number."
			.IsValueType = True
			' PccTransactionId is one of the few entries marked required; the others are
			' Itemnumber, TransIndicator and AddedBy.
			.IsRequired = True
			' KeyPosition 1 makes this the first (and here the only) key column, which is the
			' column Fill(PccTransactionId) filters on.
			.KeyPosition = 1
			.MaxLength = 10
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(pccTransactionIdInfo)

		' The flag is held as a Boolean, but its domain is a yes/no TypeRef instead of a bit type.
		Dim settledFlagInfo As New Core.BooleanValuePropertyInfo
		With settledFlagInfo
			.Name = "SettledFlag"
			.ColumnName = "SETTLED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Settled"
			.Description = "This value property allows for the setting of the Settled flag."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "YES_NO"
		End With
		schema.Add(settledFlagInfo)

		Dim ticketInfo As New Core.StringValuePropertyInfo
		With ticketInfo
			.Name = "Ticket"
			.ColumnName = "TICKET"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Ticket"
			.Description = "This value property displays the ticket."
			.IsValueType = True
			.MaxLength = 10
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(ticketInfo)

		' The date part is a true Date, while the time-of-day is kept apart as an 8-character
		' string in the next entry.
		Dim ddateInfo As New Core.DateValuePropertyInfo
		With ddateInfo
			.Name = "Ddate"
			.ColumnName = "DDATE"
			.Type = GetType(Date)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Ddate"
			.Description = "This value property displays the date."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "datetime"
		End With
		schema.Add(ddateInfo)

		Dim timeInfo As New Core.StringValuePropertyInfo
		With timeInfo
			.Name = "Time"
			.ColumnName = "TIME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Time"
			.Description = "This value property displays the time."
			.IsValueType = True
			.MaxLength = 8
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(timeInfo)

		Dim stationInfo As New Core.StringValuePropertyInfo
		With stationInfo
			.Name = "Station"
			.ColumnName = "STATION"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Station"
			.Description = "This value property displays the station."
			.IsValueType = True
			.MaxLength = 8
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(stationInfo)

		Dim processorInfo As New Core.StringValuePropertyInfo
		With processorInfo
			.Name = "Processor"
			.ColumnName = "PROCESSOR"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Processor"
			.Description = "This value property displays the processor."
			.IsValueType = True
			.MaxLength = 4
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(processorInfo)

		Dim tidInfo As New Core.StringValuePropertyInfo
		With tidInfo
			.Name = "Tid"
			.ColumnName = "TID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "T ID"
			.Description = "This value property displays the 'T' ID."
			.IsValueType = True
			.MaxLength = 32
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(tidInfo)

		Dim cardInfo As New Core.StringValuePropertyInfo
		With cardInfo
			.Name = "Card"
			.ColumnName = "CARD"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Card"
			.Description = "This value property displays the card."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(cardInfo)

		Dim issuerInfo As New Core.StringValuePropertyInfo
		With issuerInfo
			.Name = "Issuer"
			.ColumnName = "ISSUER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Issuer"
			.Description = "This value property displays the issuer."
			.IsValueType = True
			.MaxLength = 4
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(issuerInfo)

		Dim memberInfo As New Core.StringValuePropertyInfo
		With memberInfo
			.Name = "Member"
			.ColumnName = "MEMBER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Member"
			.Description = "This value property displays the member."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(memberInfo)

		Dim expdateInfo As New Core.StringValuePropertyInfo
		With expdateInfo
			.Name = "Expdate"
			.ColumnName = "EXPDATE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Expiration"
			.Description = "This value property displays the expiration date."
			.IsValueType = True
			.MaxLength = 4
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(expdateInfo)

		' Integer entries get MinValue and MaxValue bounds that match their digit widths: ±99999
		' allows five digits, so 123456 is out of range.
		Dim actionInfo As New Core.IntegerValuePropertyInfo
		With actionInfo
			.Name = "Action"
			.ColumnName = "ACTION"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Action"
			.Description = "This value property displays the action."
			.IsValueType = True
			.MinValue = -99999
			.MaxValue = 99999
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "numeric"
		End With
		schema.Add(actionInfo)

		' ±9 allows one signed digit, so this value is limited to -9 through 9; Periodicpayment
		' and TransIndicator use the same bounds.
		Dim manualInfo As New Core.IntegerValuePropertyInfo
		With manualInfo
			.Name = "Manual"
			.ColumnName = "MANUAL"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Manual"
			.Description = "Manual"
			.IsValueType = True
			.MinValue = -9
			.MaxValue = 9
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "numeric"
		End With
		schema.Add(manualInfo)

		Dim retaciInfo As New Core.StringValuePropertyInfo
		With retaciInfo
			.Name = "Retaci"
			.ColumnName = "RETACI"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Retaci"
			.Description = "Retaci"
			.IsValueType = True
			.MaxLength = 1
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "char"
		End With
		schema.Add(retaciInfo)

		Dim respcodeInfo As New Core.StringValuePropertyInfo
		With respcodeInfo
			.Name = "Respcode"
			.ColumnName = "RESPCODE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Response Code"
			.Description = "This value property displays the response code."
			.IsValueType = True
			.MaxLength = 2
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(respcodeInfo)

		Dim downgradeInfo As New Core.StringValuePropertyInfo
		With downgradeInfo
			.Name = "Downgrade"
			.ColumnName = "DOWNGRADE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Downgrade"
			.Description = "This value property displays the downgrade."
			.IsValueType = True
			.MaxLength = 2
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(downgradeInfo)

		' Date and time of the transaction are kept as strings of at most 6 characters, not as a
		' Date, so no date checking applies to them.
		Dim transdateInfo As New Core.StringValuePropertyInfo
		With transdateInfo
			.Name = "Transdate"
			.ColumnName = "TRANSDATE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Txn Date"
			.Description = "This value property displays the transaction date."
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(transdateInfo)

		Dim transtimeInfo As New Core.StringValuePropertyInfo
		With transtimeInfo
			.Name = "Transtime"
			.ColumnName = "TRANSTIME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Txn Time"
			.Description = "This value property displays the transaction time."
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(transtimeInfo)

		' This entry uses its own credit card number TypeRef instead of the plain varchar used by
		' the Card column.
		Dim encryptedcardInfo As New Core.StringValuePropertyInfo
		With encryptedcardInfo
			.Name = "Encryptedcard"
			.ColumnName = "ENCRYPTEDCARD"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Encrypted Card"
			.Description = "This value property displays the encrypted card number."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "CREDIT_CARD_NUMBER"
		End With
		schema.Add(encryptedcardInfo)

		Dim periodicpaymentInfo As New Core.IntegerValuePropertyInfo
		With periodicpaymentInfo
			.Name = "Periodicpayment"
			.ColumnName = "PERIODICPAYMENT"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Periodic Payment"
			.Description = "This value property shows if this payment will be periodic."
			.IsValueType = True
			.MinValue = -9
			.MaxValue = 9
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "numeric"
		End With
		schema.Add(periodicpaymentInfo)

		' Long entries allow ten signed digits: 9999999999 is the largest accepted value, and
		' 10000000000 is out of range.
		Dim batchnumberInfo As New Core.LongValuePropertyInfo
		With batchnumberInfo
			.Name = "Batchnumber"
			.ColumnName = "BATCHNUMBER"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Batch"
			.Description = "This value property displays the batch number."
			.IsValueType = True
			.MinValue = -9999999999L
			.MaxValue = 9999999999L
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "numeric"
		End With
		schema.Add(batchnumberInfo)

		Dim itemnumberInfo As New Core.LongValuePropertyInfo
		With itemnumberInfo
			.Name = "Itemnumber"
			.ColumnName = "ITEMNUMBER"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Item Number"
			.Description = "This value property displays the item number."
			.IsValueType = True
			.IsRequired = True
			.MinValue = -9999999999L
			.MaxValue = 9999999999L
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "numeric"
		End With
		schema.Add(itemnumberInfo)

		Dim cvv2RespInfo As New Core.StringValuePropertyInfo
		With cvv2RespInfo
			.Name = "Cvv2Resp"
			.ColumnName = "CVV2_RESP"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Security Number"
			.Description = "This value property displays the credit card's security number."
			.IsValueType = True
			.MaxLength = 2
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(cvv2RespInfo)

		' Decimal amounts are bounded at ±9999999999999.99, which is 13 whole digits plus 2
		' decimal places; Taxamount, PostAmount and TotalAuth use the same bounds and the same
		' AMOUNT TypeRef.
		Dim amountInfo As New Core.DecimalValuePropertyInfo
		With amountInfo
			.Name = "Amount"
			.ColumnName = "AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Payment Amount"
			.Description = "This value property displays the amount to be charged."
			.IsValueType = True
			.MinValue = -9999999999999.99D
			.MaxValue = 9999999999999.99D
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "AMOUNT"
		End With
		schema.Add(amountInfo)

		' The property is named Reference but maps to the shorter column name REF.
		Dim referenceInfo As New Core.StringValuePropertyInfo
		With referenceInfo
			.Name = "Reference"
			.ColumnName = "REF"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Credit Card Number"
			.Description = "This value property displays the credit card number."
			.IsValueType = True
			.MaxLength = 8
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(referenceInfo)

		Dim zipInfo As New Core.StringValuePropertyInfo
		With zipInfo
			.Name = "Zip"
			.ColumnName = "ZIP"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Postal Code"
			.Description = "This value property displays the credit card owner's zip code."
			.IsValueType = True
			.MaxLength = 9
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(zipInfo)

		Dim streetInfo As New Core.StringValuePropertyInfo
		With streetInfo
			.Name = "Street"
			.ColumnName = "STREET"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Address"
			.Description = "This value property displays the credit card owner's address."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(streetInfo)

		Dim resultInfo As New Core.StringValuePropertyInfo
		With resultInfo
			.Name = "Result"
			.ColumnName = "RESULT"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Result"
			.Description = "This value property displays the result."
			.IsValueType = True
			.MaxLength = 21
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(resultInfo)

		Dim authInfo As New Core.StringValuePropertyInfo
		With authInfo
			.Name = "Auth"
			.ColumnName = "AUTH"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Authorization"
			.Description = "This value property displays the authorization code."
			.IsValueType = True
			.MaxLength = 16
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(authInfo)

		Dim resultReferenceInfo As New Core.StringValuePropertyInfo
		With resultReferenceInfo
			.Name = "ResultReference"
			.ColumnName = "RESULT_REF"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Reference Number"
			.Description = "This value property displays the reference number."
			.IsValueType = True
			.MaxLength = 16
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(resultReferenceInfo)

		Dim resultAddInfo As New Core.StringValuePropertyInfo
		With resultAddInfo
			.Name = "ResultAdd"
			.ColumnName = "RESULT_ADD"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Result Add"
			.Description = "This value property displays additional results."
			.IsValueType = True
			.MaxLength = 1
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "char"
		End With
		schema.Add(resultAddInfo)

		Dim responseInfo As New Core.StringValuePropertyInfo
		With responseInfo
			.Name = "Response"
			.ColumnName = "RESPONSE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Response"
			.Description = "This value property displays the response."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(responseInfo)

		Dim cidnumberInfo As New Core.StringValuePropertyInfo
		With cidnumberInfo
			.Name = "Cidnumber"
			.ColumnName = "CIDNUMBER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "CID Number"
			.Description = "This value property displays the CID number."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(cidnumberInfo)

		Dim taxamountInfo As New Core.DecimalValuePropertyInfo
		With taxamountInfo
			.Name = "Taxamount"
			.ColumnName = "TAXAMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Tax Amount"
			.Description = "This value property displays the tax amount."
			.IsValueType = True
			.MinValue = -9999999999999.99D
			.MaxValue = 9999999999999.99D
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "AMOUNT"
		End With
		schema.Add(taxamountInfo)

		Dim postAmountInfo As New Core.DecimalValuePropertyInfo
		With postAmountInfo
			.Name = "PostAmount"
			.ColumnName = "POST_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Posted Amount"
			.Description = "This value property displays the posted amount."
			.IsValueType = True
			.MinValue = -9999999999999.99D
			.MaxValue = 9999999999999.99D
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "AMOUNT"
		End With
		schema.Add(postAmountInfo)

		Dim totalAuthInfo As New Core.DecimalValuePropertyInfo
		With totalAuthInfo
			.Name = "TotalAuth"
			.ColumnName = "TOTAL_AUTH"
			.Type = GetType(Decimal)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Total Authorized"
			.Description = "This value property displays the total that has been authorized."
			.IsValueType = True
			.MinValue = -9999999999999.99D
			.MaxValue = 9999999999999.99D
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "AMOUNT"
		End With
		schema.Add(totalAuthInfo)

		Dim indInfo As New Core.StringValuePropertyInfo
		With indInfo
			.Name = "Ind"
			.ColumnName = "IND"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Ind"
			.Description = "This value property displays the IND."
			.IsValueType = True
			.MaxLength = 3
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(indInfo)

		Dim tranidInfo As New Core.StringValuePropertyInfo
		With tranidInfo
			.Name = "Tranid"
			.ColumnName = "TRANID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Txn Number"
			.Description = "This value property displays the transaction number."
			.IsValueType = True
			.MaxLength = 15
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(tranidInfo)

		Dim valcodeInfo As New Core.StringValuePropertyInfo
		With valcodeInfo
			.Name = "Valcode"
			.ColumnName = "VALCODE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Validation Code"
			.Description = "This value property displays the validation code."
			.IsValueType = True
			.MaxLength = 4
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(valcodeInfo)

		Dim msiInfo As New Core.StringValuePropertyInfo
		With msiInfo
			.Name = "Msi"
			.ColumnName = "MSI"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "MSI"
			.Description = "This value property displays the MSI."
			.IsValueType = True
			.MaxLength = 1
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "char"
		End With
		schema.Add(msiInfo)

		Dim retInfo As New Core.StringValuePropertyInfo
		With retInfo
			.Name = "Ret"
			.ColumnName = "RET"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Ret"
			.Description = "Ret"
			.IsValueType = True
			.MaxLength = 6
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		schema.Add(retInfo)

		Dim pemInfo As New Core.StringValuePropertyInfo
		With pemInfo
			.Name = "Pem"
			.ColumnName = "PEM"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Pam"
			.Description = "Pam"
			.IsValueType = True
			.MaxLength = 1
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "char"
		End With
		schema.Add(pemInfo)

		' Required integer limited to one signed digit, -9 through 9.
		Dim transIndicatorInfo As New Core.IntegerValuePropertyInfo
		With transIndicatorInfo
			.Name = "TransIndicator"
			.ColumnName = "TRANS_INDICATOR"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Txn Indicator"
			.Description = "This value property displays the transaction indicator."
			.IsValueType = True
			.IsRequired = True
			.MinValue = -9
			.MaxValue = 9
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "numeric"
		End With
		schema.Add(transIndicatorInfo)

		Dim reqaciInfo As New Core.StringValuePropertyInfo
		With reqaciInfo
			.Name = "Reqaci"
			.ColumnName = "REQACI"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Reqaci"
			.Description = "Reqaci"
			.IsValueType = True
			.MaxLength = 1
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "char"
		End With
		schema.Add(reqaciInfo)

		' AddedBy maps to the ADDOPER column and AddedOn to ADDDATE, so these property names
		' differ from their column names.
		Dim addedByInfo As New Core.StringValuePropertyInfo
		With addedByInfo
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			' The all-caps rule applies to this user id only; no other entry in the schema sets
			' Capitalization.
			.Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "USER_ID"
		End With
		schema.Add(addedByInfo)

		Dim addedOnInfo As New Core.DateValuePropertyInfo
		With addedOnInfo
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Read
			.TypeRef = "datetime"
		End With
		schema.Add(addedOnInfo)

		' The schema is registered only after every property info has been added to it.
		Schemas.Add(schema)
	End Sub

	''' <summary>
	''' Shared, so property descriptors for the item type can be had without a collection or an item
	''' instance.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Resolves the concrete item type from the item interface, the same lookup InitializeClass
		' uses for _ItemType.
		Dim typeO As Type = [Global].App.GetAPITypeForInterface(GetType(API.CreditCardInfo.ICreditCardPCChargeTransaction))
		' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
		' the item type be found. If more than one public static overload with this name exists,
		' GetMethod throws AmbiguousMatchException.
		Dim mi As Reflection.MethodInfo = typeO.GetMethod("PropertyDescriptors",
														  Reflection.BindingFlags.FlattenHierarchy _
															  Or Reflection.BindingFlags.Static _
															  Or Reflection.BindingFlags.Public)

		' If the item type has no such method, the descriptors come from standard TypeDescriptor
		' reflection over its public properties.
		If mi Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(typeO)
		Else
			' Invoked with no target because the method is static and with no arguments. The
			' Object result is converted to PropertyDescriptorCollection on return.
			Return mi.Invoke(Nothing, Nothing)
		End If
	End Function

End Class
End Namespace
