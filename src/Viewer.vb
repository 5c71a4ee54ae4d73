''' <summary>
''' Plain window for debugging views. The test of graphics files creates one (AutoMorf.AnalysisMenus.vb) and
''' never shows it.
''' </summary>
Public Class Viewer

End Class
