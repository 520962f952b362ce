' Mono's settings provider keeps one user.config for every version of the program and writes a
' setting that was not changed as blank. So Upgrade has nothing to copy there (its provider's
' Upgrade would blank every setting), and Save marks each setting changed before writing.
Namespace My
    Partial Friend NotInheritable Class MySettings
        Public Shadows Sub Upgrade()
            If Type.GetType("Mono.Runtime") Is Nothing Then MyBase.Upgrade()
        End Sub

        Public Shadows Sub Save()
            For Each setting As System.Configuration.SettingsProperty In Properties
                Me(setting.Name) = Me(setting.Name)
            Next
            MyBase.Save()
        End Sub
    End Class
End Namespace
