' Watches a folder for "_e.txt" files, reads each one as Greek Windows (code page 1253) text,
' splits it on semicolons and inserts 24 values into the E_Files table of an Access database
' through DB_ExecuteOLE. A file is deleted once its row is stored, or at once when it is not an
' e-file. If the insert fails or throws, the file stays and is read again on the next tick.
' DB_ExecuteOLE opens the shared connection, runs one parameterized command in its own transaction
' and closes it every call. The timer shows a refresh panel, and the refresh button hides it
' again.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports DevExpress.Docs
Imports DevExpress.XtraPdfViewer

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Spool Documents Scan"
    Private Sub SpoolFilesTimer_Tick(sender As System.Object, e As System.EventArgs) Handles SpoolFilesTimer.Tick
        Dim Exts() As String = New String() {"*.txt"}
        For Each str As String In Exts
            If Dir IsNot Nothing Then
                ' Each pattern is scanned on every tick, so a file that is left in place is
                ' retried until its insert succeeds.
                If Dir.GetFiles(str).Length > 0 Then
                    For Each _file As System.IO.FileInfo In Dir.GetFiles(str)
                        Try
                            ' Files not ending in "_e.txt" take the Else branch and are deleted
                            ' unread.
                            If _file.Name.EndsWith("_e.txt") Then 'E.txt
                                S = ReadEFile(_file.FullName)
                                ' A file that is not an e-file is deleted like the other files, so
                                ' that the files after it are still read.
                                If S.Contains(";") = False Then File.Delete(_file.FullName) : Continue For 'LM Logic Manager Desktop Scanner e-file
                                A = S.Split(";"c)
                                ' A record needs at least 23 semicolon-separated fields; a shorter
                                ' file is dropped without an insert.
                                If A.Length < 23 Then File.Delete(_file.FullName) : Continue For
                                ' Field 4 holds the date as year (chars 1–4), month (5–6), day
                                ' (7–8), hour (9–10) and minute (11–12); it is rearranged as
                                ' "dd/MM/yyyy HH:mm" and parsed with the current culture, so a bad
                                ' value throws and the file is kept.
                                Dim dtStr As String = A(4).Substring(6, 2) & "/" & A(4).Substring(4, 2) & "/" & A(4).Substring(0, 4) & " " & A(4).Substring(8, 2) & ":" & A(4).Substring(10, 2)
                                Dim dt As DateTime = DateTime.Parse(dtStr)
                                Try
                                    dtStr = A(4).Substring(6, 2) & "/" & A(4).Substring(4, 2) & "/" & A(4).Substring(0, 4) & " " & A(4).Substring(8, 2) & ":" & A(4).Substring(10, 2)
                                    dt = DateTime.Parse(dtStr)
                                Catch ex As Exception
                                End Try
                                ' Fields 7 and 8 go through CInt, so non-numeric counters throw
                                ' before the insert. Amounts in fields 11–20 have "." turned into
                                ' "," for a decimal-comma database. Field 8 also chooses the
                                ' description from Invoices.GetInvoiceDescription. The order of
                                ' the array must match the column list.
                                If DB_ExecuteOLE("INSERT INTO E_Files (ekd_TaxRegistryVATVATNr_27, ago_TaxRegistryVATVATNr_66, SN_EAFDSS, KartaSillogisApodeiksewn, Hmerominia, AA_HmerisiwnApodeiksewn, AA_ProodeftikwnApodeiksewn, LATEST_Z_COUNT, InvoiceCode, SeiraTheorisis, vas_DocumentSequentialNr_13, KatharoA, KatharoB, KatharoC, KatharoD, KatharoE, FpaA, FpaB, FpaC, FpaD, GenikoSynoloForologikouStoixeiou, CurrencyCode, InvoiceDescr, HmerominiaDateTime) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", New String() {A(0), A(1), A(2), A(3), A(4), A(5), A(6), CStr(CInt(A(7))), CStr(CInt(A(8))), A(9), A(10), A(11).ToString().Replace(".", ","), A(12).ToString().Replace(".", ","), A(13).ToString().Replace(".", ","), A(14).ToString().Replace(".", ","), A(15).ToString().Replace(".", ","), A(16).ToString().Replace(".", ","), A(17).ToString().Replace(".", ","), A(18).ToString().Replace(".", ","), A(19).ToString().Replace(".", ","), A(20).ToString().Replace(".", ","), A(21), CStr(Invoices.GetInvoiceDescription(CInt(A(8)))), CStr(dt)}) = True Then File.Delete(_file.FullName)
                            Else
                                File.Delete(_file.FullName)
                            End If
                        Catch ex As Exception
                            ' Any exception only shows a message; the file is not deleted, so it
                            ' is retried on the next tick.
                            ShowWpfMessage(ex.Message & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString(), ""))
                        End Try
                    Next
                    ' Shown whenever matching files were found on this tick, even if no row was
                    ' inserted.
                    layRefresh.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' WPF's message boxes, in methods of their own so that their callers also run where WPF is
    ''' missing (Mono); there they fail when reached.
    ''' </summary>
    Private Sub ShowWpfMessage(ByVal Message As String)
        System.Windows.MessageBox.Show(Message)
    End Sub
    Private Sub ShowWpfMessage(ByVal Message As String, ByVal Caption As String)
        System.Windows.MessageBox.Show(Message, Caption, System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Exclamation)
    End Sub
    Enum ElectronicInvoicing
        [On]
        Off
    End Enum


    ''' <summary>Reads the Electronic Invoice file.</summary>
    ''' <param name="FullPath">The <see cref="System.String"/> Full path containing the e file</param>
    ''' <returns>The <see cref="System.String"/> Content of the file</returns>
    ''' <remarks>NEW FOR GREECE</remarks>
    Public Function ReadEFile(ByVal FullPath As String) As String
        ' Code page 1253 is the Windows Greek encoding.
        Dim sr As New StreamReader(FullPath, System.Text.Encoding.GetEncoding(1253))
        Dim Output As String = sr.ReadToEnd
        sr.Close()
        Return Output
    End Function

    Public Function DB_ExecuteOLE(ByVal Command As String) As Boolean
        ' Runs a command that has no placeholders.
        Return DB_ExecuteOLE(Command, New String() {})
    End Function

    Public Function DB_ExecuteOLE(ByVal Command As String, ByVal Values() As String) As Boolean
        With myConn
            ' The database is always SignDB.mdb in the folder from the txtDBpath setting, opened
            ' with the Jet 4.0 provider.
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                            "Data Source=" & My.Settings.txtDBpath & "\SignDB.mdb;" & _
                                            "Persist Security Info=True"
            If .State = ConnectionState.Closed Then
                .Open()
            End If
            ' A single statement runs per transaction, so it is committed or rolled back as a
            ' whole.
            Trans = myConn.BeginTransaction(IsolationLevel.ReadCommitted)
        End With
        Cmd = New OleDbCommand(Command, myConn)
        Cmd.Transaction = Trans
        If Values IsNot Nothing Then
            For Each Value As String In Values
                ' OleDb binds parameters by position, so the values must be in the same order as
                ' the "?" marks; Nothing is sent as an empty string.
                Cmd.Parameters.AddWithValue("?", If(Value, ""))
            Next
        End If

        Try
            Cmd.ExecuteNonQuery()
            Trans.Commit()
            DB_ExecuteOLE = True
        Catch ex As Exception
            Trans.Rollback()
            ' The error is shown and False is returned, so a caller such as the timer keeps its
            ' input file.
            ShowWpfMessage(Err.Description, "I_OLE")
            DB_ExecuteOLE = False
        Finally
            If myConn.State = ConnectionState.Open Then
                myConn.Close()
            End If
            Cmd.Dispose()
            myConn.Dispose()
        End Try
    End Function
#End Region
#Region "Refresh After Generation"
    Private Sub btnRefreshEFiles_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshEFiles.Click
        ' Hides the panel that the timer showed after new files arrived.
        RefreshE(False)
        layRefresh.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Sub
#End Region

    Private Sub SimpleButton1_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton1.Click
        ' The settings form is modal, so this form waits until it is closed.
        Dim frmSettings As New frmSettings
        frmSettings.ShowDialog()
    End Sub

    Enum CUSTOMER
        RBS
        DAS
        KAR
        [CYPOS]
        LANRERO
        BRAVOLIA
    End Enum
    Structure Crlf
        Dim Characters As String
        Dim Length As Int16
        Dim Position As Int32
    End Structure
    Enum SignMethod
        SignDocument
        SignEveryPage
        SignByKeyword
        SignByBatch
    End Enum
    Enum _Market
        Greek
        Zimbabue
    End Enum
End Class
