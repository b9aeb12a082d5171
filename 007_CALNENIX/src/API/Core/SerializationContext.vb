' Writes a business object collection to XML and reads such XML back into a collection's DataTable
' and object list. SerializeBusinessObjectCollection emits PrimaryKeys, ValidationIssues and an
' Item element holding one element per object, in that order. DeserializeBusinessObjectCollection
' walks the same element names: it skips PrimaryKeys, restores only the responses to validation
' issues, and turns each Item child into a new DataRow and business object. Each reader confines
' itself to its element with ReadSubtree, then closes the subtree reader and skips the outer
' reader past the element, so every helper leaves the shared reader just after what it read. The
' context also carries the serializer, mode and flag it was built with, plus two dictionaries that
' start empty.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Diagnostics
Imports CALNENIX.Common

Namespace API.Core

    Public NotInheritable Class SerializationContext

#Region "Constructors"

        Public Sub New(serializationMode As XmlSerializationPropertyTypes, xmlSerializer As XmlSerializer, serializeInnerCollections As Boolean)
            Me.val_SerializationMode = serializationMode
            val_XmlSerializer = xmlSerializer
            val_SerializeInnerCollections = serializeInnerCollections
        End Sub

#End Region

#Region "Simple properties"

        Private val_XmlSerializer As XmlSerializer
        Private val_SerializeInnerCollections As Boolean
        ''' <summary>
        ''' Both dictionaries are created empty for each context and are returned as the same
        ''' instances by SerializedObjects and DeserializedObjects.
        ''' </summary>
        Private val_SerializedObjects As IDictionary(Of String, Integer) = New Dictionary(Of String, Integer)()
        Private val_SerializationMode As XmlSerializationPropertyTypes
        Private val_DeserializedObjects As IDictionary(Of String, XmlElement) = New Dictionary(Of String, XmlElement)()

#End Region


#Region "Serialization common"

        Public ReadOnly Property XmlSerializer As XmlSerializer
            Get
                Return Me.val_XmlSerializer
            End Get
        End Property

        Public ReadOnly Property SerializeInnerCollections As Boolean
            Get
                Return Me.val_SerializeInnerCollections
            End Get
        End Property

        Public ReadOnly Property SerializedObjects As IDictionary(Of String, Integer)
            Get
                Return val_SerializedObjects
            End Get
        End Property

        Public ReadOnly Property SerializationMode As XmlSerializationPropertyTypes
            Get
                Return val_SerializationMode
            End Get
        End Property

#End Region

