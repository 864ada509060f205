''' <summary>
''' A fixed table of default values for the general settings. Each row pairs a key from SettingKeys
''' in column 0 with its default text in column 1. There are 33 rows, so the bounds are (32, 1); for
''' example, Values(1, 0) is "PortNumber" and Values(1, 1) is "10200". Every value is a String,
''' including flags, numbers and timestamps, so callers must convert them. The field is Public
''' Shared and not ReadOnly, so any code can replace the whole array or change single cells.
''' </summary>
Public Class SettingDefaults
    ''' <summary>
    ''' The value formats differ from row to row, so each one must be read by its own pattern. Dates
    ''' appear as "01/01/01", as "2000-01-01 12:00" and as the digit run "200001011200". Yes/no
    ''' flags use "N", "False" or "0" depending on the key.
    ''' </summary>
    Public Shared Values(,) As String = {{SettingKeys.PassWD, "0000"}, _
                                  {SettingKeys.PortNumber, "10200"}, _
                                  {SettingKeys.UnitID, "9999"}, _
                                  {SettingKeys.ScanASave, ""}, _
                                  {SettingKeys.FirstLast5, "False"}, _
                                  {SettingKeys.SSEKey, "No Key"}, _
                                  {SettingKeys.Overflow, "Overflow"}, _
                                  {SettingKeys.DownloadRequest, "N"}, _
                                  {SettingKeys.ExitPassWD, "0000"}, _
                                  {SettingKeys.LastIP, "203.0.113.196"}, _
                                  {SettingKeys.lastUploadDate, "01/01/01"}, _
                                  {SettingKeys.useWLAN, "0"}, _
                                  {SettingKeys.currentVersion, "99.99"}, _
                                  {SettingKeys.UploadRequest, "N"}, _
                                  {SettingKeys.DefaultRouteID, "99"}, _
                                  {SettingKeys.StatRequest, "N"}, _
                                  {SettingKeys.RequestCommsEntry, "N"}, _
                                  {SettingKeys.LastUser, "None"}, _
                                  {SettingKeys.lastRebootDate, "01/01/01"}, _
                                  {SettingKeys.CurrentSurvey, "Test"}, _
                                  {SettingKeys.CurrentBLDG, "K001"}, _
                                  {SettingKeys.WorkOrderNo, "Test"}, _
                                  {SettingKeys.SampleSequenceType, "Sequential SampleIDs"}, _
                                  {SettingKeys.LastLoginDTG, "2000-01-01 12:00"}, _
                                  {SettingKeys.LastLogoutDTG, "2000-01-01 12:00"}, _
                                  {SettingKeys.LoginSignatureJPG, "testPic.jpg"}, _
                                  {SettingKeys.LogoutSignatureJPG, "testPic.jpg"}, _
                                  {SettingKeys.LogInName, "TestIn"}, _
                                  {SettingKeys.LogOutName, "TestOut"}, _
                                  {SettingKeys.OneMinuteTick, "200001011200"}, _
                                  {SettingKeys.ConsultantOutDTG, "2000-01-01 12:00"}, _
                                  {SettingKeys.InspectionType, "Cohort2023 Initial Survey"}, _
                                  {SettingKeys.Skip200, "N"}}
End Class
