' Thin static wrappers around XmlWriter and XmlReader that write nothing for null values, with
' element values sent through SoapSchemaDatatypeEncoding so they are written in its SOAP text
' form.
Option Explicit On
Option Strict On

Imports System

Imports System.Xml

Namespace API.Core
Public Class XmlSerializationHelper
    Public Shared Sub WriteAttribute(ByVal xmlWriter As XmlWriter, ByVal attributeName As String, ByVal attributeValue As Object)
        If (attributeValue Is Nothing) Then
            Return
        End If
        xmlWriter.WriteAttributeString(attributeName, attributeValue.ToString())
    End Sub

    Public Shared Sub WriteStartElement(ByVal xmlWriter As XmlWriter, ByVal elementName As String)
        xmlWriter.WriteStartElement(elementName)
    End Sub

    Public Shared Sub WriteElementValue(ByVal xmlWriter As XmlWriter, ByVal elementName As String, ByVal elementValue As Object)
        If (elementValue Is Nothing) Then
            Return
        End If
        xmlWriter.WriteStartElement(elementName)
        ' The start element is already open when the conversion runs, so an unsupported non-enum
        ' type throws NotSupportedException partway through the element; a Boolean True is written
        ' as true.
        xmlWriter.WriteValue(SoapSchemaDatatypeEncoding.ConvertTypeValueIntoSoapFormat(elementValue.GetType(), elementValue))
        xmlWriter.WriteEndElement()
    End Sub

    Public Shared Function ReadAttribute(ByVal xmlReader As XmlReader, ByVal attributeName As String) As String
        Return xmlReader.GetAttribute(attributeName)
    End Function
End Class
End Namespace
