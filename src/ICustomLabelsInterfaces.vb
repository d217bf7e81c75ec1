''' <summary>
''' Parameterless Sub signature: handlers receive no arguments and return nothing.
''' </summary>
Public Delegate Sub CustomLabelsHaveChangedHandler()
