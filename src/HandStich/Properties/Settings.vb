Namespace HandStich.Properties
    
    Friend NotInheritable Class Settings
        
        ''' <summary>
        ''' Its body is empty, so this handler neither inspects nor cancels a setting change.
        ''' </summary>
        Private Sub SettingChangingEventHandler(ByVal sender As Object, ByVal e As Global.System.Configuration.SettingChangingEventArgs)
        End Sub
        
        ''' <summary>
        ''' It leaves e.Cancel untouched, so this handler never cancels a save.
        ''' </summary>
        Private Sub SettingsSavingEventHandler(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs)
        End Sub
    End Class
End Namespace
