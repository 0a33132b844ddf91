' Collects configuration as an ordered list of name/value pairs. The two constructor arguments
' come first under fixed keys, followed by one pair per My.Settings property, with its value
' converted by CStr.
Imports System.Configuration

Public NotInheritable Class AppSettingsRD

    Public Property AppSettings As List(Of KeyValuePair(Of String, String))

    Sub New(MASTER_ID As String, txtInstalledEMFPrinters As String)

        AppSettings = New List(Of KeyValuePair(Of String, String))

        Dim item As KeyValuePair(Of String, String)

        Try
            item = New KeyValuePair(Of String, String)("MASTER_ID", MASTER_ID)
            AppSettings.Add(item)

            item = New KeyValuePair(Of String, String)("txtInstalledEMFPrinters", txtInstalledEMFPrinters)
            AppSettings.Add(item)

            For Each itm As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues

                item = New KeyValuePair(Of String, String)(itm.Name, CStr(itm.PropertyValue))
                AppSettings.Add(item)

            Next
        Catch ex As Exception
            ' A failure is only shown to the user, and the list keeps whatever pairs were added
            ' before it.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


End Class
