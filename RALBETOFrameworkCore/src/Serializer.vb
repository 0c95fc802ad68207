' Converts values to and from text using codecs that are looked up by type in three tables: file
' decoders, I/O decoders and I/O encoders. The module constructor registers the built-in codecs
' for Boolean, Integer, Single, Double and String, and callers may add their own. Any other type
' gets a default codec, built and cached on first use. Enums are parsed by name, other decoders
' call a static Parse(String), and other encoders use ToString. File numbers follow the separators
' set through SetFileSeparators, while I/O numbers use Language.English.
Imports System.Collections.Generic
Imports System.Globalization

' Serializer turns objects into texts.
' .ToFile/FromFile does it using a non-culture specific, user-friendly format.
' .ToIo/FromIo does it using a culture specific "machine" format, to be used
' for communications, etc.

Public Module Serializer
    ''' <summary>
    ''' Used by the Integer, Single and Double file decoders. SetFileSeparators changes it in place,
    ''' so every later file decode sees the new separators.
    ''' </summary>
    Private _fileNumberFormat As New NumberFormatInfo
    ''' <summary>
    ''' These tables are keyed by exact Type. Decode and Encode add default entries to them on
    ''' demand, so they grow as new types are seen.
    ''' </summary>
    Private _fileDecoders As New Dictionary(Of Type, RALBETO.Framework.Core.Serializer.Decoder)
    Private _ioDecoders As New Dictionary(Of Type, RALBETO.Framework.Core.Serializer.Decoder)
    Private _ioEncoders As New Dictionary(Of Type, RALBETO.Framework.Core.Serializer.Encoder)

    Private Class StdDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder

        Private ReadOnly _decoder As System.Reflection.MethodInfo

        Public Sub New(type As Type)
            ' A type without a public static Parse(String) throws here. Because this happens
            ' before Decode caches anything, every later attempt for that type throws again.
            _decoder = type.GetMethod("Parse", New Type() {GetType(String)})
            If _decoder Is Nothing Then Throw New NotImplementedException(type.ToString + ".Parse(text as String)")
        End Sub

        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            ' Parse is static, so there is no target object. Exceptions thrown by Parse reach the
            ' caller wrapped in a TargetInvocationException.
            Return _decoder.Invoke(Nothing, New Object() {value})
        End Function
    End Class

    Private Class IntegerFileDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder
        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            ' The text is parsed as a Double first, so fractions and group separators are
            ' accepted. CInt then rounds to the nearest integer, with halves going to even: "2.5"
            ' gives 2 and "3.5" gives 4.
            Dim dbl = Double.Parse(value, _fileNumberFormat)
            Return CInt(dbl)
        End Function
    End Class

    Private Class StdEnumDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder

        Private ReadOnly _type As Type

        Public Sub New(type As Type)
            _type = type
        End Sub

        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            ' Enum.Parse accepts member names, numeric text, or comma-separated names combined as
            ' flags.
            Return [Enum].Parse(_type, value)
        End Function
    End Class

    Private Class StdEncoder
        Implements RALBETO.Framework.Core.Serializer.Encoder
        Public Function Encode(obj As Object) As String Implements RALBETO.Framework.Core.Serializer.Encoder.Encode
            ' This is the fallback for any type without a registered encoder. The text is whatever
            ' ToString returns for the value.
            Return obj.ToString
        End Function
    End Class

    Private Class BooleanIoEncoder
        Implements RALBETO.Framework.Core.Serializer.Encoder
        Public Function Encode(obj As Object) As String Implements RALBETO.Framework.Core.Serializer.Encoder.Encode
            Return If(CBool(obj), "1", "0")
        End Function
    End Class

    Private Class BooleanIoDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder
        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            ' Only the exact text "0" decodes to False. Anything else, such as "false" or "00",
            ' decodes to True.
            Return Not value = "0"
        End Function
    End Class

    Private Class SingleIoEncoder
        Implements RALBETO.Framework.Core.Serializer.Encoder
        Public Function Encode(obj As Object) As String Implements RALBETO.Framework.Core.Serializer.Encoder.Encode
            ' The encoder and the I/O decoder use the same provider, so text written by ToIo is
            ' read back by FromIo.
            Return CSng(obj).ToString(Language.English)
        End Function
    End Class

    Private Class SingleIoDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder
        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            Return Single.Parse(value, Language.English)
        End Function
    End Class

    Private Class SingleFileDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder
        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            Return Single.Parse(value, _fileNumberFormat)
        End Function
    End Class

    Private Class DoubleIoEncoder
        Implements RALBETO.Framework.Core.Serializer.Encoder
        Public Function Encode(obj As Object) As String Implements RALBETO.Framework.Core.Serializer.Encoder.Encode
            Return CDbl(obj).ToString(Language.English)
        End Function
    End Class

    Private Class DoubleIoDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder
        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            Return Double.Parse(value, Language.English)
        End Function
    End Class

    Private Class DoubleFileDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder
        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            Return Double.Parse(value, _fileNumberFormat)
        End Function
    End Class

    Private Class StringDecoder
        Implements RALBETO.Framework.Core.Serializer.Decoder
        Public Function Decode(value As String) As Object Implements RALBETO.Framework.Core.Serializer.Decoder.Decode
            ' This is registered in both tables so String never falls through to StdDecoder, which
            ' requires a static Parse(String) on the type.
            Return value
        End Function
    End Class

    Public Interface Decoder
        Function Decode(value As String) As Object
    End Interface

    Public Interface Encoder
        Function Encode(obj As Object) As String
    End Interface

    ''' <summary>
    ''' Runs once, before the module is first used. Dictionary.Add rejects duplicate keys, so adding
    ''' another codec later for one of these types throws ArgumentException.
    ''' </summary>
    Sub New()
        ' register encoders and decoders
        _ioEncoders.Add(GetType(Boolean), New BooleanIoEncoder)
        _ioDecoders.Add(GetType(Boolean), New BooleanIoDecoder)

        _fileDecoders.Add(GetType(Integer), New IntegerFileDecoder)

        _ioEncoders.Add(GetType(Single), New SingleIoEncoder)
        _ioDecoders.Add(GetType(Single), New SingleIoDecoder)
        _fileDecoders.Add(GetType(Single), New SingleFileDecoder)

        _ioEncoders.Add(GetType(Double), New DoubleIoEncoder)
        _ioDecoders.Add(GetType(Double), New DoubleIoDecoder)
        _fileDecoders.Add(GetType(Double), New DoubleFileDecoder)

        _ioDecoders.Add(GetType(String), New StringDecoder)
        _fileDecoders.Add(GetType(String), New StringDecoder)
    End Sub

    ' add an encoder
    Public Sub AddIoEncoder(type As Type, encoder As Serializer.Encoder)
        ' Registering a type that is already present, whether built in or cached by an earlier
        ' Encode, throws. Custom codecs must therefore be added before the type is first used.
        _ioEncoders.Add(type, encoder)
    End Sub

    ' add a decoder
    Public Sub AddIoDecoder(type As Type, decoder As Serializer.Decoder)
        _ioDecoders.Add(type, decoder)
    End Sub

    ' add a decoder
    Public Sub AddFileDecoder(type As Type, decoder As Serializer.Decoder)
        _fileDecoders.Add(type, decoder)
    End Sub

    ' deserialize a string into an object
    Public Function FromFile(Of T)(text As String) As T
        ' FromFile and FromIo share Decode and differ only in the table passed. The Object result
        ' is converted to T on return.
        Return Decode(GetType(T), text, _fileDecoders)
    End Function

    Public Function FromFile(text As String, type As Type) As Object
        Return Decode(type, text, _fileDecoders)
    End Function

    ' deserialize a string into an object
    Public Function FromIo(Of T)(text As String) As T
        Return Decode(GetType(T), text, _ioDecoders)
    End Function

    ' serialize an object into a machine-formatted string
    Public Function ToIo(Of T)(value As T) As String
        ' The codec is chosen by the static type T, not by the value's runtime type. For example,
        ' ToIo(Of Object)(True) caches a StdEncoder for Object and returns "True", not "1".
        Return Encode(GetType(T), value, _ioEncoders)
    End Function

    ' decode
    Private Function Decode(type As Type, text As String,
                            lookup As Dictionary(Of Type, RALBETO.Framework.Core.Serializer.Decoder)) As Object

        ' On a cache miss, a default decoder is built and stored in the given table, so later
        ' calls reuse it. Enums go to StdEnumDecoder because an enum type has no Parse(String) of
        ' its own.
        If Not lookup.ContainsKey(type) Then
            Dim decoder As Serializer.Decoder

            If type.IsEnum Then
                decoder = New StdEnumDecoder(type)
            Else
                decoder = New StdDecoder(type)
            End If

            lookup.Add(type, decoder)
        End If

        ' Parse failures, such as a FormatException or an OverflowException, propagate to the
        ' caller unchanged.
        Return lookup(type).Decode(text)
    End Function

    ' encode
    Private Function Encode(type As Type, value As Object, lookup As Dictionary(Of Type, RALBETO.Framework.Core.Serializer.Encoder)) As String
        If Not lookup.ContainsKey(type) Then
            lookup.Add(type, New StdEncoder)
        End If

        Return lookup(type).Encode(value)
    End Function

    ' Sets file separators
    Public Sub SetFileSeparators(decimalSeparator As String, groupSeparator As String)
        ' The change affects every later file decode of Integer, Single and Double. For example,
        ' after SetFileSeparators(",", "."), the text "1.234,5" decodes as 1234.5.
        _fileNumberFormat.NumberDecimalSeparator = decimalSeparator
        _fileNumberFormat.NumberGroupSeparator = groupSeparator
    End Sub
End Module
