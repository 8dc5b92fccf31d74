' A list of DeviceInfo items, visible only within this assembly, adding no members of its own.
Imports Microsoft.VisualBasic

Friend Class DeviceinfoCollection
    Inherits System.Collections.Generic.List(Of DeviceInfo)

End Class
