Option Strict On
Option Explicit On


Namespace QuadaFen.HandStich.Properties
    
    Friend NotInheritable Class Settings
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Private Sub SettingChangingEventHandler(sender As Object, e As Global.System.Configuration.SettingChangingEventArgs)

        End Sub
        
        Private Sub SettingsSavingEventHandler(sender As Object, e As Global.System.ComponentModel.CancelEventArgs)

        End Sub
    End Class
End Namespace
