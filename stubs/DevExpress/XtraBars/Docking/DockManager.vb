' Stand-in for DevExpress.XtraBars.Docking (placeholder until written).
Namespace DevExpress.XtraBars.Docking
    Public Class DockManager
    End Class
End Namespace
