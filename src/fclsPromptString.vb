''' <summary>
''' Declares the form class, which has no members of its own here.
''' </summary>
Public Class fclsPromptString

End Class
