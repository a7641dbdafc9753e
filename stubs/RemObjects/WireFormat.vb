' Stands in for the RemObjects SDK binary serializer: this stand-in's own encoding of typed values,
' shared by the client (BinMessage, Bin2DataStreamer) and stubs/ServerSocket.
' A value is one tag byte and its payload (BinaryWriter encoding, strings UTF-8 length-prefixed);
' arrays hold values, records hold name/value pairs and are filled into classes by property name.

Namespace RemObjects.SDK

    Public NotInheritable Class WireFormat
        Public Const Version As Byte = 1

        Private Enum Tag As Byte
            Null = 0
            Text = 1
            Int32 = 2
            Int64 = 3
            Bool = 4
            DateTime = 5
            Float64 = 6
            Dec = 7
            Guid = 8
            Bytes = 9
            List = 10
            Record = 11
            Int16 = 12
            Float32 = 13
            UInt8 = 14
            TimeSpan = 15
        End Enum

        Private Sub New()
        End Sub

        Public Shared Sub WriteValue(aWriter As BinaryWriter, aValue As Object)
            If aValue Is Nothing OrElse TypeOf aValue Is DBNull Then
                aWriter.Write(CByte(Tag.Null))
            ElseIf TypeOf aValue Is String OrElse TypeOf aValue Is Char Then
                aWriter.Write(CByte(Tag.Text)) : aWriter.Write(aValue.ToString())
            ElseIf TypeOf aValue Is Integer Then
                aWriter.Write(CByte(Tag.Int32)) : aWriter.Write(DirectCast(aValue, Integer))
            ElseIf TypeOf aValue Is Long Then
                aWriter.Write(CByte(Tag.Int64)) : aWriter.Write(DirectCast(aValue, Long))
            ElseIf TypeOf aValue Is Short Then
                aWriter.Write(CByte(Tag.Int16)) : aWriter.Write(DirectCast(aValue, Short))
            ElseIf TypeOf aValue Is Byte Then
                aWriter.Write(CByte(Tag.UInt8)) : aWriter.Write(DirectCast(aValue, Byte))
            ElseIf TypeOf aValue Is Boolean Then
                aWriter.Write(CByte(Tag.Bool)) : aWriter.Write(DirectCast(aValue, Boolean))
            ElseIf TypeOf aValue Is DateTime Then
                aWriter.Write(CByte(Tag.DateTime)) : aWriter.Write(DirectCast(aValue, DateTime).ToBinary())
            ElseIf TypeOf aValue Is Double Then
                aWriter.Write(CByte(Tag.Float64)) : aWriter.Write(DirectCast(aValue, Double))
            ElseIf TypeOf aValue Is Single Then
                aWriter.Write(CByte(Tag.Float32)) : aWriter.Write(DirectCast(aValue, Single))
            ElseIf TypeOf aValue Is Decimal Then
                aWriter.Write(CByte(Tag.Dec)) : aWriter.Write(DirectCast(aValue, Decimal))
            ElseIf TypeOf aValue Is Guid Then
                aWriter.Write(CByte(Tag.Guid)) : aWriter.Write(DirectCast(aValue, Guid).ToByteArray())
            ElseIf TypeOf aValue Is TimeSpan Then
                aWriter.Write(CByte(Tag.TimeSpan)) : aWriter.Write(DirectCast(aValue, TimeSpan).Ticks)
            ElseIf TypeOf aValue Is Byte() OrElse TypeOf aValue Is MemoryStream Then
                Dim lBytes As Byte() = If(TryCast(aValue, Byte()), DirectCast(aValue, MemoryStream).ToArray())
                aWriter.Write(CByte(Tag.Bytes)) : aWriter.Write(lBytes.Length) : aWriter.Write(lBytes)
            ElseIf TypeOf aValue Is System.Xml.XmlNode Then
                aWriter.Write(CByte(Tag.Text)) : aWriter.Write(DirectCast(aValue, System.Xml.XmlNode).OuterXml)
            ElseIf TypeOf aValue Is IDictionary(Of String, Object) Then
                Dim lRecord As IDictionary(Of String, Object) = DirectCast(aValue, IDictionary(Of String, Object))
                aWriter.Write(CByte(Tag.Record)) : aWriter.Write(lRecord.Count)
                For Each lPair As KeyValuePair(Of String, Object) In lRecord
                    aWriter.Write(lPair.Key) : WriteValue(aWriter, lPair.Value)
                Next
            ElseIf TypeOf aValue Is System.Collections.IEnumerable Then
                Dim lItems As New List(Of Object)
                For Each lItem As Object In DirectCast(aValue, System.Collections.IEnumerable)
                    lItems.Add(lItem)
                Next
                aWriter.Write(CByte(Tag.List)) : aWriter.Write(lItems.Count)
                For Each lItem As Object In lItems
                    WriteValue(aWriter, lItem)
                Next
            Else
                ' Any other object travels as a record of its public readable properties.
                Dim lRecord As New Dictionary(Of String, Object)
                For Each lProperty As Reflection.PropertyInfo In aValue.GetType().GetProperties()
                    If lProperty.CanRead AndAlso lProperty.GetIndexParameters().Length = 0 Then lRecord(lProperty.Name) = lProperty.GetValue(aValue, Nothing)
                Next
                WriteValue(aWriter, lRecord)
            End If
        End Sub

        ''' <summary>Reads one value; lists come back as Object(), records as a name/value dictionary.</summary>
        Public Shared Function ReadValue(aReader As BinaryReader) As Object
            Select Case CType(aReader.ReadByte(), Tag)
                Case Tag.Null : Return Nothing
                Case Tag.Text : Return aReader.ReadString()
                Case Tag.Int32 : Return aReader.ReadInt32()
                Case Tag.Int64 : Return aReader.ReadInt64()
                Case Tag.Int16 : Return aReader.ReadInt16()
                Case Tag.UInt8 : Return aReader.ReadByte()
                Case Tag.Bool : Return aReader.ReadBoolean()
                Case Tag.DateTime : Return DateTime.FromBinary(aReader.ReadInt64())
                Case Tag.Float64 : Return aReader.ReadDouble()
                Case Tag.Float32 : Return aReader.ReadSingle()
                Case Tag.Dec : Return aReader.ReadDecimal()
                Case Tag.Guid : Return New Guid(aReader.ReadBytes(16))
                Case Tag.TimeSpan : Return New TimeSpan(aReader.ReadInt64())
                Case Tag.Bytes : Return aReader.ReadBytes(aReader.ReadInt32())
                Case Tag.List
                    Dim lItems(aReader.ReadInt32() - 1) As Object
                    For i As Integer = 0 To lItems.Length - 1
                        lItems(i) = ReadValue(aReader)
                    Next
                    Return lItems
                Case Tag.Record
                    Dim lCount As Integer = aReader.ReadInt32()
                    Dim lRecord As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 1 To lCount
                        Dim lName As String = aReader.ReadString()
                        lRecord(lName) = ReadValue(aReader)
                    Next
                    Return lRecord
                Case Else
                    Throw New InvalidDataException("Unknown value tag in message")
            End Select
        End Function

        ''' <summary>Turns a value read from the wire into the type the caller asks for.</summary>
        Public Shared Function ConvertTo(aValue As Object, aType As Type) As Object
            If aValue Is Nothing OrElse aType Is Nothing OrElse aType.IsInstanceOfType(aValue) Then Return aValue
            If aType Is GetType(Binary) AndAlso TypeOf aValue Is Byte() Then Return New Binary(DirectCast(aValue, Byte()))
            If aType.IsArray AndAlso TypeOf aValue Is Object() Then
                Dim lItems As Object() = DirectCast(aValue, Object())
                Dim lResult As Array = Array.CreateInstance(aType.GetElementType(), lItems.Length)
                For i As Integer = 0 To lItems.Length - 1
                    lResult.SetValue(ConvertTo(lItems(i), aType.GetElementType()), i)
                Next
                Return lResult
            End If
            If TypeOf aValue Is Dictionary(Of String, Object) Then
                Dim lResult As Object = Activator.CreateInstance(aType)
                Dim lFlags As Reflection.BindingFlags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase
                For Each lPair As KeyValuePair(Of String, Object) In DirectCast(aValue, Dictionary(Of String, Object))
                    Dim lProperty As Reflection.PropertyInfo = aType.GetProperty(lPair.Key, lFlags)
                    If lProperty IsNot Nothing AndAlso lProperty.CanWrite Then
                        lProperty.SetValue(lResult, ConvertTo(lPair.Value, lProperty.PropertyType), Nothing)
                    Else
                        Dim lField As Reflection.FieldInfo = aType.GetField(lPair.Key, lFlags)
                        If lField IsNot Nothing Then lField.SetValue(lResult, ConvertTo(lPair.Value, lField.FieldType))
                    End If
                Next
                Return lResult
            End If
            Return System.Convert.ChangeType(aValue, aType, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
