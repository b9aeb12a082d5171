' Adds two behaviours to the generated interface parameter record. Values are encrypted on write
' and decrypted on read while EncryptedFlag is set. The stored value also serves as a
' pipe-separated list, and its first three positions are exposed as separate component properties.
' The component accessors go through ParameterValue rather than the base value, so each component
' edit decrypts the whole string, changes one position and re-encrypts the result.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace ApplicationInfo
    
    <Serializable()>
    Public Class ApplicationInterfaceParameter
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationInterfaceParameter

#Region " Class Implementation "


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub


		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Records created inside a collection start with OrganizationId and OrganizationUnitId
		''' both set to "STARTUP".
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)

            With Me
                .OrganizationId = "STARTUP"
                .OrganizationUnitId = "STARTUP"
            End With

        End Sub


		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub


		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region

        ''' <summary>
        ''' Encrypt the parameter value before putting it into the database
        ''' </summary>
        Public Overrides Property ParameterValue As String
            Get
                If Me.EncryptedFlag Then
                    Dim decrypteddata As String
                    ' If decryption throws, the stored text is returned unchanged, so a value
                    ' written while EncryptedFlag was off still reads back.
                    Try
                        decrypteddata = Common.Encryption.Decrypt(MyBase.ParameterValue)
                    Catch ex As Exception
                        decrypteddata = MyBase.ParameterValue
                    End Try
                    Return decrypteddata
                End If
                Return MyBase.ParameterValue
            End Get
            Set(ByVal value As String)
                ' The flag is read at write time, so it must already be set when the value is
                ' assigned for the stored text to be encrypted.
                If Me.EncryptedFlag Then
                    MyBase.ParameterValue = Common.Encryption.Encrypt(value)
                Else
                    MyBase.ParameterValue = value
                End If

            End Set
        End Property

        Public Overrides Property ParameterValueComponent1 As String
            Get
                Return GetComponentValue(0)
            End Get
            Set(value As String)
                SetComponentValue(0, value)
            End Set
        End Property

        Public Overrides Property ParameterValueComponent2 As String
            Get
                Return GetComponentValue(1)
            End Get
            Set(value As String)
                SetComponentValue(1, value)
            End Set
        End Property

        Public Overrides Property ParameterValueComponent3 As String
            Get
                Return GetComponentValue(2)
            End Get
            Set(value As String)
                SetComponentValue(2, value)
            End Set
        End Property

        ''' <summary>
        ''' When the list is too short, missing slots are filled with empty entries. For example,
        ''' old value "a" with position 2 and value "x" builds "a", then "a|", then "a||x". With old
        ''' "a|b|c", setting position 2 to "" rebuilds "a|b|", and trimming gives "a|b".
        ''' </summary>
        Private Sub SetComponentValue(Position As Integer, Value As String)
            Dim newvalue As String = ""
            Dim oldvalue As String = ParameterValue
            Dim strAry() As String = oldvalue.Split("|"c)

            If strAry.Length > Position Then
                strAry(Position) = Value
                For index As Integer = 0 To strAry.Length - 1
                    If index = 0 Then
                        newvalue = strAry(index)
                    Else
                        newvalue &= "|" & strAry(index)
                    End If
                Next
            Else
                For index As Integer = 0 To Position
                    If index < Position Then
                        If index = 0 Then
                            newvalue = strAry(index)
                        ElseIf index < strAry.Length Then
                            newvalue &= "|" & strAry(index)
                        Else
                            newvalue &= "|"
                        End If

                    ElseIf index = Position Then
                        newvalue &= "|" & Value
                    Else
                        newvalue &= "|"
                    End If
                Next
            End If
            ' All trailing separators are removed, so emptying the last component shortens the
            ' list rather than leaving empty slots at the end.
            Do While newvalue.EndsWith("|")
                newvalue = newvalue.Remove(newvalue.Length - 1)
            Loop

            ParameterValue = newvalue
        End Sub

        Private Function GetComponentValue(Position As Integer) As String
            ' A position beyond the stored list reads as an empty string. On an empty value, every
            ' position reads as an empty string.
            Dim strAry() As String = ParameterValue.Split("|"c)
            If strAry.Length > Position Then
                Return strAry(Position)
            Else
                Return ""
            End If
        End Function
#End Region

	End Class

End Namespace
