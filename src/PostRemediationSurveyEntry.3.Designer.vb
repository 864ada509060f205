Partial Class PostRemediationSurveyEntry
    Inherits System.Windows.Forms.Form

End Class
