''' <summary>
''' Holds a shared empty-date sentinel: one second past DateTime.MinValue.
''' </summary>
Public Module Globals

  Public CONST_EMPTY_DATE As DateTime

  Sub New()
    CONST_EMPTY_DATE = DateTime.MinValue.AddSeconds(1)
  End Sub
End Module
