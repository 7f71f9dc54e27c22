Partial Class QDUI
    Inherits UIGenPart

End Class
