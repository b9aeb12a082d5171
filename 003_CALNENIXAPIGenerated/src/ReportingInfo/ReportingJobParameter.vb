' Defines a job parameter record and its collection, each row keyed by a reporting job ID plus a
' parameter name and carrying a free-text value. The collection wires itself up in two overrides:
' InitializeClass resolves the list and item interfaces to concrete API types through
' App.GetAPITypeForInterface, and InitializeSchema maps each property to a column with its limits.
' The schema reads _ListInterface, which InitializeClass sets. Item properties read and write
' through Getter and Setter using the same property names the schema registers. Fill narrows the
' collection by setting the filter and then calling the base Fill.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace ReportingInfo

''' <summary>
''' Typed collection over the base business-object list; each public member casts between the
''' parameter interface and IBusinessObject so callers never handle the untyped base items.
''' </summary>
<Serializable>
<ListBindable(True)>
<Bindable(True)>
<Description("A collection of ReportingJobParameter objects.")>
Public Class ReportingJobParameters
   Inherits BusinessObjectCollection
   Implements CALNENIX.API.ReportingInfo.IReportingJobParameters

#Region "Constructors"

   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
   End Sub

   Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
   End Sub

   Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
   End Sub

#End Region

   Protected Overrides Sub InitializeClass()
      ' The name is defaulted only when empty, so a name supplied through the Name, ParentObject
      ' constructor is kept.
      If Me.Name.Length = 0 Then
         Me.Name = "ReportingJobParameters"
      End If

      Me.CALNENIXNamespace = NamespaceEnum.ReportingInfo
      Me._ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobParameters)
      ' _ListInterface must be assigned before this call because it is the lookup key; the item
      ' type is resolved the same way on the next two lines.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobParameter)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
   End Sub

   ''' <summary>
   ''' Returns ReportingJobParameter item from the current collection using index value provided.
   ''' </summary>
   <System.Diagnostics.DebuggerNonUserCode()>
   Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobParameter Implements CALNENIX.API.ReportingInfo.IReportingJobParameters.Item
      Get
         ' An out-of-range index returns Nothing instead of throwing: with three items, indexes 0
         ' to 2 return items while 3 or -1 return Nothing.
         If nIndex >= 0 And nIndex < Me.Items.Count Then
            Return CType(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingJobParameter)
         End If
         Return Nothing
      End Get
   End Property

   ''' <summary>
   ''' Populates the collection based on the specified ReportingJobId, ParameterName.
   ''' </summary>
   Public Overridable Overloads Sub Fill(ByVal ReportingJobId As Long, ByVal ParameterName As String) Implements CALNENIX.API.ReportingInfo.IReportingJobParameters.Fill
      ' Reset clears conditions left by an earlier Fill so they do not combine with the new ones;
      ' the job ID is passed as text, so 42 becomes "42".
      Filter.Reset()
      ' These two filters name the properties the schema marks as key positions 1 and 2.
      Filter.Add("ReportingJobId", CStr(ReportingJobId))
      Filter.Add("ParameterName", ParameterName)
      Fill()
   End Sub

   ''' <summary>
   ''' The returned index is Count - 1 after the add, so the first item added to an empty collection
   ''' reports 0.
   ''' </summary>
   Public Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobParameter) As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobParameters.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
   End Function

   Public Shadows Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobParameter Implements CALNENIX.API.ReportingInfo.IReportingJobParameters.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.ReportingInfo.IReportingJobParameter)
   End Function

   Public Shadows Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobParameter Implements CALNENIX.API.ReportingInfo.IReportingJobParameters.CreateNew
      ' Unlike AddNew, this builds the object through BaseCreateNew and explicitly sets
      ' IsNewObjectFlag before returning it typed as the item interface.
      Dim ReturnObject As IBusinessObject = BaseCreateNew()
      ReturnObject.IsNewObjectFlag = True
      Return CType(ReturnObject, CALNENIX.API.ReportingInfo.IReportingJobParameter)
   End Function

   Public Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobParameter) Implements CALNENIX.API.ReportingInfo.IReportingJobParameters.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
   End Sub

   Protected Overrides Sub InitializeSchema()
      ' The schema name is the list interface's full name, which is only available after
      ' InitializeClass has set _ListInterface.
      Dim Schema As ISchema = New Schema
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Reporting Job Parameter"
      Schema.TableName = "TRS_JOB_PARAMETER"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim m_propInfo_ReportingJobId As New LongValuePropertyInfo
            With m_propInfo_ReportingJobId
                .Name = "ReportingJobId"
                .ColumnName = "TRS_JOB_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Job"
                .Description = "This value property displays the reporting job ID."
                .IsValueType = True
                .IsRequired = True
                ' Key position 1 with ParameterName at position 2 forms the composite key that the
                ' two-argument Fill filters on.
                .KeyPosition = 1
                .MinValue = 0
                ' Accepted job IDs run from 0 up to twelve nines, well inside the Long range.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Default
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(m_propInfo_ReportingJobId)

            Dim m_propInfo_ParameterName As New StringValuePropertyInfo
            With m_propInfo_ParameterName
                .Name = "ParameterName"
                .ColumnName = "PARAMETER_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parameter Name"
                .Description = "This value property displays the parameter name."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Parameter names are limited to 30 characters and are required, as the second key
                ' part.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Default
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(m_propInfo_ParameterName)

            Dim m_propInfo_ParameterValue As New StringValuePropertyInfo
            With m_propInfo_ParameterValue
                .Name = "ParameterValue"
                .ColumnName = "PARAMETER_VALUE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parameter Value"
                .Description = "This value property displays the parameter value."
                .IsValueType = True
                ' The value is the only column not marked required and allows up to 2000
                ' characters.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Default
                .TypeRef = "varchar"
            End With
            Schema.Add(m_propInfo_ParameterValue)

            Dim m_propInfo_AddedBy As New StringValuePropertyInfo
            With m_propInfo_AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' Upper capitalization applies to the adding user's ID, whose length is capped at
                ' 20.
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Default
                .TypeRef = "USER_ID"
            End With
            Schema.Add(m_propInfo_AddedBy)

            Dim m_propInfo_AddedOn As New DateValuePropertyInfo
            With m_propInfo_AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Default
                .TypeRef = "datetime"
            End With
            Schema.Add(m_propInfo_AddedOn)

            ' Registering the built schema with the collection's Schemas list is what makes the
            ' property-to-column mappings above take effect.
            Me.Schemas.Add(Schema)
   End Sub

   ''' <summary>
   ''' Looks up the concrete item type's public shared PropertyDescriptors, including inherited ones
   ''' via FlattenHierarchy, and invokes it with no instance and no arguments; if none exists, it
   ''' falls back to every property of the type, unfiltered and in default order.
   ''' </summary>
   Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim oItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobParameter))
        Dim oShared As System.Reflection.MethodInfo = oItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public)
        If oShared IsNot Nothing Then
            Return DirectCast(oShared.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
        Return TypeDescriptor.GetProperties(oItemType)
    End Function

End Class

''' <summary>
''' Single job parameter row; each property forwards its own name to the base Getter or Setter, and
''' ContainerType links the item back to its collection type.
''' </summary>
<Serializable(), Description("Reporting Job Parameter")>
Public Class ReportingJobParameter
   Inherits BusinessObject
   Implements CALNENIX.API.ReportingInfo.IReportingJobParameter

#Region "Constructors and Deserializers"

   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
   End Sub

   Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
   End Sub

   Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
   End Sub

   Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
   End Sub


#End Region

   Public Overrides ReadOnly Property ContainerType As System.Type
      Get
         ' Points the item at ReportingJobParameters as the collection type that holds it.
         Return GetType(ReportingJobParameters)
      End Get
   End Property

#Region "Value Properties"

   ''' <summary>
   ''' This value property displays the reporting job ID.
   ''' </summary>
   Public Overridable Property ReportingJobId As Long Implements CALNENIX.API.ReportingInfo.IReportingJobParameter.ReportingJobId
      Get
         Return Getter("ReportingJobId")
      End Get
      Set(ByVal Value As Long)
         Setter("ReportingJobId", Value)
      End Set
   End Property

   ''' <summary>
   ''' This value property displays the parameter name.
   ''' </summary>
   Public Overridable Property ParameterName As String Implements CALNENIX.API.ReportingInfo.IReportingJobParameter.ParameterName
      Get
         Return Getter("ParameterName")
      End Get
      Set(ByVal Value As String)
         Setter("ParameterName", Value)
      End Set
   End Property

   ''' <summary>
   ''' This value property displays the parameter value.
   ''' </summary>
   Public Overridable Property ParameterValue As String Implements CALNENIX.API.ReportingInfo.IReportingJobParameter.ParameterValue
      Get
         Return Getter("ParameterValue")
      End Get
      Set(ByVal Value As String)
         Setter("ParameterValue", Value)
      End Set
   End Property

   ''' <summary>
   ''' AddedBy and AddedOn have no setter, so callers cannot change them through this type; they are
   ''' only read from the stored values.
   ''' </summary>
   Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ReportingInfo.IReportingJobParameter.AddedBy
      Get
         Return Getter("AddedBy")
      End Get
   End Property

   Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.ReportingInfo.IReportingJobParameter.AddedOn
      Get
         Return Getter("AddedOn")
      End Get
   End Property

#End Region

   Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Only properties marked Bindable(True) on the concrete type are collected, so unmarked
      ' properties never appear in the result.
      Dim CurrentProperties As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobParameter)), {New System.ComponentModel.BindableAttribute(True)})
      Dim SortOrder() As String = New String() {"ReportingJobId", "ParameterName", "ParameterValue", "AddedBy", "AddedOn"}

      ' Sorting by a name array puts the listed properties first in that order, matching the
      ' column order of the schema: ReportingJobId, ParameterName, ParameterValue, AddedBy,
      ' AddedOn.
      Return CurrentProperties.Sort(SortOrder)
   End Function

End Class
End Namespace
