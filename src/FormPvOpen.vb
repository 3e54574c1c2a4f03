''' <summary>
''' Empty class declaration; it adds no fields, methods or behaviour.
''' </summary>
Class FormPvOpen
End Class
