''' <summary>
''' A table of the same shape holding defaults for the file-transfer settings. It has 8 rows, so its
''' bounds are (7, 1).
''' </summary>
Public Class SettingDefaultsFTP
    ''' <summary>
    ''' Rows are found by the key in column 0, as in SettingDefaults; for example, Values(6, 1) is
    ''' "22" for newFTPPort.
    ''' </summary>
    Public Shared Values(,) As String = {{SettingKeys.FTPServer, "files.example"}, _
                                          {SettingKeys.FTPUser, "Sampleuser"}, _
                                          {SettingKeys.FTPPwd, "PASSWORD_PLACEHOLDER"}, _
                                          {SettingKeys.newFTPServer, "transfer.example"}, _
                                          {SettingKeys.newFTPUser, "sampleuser"}, _
                                          {SettingKeys.newFTPPwd, ""}, _
                                          {SettingKeys.newFTPPort, "22"}, _
                                          {SettingKeys.newFTPKey, "wtm_privateKey.ppk"} _
                                          }
End Class
