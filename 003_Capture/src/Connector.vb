Imports System.Runtime.InteropServices

Public Class Connector
    ''' <summary>
    ''' With Declare and no Ansi, Unicode or Auto keyword, String arguments are marshaled as ANSI.
    ''' </summary>
    Public Declare Function connect Lib "connector.dll" Alias "connect" ( _
            ByVal signsRootPath As String, _
            ByVal userName As String, _
            ByVal password As String, _
            ByVal tin As String) As Integer


    Public Declare Sub disconnect Lib "connector.dll" Alias "disconnect" (ByVal connection As Integer)

    Public Declare Function sendDocument Lib "connector.dll" Alias "sendDocument" (ByVal connection As Integer, ByRef DocRec As TDocRecord) As Integer

    Public Declare Function getLastError Lib "connector.dll" Alias "getLastError" (ByVal connection As Integer) As String

    ' TDocRecord Stuct in VB.Net format
    Public Structure TDocRecord
        Dim ReceiverTIN As String
        Dim ReceiverName As String
        Dim ReceiverEMail As String
        Dim DocReference As String
        Dim DocTitle As String
        Dim DocDate As Date
        Dim DocAmount01 As Double
        Dim DocVatAmount01 As Double
        Dim DocSignature As String
        Dim DocATXTFileName As String
        Dim DocBTXTFileName As String
        Dim DocPrintFileName As String
        Dim DocDataFileName As String
    End Structure

    ' The account of the e-invoice provider that connect logs in with.
    Public Structure Credentials
        Dim SignsRootPath As String
        Dim UserName As String
        Dim Password As String
        Dim Tin As String
    End Structure

    ' TDocRecord as connector.dll reads it: Mono cannot marshal a Date inside a structure, so the
    ' date goes as an OLE date (Double), the form .NET gives a Date field.
    Private Structure TDocRecordOut
        Dim ReceiverTIN, ReceiverName, ReceiverEMail, DocReference, DocTitle As String
        Dim DocDate, DocAmount01, DocVatAmount01 As Double
        Dim DocSignature, DocATXTFileName, DocBTXTFileName, DocPrintFileName, DocDataFileName As String
    End Structure

    Private Declare Function sendDocumentOut Lib "connector.dll" Alias "sendDocument" (ByVal connection As Integer, ByRef DocRec As TDocRecordOut) As Integer

    Public Sent As Boolean
    Public LastError As String = ""

    ''' <summary>
    ''' Sends one document: connect, sendDocument (0 is success), disconnect. Sent tells the outcome
    ''' and LastError the provider's message when it failed.
    ''' </summary>
    Public Sub New(Account As Credentials, DocRec As TDocRecord)
        Dim connection As Integer = connect(Account.SignsRootPath, Account.UserName, Account.Password, Account.Tin)
        Dim R As New TDocRecordOut
        With DocRec
            R.ReceiverTIN = .ReceiverTIN : R.ReceiverName = .ReceiverName : R.ReceiverEMail = .ReceiverEMail
            R.DocReference = .DocReference : R.DocTitle = .DocTitle : R.DocDate = .DocDate.ToOADate
            R.DocAmount01 = .DocAmount01 : R.DocVatAmount01 = .DocVatAmount01 : R.DocSignature = .DocSignature
            R.DocATXTFileName = .DocATXTFileName : R.DocBTXTFileName = .DocBTXTFileName
            R.DocPrintFileName = .DocPrintFileName : R.DocDataFileName = .DocDataFileName
        End With
        Sent = sendDocumentOut(connection, R) = 0
        If Not Sent Then LastError = getLastError(connection)
        disconnect(connection)
    End Sub
End Class
