' Holds a list of transcript-control items and describes how they map to the TRN_CUS_CONTROL
' table. InitializeClass records the list and item interfaces and resolves their concrete types.
' InitializeSchema reads the list interface from that step and registers one schema that maps each
' item property to a column. It also declares the four-part key: organization, org unit, master
' customer and sub customer. Fill(...) loads rows by putting exactly those four keys into the
' filter before the base Fill runs. The typed Item, Add, AddNew, CreateNew and Remove wrap the
' base members and cast to ITranscriptCustomerControl. PropertyDescriptors forwards to the item
' type's own descriptor method when one exists.
Imports Microsoft.VisualBasic
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.TranscriptInfo
Imports System.Runtime.Serialization

Namespace TranscriptInfo

	''' <summary>
	''' A collection of TranscriptCustomerControl objects.
	''' </summary>
	''' <remarks>
	''' The item class is <see cref="TranscriptCustomerControl"/>.
	''' </remarks>
	<Serializable(),
	ListBindable(True),
	Description("A collection of TranscriptCustomerControl objects."),
	Bindable(True)>
	Public Class TranscriptCustomerControls
		Inherits BusinessObjectCollection
		Implements ITranscriptCustomerControls

		Public Sub New()
			' do nothing
		End Sub

		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Initialize member variables
		''' </summary>
		''' <remarks>
		''' </remarks>
		Protected Overrides Sub InitializeClass()

			' Only an empty name is replaced, so a name given through the (Name, ParentObject)
			' constructor is kept.
			If Me.Name.Length = 0 Then
				Me.Name = "TranscriptCustomerControls"
			End If
			CALNENIXNamespace = NamespaceEnum.TranscriptInfo
			_ListInterface = GetType(ITranscriptCustomerControls)
			' The concrete list and item types are looked up from the interfaces rather than fixed
			' to these classes, so whatever GetAPITypeForInterface returns is what the base will
			' create.
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(ITranscriptCustomerControl)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Indexer to return member as type ITranscriptCustomerControl from list.
		''' </summary>
		''' <remarks>
		''' </remarks>
		Public Overloads ReadOnly Property Item(nIndex As Integer) As ITranscriptCustomerControl Implements ITranscriptCustomerControls.Item
			Get
				' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0
				' to 2 return items, while -1 or 3 return Nothing. Callers must check for Nothing.
				If ((nIndex >= 0) And (nIndex < Items.Count)) Then
					Return DirectCast(MyBase.Item(nIndex), ITranscriptCustomerControl)
				Else
					Return Nothing
				End If
			End Get
		End Property


		''' <summary>
		''' The parameters are the four key columns (KeyPosition 1 to 4) in InitializeSchema, so
		''' this loads rows for one customer/sub-customer within one org unit.
		''' </summary>
		Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Integer) Implements ITranscriptCustomerControls.Fill
			' Reset runs first so criteria from an earlier Fill are not combined with these.
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("MasterCustomerId", MasterCustomerId)
			' The filter takes strings, so the integer is converted: SubCustomerId 0 becomes "0".
			Filter.Add("SubCustomerId", CStr(SubCustomerId))
			' The parameterless base Fill does the load using the filter just built.
			Fill()
		End Sub

		''' <summary>
		''' Add a new TranscriptCustomerControl to the list.
		''' </summary>
		''' <remarks>
		''' Adding via this method avoids explicit cast from <see cref="CALNENIX.API.TranscriptInfo.ITranscriptCustomerControls.CreateNew">CreateNew</see>.
		''' </remarks>
		Public Overloads Function Add(Item As ITranscriptCustomerControl) As Integer  Implements ITranscriptCustomerControls.Add
			MyBase.Add(Item)
			' The result is the last position after the add: with two items before, Count becomes
			' 3 and this returns 2.
			Return Count - 1
		End Function

		''' <summary>
		''' Add a new TranscriptCustomerControlItem object to the list.
		''' </summary>
		''' <remarks>
		''' </remarks>
		Public Overloads Function AddNew() As ITranscriptCustomerControl Implements ITranscriptCustomerControls.AddNew
			Return DirectCast(MyBase.AddNew(), ITranscriptCustomerControl)
		End Function

		''' <summary>
		''' Create a new object in memory
		''' </summary>
		''' <remarks>
		''' This method creates a new <see cref="CALNENIX.API.Core.BusinessObject">BusinessObject</see> through the
		''' <see cref="CALNENIX.API.Core.BusinessObjectCollection.BaseCreateNew">BaseCreateNew</see> method, and immediately sets this to be a 'new' object.
		''' </remarks>
		Public Overloads Function CreateNew() As ITranscriptCustomerControl Implements ITranscriptCustomerControls.CreateNew
			' Unlike AddNew, this goes through BaseCreateNew and then marks the object as new
			' itself, which is the flag the base uses to tell a new object from a loaded one.
			Dim BusinessObject As IBusinessObject = MyBase.BaseCreateNew()
			BusinessObject.IsNewObjectFlag = True
			Return DirectCast(BusinessObject, ITranscriptCustomerControl)
		End Function

		Public Overloads Sub Remove(item As ITranscriptCustomerControl) Implements ITranscriptCustomerControls.Remove
			MyBase.Remove(item)
		End Sub

	    ''' <summary>
	    ''' Reads _ListInterface, so it relies on InitializeClass having set it first; if it were
	    ''' still Nothing, FullName would throw.
	    ''' </summary>
	    Protected Overrides Sub InitializeSchema()

	        Dim aTableSchema = New Schema
	        aTableSchema.Name = _ListInterface.FullName
			aTableSchema.ItemCaption = "Transcript Customer Control"
			' Each property's Name below must match the item class's Getter/Setter keys, and each
			' ColumnName must match a column of this table.
			aTableSchema.TableName = "TRN_CUS_CONTROL"
			aTableSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

 	        Dim aPropertyInfo As StringValuePropertyInfo
	        Dim aDatePropertyInfo As DateValuePropertyInfo

	        aPropertyInfo = New StringValuePropertyInfo
            With aPropertyInfo
                .Name = "OrganizationId"
				.ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				' KeyPosition 1 to 4 on the first four properties gives the composite key, in the
				' same order Fill filters by.
				.KeyPosition = 1
                .MaxLength = 8
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "varchar"
            End With
            aTableSchema.Add(aPropertyInfo)

            aPropertyInfo = New StringValuePropertyInfo
            With aPropertyInfo
                .Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 8
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "varchar"
			End With
            aTableSchema.Add(aPropertyInfo)

            aPropertyInfo = New StringValuePropertyInfo
            With aPropertyInfo
                .Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer ID"
				.Description = "This value property displays the customer ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				' The length limit is not fixed here; it comes from a runtime application
				' parameter, so it can differ between installations.
				.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
				' The customer ID is declared uppercase and left-padded with '0', with no prefix.
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "CUSTOMER_ID"
			End With
            aTableSchema.Add(aPropertyInfo)

            Dim aIntegerPropertyInfo As IntegerValuePropertyInfo

            aIntegerPropertyInfo = New IntegerValuePropertyInfo
            With aIntegerPropertyInfo
                .Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
				.Description = "This value property displays the subcustomer ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 4
				' The sub-customer number is limited to 0 through 999.
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "SUB_SEQUENCE"
			End With
            aTableSchema.Add(aIntegerPropertyInfo)

            aIntegerPropertyInfo = New IntegerValuePropertyInfo
            With aIntegerPropertyInfo
                .Name = "OfficialTranscriptsPurchased"
				.ColumnName = "OFFICIAL_TRANSCRIPTS_PURCHASED"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Official Transcripts Purchased"
				.Description = "This value property displays the official transcripts that have been purchased."
				.IsValueType = True
				' The three count fields allow -99999 to 99999, so negative counts are within
				' range. They are not marked IsRequired.
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "COUNT_SMALL"
			End With
            aTableSchema.Add(aIntegerPropertyInfo)

            aIntegerPropertyInfo = New IntegerValuePropertyInfo
            With aIntegerPropertyInfo
                .Name = "OfficialTranscriptsPrinted"
				.ColumnName = "OFFICIAL_TRANSCRIPTS_PRINTED"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Official Transcripts Printed"
				.Description = "This value property displays the official transcripts that have been printed."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "COUNT_SMALL"
			End With
            aTableSchema.Add(aIntegerPropertyInfo)

            aIntegerPropertyInfo = New IntegerValuePropertyInfo
            With aIntegerPropertyInfo
                .Name = "TotalTranscriptsPrinted"
				.ColumnName = "TOTAL_TRANSCRIPTS_PRINTED"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Total Transcripts Printed"
				.Description = "This value property displays the total number of transcripts printed."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "COUNT_SMALL"
			End With
            aTableSchema.Add(aIntegerPropertyInfo)

            ' Date fields carry no range or length settings, only their type and the "datetime"
            ' TypeRef.
            aDatePropertyInfo = New DateValuePropertyInfo
            With aDatePropertyInfo
                .Name = "SubServiceUntilDate"
				.ColumnName = "SUB_SERVICE_UNTIL_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Subscription thru"
				.Description = "This value property displays the date your subscription service will end."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"
			End With
            aTableSchema.Add(aDatePropertyInfo)

            aDatePropertyInfo = New DateValuePropertyInfo
            With aDatePropertyInfo
                .Name = "LastPrintDate"
				.ColumnName = "LAST_PRINT_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Last Printed"
				.Description = "This value property displays the date you last printed a transcript."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"
			End With
            aTableSchema.Add(aDatePropertyInfo)

            aPropertyInfo = New StringValuePropertyInfo
            With aPropertyInfo
                .Name = "AddedBy"
				.ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				' AddedBy is required and uppercase with at most 20 characters; ChangedBy below
				' has the same limits but is not required.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "USER_ID"
			End With
            aTableSchema.Add(aPropertyInfo)

            aDatePropertyInfo = New DateValuePropertyInfo
            With aDatePropertyInfo
                .Name = "AddedOn"
				.ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"
			End With
            aTableSchema.Add(aDatePropertyInfo)

            aPropertyInfo = New StringValuePropertyInfo
            With aPropertyInfo
                .Name = "ChangedBy"
				.ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "USER_ID"
			End With
            aTableSchema.Add(aPropertyInfo)

            aDatePropertyInfo = New DateValuePropertyInfo
            With aDatePropertyInfo
                .Name = "ChangedOn"
				.ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"
			End With
            aTableSchema.Add(aDatePropertyInfo)

            ' A Long-based info is used because the concurrency ID's maximum, 999999999999, is
            ' larger than Int32 can hold.
            Dim aLongPropertyInfo As LongValuePropertyInfo
            aLongPropertyInfo = New LongValuePropertyInfo
            With aLongPropertyInfo
                .Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "CONCURRENCY_ID"
			End With
            aTableSchema.Add(aLongPropertyInfo)

            ' All of the properties above go into one schema, added to Schemas only after it is
            ' complete.
            Schemas.Add(aTableSchema)
   
 	    End Sub
        
		''' <summary>
		''' Shared entry point for binding code that has the collection type but not an item.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim APIType As Type = [Global].App.GetAPITypeForInterface(GetType(ITranscriptCustomerControl))
			' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base of the
			' resolved type also be found.
			Dim mi As MethodInfo = APIType.GetMethod("PropertyDescriptors",
													 BindingFlags.Public Or
													 BindingFlags.Static Or
													 BindingFlags.FlattenHierarchy)
			' If the resolved item type has no such method, the fallback is TypeDescriptor's plain
			' property set, which gets neither the Bindable filter nor the fixed order.
			If mi Is Nothing Then
				Return TypeDescriptor.GetProperties(APIType)
			Else
				' Invoke(Nothing, Nothing) works only for a Shared method with no parameters,
				' which matches TranscriptCustomerControl.PropertyDescriptors.
				Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function 
	End Class 

End Namespace
