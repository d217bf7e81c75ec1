Partial Class Administration
    Inherits Journal.BaseForm
    Implements Common.Bll.IPVForm

End Class
