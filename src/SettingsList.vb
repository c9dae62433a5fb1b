Namespace SettingsList
Public Class SettingsList
    Inherits PropertyGrid

End Class
End Namespace