#Region "Serialization"

        Public Sub SerializeBusinessObjectCollection(ByVal businessObjectCollection As IBusinessObjectCollection, ByVal xmlWriter As XmlWriter)

            ' Each of the three parts may be absent, but when present they are written in this
            ' order.
            SerializePrimaryKeys(businessObjectCollection, xmlWriter)

            SerializeValidationIssues(businessObjectCollection, xmlWriter)

            SerializeNestedBusinessObjects(businessObjectCollection, xmlWriter)

        End Sub

        Private Sub SerializeNestedBusinessObjects(ByVal businessObjectCollection As IBusinessObjectCollection, ByVal xmlWriter As XmlWriter)

            ' An empty collection writes no Item element at all.
            If businessObjectCollection.Count <= 0 Then Return

            xmlWriter.WriteStartElement("Item")

            Dim bo As IBusinessObject
            For Each bo In businessObjectCollection

                SerializeBusinessObject(xmlWriter, bo)

            Next

            xmlWriter.WriteEndElement()

        End Sub

        Public Sub SerializeBusinessObject(ByVal xmlWriter As XmlWriter, businessObject As IBusinessObject)

            ' Each object element is named after the object's runtime type.
            ' DeserializeCollectionItem does not check that name, so any element name is accepted
            ' there.
            xmlWriter.WriteStartElement(businessObject.GetType.Name)

            ' Guid is written first. On reading, it is applied to the object after the row is
            ' built, not stored in a column.
            XmlSerializationHelper.WriteElementValue(xmlWriter, "Guid", SoapSchemaDatatypeEncoding.ConvertTypeValueIntoSoapFormat(GetType(String), businessObject.Guid))

            Dim vpi As IValuePropertyInfo
            For Each vpi In businessObject.Schema.ValueProperties
                ' AddedBy, AddedOn, ChangedBy and ChangedOn are never written, so a deserialized
                ' row leaves those columns at the new row's defaults.
                Select Case vpi.Name
                    Case "AddedBy"
                    Case "AddedOn"
                    Case "ChangedBy"
                    Case "ChangedOn"
                    Case Else
                        SerializeBusinessObjectProperty(xmlWriter, businessObject, vpi)
                End Select
            Next

            ' Written last. ReadBusinessObjectPropertiesToDefault reads the enclosing end tag
            ' right after this element, which depends on this position.
            SerializeBusinessObjectPropertiesToDefault(xmlWriter, businessObject)

            xmlWriter.WriteEndElement()

        End Sub

        Private Sub SerializeBusinessObjectPropertiesToDefault(ByVal xmlWriter As XmlWriter, businessObject As IBusinessObject)
            ' No element is written when the list is empty, and on reading the object's list is
            ' then left as FillList made it.
            If businessObject.PropertiesToDefault.Count = 0 Then Exit Sub

            xmlWriter.WriteStartElement("PropertiesToDefault")
            Dim propertyName As String
            For Each propertyName In businessObject.PropertiesToDefault
                XmlSerializationHelper.WriteElementValue(xmlWriter, "string", propertyName)
            Next
            xmlWriter.WriteEndElement()
        End Sub

        Private Sub SerializeBusinessObjectProperty(ByVal xmlWriter As XmlWriter, ByVal businessObject As IBusinessObject, ByVal valuePropertyInfo As IValuePropertyInfo)

            Dim objectValue = businessObject.GetPropertyValue(valuePropertyInfo.Name)

            ' A Nothing value writes no element, so on reading that column keeps the new row's
            ' default.
            If objectValue Is Nothing Then Exit Sub

            If TypeOf objectValue Is ICode Then
                ' List is read late-bound from the Object-typed value.
                Dim codeList As ICodeList = objectValue.List

                xmlWriter.WriteStartElement(valuePropertyInfo.Name)

                ' A code value becomes a nested element. The selected code goes under Value, and
                ' when the code list has entries, every code and its description go under
                ' CodeEntries.
                XmlSerializationHelper.WriteElementValue(xmlWriter, "Value", DirectCast(objectValue, ICode).Code)

                If codeList.Count > 0 Then
                    xmlWriter.WriteStartElement("CodeEntries")

                    Dim codeEntry As ICodeEntry
                    For Each codeEntry In codeList
                        xmlWriter.WriteStartElement("CodeEntry")

                        XmlSerializationHelper.WriteElementValue(xmlWriter, "Code", codeEntry.Code)
                        XmlSerializationHelper.WriteElementValue(xmlWriter, "Description", codeEntry.Description)

                        xmlWriter.WriteEndElement()
                    Next

                    xmlWriter.WriteEndElement()
                End If

                xmlWriter.WriteEndElement()
            Else

                ' Any other value is converted to SOAP text form using the type that the schema
                ' gives for the property.
                XmlSerializationHelper.WriteElementValue(xmlWriter, valuePropertyInfo.Name, SoapSchemaDatatypeEncoding.ConvertTypeValueIntoSoapFormat(valuePropertyInfo.Type, objectValue))

            End If

        End Sub

        Private Sub SerializePrimaryKeys(ByVal businessObjectCollection As IBusinessObjectCollection, ByVal xmlWriter As XmlWriter)
            ' Names are indexed by KeyPosition and written from 1 up to the count, so positions
            ' must run from 1 to n without gaps. For example, OrderNo at 1 and LineNo at 2 are
            ' written as OrderNo then LineNo whatever the schema order. Positions 1 and 3 give a
            ' count of 2, and the lookup of position 2 throws KeyNotFoundException.
            Dim pkDict As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)
            Dim vpi As IValuePropertyInfo
            For Each vpi In businessObjectCollection.Schema.PrimaryKey
                ' Positions of 0 or less are left out, and a repeated position keeps the last name
                ' seen.
                If (vpi.KeyPosition > 0) Then pkDict.Item(vpi.KeyPosition) = vpi.Name
            Next

            If pkDict.Count > 0 Then
                xmlWriter.WriteStartElement("PrimaryKeys")
                For i = 1 To pkDict.Count
                    XmlSerializationHelper.WriteElementValue(xmlWriter, "string", pkDict(i))
                Next

                xmlWriter.WriteEndElement()
            End If
        End Sub

        Private Sub SerializeValidationIssues(ByVal businessObjectCollection As IBusinessObjectCollection, ByVal xmlWriter As XmlWriter)
            ' Nothing writes no element, while an empty non-null list writes an empty
            ' ValidationIssues element.
            If businessObjectCollection.ValidationIssues Is Nothing Then Exit Sub

            xmlWriter.WriteStartElement("ValidationIssues")

            Dim validationIssue As IIssue
            For Each validationIssue In businessObjectCollection.ValidationIssues
                xmlWriter.WriteStartElement("ValidationIssue")
                ' Of these fields, only Key and Response are read back by
                ' ReadValidationIssuesIntoShadowCollection; the others are skipped on reading.
                XmlSerializationHelper.WriteElementValue(xmlWriter, "Key", validationIssue.Key)
                XmlSerializationHelper.WriteElementValue(xmlWriter, "Message", validationIssue.Message)
                XmlSerializationHelper.WriteElementValue(xmlWriter, "Severity", validationIssue.Severity)
                XmlSerializationHelper.WriteElementValue(xmlWriter, "Caption", validationIssue.Caption)
                XmlSerializationHelper.WriteElementValue(xmlWriter, "ResponseRequired", validationIssue.ResponseRequired)
                ' Responses must not be Nothing here, because its Count is read unconditionally.
                If validationIssue.Responses.Count > 0 Then
                    xmlWriter.WriteStartElement("Responses")

                    Dim issueResponse As IssueResponse
                    For Each issueResponse In validationIssue.Responses
                        xmlWriter.WriteStartElement("ValidationIssueResponse")
                        SerializeValidationIssueResponse(issueResponse, xmlWriter)
                        xmlWriter.WriteEndElement()
                    Next

                    xmlWriter.WriteEndElement()
                End If

                ' The chosen Response is the one part of an issue, besides its Key, that is
                ' restored on reading.
                If validationIssue.Response IsNot Nothing Then
                    xmlWriter.WriteStartElement("Response")
                    SerializeValidationIssueResponse(validationIssue.Response, xmlWriter)
                    xmlWriter.WriteEndElement()
                End If

                XmlSerializationHelper.WriteElementValue(xmlWriter, "Responded", validationIssue.Responded)

                ' Reference is written only when set, as its ToString text.
                If validationIssue.Reference IsNot Nothing Then XmlSerializationHelper.WriteElementValue(xmlWriter, "Reference", validationIssue.Reference.ToString)

                xmlWriter.WriteEndElement()
            Next

            xmlWriter.WriteEndElement()
        End Sub

        Private Sub SerializeValidationIssueResponse(ByVal issueResponse As IssueResponse, ByVal xmlWriter As XmlWriter)
            ' Written in the order Value, Reference, Description, but ReadValidationIssueResponse
            ' accepts these in any order.
            XmlSerializationHelper.WriteElementValue(xmlWriter, "Value", issueResponse.Value)
            XmlSerializationHelper.WriteElementValue(xmlWriter, "Reference", issueResponse.Reference)
            XmlSerializationHelper.WriteElementValue(xmlWriter, "Description", issueResponse.Description)
        End Sub

