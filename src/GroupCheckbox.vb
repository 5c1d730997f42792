''' <summary>
''' Declares a class that adds no members of its own here.
''' </summary>
Public Class GroupCheckbox

End Class
