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
    End Structure
End Class
