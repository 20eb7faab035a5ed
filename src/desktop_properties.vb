Partial Public Class desktop_properties

End Class
