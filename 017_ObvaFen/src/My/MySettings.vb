' Copies the ctlTreeView_splitterDistance setting into a private field whenever any setting is
' about to change.
Namespace My
    
    Partial Friend NotInheritable Class MySettings
        Private treeView As Integer
        Private Sub MySettings_SettingChanging(ByVal sender As Object, ByVal e As System.Configuration.SettingChangingEventArgs) Handles Me.SettingChanging
            ' SettingChanging fires before the new value is stored, so this reads the value from
            ' before the change.
            treeView = Me.ctlTreeView_splitterDistance
        End Sub
    End Class
    
End Namespace
