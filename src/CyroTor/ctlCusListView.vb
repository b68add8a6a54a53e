Namespace CyroTor
''' <summary>The editor's counter list.</summary>
Public Class ctlCusListView
    Inherits ListView
End Class
End Namespace
