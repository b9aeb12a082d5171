' Holds summary view objects and defines the schema that maps them to the
' TRN_CUSTOMER_CE_CREDITS_SUMMARY_VW database view. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then uses the list interface's full name as the schema name and registers four
' value columns, one code column and one list relationship. The typed Item, Add, AddNew, CreateNew
' and Remove members wrap the base collection and cast to ITranscriptCustomerCECreditsSummaryView.
' PropertyDescriptors defers to the item type's own Shared PropertyDescriptors when reflection
' finds one.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Enumerations


Namespace TranscriptInfo
''' <summary>
''' A collection of Transcript Customer CE Credits Summary View objects
''' </summary>
<Serializable, ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of Transcript Customer CE Credits Summary View objects")> Public Class TranscriptCustomerCECreditsSummaryViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryViewList

#Region " Standard Methods and Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Forwards the organization and organization unit ids unchanged to the base collection.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced, so a name supplied by the caller, for example through
        ' the Name and ParentObject constructor, is kept.
        If Name.Length = 0 Then Name = "TranscriptCustomerCECreditsSummaryViewList"
        CALNENIXNamespace = NamespaceEnum.TranscriptInfo
        _ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryViewList)
        ' The concrete list and item types come from App.GetAPITypeForInterface, so they follow
        ' whatever type App returns for each interface rather than being fixed to classes named
        ' here.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
            ' to 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(Items(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView) As Integer
        ' Returns Count - 1 after the base Add, which is the new item's index when the base
        ' appends it; adding to a list of three returns 3.
        MyBase.Add(Item)
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView
        Return CType(MyBase.AddNew, CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView)
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView
        ' The object from BaseCreateNew is flagged with IsNewObjectFlag before it is cast and
        ' returned; this method does not call Add itself.
        Dim NewObj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        NewObj.IsNewObjectFlag = True
        Return CType(NewObj, CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView)
    End Function

    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView)
        MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()

        ' Schema
        Dim ts As CALNENIX.API.Core.ISchema
        ts = New CALNENIX.API.Core.Schema
        ' Reads _ListInterface, so InitializeClass must already have set it; the interface's full
        ' name gives this schema a name distinct from other collections' schemas, as the caching
        ' comment requires.
        ts.Name = _ListInterface.FullName ' Define a unique schema name that will enable the 
        ' caching function to independently cache the collection data
        ts.ItemCaption = "Transcript Customer CE Credits Summary View"
        ' Retrieval and storage parameters
        ts.TableName = "TRN_CUSTOMER_CE_CREDITS_SUMMARY_VW"
        ' Marks the source as a database view, and every property registered below is given a
        ' ReadOnly access modifier.
        ts.DatabaseObjectType = DatabaseObjectTypeEnum.View

        ' Schema Properties
        Dim pi As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pni As CALNENIX.API.Core.IntegerValuePropertyInfo
        ' pi and psi share a type, and psi is given a new instance before the second string column
        ' so that each column is a separate object in the schema.
        Dim psi As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pci As CALNENIX.API.Core.CodePropertyInfo
        Dim pnsti As CALNENIX.API.Core.ListPropertyInfo


        pi = New StringValuePropertyInfo
        With pi
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Master Customer Id"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            .IsRequired = True
            ' Maximum length follows the runtime CustomerIDLength parameter rather than a fixed
            ' number; the id is set for uppercase and left padding with '0'.
            .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        ts.Add(pi)

        pni = New IntegerValuePropertyInfo
        With pni
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            ' Sub customer ids are limited to the range -999 through 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        ts.Add(pni)

        psi = New StringValuePropertyInfo
        With psi
            .Name = "CECreditYear"
            .ColumnName = "CE_CREDIT_YEAR"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "CE Credit Year"
            .Description = "This value property displays the year the CE credit was given."
            .IsValueType = True
            ' The year is held as varchar text with an 8000-character limit, not as a date or
            ' number.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        ts.Add(psi)

        psi = New StringValuePropertyInfo

        With psi
            .Name = "TotalCECredits"
            .ColumnName = "TOTAL_CE_CREDITS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Total CE Credits"
            .Description = "This value property displays the total CE credits awarded."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        ts.Add(psi)

        pci = New CodePropertyInfo
        With pci
            .Name = "CECreditType"
            .ColumnName = "CE_CREDIT_TYPE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "CE Credit Type"
            .Description = "This code property displays the CE Credit Type code."
            .AccessModifier = AccessModifiers.ReadOnly
            ' The Type parameter CE_CREDIT_TYPE identifies the code type used for CECreditType
            ' values.
            .Parameters.Add(New CodeParameter("Type", "CE_CREDIT_TYPE", False))
        End With
        ts.Add(pci)

        pnsti = New ListPropertyInfo
        With pnsti
            .Name = "TranscriptCustomerCECredits"
            .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsViewList)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the transcript customer total CE credits information for the selected customer and credit year and credit type."
            .IsValueType = False
            ' Targets the same interface that the summary object's TranscriptCustomerCECredits
            ' getter casts to.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Four key pairs link each summary row to its detail rows by customer id, sub customer
            ' id, credit year and credit type; each pair names the same property on both sides.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Initial))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Initial))
            .Relationship.Add(New RelationshipPair("CECreditYear", "CECreditYear", True, ValuePropogationFlags.Initial))
            .Relationship.Add(New RelationshipPair("CECreditType", "CECreditType", True, ValuePropogationFlags.Initial))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        ts.Add(pnsti)

        ' The schema is added to Schemas only after all six property infos have been registered on
        ' it.
        Schemas.Add(ts)

    End Sub

#End Region
#Region " Generated PropertyDescriptors Helper method. "

    ''' <summary>
    ''' This bindable property descriptors method is used to populate a property grid control.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim typeObj As Type
        typeObj = App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView))
        ' FlattenHierarchy lets the lookup also find a public Shared PropertyDescriptors inherited
        ' from a base class of the resolved type, such as the one on
        ' TranscriptCustomerCECreditsSummaryView.
        Dim mi As System.Reflection.MethodInfo = typeObj.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' Without such a method, the descriptors TypeDescriptor reports for the type are
            ' returned, without the Bindable filter or custom order.
            Return System.ComponentModel.TypeDescriptor.GetProperties(typeObj)
        Else
            ' Invoke gets Nothing as the target because the method is Shared, and Nothing as the
            ' arguments because it takes none.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region
End Class
End Namespace
