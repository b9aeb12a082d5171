' Holds a typed list of fund-raising event team link rows that are read from a database view, and
' describes how their columns, codes and related lists map to properties. InitializeClass records
' the list and item interfaces and resolves their concrete types through App. InitializeSchema
' builds one schema of value, code and list properties and registers it with the base collection.
' Fill(EventId, TeamId) replaces the base filter with those two criteria and then runs the base
' parameterless Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap base calls
' and cast their results to IFundRaisingEventTeamLinkView.
Option Strict Off
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Namespace FundRaisingInfo
''' <summary>
''' Serializable lets instances pass through .NET serialization, and ListBindable and Bindable mark
''' the collection for data binding through System.ComponentModel.
''' </summary>
<Serializable(),
   System.ComponentModel.Description("A collection of Fund Raising Event Team Link View objects"),
   System.ComponentModel.ListBindable(True),
   System.ComponentModel.Bindable(True)>
Public Class FundRaisingEventTeamLinkViewList
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList
		''' <summary>
		''' Every constructor only forwards its arguments to BusinessObjectCollection and adds no
		''' setup of its own.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub
		''' <summary>
		''' Passes the organization and org unit pair to the base collection, which keeps that
		''' context for the list.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Use this form when the list belongs to a parent business object; the name given here
		''' survives InitializeClass, because that method assigns a default name only when Name is
		''' empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		''' <summary>
		''' Deserialization constructor matching the Serializable attribute; the base collection
		''' restores its state from info.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
  ''' <summary>
  ''' Sets up the list's identity. _ListType and _ItemType are not hard-coded: they are looked up
  ''' from the interfaces through App.GetAPITypeForInterface, so the concrete classes are whatever
  ''' App maps to these interfaces.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Fills in a default name only when none was supplied, so a name passed to the
    ' Name/ParentObject constructor is kept.
    If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventTeamLinkViewList"
    Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
    ' Set the interface fields before the lookups on the following lines, because each lookup
    ' reads the field assigned just before it.
    Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList)
    Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkView)
    Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub

  ''' <summary>
  ''' Typed indexer that returns Nothing for an index outside 0 to Items.Count - 1 instead of
  ''' throwing. With three items, indexes 0 to 2 return items, while -1 or 3 return Nothing, so
  ''' callers must check the result.
  ''' </summary>
  Default Public Overloads ReadOnly Property Item(nIndex As Integer) As IFundRaisingEventTeamLinkView
    Get
      ' The check uses And rather than AndAlso, so both comparisons are always evaluated; neither
      ' has side effects.
      If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
        Return DirectCast((MyBase.Item(nIndex)), IFundRaisingEventTeamLinkView)
      Else
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Loads the rows for one event and team. Reset clears any earlier criteria, so repeated calls do
  ''' not pile up filters. For example, EventId 42 and TeamId 7 become the filter entries "42" and
  ''' "7" before the parameterless Fill runs.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal EventId As Long, ByVal TeamId As Long)
    Me.Filter.Reset()
    ' The filter names match the schema property names EventId and TeamId, which are also the two
    ' key positions declared in InitializeSchema.
    Me.Filter.Add("EventId", CStr(EventId))
    Me.Filter.Add("TeamId", CStr(TeamId))
    Fill()
  End Sub
  ''' <summary>
  ''' Returns Count - 1 after the base Add, which is the index of the last item. For a list that
  ''' held 2 items, the result is 2. That equals the new item's index only when the base Add appends
  ''' exactly one item.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As IFundRaisingEventTeamLinkView) As Integer
    MyBase.Add(Item)
    Return Me.Count - 1
  End Function
  ''' <summary>
  ''' Casts whatever the base AddNew returns. DirectCast throws InvalidCastException if that object
  ''' does not implement IFundRaisingEventTeamLinkView.
  ''' </summary>
  Public Overloads Function AddNew() As IFundRaisingEventTeamLinkView
    Return DirectCast(MyBase.AddNew, IFundRaisingEventTeamLinkView)
  End Function
  ''' <summary>
  ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag on it before returning it
  ''' typed. The flag is set on the IBusinessObject reference before the cast.
  ''' </summary>
  Public Overloads Function CreateNew() As IFundRaisingEventTeamLinkView
    Dim newItem As IBusinessObject = MyBase.BaseCreateNew()
    newItem.IsNewObjectFlag = True
    Return DirectCast(newItem, IFundRaisingEventTeamLinkView)
  End Function
  ''' <summary>
  ''' Typed pass-through to the base Remove.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As IFundRaisingEventTeamLinkView)
    MyBase.Remove(Item)
  End Sub
  ''' <summary>
  ''' Every call throws NotImplementedException unless a derived class overrides this Overridable
  ''' member; the message directs callers to the base layer method. The same holds for
  ''' IsTeamAlreadyImported and IsMoneyRaised below.
  ''' </summary>
  Public Overridable Function AddSelectedTeamtoWalk(ByVal CopyFromEventDetailID As Long, ByVal CopytoEventDetailID As Long, ByVal TeamIds As String) As Boolean
    Throw New NotImplementedException(" AddSelectedTeamtoWalk is not implemeted in the generated layer.  Please use the base layer method.")
  End Function
  Public Overridable Function IsTeamAlreadyImported(ByVal CopytoEventID As Long, ByVal TeamID As Long) As Boolean
    Throw New NotImplementedException(" IsTeamAlreadyImported is not implemeted in the generated layer.  Please use the base layer method.")
  End Function
  Public Overridable Function IsMoneyRaised(ByVal EventID As Long, ByVal TeamID As Long) As Boolean
    Throw New NotImplementedException(" IsMoneyRaised is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Builds the single schema for this list. It maps each view column to a typed property, adds
  ''' code properties that carry lookup parameters, adds list properties whose relationships join on
  ''' this row's keys, and adds forecast values that have no column. The schema is added to
  ''' MyBase.Schemas only at the end, so nothing is registered if a step before that throws.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim EventIdProperty As LongValuePropertyInfo
    ' Create Schema, add it to the Schemas collection 
    ' and configure the schema itself.
    
        Dim oSchema As ISchema = New Schema
        ' The schema is named after the full name of the list interface, not the item interface.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Fund Raising Event Team Link View"
        oSchema.TableName = "FND_EVENT_TEAM_LINK_VW"
        ' Marks the table name as a view rather than a table.
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
		  
			    EventIdProperty = New LongValuePropertyInfo()
        With EventIdProperty
            .Name = "EventId"
            .ColumnName = "EVENT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Event Id"
            .Description = "Event Id"
            .IsValueType = True
            .IsRequired = True
            ' EventId (KeyPosition 1) and TeamId (KeyPosition 2) together form the row key. The
            ' same pair drives Fill and the team relationships further down.
            .KeyPosition = 1
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(EventIdProperty)

          Dim TeamIdProperty as longvaluepropertyinfo
			     TeamIdProperty = New longValuePropertyInfo()
        With TeamIdProperty
            .Name = "TeamId"
            .ColumnName = "TEAM_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Team Id"
            .Description = "Team Id"
            .IsValueType = True
            ' TeamId is the second key part. Unlike EventId, this block does not set IsRequired.
            .KeyPosition = 2
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "BIGINT"
        End With
        oSchema.Add(TeamIdProperty)


               Dim GoalAmountPropertyProperty as decimalvaluepropertyinfo
				GoalAmountPropertyProperty = New decimalValuePropertyInfo()
        With GoalAmountPropertyProperty
            .Name = "GoalAmount"
            .ColumnName = "GOAL_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Goal Amount"
            .Description = "Goal Amount"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With
        oSchema.Add(GoalAmountPropertyProperty)

        Dim TeamMessageProperty as stringvaluepropertyinfo
				TeamMessageProperty = New StringValuePropertyInfo()
        With TeamMessageProperty
            .Name = "TeamMessage"
            .ColumnName = "TEAM_MESSAGE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Team Message"
            .Description = "Team Message"
            .IsValueType = True
            ' TeamMessage is limited to 255 characters, while TeamName and ImportStatus below
            ' allow 8000.
            .MaxLength = 255
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "LONG_DESCRIPTION"
        End With
        oSchema.Add(TeamMessageProperty)
				
        Dim TeamNameProperty as stringvaluepropertyinfo
				TeamNameProperty = New StringValuePropertyInfo()
        With TeamNameProperty
            .Name = "TeamName"
            .ColumnName = "TEAM_NAME"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Team Name"
            .Description = "Team Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(TeamNameProperty)

          Dim OrganizationIdProperty as stringvaluepropertyinfo
				OrganizationIdProperty = New StringValuePropertyInfo()
        With OrganizationIdProperty
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' IsReadOnly.OnUpdate makes the organization ID read-only on update only, so it can
            ' still be set on a new row. The value is uppercased and limited to 8 characters.
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(OrganizationIdProperty)


                   Dim OrganizationUnitIdProperty as stringvaluepropertyinfo
				OrganizationUnitIdProperty = New StringValuePropertyInfo()
        With OrganizationUnitIdProperty
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            ' The org unit follows the same rules as the organization ID above: required,
            ' uppercase, at most 8 characters and read-only on update.
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(OrganizationUnitIdProperty)

         ' TransferToDetailId and TransferToTeamId are declared as Int32 values.
         Dim TransferToDetailIdProperty as integervaluepropertyinfo
				 TransferToDetailIdProperty = New integerValuePropertyInfo()
        With TransferToDetailIdProperty
            .Name = "TransferToDetailId"
            .ColumnName = "TRANSFER_TO_DETAIL_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Transfer To Detail Id"
            .Description = "Transfer To Detail Id"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "BIGINT"
        End With
        oSchema.Add(TransferToDetailIdProperty)

         Dim TransferToTeamIdProperty as integervaluepropertyinfo
				 TransferToTeamIdProperty = New integerValuePropertyInfo()
        With TransferToTeamIdProperty
            .Name = "TransferToTeamId"
            .ColumnName = "TRANSFER_TO_TEAM_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Transfer To Team Id"
            .Description = "Transfer To Team Id"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "BIGINT"
        End With
        oSchema.Add(TransferToTeamIdProperty)

        Dim ImportStatusProperty as stringvaluepropertyinfo
				ImportStatusProperty = New StringValuePropertyInfo()
        With ImportStatusProperty
            .Name = "ImportStatus"
            .ColumnName = "IMPORT_STATUS"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Import Status"
            .Description = "Import Status"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(ImportStatusProperty)


  
               Dim ChapterIdProperty as stringvaluepropertyinfo
				ChapterIdProperty = New StringValuePropertyInfo()
        With ChapterIdProperty
            .Name = "ChapterId"
            .ColumnName = "CHAPTER_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Chapter Id"
            .Description = "Chapter Id"
            .IsValueType = True
            ' The maximum length is not fixed here: it is read from the runtime parameter
            ' CustomerIDLength each time the schema is built. The property is also set to
            ' uppercase and to left padding with the character "0" and an empty prefix.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(ChapterIdProperty)

         ' The sub ID that pairs with ChapterId uses the SUB_SEQUENCE type reference, just as
         ' LinkedCompanySubId does with LinkedCompanyId.
         Dim ChapterSubIdProperty as integervaluepropertyinfo
				 ChapterSubIdProperty = New integerValuePropertyInfo()
        With ChapterSubIdProperty
            .Name = "ChapterSubId"
            .ColumnName = "CHAPTER_SUB_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Chapter Sub Id"
            .Description = "Chapter Sub Id"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(ChapterSubIdProperty)


                   ' LinkedCompanyId copies ChapterId's length, case and padding rules, and
                   ' together with LinkedCompanySubId it is the join key for the company forecast
                   ' list and the linked company lookup below.
                   Dim LinkedCompanyIdProperty as stringvaluepropertyinfo
				LinkedCompanyIdProperty = New StringValuePropertyInfo()
        With LinkedCompanyIdProperty
            .Name = "LinkedCompanyId"
            .ColumnName = "LINKED_COMPANY_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Linked Company Id"
            .Description = "Linked Company Id"
            .IsValueType = True
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(LinkedCompanyIdProperty)

           Dim LinkedCompanySubIdProperty as integervaluepropertyinfo
				 LinkedCompanySubIdProperty = New integerValuePropertyInfo()
        With LinkedCompanySubIdProperty
            .Name = "LinkedCompanySubId"
            .ColumnName = "LINKED_COMPANY_SUB_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Linked Company Sub Id"
            .Description = "Linked Company Sub Id"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(LinkedCompanySubIdProperty)


          Dim LinkedCompanyNameProperty as stringvaluepropertyinfo
				LinkedCompanyNameProperty = New StringValuePropertyInfo()
        With LinkedCompanyNameProperty
            .Name = "LinkedCompanyName"
            .ColumnName = "LINKED_COMPANY_NAME"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Linked Company Name"
            .Description = "Linked Company Name"
            .IsValueType = True 
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "FULL_NAME"
						' Of all the properties in this schema, only LinkedCompanyName is flagged
						' for advanced search.
						.IsAvailableforAdvancedSearch = true
        End With
        oSchema.Add(LinkedCompanyNameProperty)
				
							 ' Code property backed by AppCode values. The two CodeParameter
							 ' entries give the type TEAM_TYPE and the subsystem FND that pick
							 ' which codes are valid. The property type is set from the raw value
							 ' 1 cast to PropertyTypeEnum.
							 Dim TeamTypeCodeProperty As New CodePropertyInfo()
        With TeamTypeCodeProperty
            .Name = "TeamTypeCode"
            .ColumnName = "TEAM_TYPE" 
						.IsValueType = true
						.PropertyType = CType(1, CALNENIX.Enumerations.PropertyTypeEnum)
            .Type = GetType(API.Core.AppCode)
            .Caption = "Team Type"
            .Description = "Team Type"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public

          .Parameters.Add(New CodeParameter("TYPE", "TEAM_TYPE", False))
          .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
      End With
        oSchema.Add(TeamTypeCodeProperty)
		


           ' Same pattern as TeamTypeCode, but the codes come from the LINKED_TEAM_STATUS type.
           ' The parameters are named "Subsystem" and "Type" in that order, and the property is
           ' not marked required.
           Dim TeamStatusCodeProperty As New CodePropertyInfo()
        With TeamStatusCodeProperty
            .Name = "TeamStatusCode"
            .ColumnName = "TEAM_STATUS_CODE"
            .IsValueType = True
            .PropertyType = CType(1, CALNENIX.Enumerations.PropertyTypeEnum)
            .Type = GetType(API.Core.AppCode)
            .Caption = "Team Status"
            .Description = "Team Status"
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "LINKED_TEAM_STATUS", False))
				End With
        oSchema.Add(TeamStatusCodeProperty)

  
            ' A child list, not a column, so it sets no ColumnName. Its master relationship
            ' matches this row's EventId to FundRaisingEventDetailId and TeamId to
            ' FundRaisingEventTeamId in the forecast collection.
            Dim EventTeamForecastListProperty As ListPropertyInfo
				EventTeamForecastListProperty = New ListPropertyInfo()

        With EventTeamForecastListProperty
            .Name = "EventTeamForecast"
            .Type = GetType(IFundRaisingEventForecasts) 
						.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListObject
						.Caption = "Event Team Forecast"
            .Description = "Event Team Forecast"
						.IsValueType = false
           .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventForecasts)
          .Relationship.MinOccurs = 0
          ' MinOccurs and MaxOccurs are both 0 for this list, and the same values are used by the
          ' other master lists below.
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("EventId", "FundRaisingEventDetailId", True, ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("TeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.None))
          .Relationship.RelationshipType = RelationshipTypeEnum.Master
          .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(EventTeamForecastListProperty)
      ' The captains list uses the same EventId and TeamId key pairs as the team forecast list,
      ' but it targets the registrants collection.
      Dim EventTeamCaptainsListProperty As ListPropertyInfo
				EventTeamCaptainsListProperty = New ListPropertyInfo()

        With EventTeamCaptainsListProperty
            .Name = "EventTeamCaptains"
            .Type = GetType(IFundRaisingEventRegistrants) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListObject
          .Caption = "Event Team Captains"
          .Description = "Event Team Captains"
          .IsValueType = false
          .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventRegistrants)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("EventId", "FundRaisingEventDetailId", True, ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("TeamId", "FundRaisingEventTeamId", True, ValuePropogationFlags.None))
          .Relationship.RelationshipType = RelationshipTypeEnum.Master
          .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(EventTeamCaptainsListProperty)

  
         ' Reuses the forecast collection type, but the list is matched on the event plus the
         ' linked company: LinkedCompanyId to MasterCustomerId and LinkedCompanySubId to
         ' SubCustomerId, with no team key.
         Dim EventCompanyForecastListProperty As ListPropertyInfo
				EventCompanyForecastListProperty = New ListPropertyInfo()

        With EventCompanyForecastListProperty
            .Name = "EventCompanyForecast"
            .Type = GetType(IFundRaisingEventForecasts) 
						.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListObject
						.Caption = "Event Company Forecast"
            .Description = "Event Company Forecast"
						.IsValueType = false
           .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventForecasts)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          .Relationship.Add(New RelationshipPair("EventId", "FundRaisingEventDetailId", True, ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("LinkedCompanyId", "MasterCustomerId", True, ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("LinkedCompanySubId", "SubCustomerId", True, ValuePropogationFlags.None))
          .Relationship.RelationshipType = RelationshipTypeEnum.Master
          .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(EventCompanyForecastListProperty)


            ' A lookup rather than a master relationship. Its Type is the single ICustomer while
            ' the target collection is ICustomers, and MaxOccurs is 1. It resolves the customer
            ' from LinkedCompanyId and LinkedCompanySubId.
            Dim LinkedCompanyInfoListProperty As ListPropertyInfo
				LinkedCompanyInfoListProperty = New ListPropertyInfo()

        With LinkedCompanyInfoListProperty
            .Name = "LinkedCompanyInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer) 
						.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListObject
						.Caption = "Linked Company"
            .Description = "Linked Company"
						.IsValueType = false
           .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
					.Relationship.Add(New RelationshipPair("LinkedCompanyId", "MasterCustomerId", True, ValuePropogationFlags.None))
          .Relationship.Add(New RelationshipPair("LinkedCompanySubId", "SubCustomerId", True, ValuePropogationFlags.None))
          .Relationship.RelationshipType = RelationshipTypeEnum.Lookup
          .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(LinkedCompanyInfoListProperty)

           ' From here to the end, each forecast property sets no ColumnName and uses a
           ' DefaultValue of 0, so none is mapped to a column of the view.
           Dim ForecastCorporateOtherAmountProperty as decimalvaluepropertyinfo
				ForecastCorporateOtherAmountProperty = New DecimalValuePropertyInfo()

        With ForecastCorporateOtherAmountProperty
            .Name = "ForecastCorporateOtherAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Other Revenue"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastCorporateOtherAmountProperty)

         Dim ForecastMatchingGiftAmountProperty as decimalvaluepropertyinfo
				ForecastMatchingGiftAmountProperty = New DecimalValuePropertyInfo()

        With ForecastMatchingGiftAmountProperty
            .Name = "ForecastMatchingGiftAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Matching Gift"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastMatchingGiftAmountProperty)


         ' ForecastNoOfRegistrant is the only whole-number forecast (Int64); the other forecast
         ' values are Decimal.
         Dim ForecastNoOfRegistrantProperty as longvaluepropertyinfo
				ForecastNoOfRegistrantProperty = New longValuePropertyInfo()

        With ForecastNoOfRegistrantProperty
            .Name = "ForecastNoOfRegistrant"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Number of Walker"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastNoOfRegistrantProperty)

         Dim ForecastRegistrantAmountProperty as decimalvaluepropertyinfo
				ForecastRegistrantAmountProperty = New DecimalValuePropertyInfo()

        With ForecastRegistrantAmountProperty
            .Name = "ForecastRegistrantAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Forecast Registrant Amount"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastRegistrantAmountProperty)

  
            Dim ForecastRegistrantAverageAmountProperty as decimalvaluepropertyinfo
				ForecastRegistrantAverageAmountProperty = New DecimalValuePropertyInfo()

        With ForecastRegistrantAverageAmountProperty
            .Name = "ForecastRegistrantAverageAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Walker Average"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastRegistrantAverageAmountProperty)

             Dim ForecastSneakerSalesAmountProperty as decimalvaluepropertyinfo
				ForecastSneakerSalesAmountProperty = New DecimalValuePropertyInfo()

        With ForecastSneakerSalesAmountProperty
            .Name = "ForecastSneakerSalesAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Sneaker Revenue"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastSneakerSalesAmountProperty)


         Dim ForecastSponsorshipAmountProperty as decimalvaluepropertyinfo
				ForecastSponsorshipAmountProperty = New DecimalValuePropertyInfo()

        With ForecastSponsorshipAmountProperty
            .Name = "ForecastSponsorshipAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Sponsorship"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastSponsorshipAmountProperty)

             ' ForecastTotalRevenueAmount is stored as its own property with a default of 0, and
             ' the schema does not compute it from the other forecast amounts.
             Dim ForecastTotalRevenueAmountProperty as decimalvaluepropertyinfo
				ForecastTotalRevenueAmountProperty = New DecimalValuePropertyInfo()

        With ForecastTotalRevenueAmountProperty
            .Name = "ForecastTotalRevenueAmount"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Forecast Total Revenue Amount"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastTotalRevenueAmountProperty)


           Dim ForecastWalkerMoneyProperty as decimalvaluepropertyinfo
				ForecastWalkerMoneyProperty = New DecimalValuePropertyInfo()

        With ForecastWalkerMoneyProperty
            .Name = "ForecastWalkerMoney"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Walker Money"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .DefaultValue = 0
        End With
        oSchema.Add(ForecastWalkerMoneyProperty)

        ' Registers the finished schema. It must come last so that the base collection receives
        ' the schema with every property already added.
        MyBase.Schemas.Add(oSchema)
    End Sub
  ''' <summary>
  ''' Shared helper that returns the item type's property descriptors. It resolves the concrete item
  ''' class through App, then looks for a public static PropertyDescriptors method on it, including
  ''' inherited ones because of FlattenHierarchy. If one exists, it is invoked with no target and no
  ''' arguments. Otherwise TypeDescriptor.GetProperties describes the type directly.
  ''' </summary>
  Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkView)) 
    Dim sharedMethod As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If sharedMethod is nothing then
        ' Fallback used when the item class defines no shared PropertyDescriptors of its own.
        return System.ComponentModel.TypeDescriptor.GetProperties(APIType) 
    Else
        return DirectCast(sharedMethod.Invoke(nothing, nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function


    End Class
End Namespace
