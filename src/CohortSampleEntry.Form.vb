Partial Public Class CohortSampleEntry
    Inherits System.Windows.Forms.Form

End Class
