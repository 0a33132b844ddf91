' Stands in for the maker's ErrorLogger library (ErrorLogger.ErrorLogger and its ErrorCode), of which
' the signer names only the type ErrorCode (frmMain.RetCode). Compiled into the signer's project.
Namespace Global.ErrorLogger

    Public Class ErrorLogger

        ''' <summary>
        ''' The outcome of a logged call; NoError until a failure is recorded.
        ''' </summary>
        Public Enum ErrorCode
            NoError = 0
        End Enum

    End Class

End Namespace
