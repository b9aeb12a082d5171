Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo

    '''<summary>
    ''' ARInterfaceMapDetail business object class.  ARInterfaceMapDetail object represents individual field within a record of the configured interface. Multiple detail fields are assigned to parent interface. Each field represents a field or column on the interface.
    '''</summary>
    <Serializable()> _
    Public Class ARInterfaceMapDetail
        Inherits CALNENIX.API.Generated.AccountingInfo.ARInterfaceMapDetail

#Region " Constructors "
#Region " Serialization Constructors "
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub	' New
#End Region

        Public Sub New()
            MyBase.New()
        End Sub	' New

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub	' New

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub	' New

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub	' New

#End Region

#Region " Member Variables "

#End Region

#Region " Public Members "


        Public Overrides Property RecordTypeCode() As ICode
            Get
                Return MyBase.RecordTypeCode
            End Get
            Set(ByVal Value As ICode)
                If Value IsNot Nothing Then
                    If Value.Code.Length > 0 Then
                        MyBase.RecordTypeCode = Value
                        ' Moving a field into a record type places it after the fields already in
                        ' that type. A null or empty code leaves both the type and the order
                        ' unchanged.
                        MyBase.FieldOrder = GetSortOrder()
                    End If
                End If
            End Set
        End Property

        '''<Summary>
        ''' Defines a type of field which must be configured.
        ''' </Summary>
        Public Overrides Property FieldTypeCode() As ICode
            Get
                Return MyBase.FieldTypeCode
            End Get
            Set(ByVal Value As ICode)
                If Value IsNot Nothing Then
                    If Value.Code.Length > 0 Then
                        MyBase.FieldTypeCode = Value
                        ' Only DBFIELD turns all characters on, and going through the overridden
                        ' setter also clears and locks DbColumnLength. This runs before
                        ' FieldTypeCodeSet, which then clears the other values that do not belong
                        ' to the new type.
                        AllCharactersFlag = StringsEqual(Value.Code.ToUpper, "DBFIELD")
                        FieldTypeCodeSet(Value.Code.ToUpper)
                    End If
                End If
            End Set
        End Property

        '''<Summary>
        ''' DB Column Length Readonly property update based on AllCharacters value.
        ''' </Summary>
        Public Overrides Property AllCharactersFlag() As Boolean
            Get
                Return MyBase.AllCharactersFlag
            End Get

            Set(ByVal Value As Boolean)
                ' The length is cleared before it is locked so an all-characters field never keeps
                ' an old length. Turning the flag off unlocks it again.
                If Value AndAlso DbColumnLength > 0 Then
                    DbColumnLength = 0
                End If
                MyBase.AllCharactersFlag = Value
                MyBase.ReadOnly("DbColumnLength") = Value
            End Set
        End Property

#End Region

#Region " Public Methods "

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            MyBase.FieldOrder = GetSortOrder()
        End Sub

        Protected Overrides Sub BuildRow()

            MyBase.BuildRow()
            ' Without a Master, none of the record type, required or read-only rules are applied
            ' to the new row.
            If Master IsNot Nothing Then
                ' Record Type code is either MASTER or Detail based on the value Master/Detail file code in Master record.
                If StringsEqual(Master.MasterDetailFileCodeString.ToUpper, "SINGLE") OrElse StringsEqual(Master.MasterDetailFileCodeString.ToUpper, "MULTIPLE") Then
                    ' Assigned through the overridden property, so the field order is also
                    ' recomputed for the chosen record type.
                    RecordTypeCode = RecordTypeCode.List("MASTER").ToCodeObject
                Else
                    RecordTypeCode = RecordTypeCode.List("DETAIL").ToCodeObject
                End If

                ' Set required properties for FIXED file format values
                MyBase.Required("FixedStartPosition") = StringsEqual(Master.FileFormatCodeString.ToUpper, "FIXED")
                MyBase.Required("FixedEndPosition") = StringsEqual(Master.FileFormatCodeString.ToUpper, "FIXED")
                MyBase.Required("FixedFormatAlignmentCode") = StringsEqual(Master.FileFormatCodeString.ToUpper, "FIXED")

                ' Field type default to DbField
                FieldTypeCode = FieldTypeCode.List("DBFIELD").ToCodeObject

                ' By this point the DBFIELD default has turned all characters on, so a new field
                ' starts with DbColumnLength at 0 and locked.
                SetFixedTypeReadonlyProperties()
            End If

        End Sub	' BuildRow

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            ' These properties are set by F rto format in BuildRow(). Hence not setting on New object of ARInterfaceMapDetail.
            If ObjectState <> Enumerations.BusinessObjectState.NewObject Then
                ' Loaded objects get the read-only rules from their stored field type here. This
                ' also clears any stored value that does not fit that type, for example a
                ' DbColumnName on a FIXED field.
                FieldTypeCodeSet(MyBase.FieldTypeCodeString)
                SetFixedTypeReadonlyProperties()
            End If

        End Sub

        Public Overrides Sub Validate()
            Dim bIsValid As Boolean = True
            Dim err As New System.Text.StringBuilder

            ' Removes this object's earlier issue first so repeated validation does not pile up
            ' issues.
            ValidationIssues.Remove(ValidateARInterfaceIssue.GetKey(Me))

            ' Record type can not be 'FOOTER' with field Type 'FIXED' for AP Vendor Export interface mapping if Master detail file code is single or none.
            If ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                ' Master is read without a null check in every rule below, so it must be set
                ' before validating. Deleted objects skip all of these rules.
                If StringsEqual(Master.InterfaceTypeCodeString.ToUpper, "APVEN") Then
                    If Master.MasterDetailFileCodeString <> "MULTIPLE" AndAlso
                        StringsEqual(Me.FieldTypeCodeString.ToUpper, "FIXED") AndAlso
                        StringsEqual(Me.RecordTypeCodeString.ToUpper, "FOOTER") Then
                        err.Append("Record type can not be 'FOOTER' with field Type 'FIXED' for AP Vendor Export interface mapping.")
                        ' err is never cleared, so each issue added here and below carries the
                        ' text of every message appended before it.
                        ValidationIssues.Add(New ValidateARInterfaceIssue(Me, err.ToString))
                    End If
                End If

            End If

            ' Record type code must be 'DETAIL'  when Master detail file code is none.
            If ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                If Master.MasterDetailFileCodeString = "NONE" AndAlso
                    RecordTypeCodeString <> "DETAIL" Then
                    err.Append("Record type code must be 'DETAIL'.")
                    ValidationIssues.Add(New ValidateARInterfaceIssue(Me, err.ToString))
                End If

            End If

            ' Select source
            If ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                If FieldTypeCodeString = "DBFIELD" AndAlso DbColumnName.Length = 0 Then
                    err.Append("Select a valid source..")
                    ValidationIssues.Add(New ValidateARInterfaceIssue(Me, err.ToString))

                End If

            End If

            ' For FIXED file format start or end either can not have zero value.
            If ObjectState <> BusinessObjectState.Deleted Then
                If Master.FileFormatCodeString = "FIXED" Then
                    If FixedStartPosition = 0 OrElse FixedEndPosition = 0 Then
                        err.Append("Start position Or End position can not be zero.")
                        ValidationIssues.Add(New ValidateARInterfaceIssue(Me, err.ToString))
                    End If
                End If

            End If

            ' For  FIXED FILE FORMAT start must be less than end position.

            If ObjectState <> BusinessObjectState.Deleted Then
                If Master.FileFormatCodeString = "FIXED" Then
                    ' Equal positions pass, so start 5 and end 5 is a one-character field, while
                    ' start 6 and end 5 is rejected.
                    If (FixedStartPosition > FixedEndPosition) Then
                        err.Append("Start position must be less than End potition.")
                        ValidationIssues.Add(New ValidateARInterfaceIssue(Me, err.ToString))
                    End If
                End If

            End If
            ' Base validation runs after these rules.
            MyBase.Validate()
        End Sub

        ''' <summary>
        ''' Move Sort Order down one order number
        ''' </summary>
        Public Overrides Sub MoveSortOrderDown(Optional ByVal ChangeSortNumber As Integer = -1)
            Dim Head As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail
            Dim SortIndex As Integer = 0
            Dim CurrentSort As Integer = 0
            Dim OriginalSort As Integer = CInt(FieldOrder)
            Dim ChangeRecType As String = RecordTypeCodeString

            ChangeSortNumber = CInt(FieldOrder + 1)
            With DirectCast(Container, CALNENIX.API.AccountingInfo.IARInterfaceMapDetails)
                ' Check to see if the current object is at the last sort order already, if so then return
                If GetSortOrder() = Me.FieldOrder Then Return

                ' Within one record type, the neighbour at the next order drops by one and this
                ' field rises by one, so fields at 3 and 4 swap to 4 and 3.
                For SortIndex = 0 To .Count - 1
                    Head = .Item(SortIndex)

                    ' Locate all the fields with the same record type as previous record
                    If ChangeRecType = Head.RecordTypeCodeString Then
                        ' While still in the current record type, check for matching sort order in other records that need to be moved.
                        '
                        CurrentSort = CInt(Head.FieldOrder)
                        ' Both tests compare the order read before any change, so the neighbour
                        ' just moved to the original order is not moved back by the second test.
                        If CurrentSort = ChangeSortNumber Then Head.FieldOrder = Head.FieldOrder - 1
                        If CurrentSort = OriginalSort Then Head.FieldOrder = Head.FieldOrder + 1
                    End If
                Next	' SortIndex

            End With	' Me.Container

        End Sub	' MoveSortOrderDown

        Public Overrides Sub MoveSortOrderUp(Optional ByVal ChangeSortNumber As Integer = -1)
            Dim Head As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail
            Dim SortIndex As Integer = 0
            Dim CurrentSort As Integer = 0
            Dim OriginalSort As Integer = CInt(FieldOrder)
            Dim ChangeRecType As String = RecordTypeCodeString

            ChangeSortNumber = CInt(FieldOrder - 1)
            With DirectCast(Container, CALNENIX.API.AccountingInfo.IARInterfaceMapDetails)
                ' Check to see if the current object is at the first sort order already, if so then return
                If Me.FieldOrder = 1 Then Return

                For SortIndex = 0 To .Count - 1
                    Head = .Item(SortIndex)

                    ' Locate all the detail fields with the same field type as previous field
                    If ChangeRecType = Head.RecordTypeCodeString Then
                        ' While still in the current field type, check for matching sort order in other detail fields that need to be moved.
                        CurrentSort = CInt(Head.FieldOrder)
                        ' With this field at 3, the field at 2 becomes 3. Comparing the old value
                        ' keeps the second test from moving it back to 2.
                        If CurrentSort = ChangeSortNumber Then Head.FieldOrder = Head.FieldOrder + 1
                        If CurrentSort = OriginalSort Then Head.FieldOrder = Head.FieldOrder - 1
                    End If
                Next	' SortIndex
            End With	' Me.Container
        End Sub	' MoveSortOrderUp
