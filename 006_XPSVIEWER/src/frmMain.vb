' Declares the state of a main form built on the DevExpress XtraForm: flags for the kind of input,
' constants naming a font inside an XPS package, fields for opening that package and reading its
' pages as XML, and fields for text printing and an OLE DB transaction.
Imports System.Printing
Imports System.IO
Imports Ionic.Zip
Imports DevExpress.Utils.Menu
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports DevExpress.Docs
Imports System.Xml
Imports DevExpress.XtraEditors.Controls
Imports EscToLaser
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Typed as Object, so its members are bound late and resolved only at run time.
    ''' </summary>
    Friend UserControl11 As Object
    Friend UserControl12 As Object

    Private IsRaw As Boolean
    Private Is737 As Boolean
    ''' <summary>
    ''' Shared, so one value serves every instance of the form and can be read without one.
    ''' </summary>
    Public Shared IsGreekLanguage As Boolean

    Public Const XPS_Extension As String = ".xps"
    Const MicrelecFont As String = "547B9B52-1992-40E2-BBAA-0D815B2C6215.odttf"
    ''' <summary>
    ''' Begins and ends with a backslash, so MicrelecFont can follow it directly.
    ''' </summary>
    Const FontsDirectory As String = "\Documents\1\Resources\Fonts\"
    Const FontWidth As Integer = 5
    Const FontHeigh As Integer = 12
    Dim IsEMF As Boolean
    Dim IsPdf As Boolean

#Region " Custom Variables, Enumerations, Structures etc. "

    Dim Market As _Market

    Dim XpsDocument As Object
    Dim PackageUri As Uri
    Dim XpsPackage As System.IO.Packaging.Package
    Dim Ixps As Object
    Dim PagesInXPSFile As Integer
    Dim IReader As Object
    Dim PageUri As Uri
    Dim PagePkg As System.IO.Packaging.PackagePart
    Dim XRead As XmlReader
    Dim XDoc As XDocument
    Dim Dir As DirectoryInfo
#End Region

    Dim CurrentPos As Integer
    Dim printFont As Font
    Dim streamToPrint As StreamReader
    Dim S_Method As SignMethod

    Dim S As String ' STRING STANDS FOR HEXADECIMAL SIGNATURE
    Dim A As String() ' Array of Strings

    Dim Cmd As System.Data.OleDb.OleDbCommand
    Dim Trans As System.Data.OleDb.OleDbTransaction

End Class
