Partial Class Administration
    Inherits Torritix.Journal.BaseForm

End Class
