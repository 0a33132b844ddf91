Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

''' <summary>
''' Validation runs in the constructor, so HasErrors and Results are final as soon as the object
''' exists.
''' </summary>
Public Class XmlValidator
    Private Reader As XmlTextReader

    Public Property Results As List(Of String) = New List(Of String)
    Public HasErrors As Boolean = False

    Public Sub New(XMLPath As String, XSDPath As String)

        ValidateSchema(XMLPath, XSDPath)
    End Sub
    Private Sub ValidateSchema(XMLPath As String, XSDPath As String)
        Try

            Reader = New XmlTextReader(XMLPath)
            ' With no resolver, external resources that the document references are not fetched.
            Reader.XmlResolver = Nothing
            ' Load the XSD schema into the reader
            Using sreader As New StreamReader(XSDPath)
                Dim myschema As XmlSchema = New XmlSchema
                ' Assign the validation event handler
                ' To the method created below
                myschema = XmlSchema.Read(sreader, AddressOf ReaderSettings_ValidationEventHandler)

                Dim settings As XmlReaderSettings = New XmlReaderSettings
                settings.ValidationType = ValidationType.Schema
                settings.Schemas.Add(myschema)
                ' Set a handler to get validation messages
                ' Otherwise node-validator just throws an exception
                ' on the first found error

                AddHandler settings.ValidationEventHandler, AddressOf ReaderSettings_ValidationEventHandler
                Using validatingReader As XmlReader = XmlReader.Create(Reader, settings)
                    ' Navigate through XML document
                    While validatingReader.Read
                        ' Does nothing but allow the reader to read the
                        ' whole XML document so each node can be validated
                    End While
                End Using
            End Using
            Reader.Close()
        Catch ex2 As UnauthorizedAccessException
            ' I/O and parse failures propagate out of the constructor instead of setting
            ' HasErrors.
            Throw ex2
        Catch ex As Exception
            Throw ex
        Finally
            If Reader IsNot Nothing Then Reader.Close()
        End Try

    End Sub
    Private Sub ReaderSettings_ValidationEventHandler(ByVal sender As Object, ByVal args As ValidationEventArgs)
        Dim _Result As String = ""
        ' Line and position are those of the underlying reader at the moment the event fired.
        _Result = "Line: " + Reader.LineNumber.ToString + " - " + "Position: " + Reader.LinePosition.ToString + " - " + args.Message
        Results.Add(_Result)
        HasErrors = True
    End Sub

End Class
