Imports System.IO
Imports System.Linq
Imports System.Runtime.Serialization.Json
Imports System.Text
''' <summary>Helper class for serializing and deserializing JSON using .NET DataContractJsonSerializer.</summary>
Public Class JSonHelper

#Region " JSON SERIALIZATION "

#Region " PROPERTIES "

    ''' <summary>
    ''' Codepages to use for conversion of strings to bytes and the other way around.
    ''' </summary>
    Public Enum Codepage
        ''' <summary>
        ''' The values are the Windows code page numbers handed to Encoding.GetEncoding: 737 is the
        ''' Greek OEM page and 1253 is Windows Greek.
        ''' </summary>
        OEM737 = 737
        Windows1253 = 1253
    End Enum
#End Region

#Region " JSONSerializer "

    ''' <summary>Serializes an object into JSON representation embedded in a string.</summary>
    ''' <typeparam name="T">The type of object to serialize.</typeparam>
    ''' <param name="input">The object instance to serialize.</param>
    ''' <param name="Codepage">The codepage to use for the serialization.</param>
    ''' <returns>A string containing the JSON serialization of the object instance.</returns>
    Public Shared Function JsonSerializer(Of T)(ByVal input As T, ByVal Codepage As Codepage) As String
        Const ContentType As String = "application/json; charset=utf-8"

        Dim Serializer As DataContractJsonSerializer = New DataContractJsonSerializer(GetType(T))
        Using m As MemoryStream = New MemoryStream()
            Serializer.WriteObject(m, input)
            ' WriteObject produces UTF-8 bytes, so they are read back as UTF-8 (a single-byte code
            ' page would garble the Greek text).
            Dim JSon_Text As String = Encoding.UTF8.GetString(m.ToArray())
            m.Close()
            Return JSon_Text
        End Using
    End Function

#End Region

#End Region

#Region " JSON DESERIALIZATION "

#Region " PROPERTIES "

    ''' <summary>Gets the list of supported types.</summary>
    Public Shared ReadOnly Property SupportedTypes() As IEnumerable(Of Type)
        Get
            Return New Type() {GetType(Capture.OC)}
        End Get
    End Property

#End Region

#Region " JSONDeserialize "

    ''' <summary>Deserializes a JSON string into an object instance.</summary>
    ''' <typeparam name="T">The type of object to deserialize.</typeparam>
    ''' <param name="jsonString">The JSON string containing the textual representation of the object to deserialize.</param>
    ''' <returns>An object instance created from the specified JSON string contents.</returns>
    Public Shared Function JsonDeserialize(Of T)(ByVal jsonString As String, ByVal Codepage As Codepage) As T
        Dim Serializer As New DataContractJsonSerializer(GetType(T))

        '' Create an in-memory stream that will be read by the deserializer, and populate it with the JSON string.
        '' The deserializer reads UTF-8, the encoding JsonSerializer's text came from.
        Using m As New MemoryStream(Encoding.UTF8.GetBytes(jsonString))
            '' Deserialize the stream content and save the object instance.
            Dim obj As T = DirectCast(Serializer.ReadObject(m), T)
            Return obj
        End Using
    End Function


#End Region

#End Region

End Class
