Partial Class Administration
    Inherits Journal.BaseForm

End Class
