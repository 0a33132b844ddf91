' Enables DevExpress skinning of form title bars and borders when the application starts.
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Startup runs before the main form is created, so every form gets the skin.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            DevExpress.Skins.SkinManager.EnableFormSkins()
        End Sub

    End Class

End Namespace
