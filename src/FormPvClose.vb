''' <summary>
''' Empty class with no members, fields or event handlers.
''' </summary>
Friend Class FormPvClose

End Class
