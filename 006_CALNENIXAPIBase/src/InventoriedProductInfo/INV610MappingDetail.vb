' Adds behaviour to the INV610 mapping master, mapping detail and upload business objects on top
' of their generated bases. The master's file format code decides which fields are editable and
' required. DELIMITED locks the fixed lengths and requires the delimiter and enclosure codes,
' while FIXED locks those codes and requires the fixed length and each detail's field length. The
' master sets these flags after building a row, after a fill and whenever the format changes, and
' each detail re-applies its own FieldLength flags from its parent. Validate reads the detail
' Required flags, so it relies on those calls having run.
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace InventoriedProductInfo
	<Serializable>
	Public Class INV610MappingDetail
		Inherits Generated.InventoriedProductInfo.INV610MappingDetail

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Without a parent nothing changes, so a detail keeps its current flags. With a FIXED
		''' parent, FieldLength is editable and required; with any other format it is read-only and
		''' not required.
		''' </summary>
		Private Sub MarkReadOnlyAndRequired()
			Dim boolFixedLength As Boolean = False

			If ParentObject IsNot Nothing Then
				boolFixedLength = Utilities.StringsEqual(CType(ParentObject, API.InventoriedProductInfo.IINV610MappingMaster).FileFormatCodeString, "FIXED")

				[ReadOnly]("FieldLength") = Not boolFixedLength
				Required("FieldLength") = boolFixedLength
			End If
		End Sub

		''' <summary>
		''' Applies the flags to new rows here and to loaded rows in OnFillComplete.
		''' </summary>
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			Call MarkReadOnlyAndRequired()
		End Sub

		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			Call MarkReadOnlyAndRequired()
		End Sub

		Public Overrides Property FieldNameCode As ICode
			Get
				Return MyBase.FieldNameCode
			End Get
			Set(value As ICode)
				' The previous code string is saved before the base setter runs so a change can be
				' detected. Reading value.Code requires value not to be Nothing.
				Dim strValue As String, found As IBusinessObject() = Nothing, raise As Boolean = False

				strValue = MyBase.FieldNameCodeString
				MyBase.FieldNameCode = value

				' Only a changed code triggers a search. If the code is unchanged, found stays
				' Nothing and raise stays False, so Assert removes any earlier duplicate issue for
				' this row.
				If Not Utilities.StringsEqual(strValue, value.Code) Then
					found = Container.FindAll("FieldNameCode", value.Code)
				End If

				' A duplicate needs more than one match. For example, if two rows carry code X,
				' FindAll returns two and the issue names X, read from the new
				' FieldNameCodeString.
				If found IsNot Nothing Then
					raise = found.Length > 1
					strValue = FieldNameCodeString
				End If

				DuplicateFieldNameCodeIssue.Assert(raise, Me, strValue)
			End Set
		End Property

	End Class

	<Serializable>
	Public Class INV610MappingMaster
		Inherits Generated.InventoriedProductInfo.INV610MappingMaster

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' New rows pass True, so format-dependent values are reset to match the format. Filled
		''' rows pass False, so loaded lengths and codes are kept and only the flags are applied.
		''' </summary>
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			Call MarkRequiredAndReadOnly(True)
		End Sub

		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			Call MarkRequiredAndReadOnly(False)
		End Sub

		Public Overrides Property FileFormatCode As Core.ICode
			Get
				Return MyBase.FileFormatCode
			End Get
			Set(value As Core.ICode)
				' A format change resets dependent values; for example, switching to DELIMITED
				' sets FixedFieldLength and every detail FieldLength to 0.
				MyBase.FileFormatCode = value
				Call MarkRequiredAndReadOnly(True)
			End Set
		End Property

		Public Overrides Sub Validate()
			MyBase.Validate()
			Dim boolRaise As Boolean = False
            Dim objDetail As API.InventoriedProductInfo.IINV610MappingDetail

            ' For FIXED, a FixedFieldLength of 0 counts as missing.
            boolRaise = Utilities.StringsEqual(FileFormatCodeString, "FIXED") AndAlso FixedFieldLength = 0
			InvalidFixedFieldLengthIssue.Assert(boolRaise, Me)

			' Checks each detail's Required flag rather than the format, so only details whose
			' flags mark FieldLength required are tested.
			For Each objDetail In Details
				boolRaise = objDetail.Required("FieldLength") AndAlso objDetail.FieldLength = 0
				InvalidFieldLengthIssue.Assert(boolRaise, objDetail)
			Next
		End Sub

		''' <summary>
		''' Every flag is first reset to editable and optional, so a format other than DELIMITED or
		''' FIXED leaves all of them open. boolSetValue decides only whether values are cleared; the
		''' flags are set either way.
		''' </summary>
		Private Sub MarkRequiredAndReadOnly(ByVal boolSetValue As Boolean)
			Dim objDetail As API.InventoriedProductInfo.IINV610MappingDetail

			[ReadOnly]("DelimiterCode") = False
			[ReadOnly]("EnclosedByCode") = False
			[ReadOnly]("FixedFieldLength") = False

			Required("DelimiterCode") = False
			Required("EnclosedByCode") = False
			Required("FixedFieldLength") = False

			For Each objDetail In Details
				objDetail.ReadOnly("FieldLength") = False
				objDetail.Required("FieldLength") = False
			Next

			If Utilities.StringsEqual(FileFormatCodeString, "DELIMITED") Then
                If boolSetValue Then
                    FixedFieldLength = 0
                    For Each objDetail In Details
                        objDetail.FieldLength = 0
                    Next
                End If
                [ReadOnly]("FixedFieldLength") = True
                For Each objDetail In Details
                    objDetail.ReadOnly("FieldLength") = True
                Next

                Required("DelimiterCode") = True
                Required("EnclosedByCode") = True
            End If

            If Utilities.StringsEqual(FileFormatCodeString, "FIXED") Then
                If boolSetValue Then
                    ' The codes are blanked through the existing code objects, so DelimiterCode
                    ' and EnclosedByCode must not be Nothing here.
                    DelimiterCode.Code = ""
                    EnclosedByCode.Code = ""
                End If
                [ReadOnly]("DelimiterCode") = True
                [ReadOnly]("EnclosedByCode") = True

                Required("FixedFieldLength") = True
                For Each objDetail In Details
                    objDetail.Required("FieldLength") = True
                Next
            End If
        End Sub
	End Class

	<Serializable>
    Public Class INV610Upload
        Inherits Generated.InventoriedProductInfo.INV610Upload


        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides ReadOnly Property OrderNumberOrderLineNumber As String
            Get
                Return $"{OrderNumber}-{OrderLineNumber.ToString}"
            End Get
        End Property

        Public Overrides Property OrderLineNumber As Decimal
            Get
                Return MyBase.OrderLineNumber
            End Get
            Set(value As Decimal)
                ' The base value is stored first. Product fields are copied only when OrderInfo
                ' returns an object; otherwise ParentProduct and ProductCode keep their current
                ' values.
                MyBase.OrderLineNumber = value
                If Not OrderInfo Is Nothing Then
                    ParentProduct = OrderInfo.ParentProduct
                    ProductCode = OrderInfo.ProductCode
                End If
            End Set
        End Property

    End Class

End Namespace
