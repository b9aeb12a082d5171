Option Explicit On
Option Strict On

Imports System
Imports System.Xml
Imports System.Text.RegularExpressions

Namespace API.Core
''' <summary>
''' SoapSchemaDatatypeEncoding provides methods to encode individual values
''' according to SOAP
''' </summary>
Public Class SoapSchemaDatatypeEncoding
    ''' <summary>
    ''' Forbids instantiation.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the SOAP-encoded type name for the given type.
    ''' </summary>
    ''' <param name="type">The type.</param>
    Public Shared Function GetTypeString(ByVal type As Type) As String
        ' Matches on the full type name. The first matching Case wins, so every name in the first
        ' Case is reported as "int". Enums, nullable types and any unlisted type throw
        ' NotSupportedException.
        Select Case type.FullName
            Case "System.Int32", "System.Int16", "System.Byte"
                Return "int"

            Case "System.Int64"
                Return "long"
            Case "System.String"
                Return "string"
            Case "System.Decimal"
                Return "decimal"
            Case "System.Boolean"
                Return "boolean"
            Case "System.Single"
                Return "float"
            Case "System.Double"
                Return "double"
            Case "System.DateTime"
                Return "dateTime"
            Case Else
                Throw New NotSupportedException("Serialization of the type " & type.FullName & " is not supported.")
        End Select
    End Function

    ''' <summary>
    ''' Returns the SOAP-encoded value for the given type.
    ''' </summary>
    Public Shared Function ConvertTypeValueIntoSoapFormat(ByVal type As Type, ByVal value As Object) As String
        Select Case type.FullName
            ' These types are written with the invariant culture, with no type-specific formatting.
            Case "System.Int32", "System.Int64", "System.Int16", "System.Byte", "System.String", "System.Decimal", "System.Single", "System.Double"
                Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            Case "System.Boolean"
                ' XML Schema booleans are lowercase, while Boolean.ToString gives "True" or
                ' "False".
                Return If(Convert.ToBoolean(value), "true", "false")
            Case "System.DateTime"
                ' Date.MinValue is written as a fixed string with no offset, which
                ' DeserializeTypeValue recognises by its "0001" prefix. Any other date gets seven
                ' fractional digits and a zzz offset such as "+02:00".
                Return If(Convert.ToDateTime(value) = Date.MinValue, "0001-01-01T00:00:00", CDate(value).ToString("yyyy\-MM\-dd\THH:mm:ss\.ffffffzzz"))

            Case Else
                If type.IsEnum Then
                    ' Enums are written by name. "g" falls back to the number when no name
                    ' matches, and Flags combinations come out comma-separated.
                    Return [Enum].Format(type, value, "g")
                Else
                    Throw New NotSupportedException("Serialization of the type " & type.FullName & " is not supported.")
                End If
        End Select
    End Function

    ''' <summary>
    ''' Skips all start elements until an end element node appears.
    ''' </summary>
    ''' <param name="xmlReader">XmlReader currently processing the stream.</param>
    Public Shared Sub SkipAllStartElements(ByVal xmlReader As XmlReader)
        ' Skip consumes a whole element with its children. The loop stops at the first end
        ' element, at text, or at end of input.
        While xmlReader.IsStartElement()
            xmlReader.Skip()
        End While
    End Sub

    ''' <summary>
    ''' Moves to the next start element.
    ''' </summary>
    Public Shared Sub MoveToNextStartElement(ByVal xmlReader As XmlReader)
        ' Reads past end elements. Stops on the first start element, text or other content, or at
        ' end of input, where MoveToContent returns None.
        While ((xmlReader.MoveToContent() And XmlNodeType.EndElement) = XmlNodeType.EndElement)
            xmlReader.Read()
        End While
    End Sub

    ''' <summary>
    ''' Deserializes a value and casts it into the appropriate type.
    ''' </summary>
    Public Shared Function DeserializeTypeValue(ByVal xmlReader As XmlReader, ByVal expectedType As Type) As Object
        Dim rawXmlValue As String = Nothing
        If (expectedType Is Nothing) Then
            Throw New XmlDeserializationException("The type of the object is not specified at " & xmlReader.ReadOuterXml(), Nothing)
        End If
        ' ICode types are read from their nested Value element and returned as the raw string
        ' before the type switch below.
        If (expectedType.GetInterface("CALNENIX.API.Core.ICode", True) IsNot Nothing) Then
            Dim OriginalXmlReader As XmlReader = xmlReader
            ' ReadSubtree confines reading to the current element, so ReadToDescendant cannot run
            ' into sibling elements.
            xmlReader = xmlReader.ReadSubtree()
            If (Not xmlReader.ReadToDescendant("Value")) Then
                xmlReader.Close()
                OriginalXmlReader.Read()
                Return Nothing
            End If

            rawXmlValue = xmlReader.ReadElementString() ' this reads the element as well
            xmlReader.Close()
            ' Closing the subtree reader leaves the outer reader on this element's end tag, and
            ' ReadEndElement then moves past it.
            OriginalXmlReader.ReadEndElement()

            Return rawXmlValue

        Else
            ' ReadElementString needs a text-only element and leaves the reader past its end tag.
            rawXmlValue = xmlReader.ReadElementString()
        End If
        Try
            ' Matching is on the lowercased short type Name, not the full name.
            Select Case expectedType.Name.ToLower()
                Case "int32"
                    Return Integer.Parse(rawXmlValue)
                Case "int64"
                    Return Long.Parse(rawXmlValue)
                Case "string"
                    Return rawXmlValue
                Case "decimal"
                    Return Decimal.Parse(rawXmlValue, Globalization.CultureInfo.InvariantCulture)
                Case "boolean"
                    Return Boolean.Parse(rawXmlValue)
                Case "float", "single"
                    Return Single.Parse(rawXmlValue, Globalization.CultureInfo.InvariantCulture)
                Case "double"
                    Return Double.Parse(rawXmlValue, Globalization.CultureInfo.InvariantCulture)
                Case "datetime"
                    ' Only a value starting with "0001", as written for Date.MinValue, becomes a
                    ' Date. Any other date-time comes back as the raw string.
                    If rawXmlValue.StartsWith("0001") Then
                        Return Date.MinValue
                    Else
                        Return rawXmlValue
                    End If
                Case Else
                    If (expectedType.GetInterface("CALNENIX.API.Core.ICode", True) IsNot Nothing) Then
                        Return rawXmlValue
                    Else
                        Throw New NotSupportedException("Deserialization of the type " & expectedType.FullName & " is not supported.")

                    End If
            End Select
        Catch ex As Exception
            ' Any parse or type failure is wrapped with the raw text and the type name, and the
            ' original is kept as the inner exception.
            Throw New XmlDeserializationException("Cannot deserialize value " & rawXmlValue & " of type " & expectedType.FullName, ex)
        End Try
    End Function

    ''' <summary>
    ''' Converts the specified time string expressed in the SOAP/XML schema format
    ''' http://www.w3.org/TR/xmlschema-2/#dateTime into the corresponding date/time
    ''' value.
    ''' </summary>
    ''' <param name="value">The string containing the timestamp specified as in the Soap specs.</param>
    ''' <returns>The corresponding <c><see cref="Date" /></c> value.</returns>
    ''' <exception cref="ArgumentException">
    ''' Thrown if the specified string is not an encoded SOAP time.
    ''' </exception>
    Public Shared Function ParseDateTime(ByVal value As String) As Date
        ' The pattern is not anchored. It matches the first such timestamp anywhere in the string
        ' and ignores the text around it.
        Dim parseMatch As Match = Regex.Match(value, "(?<year>\d+)-(?<month>\d+)-(?<day>\d+)T(?<hour>\d+):(?<minute>\d+):(?<second>\d+)(?<milliseconds>\.\d+)?((?<timezonehour>[+-]\d+):(?<timezoneminute>\d+))?")
        If Not parseMatch.Success Then
            Throw New ArgumentException("The specified string is not in a SOAP-compatible format.")
        End If

        Dim milliseconds As Integer = 0
        If (parseMatch.Groups("milliseconds").Length > 0) Then
            milliseconds = CInt(parseMatch.Groups("milliseconds").Value.Substring(1).PadRight(3, "0"c).Substring(0, 3))
        End If

        ' The fields are taken as UTC before any offset is applied. For example, a fraction of .5
        ' gives 500 ms and .1234567 gives 123 ms.
        Dim resultDate As Date = New Date(CInt(parseMatch.Groups("year").Value), CInt(parseMatch.Groups("month").Value), CInt(parseMatch.Groups("day").Value), CInt(parseMatch.Groups("hour").Value), CInt(parseMatch.Groups("minute").Value), CInt(parseMatch.Groups("second").Value), milliseconds, DateTimeKind.Utc)

        ' Compute the timezone offset
        If parseMatch.Groups("timezonehour").Length > 0 Then
            Dim timezoneHour As Integer = CInt(parseMatch.Groups("timezonehour").Value)
            Dim timezoneMinute As Integer = 0
            If parseMatch.Groups("timezoneminute").Length > 0 Then
                timezoneMinute = CInt(parseMatch.Groups("timezoneminute").Value)
            End If
            If parseMatch.Groups("timezonehour").Value.StartsWith("-") Then
                timezoneMinute = -timezoneMinute
            End If
            Dim tzOffset As TimeSpan = New TimeSpan(timezoneHour, timezoneMinute, 0)
            ' Subtracting the offset converts to UTC. For example, 10:00:00+02:00 becomes 08:00:00
            ' UTC.
            resultDate = resultDate.Subtract(tzOffset)
        End If

        Return resultDate
    End Function
End Class
End Namespace