#End Region

#Region "Deserialization"

        Public ReadOnly Property DeserializedObjects As IDictionary(Of String, XmlElement)
            Get
                Return Me.val_DeserializedObjects
            End Get
        End Property

        ''' <summary>
        ''' businessObjectCollection must already carry the Schema and Table that the item reader
        ''' uses. Rows are appended to whatever the table already holds.
        ''' </summary>
        Public Sub DeserializeBusinessObjectCollection(ByRef businessObjectCollection As IBusinessObjectCollection, ByVal xmlReader As XmlReader)

            ' Moves off the node the reader is on so the loop examines what follows. The Read
            ' after the loop then steps over the node that stopped the loop.
            xmlReader.Read()

            ' Two distinct string literals compared by reference are always unequal, so this loop
            ' runs until an Exit While, which happens once MoveToContent lands on anything but a
            ' start tag.
            While "The hell" IsNot "frozen over"

                xmlReader.MoveToContent()
                If Not xmlReader.IsStartElement() Then Exit While

                Dim xmlReaderName As String = xmlReader.Name
                If xmlReaderName = "ValidationIssues" Then
                    ReadValidationIssuesIntoShadowCollection(businessObjectCollection, xmlReader)
                    Continue While
                ElseIf xmlReaderName = "PrimaryKeys" Then
                    ' Primary keys are not restored from XML; the serializer takes them from the
                    ' collection's schema.
                    xmlReader.Skip()
                    Continue While
                ElseIf xmlReaderName = "Item" Then
                    If Not xmlReader.IsStartElement() Then Exit While

                    ' Enters the Item wrapper. Each pass hands one child object element to
                    ' DeserializeCollectionItem, which also consumes end tags that follow that
                    ' child.
                    xmlReader.ReadStartElement()

                    While xmlReader.IsStartElement()
                        If xmlReader.MoveToContent <> XmlNodeType.Element Then Exit While
                        DeserializeCollectionItem(businessObjectCollection, xmlReader)
                    End While

                Else
                    ' Unknown elements at this level are skipped whole.
                    xmlReader.Skip()
                End If
            End While

            ' Marks every loaded row unchanged, so rows read from XML do not count as pending
            ' additions.
            businessObjectCollection.Table.AcceptChanges()

            xmlReader.Read()
        End Sub

        Private Sub DeserializeCollectionItem(ByRef businessObjectCollection As IBusinessObjectCollection, ByVal xmlReader As XmlReader)
            Dim guid As String
            Dim businessObject As IBusinessObject = Nothing

            Dim propertiesToDefault As ArrayList = Nothing

            ' Returns without reading when the reader is not on a start tag.
            If Not xmlReader.IsStartElement() Then Return

            ' Determine, if the DataRow is null.
            If xmlReader.MoveToAttribute("xsi:nil") Then
                ' A nil item is logged and skipped, and no row is added for it.
                DiagnosticsServices.DiagnosticsLogging.Warn(DiagnosticsEventCategory.DomainDataObjects, "A null collection item is detected. It looks VERY suspicious.")
                xmlReader.Skip()
                Exit Sub
            End If


            ' A fresh row from the collection's table receives the column values before it is
            ' added. Columns absent from the XML keep the row's defaults.
            Dim newDataRow As DataRow = businessObjectCollection.Table.NewRow
            Dim xmlReaderOuter As XmlReader = xmlReader
            ' The subtree reader confines the loop to this object's element, ending at its end
            ' tag.
            xmlReader = xmlReaderOuter.ReadSubtree()
            xmlReader.ReadStartElement()
            guid = Nothing

            While xmlReader.IsStartElement()
                Dim xmlReaderName As String = xmlReader.Name
                ' Every branch must advance the reader through the call it makes, because the loop
                ' has no other advance. The Guid is held until the object exists.
                If xmlReaderName = "Guid" Then
                    guid = SoapSchemaDatatypeEncoding.DeserializeTypeValue(xmlReader, GetType(String))
                    Continue While
                ElseIf xmlReaderName = "PropertiesToDefault" Then
                    propertiesToDefault = ReadBusinessObjectPropertiesToDefault(xmlReader)
                    Continue While
                End If

                Dim vpi As IValuePropertyInfo
                ' Element names are matched against schema property names, and each value goes
                ' into the column name the schema maps that property to.
                vpi = businessObjectCollection.Schema.ValueProperties(xmlReader.Name)
                If vpi Is Nothing Then
                    DiagnosticsServices.DiagnosticsLogging.Warn(DiagnosticsEventCategory.DomainDataObjects, "Field {0} is ignored because it is not in the schema.", xmlReader.Name)
                    xmlReader.Skip()
                ElseIf vpi.Encrypted Then
                    Dim value = SoapSchemaDatatypeEncoding.DeserializeTypeValue(xmlReader, vpi.Type)
                    If value.ToString.Length > 0 Then
                        newDataRow(vpi.ColumnName) = Encryption.Encrypt(value)
                    End If
                ElseIf newDataRow.Table.Columns(vpi.ColumnName).DataType.Name.ToUpper = "GUID" Then
                    Dim guidValue As String = SoapSchemaDatatypeEncoding.DeserializeTypeValue(xmlReader, vpi.Type)
                    If IsGUID(guidValue) Then newDataRow(vpi.ColumnName) = guidValue
                Else
                    Dim value = SoapSchemaDatatypeEncoding.DeserializeTypeValue(xmlReader, vpi.Type)
                    newDataRow(vpi.ColumnName) = value
                End If
            End While

            ' The row is added and accepted at once, and then FillList builds the business object
            ' from that single row.
            businessObjectCollection.Table.Rows.Add(newDataRow)
            businessObjectCollection.Table.AcceptChanges()

            businessObjectCollection.FillList(New DataRow() {newDataRow}, True)
            ' The new object is taken as the collection's last item, which relies on FillList
            ' appending.
            businessObject = businessObjectCollection(businessObjectCollection.Count - 1)

            If Not propertiesToDefault Is Nothing Then
                For Each propertyName As String In propertiesToDefault
                    businessObject.PropertiesToDefault.Add(propertyName)
                Next
            End If

            ' When there is no Guid element, the object's Guid is left as FillList produced it.
            If guid IsNot Nothing Then businessObject.Guid = guid

            xmlReader.Close() ' otherwise the stream remains locked.
            ' Closing the subtree reader leaves the outer reader on this object's end tag, and
            ' Skip steps past it to whatever follows.
            xmlReaderOuter.Skip()

            'Process whitespace that follows producted element.
            If xmlReaderOuter.NodeType = XmlNodeType.Whitespace Then
                ' Once the whitespace is skipped, an Item end tag that follows is skipped as well.
                xmlReaderOuter.Skip()

                If xmlReaderOuter.Name = "Item" Then xmlReaderOuter.Skip()

            End If


            ' An end tag reached here is consumed. After the last child this is normally the Item
            ' wrapper's end tag, which ends the caller's inner loop.
            If xmlReaderOuter.NodeType = XmlNodeType.EndElement Then
                xmlReaderOuter.ReadEndElement()
            End If

        End Sub

        ''' <summary>
        ''' Parses through the Guid constructor. Only a FormatException counts as not a GUID.
        ''' </summary>
        Private Function IsGUID(ByVal guidString As String) As Boolean

            Try
                Dim value = New Guid(guidString)
                Return True
            Catch e As FormatException
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Returns the non-empty names under a PropertiesToDefault element. It returns Nothing when
        ''' the reader is not on a start tag or the element is nil.
        ''' </summary>
        Private Function ReadBusinessObjectPropertiesToDefault(ByVal xmlReader As XmlReader) As ArrayList
            Dim propertiesToDefault As New ArrayList()
            Dim xmlReaderOuter As XmlReader

            If Not xmlReader.IsStartElement() Then Return Nothing

            ' Determine, if the collection is nil.
            If xmlReader.MoveToAttribute("xsi:nil") Then
                DiagnosticsServices.DiagnosticsLogging.Warn(DiagnosticsEventCategory.DomainDataObjects, "A null collection of validation issues is detected. It looks suspicious.")
                xmlReader.Skip()
                Return Nothing
            End If

            xmlReaderOuter = xmlReader
            xmlReader = xmlReader.ReadSubtree()
            xmlReader.ReadStartElement()

            While xmlReader.IsStartElement()
                If xmlReader.Name = "string" Then
                    Dim propertyName As String = Nothing
                    propertyName = xmlReader.ReadElementContentAsString()
                    ' Empty entries are dropped.
                    If Not String.IsNullOrEmpty(propertyName) Then propertiesToDefault.Add(propertyName)
                Else
                    xmlReader.Skip()
                End If
            End While


            xmlReader.Close() ' otherwise the stream remains locked.
            xmlReaderOuter.Skip()

            ' Consumes the next end tag, which in the written layout belongs to the enclosing
            ' object element, because PropertiesToDefault is its last child. Any other node there
            ' makes ReadEndElement throw.
            xmlReaderOuter.ReadEndElement()
            Return propertiesToDefault

        End Function

        ''' <summary>
        ''' Restores only the chosen responses. For each ValidationIssue that has both a Key and a
        ''' Response, the response is stored in the collection's ValidationIssueResponses under that
        ''' key. The issues themselves are not rebuilt.
        ''' </summary>
        Private Sub ReadValidationIssuesIntoShadowCollection(ByVal businessObjectCollection As IBusinessObjectCollection, ByVal xmlReader As XmlReader)
            Dim xmlReaderOuter As XmlReader

            If Not xmlReader.IsStartElement() Then Exit Sub

            ' Determine, if the collection is nil.
            If xmlReader.MoveToAttribute("xsi:nil") Then
                DiagnosticsServices.DiagnosticsLogging.Warn(DiagnosticsEventCategory.DomainDataObjects, "A null collection of validation issues is detected. It looks suspicious.")
                xmlReader.Skip()
                Exit Sub
            End If


            xmlReaderOuter = xmlReader
            xmlReader = xmlReader.ReadSubtree()
            xmlReader.ReadStartElement()

            While xmlReader.IsStartElement()
                If xmlReader.Name = "ValidationIssue" Then
                    ' Enters the issue. Fields other than Key and Response, such as Message and
                    ' Severity, are skipped.
                    xmlReader.ReadStartElement()
                    Dim key As String = Nothing
                    Dim issueResponse As IssueResponse = Nothing
                    While xmlReader.IsStartElement()
                        If xmlReader.Name = "Key" Then
                            key = xmlReader.ReadElementContentAsString()
                        ElseIf xmlReader.Name = "Response" Then
                            issueResponse = ReadValidationIssueResponse(xmlReader)
                        Else
                            xmlReader.Skip()
                        End If
                    End While

                    ' Steps over the issue's end tag when the inner loop stopped on it.
                    If xmlReader.NodeType = XmlNodeType.EndElement Then xmlReader.ReadEndElement()

                    ' Issues lacking a key or a response are dropped.
                    If key IsNot Nothing AndAlso issueResponse IsNot Nothing Then
                        businessObjectCollection.ValidationIssueResponses(key) = issueResponse
                    End If

                Else
                    xmlReader.Skip()
                End If
            End While


            xmlReader.Close() ' otherwise the stream remains locked.
            ' No end tag is read after this element, unlike in the PropertiesToDefault reader, so
            ' the caller's loop moves on to the next sibling.
            xmlReaderOuter.Skip()
        End Sub

        ''' <summary>
        ''' Builds an IssueResponse from Value, Reference and Description in any order. A missing
        ''' child leaves that part Nothing, and a nil element yields Nothing.
        ''' </summary>
        Private Function ReadValidationIssueResponse(ByVal xmlReader As XmlReader) As IssueResponse
            Dim xmlSubTree As XmlReader
            Dim value As String = Nothing
            Dim reference As String = Nothing
            Dim description As String = Nothing

            If Not xmlReader.IsStartElement() Then Return Nothing

            ' Determine, if the collection is nil.
            If xmlReader.MoveToAttribute("xsi:nil") Then
                DiagnosticsServices.DiagnosticsLogging.Warn(DiagnosticsEventCategory.DomainDataObjects, "The response to validation issue is not expected to be null.")
                xmlReader.Skip()
                Return Nothing
            End If

            xmlSubTree = xmlReader
            xmlReader = xmlReader.ReadSubtree()
            xmlReader.ReadStartElement()

            While xmlReader.IsStartElement()
                If xmlReader.Name = "Value" Then
                    value = xmlReader.ReadElementContentAsString()
                ElseIf xmlReader.Name = "Reference" Then
                    reference = xmlReader.ReadElementContentAsString()
                ElseIf xmlReader.Name = "Description" Then
                    description = xmlReader.ReadElementContentAsString()
                Else
                    xmlReader.Skip()
                End If
            End While

            xmlReader.Close() ' otherwise the stream remains locked.
            xmlSubTree.Skip()

            ' An end tag directly after the Response element is consumed here as well.
            If xmlSubTree.NodeType = XmlNodeType.EndElement Then xmlSubTree.ReadEndElement()
            Return New IssueResponse(value, reference, description)

        End Function

#End Region

    End Class

End Namespace
