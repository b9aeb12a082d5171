' Holds a list of transcript product items and describes how they map to the TRN_PRODUCT table.
' InitializeClass sets a default name and resolves the list and item interfaces to concrete types
' through App.GetAPITypeForInterface. InitializeSchema registers a schema whose entries link each
' property to a column and give its type, range and required flag. Fill(ProductId) narrows loading
' to one product by resetting the filter before calling the inherited Fill. The typed members cast
' between ITranscriptProduct and the base IBusinessObject.
Namespace TranscriptInfo


	<Serializable()> _
	<System.ComponentModel.Description("A collection of TranscriptProduct objects.")> _
	<System.ComponentModel.ListBindableAttribute(True)> _
	<System.ComponentModel.BindableAttribute(True)> _
	Public Class TranscriptProducts
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProducts

#Region " Constructors "

		''' <summary>
		''' All four constructors only forward their arguments to the base collection.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region " Public Methods "

		''' <summary>
		''' A non-empty Name is left unchanged; Name.Length requires Name not to be Nothing.
		''' </summary>
		Protected Overloads Overrides Sub InitializeClass()

			If Name.Length = 0 Then
				Name = "TranscriptProducts"
			End If
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo
			_ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProducts)
			' Each interface is mapped to its concrete API type, so the list and item types are
			' whatever App registers for them.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProduct)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Shadows the base indexer with a typed one that returns Nothing for an out-of-range index
		''' instead of throwing. With 3 items, index 2 returns the third item, while 3 or -1 return
		''' Nothing. And evaluates both comparisons, which does no harm here.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptProduct Implements CALNENIX.API.TranscriptInfo.ITranscriptProducts.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptProduct)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Resetting first keeps earlier filter entries from combining with this one. The id is
		''' stored as text, so ProductId 42 becomes the pair ProductId = "42" before the
		''' parameterless Fill runs.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements CALNENIX.API.TranscriptInfo.ITranscriptProducts.Fill
			Me.Filter.Reset()
			Me.Filter.Add("ProductId", CStr(ProductId))
			Fill()
		End Sub

		''' <summary>
		''' Returns Count - 1 as the index of the item, which holds when the base Add appends at the
		''' end; two adds into an empty list return 0 and then 1.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProduct) As Integer
			MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
			Return Me.Count - 1
		End Function

		Public Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProduct Implements CALNENIX.API.TranscriptInfo.ITranscriptProducts.AddNew
			Return CType(MyBase.AddNew(), CALNENIX.API.TranscriptInfo.ITranscriptProduct)
		End Function

		''' <summary>
		''' Unlike AddNew, this builds the object through BaseCreateNew and marks it as new by
		''' setting IsNewObjectFlag before returning it.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProduct Implements CALNENIX.API.TranscriptInfo.ITranscriptProducts.CreateNew
			Dim RetVal As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
			RetVal.IsNewObjectFlag = True
			Return CType(RetVal, CALNENIX.API.TranscriptInfo.ITranscriptProduct)
		End Function

		Public Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProduct) Implements CALNENIX.API.TranscriptInfo.ITranscriptProducts.Remove
			MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub

		''' <summary>
		''' Builds the schema for this list. It reads _ListInterface, so InitializeClass must have
		''' run first.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim s As CALNENIX.API.Core.ISchema
			Dim pcs As CALNENIX.API.Core.LongValuePropertyInfo
			Dim pc As CALNENIX.API.Core.IntegerValuePropertyInfo
			Dim pct As CALNENIX.API.Core.IntegerValuePropertyInfo
			Dim pds As CALNENIX.API.Core.StringValuePropertyInfo
			Dim pdd As CALNENIX.API.Core.DateValuePropertyInfo
			Dim pdsc As CALNENIX.API.Core.StringValuePropertyInfo
			Dim pd As CALNENIX.API.Core.DateValuePropertyInfo
			Dim pdc As CALNENIX.API.Core.LongValuePropertyInfo
	
			s = New CALNENIX.API.Core.Schema
			s.Name = _ListInterface.FullName
			s.ItemCaption = "Transcript Product"
			' TableName and DatabaseObjectType name the table that the column names below belong
			' to.
			s.TableName = "TRN_PRODUCT"
			s.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

			pcs = New CALNENIX.API.Core.LongValuePropertyInfo
			With pcs 
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True 
				' KeyPosition 1 marks ProductId as the first key column, and it is the only key
				' column in this schema.
				.KeyPosition = 1
				CType(pcs, CALNENIX.API.Core.LongValuePropertyInfo).MinValue = 0 
				' The upper bound 999999999999 is larger than any Integer, which is why this is a
				' Long property.
				CType(pcs, CALNENIX.API.Core.LongValuePropertyInfo).MaxValue = 999999999999 
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pcs.TypeRef = "NUMERIC_ID"
			End With
			s.Add(pcs)

			pc = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With pc
				.Name = "OfficialTranscriptLimit"
				.ColumnName = "OFFICIAL_TRANSCRIPT_LIMIT"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Official Transcript Limit"
				.Description = "This value property displays the official transcript limit."
				.IsValueType = True
				.IsRequired = True 
				' Default 0 with a range of -99999 to 99999; TimeLimitOnService below uses the
				' same bounds.
				CType(pc, CALNENIX.API.Core.IntegerValuePropertyInfo).DefaultValue = 0
				CType(pc, CALNENIX.API.Core.IntegerValuePropertyInfo).MinValue = -99999 
				CType(pc, CALNENIX.API.Core.IntegerValuePropertyInfo).MaxValue = 99999 
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pc.TypeRef = "COUNT_SMALL"
			End With
			s.Add(pc)

			pct = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With pct
				.Name = "TimeLimitOnService"
				.ColumnName = "TIME_LIMIT_ON_SERVICE"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Time Limit on Service"
				.Description = "This value property displays the time liimit you have for the service."
				.IsValueType = True
				.IsRequired = True 
				CType(pct, CALNENIX.API.Core.IntegerValuePropertyInfo).DefaultValue = 0
				CType(pct, CALNENIX.API.Core.IntegerValuePropertyInfo).MinValue = -99999 
				CType(pct, CALNENIX.API.Core.IntegerValuePropertyInfo).MaxValue = 99999 
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pct.TypeRef = "COUNT_SMALL"
			End With
			s.Add(pct)

			pds = New CALNENIX.API.Core.StringValuePropertyInfo
			With pds
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True 
				.IsRequired = True 
				' AddedBy is required and limited to 20 characters with no capitalization rule;
				' ChangedBy below has the same limits but is not marked required.
				CType(pds, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 20 
				CType(pds, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.None 
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pds.TypeRef = "USER_ID"
			End With
			s.Add(pds)

			pdd = New CALNENIX.API.Core.DateValuePropertyInfo
			With pdd
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				' The date entries set no range and no required flag, only their type and
				' read-only access.
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pdd.TypeRef = "datetime"
			End With
			s.Add(pdd)

			pdsc = New CALNENIX.API.Core.StringValuePropertyInfo
			With pdsc
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				CType(pdsc, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 20 
				CType(pdsc, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.None 
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pdsc.TypeRef = "USER_ID"
			End With
			s.Add(pdsc)

			pd = New CALNENIX.API.Core.DateValuePropertyInfo
			With pd
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pd.TypeRef = "datetime"
			End With
			s.Add(pd)

			pdc = New CALNENIX.API.Core.LongValuePropertyInfo
			With pdc
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Physical
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True 
				CType(pdc, CALNENIX.API.Core.LongValuePropertyInfo).MinValue = 0 
				' ConcurrencyId has the same range as ProductId, 0 to 999999999999, but no key
				' position.
				CType(pdc, CALNENIX.API.Core.LongValuePropertyInfo).MaxValue = 999999999999 
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				pdc.TypeRef = "CONCURRENCY_ID"
			End With
			s.Add(pdc)

			' The schema is registered only after all eight property entries have been added to
			' it.
			Schemas.Add(s) 
		End Sub

#End Region

		''' <summary>
		''' Gets descriptors for the item type rather than the list. It looks for a public static
		''' PropertyDescriptors method, where FlattenHierarchy lets an inherited one count, and
		''' invokes it with no target and no arguments. If no such method is found,
		''' TypeDescriptor.GetProperties supplies the default descriptors for the type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim ItemType As System.Type
			Dim PubMethod As System.Reflection.MethodInfo

			ItemType = App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProduct))
			PubMethod = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If PubMethod Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
			Else
				Return CType(PubMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

	End Class

End Namespace
