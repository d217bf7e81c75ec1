Namespace Torritix.Security

    ''' <summary>The signed-in user's layouts of the screens' dock panels (User.Layouts).</summary>
    Public Class UserLayouts
    End Class

End Namespace
