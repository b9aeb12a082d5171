' Manages a collection of Web Pwf Parameter items stored in the WEB_PWF_PARAMETER table.
' InitializeClass names the collection and resolves its list and item types from their interfaces
' through App.GetAPITypeForInterface. InitializeSchema then builds the schema that maps each item
' property to a column and registers it in Schemas. Fill(ParameterId) rebuilds Filter and hands
' off to the inherited Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap the
' base collection so callers work with IWebPwfParameter, and PropertyDescriptors passes the grid
' column request on to the item type.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports Microsoft.VisualBasic

Namespace WebInfo

  ''' <summary>
  ''' A collection of Web Pwf Parameter objects 
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable(), _
   ListBindable(True), _
   Description("A collection of Web Pwf Parameter objects"), _
   Bindable(True)> _
  Public Class WebPwfParameters
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.IWebPwfParameters

#Region " Factory Methods "

    Public Sub New()

      MyBase.New()
    End Sub ' New

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)
    End Sub ' New

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

      MyBase.New(Name, ParentObject)
    End Sub ' New

    ' deserialization constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)
    End Sub ' New

#End Region

#Region " Initialization "

    Protected Overrides Sub InitializeClass()

      ' Name is replaced only when it is empty, so a name that is already set is kept.
      If Name.Length = 0 Then
        Name = "WebPwfParameters"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
      ' The interface is stored before its concrete type is resolved, because _ListType is derived
      ' from _ListInterface. InitializeSchema later reads _ListInterface.FullName, so it depends
      ' on this field being set.
      _ListInterface = GetType(CALNENIX.API.WebInfo.IWebPwfParameters)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      ' _ItemType is resolved the same way. PropertyDescriptors below resolves the item type again
      ' from the same interface on its own.
      _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebPwfParameter)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub ' InitializeClass

#End Region

#Region "Overload Collection"

    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebPwfParameter Implements CALNENIX.API.WebInfo.IWebPwfParameters.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing. With three items, Item(2)
        ' returns the last one, while Item(3) and Item(-1) both return Nothing.
        If nIndex >= 0 And _
           nIndex < Items.Count Then
          Return Me.Items.Item(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property ' Item

    ''' <summary>
    ''' Get all Web Pwf Parameters for parameterId
    ''' </summary>
    ''' <param name="ParameterId"></param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal ParameterId As Long) Implements CALNENIX.API.WebInfo.IWebPwfParameters.Fill

      ' The filter is cleared first so that criteria from an earlier call are not left in place.
      ' Calling Fill(4) and then Fill(7) leaves only ParameterId = 7.
      Filter.Reset()
      Filter.Add("ParameterId", ParameterId)
      ' This runs the inherited parameterless overload after the filter has been rebuilt, so the
      ' load uses only the ParameterId criterion.
      Fill()

    End Sub ' Fill


    ''' <summary>
    ''' Add an existing Web Pwf Parameter object to the collection
    ''' </summary>
    ''' <param name="Item">Web Pwf Parameter object to add</param>
    ''' <returns>Zero-based index where the element is saved</returns>
    ''' <remarks></remarks>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebPwfParameter) As Integer

      ' The returned index assumes the base Add appends at the end. Adding to a collection of two
      ' items gives a Count of 3 and returns 2.
      MyBase.Add(Item)
      Return (Me.Count - 1)

    End Function ' Add


    ''' <summary>
    ''' Add and return a new Web Pwf Parameter object
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebPwfParameter Implements CALNENIX.API.WebInfo.IWebPwfParameters.AddNew

      ' Option Strict Off lets the base result be returned as IWebPwfParameter through a late
      ' conversion at run time. An object that does not implement the interface would fail here
      ' rather than at compile time.
      Return MyBase.AddNew()

    End Function ' AddNew


    ''' <summary>
    ''' Creates a Web Pwf Parameter object instance. Used when adding a row through a dataview to give the Business Object a chance to initialize itself
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Function CreateNew() As CALNENIX.API.WebInfo.IWebPwfParameter Implements CALNENIX.API.WebInfo.IWebPwfParameters.CreateNew

      ' The instance comes from BaseCreateNew and is flagged as new before it is returned. This
      ' differs from AddNew, which only passes on the base AddNew result.
      Dim aBusinessObject As IBusinessObject = BaseCreateNew()
      aBusinessObject.IsNewObjectFlag = True
      Return aBusinessObject

    End Function


    ''' <summary>
    ''' Removes a Web Pwf Parameter object from the collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebPwfParameter) Implements CALNENIX.API.WebInfo.IWebPwfParameters.Remove

      ' Shadows hides the base Remove, so only the typed signature is visible through this class
      ' while the work is still done by the base.
      MyBase.Remove(Item)

    End Sub ' Remove

#End Region

