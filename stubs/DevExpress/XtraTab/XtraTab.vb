' Stand-in for DevExpress.XtraTab (DevExpress WinForms): tab control and pages, on System.Windows.Forms.TabControl.
Imports System.ComponentModel

Namespace DevExpress.XtraTab

    ''' <summary>
    ''' Imitates the tab control on top of the WinForms TabControl. SelectedTabPage gives Nothing
    ''' when the selected tab is a plain TabPage, and BeginInit and EndInit do nothing.
    ''' </summary>
    Public Class XtraTabPage
        Inherits TabPage
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                SelectedTab = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
