' Represents one fund-raising recognition level as a business object whose properties are all read
' and written through the base class's Getter and Setter, keyed by field name. The constructors
' hand a container collection, a populate-result row, a schema or serialization data straight to
' the base, which holds the object's state. ContainerType links the object to the
' FundRaisingRecognitionLevels collection type. The shared PropertyDescriptors function returns
' the bindable properties in a fixed display order for data binding.
Namespace FundRaisingInfo
''' <summary>
''' FundRaising Recognition Level
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("FundRaising Recognition Level")> _
Public Class FundRaisingRecognitionLevel
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel


#Region " Constructors "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Container">The FundRaisingRecognitionLevels to which this FundRaisingRecognitionLevel will be added</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object joins the container without values from a
        ' populate result.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Container">The FundRaisingRecognitionLevels to which this FundRaisingRecognitionLevel will be added</param>
    ''' <param name="Row">The result row of the populate operation for this object.</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        ' The row comes from the populate operation, so the base can take its field values from
        ' it.
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Schema">A Schema object that define the characteristics of the object.</param>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        ' The schema passed here defines the object's characteristics instead of a container or
        ' row.
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Hands the serialized state to the base so it can rebuild the object during
        ' deserialization.
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' ContainerType
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Reports the collection type that holds objects of this kind, which must stay in step
            ' with the FundRaisingRecognitionLevels collection.
            Return GetType(FundRaisingRecognitionLevels)
        End Get
    End Property

    ''' <summary>Organization ID</summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.OrganizationId
        Get
            ' Every property reads by a field name that must match the one its setter writes, here
            ' "OrganizationId" in both.
            Return CType(Getter("OrganizationId"), string)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>Organization Unit ID</summary>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), string)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>Customer Type</summary>
    Public Overridable Property CustomerTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.CustomerTypeCode
        Get
            Return CType(Getter("CustomerTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CustomerTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Shares the CustomerTypeCode field with the ICode property above, giving a string view of the
    ''' same value rather than separate storage.
    ''' </summary>
    Public Property CustomerTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.CustomerTypeCodeString
        Get
            ' Calls the Getter overload with True on the CustomerTypeCode field and casts that
            ' result to String.
            Return CType(Getter("CustomerTypeCode", True), string)
        End Get
        Set(ByVal Value As String)
            ' Reads the current CustomerTypeCode, looks Value up in its List and assigns the
            ' resulting code object through the CustomerTypeCode property, so a non-Nothing code
            ' must already be set before this setter runs.
            CustomerTypeCode = CustomerTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>Active</summary>
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.ActiveFlag
        Get
            ' CType of Nothing to Boolean yields False, so a missing value reads as inactive
            ' rather than failing.
            Return CType(Getter("ActiveFlag"), boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>MinimumAmount</summary>
    Public Overridable Property MinimumAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.MinimumAmount
        Get
            ' CType of Nothing to Decimal yields 0, so an unset minimum reads as 0.
            Return CType(Getter("MinimumAmount"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("MinimumAmount", Value)
        End Set
    End Property

    ''' <summary>MaximumAmount</summary>
    Public Overridable Property MaximumAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.MaximumAmount
        Get
            ' With no check against MinimumAmount here, an inverted range such as a minimum of 500
            ' and a maximum of 100 is accepted by this class.
            Return CType(Getter("MaximumAmount"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("MaximumAmount", Value)
        End Set
    End Property

    ''' <summary>Added By</summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.AddedBy
        Get
            Return CType(Getter("AddedBy"), string)
        End Get
    End Property

    ''' <summary>Added On</summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.AddedOn
        Get
            Return CType(Getter("AddedOn"), date)
        End Get
    End Property

    ''' <summary>Changed By</summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), string)
        End Get
    End Property

    ''' <summary>Changed On</summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), date)
        End Get
    End Property

    ''' <summary>ConcurrencyID</summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.ConcurrencyId
        Get
            ' CType of Nothing to Long yields 0.
            Return CType(Getter("ConcurrencyId"), long)
        End Get
    End Property

    ''' <summary>CustomerRecognitions</summary>
    Public Overridable ReadOnly Property CustomerRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.CustomerRecognitions
        Get
            ' Exposes the related customer recognitions as a collection interface, and the
            ' property has no setter.
            Return CType(Getter("CustomerRecognitions"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
        End Get
    End Property

    ''' <summary>Recognition Structure</summary>
    Public Overridable Property RecognitionStructure() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.RecognitionStructure
        Get
            Return CType(Getter("RecognitionStructure"), string)
        End Get
        Set(ByVal Value As String)
            Setter("RecognitionStructure", Value)
        End Set
    End Property

    ''' <summary>Recognition Level Code</summary>
    Public Overridable Property RecognitionLevelCode() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel.RecognitionLevelCode
        Get
            Return CType(Getter("RecognitionLevelCode"), string)
        End Get
        Set(ByVal Value As String)
            Setter("RecognitionLevelCode", Value)
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns the list of PropertyDesccriptors for this object type in the correct order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' VB arrays take their upper bound, so an upper bound of 12 holds 13 names, indexed 0
        ' through 12.
        Dim propertyList(12) As String
        propertyList(0) = "OrganizationId"
        propertyList(1) = "OrganizationUnitId"
        propertyList(2) = "CustomerTypeCode"
        propertyList(3) = "ActiveFlag"
        propertyList(4) = "MinimumAmount"
        propertyList(5) = "MaximumAmount"
        propertyList(6) = "AddedBy"
        propertyList(7) = "AddedOn"
        propertyList(8) = "ChangedBy"
        propertyList(9) = "ChangedOn"
        propertyList(10) = "ConcurrencyId"
        ' CustomerRecognitions and CustomerTypeCodeString have no entry, so the fixed order covers
        ' only these 13 names.
        propertyList(11) = "RecognitionStructure"
        propertyList(12) = "RecognitionLevelCode"
        ' Get the attributes
        Dim attributeArray(0) As Attribute
        ' Only properties marked Bindable(True) pass the attribute filter in the lookup below.
        attributeArray(0) = New System.ComponentModel.BindableAttribute(True)

        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        ' Looks up properties on the type that App maps to the IFundRaisingRecognitionLevel
        ' interface, not necessarily on this class itself.
        pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevel)), attributeArray)
        ' Sort places the named properties first in list order, and any other returned property
        ' follows them alphabetically.
        Return pdc.Sort(propertyList)
    End Function

#End Region

End Class

End Namespace