#Region "Schema"

    Protected Overrides Sub InitializeSchema()

      Dim aSchema As ISchema

      aSchema = New CALNENIX.API.Core.Schema
      With aSchema
        ' The schema is keyed by the list interface's full name, which requires InitializeClass to
        ' have set _ListInterface beforehand.
        .Name = _ListInterface.FullName
        .ItemCaption = "Web Pwf Parameter"
        .TableName = "WEB_PWF_PARAMETER"
        .DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim cParameterId As New CALNENIX.API.Core.LongValuePropertyInfo
        With cParameterId
          .Name = "ParameterId"
          .ColumnName = "PARAMETER_ID"
          .Type = GetType(System.Int64)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Parameter Id"
          .Description = "Parameter Id"
          .IsValueType = True
          ' ParameterId is the schema's only key, at position 1, and it is autonumbered. Its range
          ' of plus or minus 999999999999 allows at most twelve digits.
          .IsAutoNumbered = True
          .IsRequired = True
          .KeyPosition = 1
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "NUMERIC_ID"
        End With ' cParameterId
        .Add(cParameterId)

        Dim cParameterName As New CALNENIX.API.Core.StringValuePropertyInfo
        With cParameterName
          .Name = "ParameterName"
          .ColumnName = "PARAMETER_NAME"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Parameter Name"
          .Description = "Parameter Code"
          .IsValueType = True
          .IsRequired = True
          ' ParameterName and ParameterValue are both required and capped at 8000 characters.
          ' ParameterDescription has the same cap but is optional.
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "varchar"
          .IsAvailableforAdvancedSearch = True
        End With ' cParameterName
        .Add(cParameterName)

        Dim cParameterValue As New CALNENIX.API.Core.StringValuePropertyInfo
        With cParameterValue
          .Name = "ParameterValue"
          .ColumnName = "PARAMETER_VALUE"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Parameter Value"
          .Description = "Parameter Value"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "varchar"
          .IsAvailableforAdvancedSearch = True
        End With ' cParameterValue
        .Add(cParameterValue)

        Dim cParameterDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With cParameterDescription
          .Name = "ParameterDescription"
          ' ColumnName does not have to follow the property name. Here ParameterDescription is
          ' stored in PARAMETER_DESCR.
          .ColumnName = "PARAMETER_DESCR"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Parameter Description"
          .Description = "Parameter Description"
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "varchar"
          .IsAvailableforAdvancedSearch = True
        End With ' cParameterDescription
        .Add(cParameterDescription)

        Dim cAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With cAddedBy
          .Name = "AddedBy"
          ' The audit fields map to ADDOPER, ADDDATE, MODOPER and MODDATE. Both user fields allow
          ' at most 20 characters and use an uppercase capitalization rule. Only the Added pair is
          ' marked required, so a row that has never been changed can leave the Changed pair
          ' empty.
          .ColumnName = "ADDOPER"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Added By"
          .Description = "Added By"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "USER_ID"
        End With ' cAddedBy
        .Add(cAddedBy)


        Dim cAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With cAddedOn
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Added On"
          .Description = "Added On"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "datetime"
        End With ' cAddedOn
        .Add(cAddedOn)

        Dim cChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With cChangedBy
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Changed By"
          .Description = "Changed By"
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "USER_ID"
        End With ' cChangedBy
        .Add(cChangedBy)


        Dim cChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With cChangedOn
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Changed On"
          .Description = "Changed On"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "datetime"
        End With ' cChangedOn
        .Add(cChangedOn)

        Dim cConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With cConcurrencyId
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(System.Int64)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Concurrency Id"
          .Description = "Concurrency Id"
          .IsValueType = True
          ' ConcurrencyId has the same twelve-digit range as ParameterId. Unlike ParameterId it is
          ' neither required, keyed nor autonumbered.
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(cConcurrencyId)

        Dim cSystemFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With cSystemFlag
          .Name = "SystemFlag"
          .ColumnName = "SYSTEM_FLAG"
          .Type = GetType([Boolean])
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "System Flag"
          .Description = ""
          .IsValueType = True
          ' SystemFlag is the only property with an explicit default: False. Its Description is
          ' deliberately left empty.
          .DefaultValue = False
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With ' cSystemFlag
        .Add(cSystemFlag)


      End With ' aSchema

      ' The finished schema is added to Schemas only after every property info has been attached.
      Schemas.Add(aSchema)

    End Sub ' InitializeSchema

#End Region

    ''' <summary>
    ''' Get all property descriptors that make up the schema of this object. Used for data grid and object panels
    ''' </summary>
    ''' <returns>Collection describing each of the properties in this object</returns>
    ''' <remarks>This is the primary (only) method used by the data grid to display its column headers. It does
    ''' so by examining each property descriptor and extracting the caption property.</remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim aType As System.Type
      Dim aMethodInfo As System.Reflection.MethodInfo

      ' The item type is resolved from its interface each time this is called, so the descriptors
      ' follow whatever concrete type the App maps to IWebPwfParameter.
      aType = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebPwfParameter))
      ' FlattenHierarchy makes the lookup also find a public static PropertyDescriptors method
      ' inherited by the resolved type. An example is the one on WebPwfParameter, which returns
      ' the Bindable properties in a fixed order from ParameterId through SystemFlag.
      aMethodInfo = aType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)
      If (aMethodInfo Is Nothing) Then
        ' If the resolved type has no such method, the plain reflected properties are returned,
        ' unfiltered and in TypeDescriptor's own order.
        Return TypeDescriptor.GetProperties(aType)
      Else
        ' The static method is invoked with no target and no arguments. Option Strict Off lets its
        ' Object result be returned as a PropertyDescriptorCollection.
        Return aMethodInfo.Invoke(Nothing, Nothing)
      End If
    End Function


  End Class ' WebPwfParameters


End Namespace
