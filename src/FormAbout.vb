''' <summary>
''' Declares the FormAbout class with an empty body and no members.
''' </summary>
Public Class FormAbout

End Class