#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Returns sort order number based on the type of file format.
        ''' </summary>
        Private Function GetSortOrder() As Integer
            ' Counts the other fields in the container with the same record type, skipping this
            ' one by UniqueKey, and returns that count plus one. With three other DETAIL fields
            ' the result is 4, and with an empty container it is 1.
            Dim SortIndex As Integer
            Dim CompareObject As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail
            Dim SortOrder As Integer = 1
            Dim CurrentSortOrder As Integer = CInt(FieldOrder)
            Dim CurrentRecType As String = RecordTypeCodeString

            With DirectCast(Container, CALNENIX.API.AccountingInfo.IARInterfaceMapDetails)
                If .Count > 0 Then
                    For SortIndex = 0 To .Count - 1
                        CompareObject = .Item(SortIndex)
                        ' Compares against the record type already stored on this object, so the
                        ' setter must assign the type before calling this.
                        If CurrentRecType = CompareObject.RecordTypeCodeString _
                        AndAlso Me.UniqueKey <> CompareObject.UniqueKey Then
                            SortOrder += 1
                        End If
                    Next
                    Return SortOrder
                Else
                    Return 1
                End If
            End With
        End Function  ' GetSortOrder

        Private Sub SetRecordTypeReadonlyProperty()
            Dim nState As Integer

            If (Not StringsEqual(Master.InterfaceTypeCodeString.ToUpper, "APVOUCHER") _
                            AndAlso Not StringsEqual(Master.InterfaceTypeCodeString.ToUpper, "GL")) _
                            OrElse StringsEqual(Master.MasterDetailFileCodeString.ToUpper, "NONE") Then
                nState = 0
            Else
                nState = 1
            End If
            MyBase.ReadOnly("RecordTypeCode") = (nState <> 0)
        End Sub

        ''' <summary>
        '''  Set or reset the read only status of the dependant properties based on FieldType
        ''' </summary>
        Private Sub FieldTypeCodeSet(ByVal FieldType As String)

            ' Removing values from dependent fields when Field not DBField.
            If DbColumnName.Length > 0 AndAlso Not StringsEqual(FieldType, "DBFIELD") Then
                DbColumnName = ""
            End If
            If DbColumnStartPosition > 0 AndAlso Not StringsEqual(FieldType, "DBFIELD") Then
                DbColumnStartPosition = 0
            End If
            If DbColumnLength > 0 AndAlso Not StringsEqual(FieldType, "DBFIELD") Then
                DbColumnLength = 0
            End If
            If AllCharactersFlag AndAlso Not StringsEqual(FieldType, "DBFIELD") Then
                ' Clearing through the overridden setter unlocks DbColumnLength. The read-only
                ' decision further down runs afterwards and locks it again for non-DBFIELD types.
                AllCharactersFlag = False
            End If
            If DateFormatCodeString.Length > 0 AndAlso Not StringsEqual(FieldType, "DBFIELD") Then
                DateFormatCode = Nothing
            End If
            If NumericFormatCodeString.Length > 0 AndAlso Not StringsEqual(FieldType, "DBFIELD") Then
                NumericFormatCode = Nothing
            End If

            ' Set Column Name readonly property.
            MyBase.ReadOnly("DbColumnName") = Not StringsEqual(FieldType, "DBFIELD")

            ' Set readonly property.
            MyBase.ReadOnly("DbColumnStartPosition") = Not StringsEqual(FieldType, "DBFIELD")

            ' Set readonly property.
            MyBase.ReadOnly("AllCharactersFlag") = Not StringsEqual(FieldType, "DBFIELD")

            ' set Readonly property. 
            If StringsEqual(FieldType, "DBFIELD") AndAlso MyBase.AllCharactersFlag = False Then
                ' DbColumnLength is editable only for a DBFIELD with all characters off.
                MyBase.ReadOnly("DbColumnLength") = False
            Else
                MyBase.ReadOnly("DbColumnLength") = True
            End If

            ' set Readonly property.
            MyBase.ReadOnly("DateFormatCode") = Not StringsEqual(FieldType, "DBFIELD")

            ' Set Readonly propery
            MyBase.ReadOnly("NumericFormatCode") = Not StringsEqual(FieldType, "DBFIELD")

            ' Set Readonly propery
            MyBase.ReadOnly("FixedValue") = StringsEqual(FieldType, "DBFIELD")

            ' Set Readonly property
            MyBase.ReadOnly("ParameterCode") = StringsEqual(FieldType, "DBFIELD")

            ' The read-only settings from here on replace the earlier ones for FixedValue and
            ' ParameterCode. FixedValue is editable only for FIXED and ParameterCode only for
            ' PARAM, so a DBFIELD leaves both locked.
            If FixedValue.Length > 0 AndAlso Not StringsEqual(FieldType, "FIXED") Then
                FixedValue = ""
            End If

            ' Set Readonly propery
            MyBase.ReadOnly("FixedValue") = Not StringsEqual(FieldType, "FIXED")

            If ParameterCodeString.Length > 0 AndAlso Not StringsEqual(FieldType, "PARAM") Then
                ParameterCode = Nothing
            End If

            ' Set Readonly property.
            MyBase.ReadOnly("ParameterCode") = Not StringsEqual(FieldType, "PARAM")


        End Sub

        ''' <summary>
        ''' Set Fixed file type format readonly property based on Master file format value. 
        ''' </summary>
        Private Sub SetFixedTypeReadonlyProperties()
            ' Mirrors the Required settings in BuildRow: the position and alignment fields are
            ' editable only when the Master file format is FIXED.
            MyBase.ReadOnly("FixedStartPosition") = Not (StringsEqual(Master.FileFormatCodeString.ToUpper, "FIXED"))
            MyBase.ReadOnly("FixedEndPosition") = Not (StringsEqual(Master.FileFormatCodeString.ToUpper, "FIXED"))
            MyBase.ReadOnly("FixedFormatAlignmentCode") = Not (StringsEqual(Master.FileFormatCodeString.ToUpper, "FIXED"))
        End Sub

#End Region
    End Class	' ARInterfaceMapDetail
End Namespace	' CALNENIX.API.Base.AccountingInfo
