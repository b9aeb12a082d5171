' Holds one detail row of an AR interface map as a serializable business object, and every
' property reads and writes a named value through the base class's Getter and Setter. Storage and
' the backing DataRow therefore live in BusinessObject. Each code-typed field has two properties
' that share one stored value: an ICode property holding the code object, and a String property
' that reads the text form with Getter(name, True) and writes by resolving text through
' List(...).ToCodeObject. Master reads the related IARInterfaceMapMaster from the same Getter.
' PropertyDescriptors builds a sorted, bindable descriptor set for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AccountingInfo


Namespace AccountingInfo
    ''' <summary>
    ''' Serializable works together with the streaming constructor below, so serialized instances
    ''' can be rebuilt; the Description text is what component-model consumers see as the display
    ''' name.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("AR Interface Map Detail")>
    Public Class ARInterfaceMapDetail
        Inherits BusinessObject
        Implements IARInterfaceMapDetail

#Region " Constructors "

        ''' <summary>
        ''' Leaves all initialisation to BusinessObject, with no container, row or schema supplied.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Joins the given collection but passes Nothing for the row, so the object starts without
        ''' an existing DataRow to read from.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow, so the property getters below return that row's values
        ''' through Getter.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Runtime deserialization entry point; info and context go straight to the base, which
        ''' restores the stored values.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Strongly Typed Properties "

        ''' <summary>
        ''' Reports the collection type this object belongs in, so the base class and callers can
        ''' match it to ARInterfaceMapDetails.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(ARInterfaceMapDetails)
            End Get
        End Property

        Public Overridable Property OrganizationId() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.OrganizationId
            Get
                ' Getter returns Object and CType converts it; if it returns Nothing, the String
                ' properties give Nothing and the Long and Boolean ones give 0 or False, while a
                ' value that can't convert throws InvalidCastException.
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property DataFieldName() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.DataFieldName
            Get
                Return CType(Getter("DataFieldName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("DataFieldName", Value)
            End Set
        End Property

        Public Overridable Property FieldOrder() As Long Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FieldOrder
            Get
                ' Stored as Long, so a value set here is written through Setter as a Long and read
                ' back through the same CType conversion.
                Return CType(Getter("FieldOrder"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FieldOrder", Value)
            End Set
        End Property

        Public Overridable Property FixedStartPosition() As Long Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FixedStartPosition
            Get
                Return CType(Getter("FixedStartPosition"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FixedStartPosition", Value)
            End Set
        End Property

        Public Overridable Property FixedEndPosition() As Long Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FixedEndPosition
            Get
                Return CType(Getter("FixedEndPosition"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FixedEndPosition", Value)
            End Set
        End Property

        Public Overridable Property FixedFormatAlignmentCode() As ICode Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FixedFormatAlignmentCode
            Get
                ' The stored value is cast straight to ICode; the text form of the same field is
                ' read by FixedFormatAlignmentCodeString.
                Return CType(Getter("FixedFormatAlignmentCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("FixedFormatAlignmentCode", Value)
            End Set
        End Property
        Public Property FixedFormatAlignmentCodeString() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FixedFormatAlignmentCodeString
            Get
                ' The extra True argument makes Getter return the string form of the same
                ' FixedFormatAlignmentCode field, so this property and the ICode property never
                ' hold separate values.
                Return CType(Getter("FixedFormatAlignmentCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Setting the text does not call Setter directly: the text is looked up through
                ' List on the current code value, and the code object found is assigned through
                ' the ICode property, which then calls Setter.
                FixedFormatAlignmentCode = FixedFormatAlignmentCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property DbColumnName() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.DbColumnName
            Get
                Return CType(Getter("DbColumnName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("DbColumnName", Value)
            End Set
        End Property

        Public Overridable Property GroupingOrder() As Long Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.GroupingOrder
            Get
                Return CType(Getter("GroupingOrder"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("GroupingOrder", Value)
            End Set
        End Property

        Public Overridable Property FixedValue() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FixedValue
            Get
                Return CType(Getter("FixedValue"), String)
            End Get
            Set(ByVal Value As String)
                Setter("FixedValue", Value)
            End Set
        End Property

        Public Overridable Property ParameterCode() As ICode Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.ParameterCode
            Get
                Return CType(Getter("ParameterCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ParameterCode", Value)
            End Set
        End Property
        Public Property ParameterCodeString() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.ParameterCodeString
            Get
                ' Same paired pattern as FixedFormatAlignmentCodeString: the string form of
                ' ParameterCode comes from Getter with True.
                Return CType(Getter("ParameterCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through ParameterCode.List and assigns the resulting code
                ' object, so ParameterCode and this property change together.
                ParameterCode = ParameterCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property DbColumnStartPosition() As Long Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.DbColumnStartPosition
            Get
                Return CType(Getter("DbColumnStartPosition"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("DbColumnStartPosition", Value)
            End Set
        End Property

        Public Overridable Property DbColumnLength() As Long Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.DbColumnLength
            Get
                Return CType(Getter("DbColumnLength"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("DbColumnLength", Value)
            End Set
        End Property

        Public Overridable Property DateFormatCode() As ICode Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.DateFormatCode
            Get
                Return CType(Getter("DateFormatCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DateFormatCode", Value)
            End Set
        End Property
        Public Property DateFormatCodeString() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.DateFormatCodeString
            Get
                ' String view of DateFormatCode, read with the True flag from the same stored
                ' field.
                Return CType(Getter("DateFormatCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text to a code object and stores it through DateFormatCode.
                DateFormatCode = DateFormatCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property NumericFormatCode() As ICode Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.NumericFormatCode
            Get
                Return CType(Getter("NumericFormatCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("NumericFormatCode", Value)
            End Set
        End Property
        Public Property NumericFormatCodeString() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.NumericFormatCodeString
            Get
                Return CType(Getter("NumericFormatCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through NumericFormatCode.List and writes the code object back
                ' through the ICode property.
                NumericFormatCode = NumericFormatCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property AddDelimiterFlag() As Boolean Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.AddDelimiterFlag
            Get
                Return CType(Getter("AddDelimiterFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AddDelimiterFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties from here through ConcurrencyId have no setter, so their values
        ''' come only from what the base class stores, never from this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
        Public Overridable ReadOnly Property AddedBy() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn() As Date Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
        ''' <summary>
        ''' Read-only Long; like the audit fields, this class never writes it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property FieldTypeCode() As ICode Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FieldTypeCode
            Get
                Return CType(Getter("FieldTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("FieldTypeCode", Value)
            End Set
        End Property
        Public Property FieldTypeCodeString() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.FieldTypeCodeString
            Get
                ' String view of FieldTypeCode, sharing its stored value.
                Return CType(Getter("FieldTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text to a code object and assigns it through FieldTypeCode.
                FieldTypeCode = FieldTypeCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property AllCharactersFlag() As Boolean Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.AllCharactersFlag
            Get
                Return CType(Getter("AllCharactersFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllCharactersFlag", Value)
            End Set
        End Property

        Public Overridable Property SetupCode() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.SetupCode
            Get
                Return CType(Getter("SetupCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SetupCode", Value)
            End Set
        End Property

        Public Overridable Property RecordTypeCode() As ICode Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.RecordTypeCode
            Get
                Return CType(Getter("RecordTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RecordTypeCode", Value)
            End Set
        End Property
        Public Property RecordTypeCodeString() As String Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.RecordTypeCodeString
            Get
                ' String view of RecordTypeCode, read with the True flag.
                Return CType(Getter("RecordTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through RecordTypeCode.List and stores the result through the
                ' ICode property.
                RecordTypeCode = RecordTypeCode.List(Value).ToCodeObject
            End Set
        End Property

#End Region


#Region "Relations"

        Public Overridable ReadOnly Property Master() As IARInterfaceMapMaster Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.Master
            Get
                ' DirectCast needs the stored value to already be an IARInterfaceMapMaster or
                ' Nothing; any other type throws InvalidCastException rather than being converted.
                Return DirectCast(Getter("Master"), IARInterfaceMapMaster)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Always throws in this class, whatever argument is given; the default of -1 is never read
        ''' here, and only an override can give the call a working body.
        ''' </summary>
        Public Overridable Sub MoveSortOrderDown(Optional ChangeSortNumber As Integer = -1) Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.MoveSortOrderDown
            Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' Always throws here as well, so a caller must reach an overriding implementation for the
        ''' call to succeed.
        ''' </summary>
        Public Overridable Sub MoveSortOrderUp(Optional ChangeSortNumber As Integer = -1) Implements global.CALNENIX.API.AccountingInfo.IARInterfaceMapDetail.MoveSortOrderUp
            Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Shared, so binding code can fetch the ordered descriptors without an instance.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim refs(0) As System.Attribute
            ' Dim order(24) makes 25 slots, indexes 0 to 24, one per stored field name; the String
            ' twins of the code properties are not listed, so they fall after these in the sort.
            Dim order(24) As System.String
            ' The order of these assignments is the display order: Sort places listed names first
            ' in array order, and the remaining descriptors follow in the collection's default,
            ' usually alphabetical, sort.
            order(0) = "OrganizationId"
            order(1) = "OrganizationUnitId"
            order(2) = "DataFieldName"
            order(3) = "FieldOrder"
            order(4) = "FixedStartPosition"
            order(5) = "FixedEndPosition"
            order(6) = "FixedFormatAlignmentCode"
            order(7) = "DbColumnName"
            order(8) = "GroupingOrder"
            order(9) = "FixedValue"
            order(10) = "ParameterCode"
            order(11) = "DbColumnStartPosition"
            order(12) = "DbColumnLength"
            order(13) = "DateFormatCode"
            order(14) = "NumericFormatCode"
            order(15) = "AddDelimiterFlag"
            order(16) = "AddedOn"
            order(17) = "AddedBy"
            order(18) = "ChangedBy"
            order(19) = "ChangedOn"
            order(20) = "ConcurrencyId"
            order(21) = "FieldTypeCode"
            order(22) = "AllCharactersFlag"
            order(23) = "SetupCode"
            order(24) = "RecordTypeCode"
            ' The single BindableAttribute(True) in refs is passed to GetProperties as the
            ' attribute argument for the lookup.
            refs(0) = New System.ComponentModel.BindableAttribute(True)
            Dim propertyInfo As System.ComponentModel.PropertyDescriptorCollection

            ' Pass the IARInterfaceMapDetail interface type to the PropertyDescriptorCache in case this object has been 
            ' extended by another extension DLL
            propertyInfo = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IARInterfaceMapDetail)), refs)

            ' Sort returns a new collection and leaves propertyInfo unchanged; for example,
            ' OrganizationId comes first and RecordTypeCode twenty-fifth, ahead of any property
            ' not named in order.
            Dim retValue As System.ComponentModel.PropertyDescriptorCollection = propertyInfo.Sort(order)


            ' Returns the sorted copy, not the collection fetched from the cache.
            Return retValue
        End Function

    End Class
End Namespace
