''' <summary>
''' Base of the extractors of ControleLaitierGaldeNia billing rows.
''' </summary>
Public Class ControleLaitierGaldeNiaExtractor
End Class
