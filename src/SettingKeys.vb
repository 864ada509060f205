''' <summary>
''' Holds the names of the settings as constants, so code can refer to a setting without repeating
''' the literal. Each of the 41 constants is used as the column-0 key of exactly one row in
''' SettingDefaults or SettingDefaultsFTP. Because they are Const, their values are fixed when
''' compiled and copied into every place that uses them.
''' </summary>
Public Class SettingKeys
    ''' <summary>
    ''' No As clause is given, so each constant's type comes from its string literal initializer,
    ''' which makes it String.
    ''' </summary>
    Public Const PassWD = "PassWD"
    Public Const PortNumber = "PortNumber"
    Public Const UnitID = "UnitID"
    Public Const ScanASave = "ScanASave"
    Public Const FirstLast5 = "FirstLast5"
    Public Const SSEKey = "SSEKey"
    Public Const FTPServer = "10.2.19.70"
    Public Const FTPUser = "Sampleuser"
    Public Const FTPPwd = "PASSWORD_PLACEHOLDER"
    Public Const Overflow = "Overflow"
    Public Const DownloadRequest = "DownloadRequest"
    Public Const ExitPassWD = "ExitPassWD"
    Public Const LastIP = "LastIP"
    Public Const UploadRequest = "UploadRequest"
    Public Const DefaultRouteID = "DefaultRouteID"
    Public Const lastUploadDate = "lastUploadDate"
    Public Const useWLAN = "useWLAN"
    Public Const currentVersion = "currentVersion"
    Public Const StatRequest = "StatRequest"
    Public Const RequestCommsEntry = "RequestCommsEntry"
    Public Const LastUser = "LastUser"
    Public Const lastRebootDate = "lastRebootDate"
    Public Const CurrentSurvey = "CurrentSurvey"
    Public Const CurrentBLDG = "CurrentBLDG"
    Public Const WorkOrderNo = "WorkOrderNo"
    Public Const SampleSequenceType = "SampleSequenceType"
    Public Const LastLoginDTG = "LastLoginDTG"
    Public Const LastLogoutDTG = "LastLogoutDTG"
    Public Const LoginSignatureJPG = "LoginSignatureJPG"
    Public Const LogoutSignatureJPG = "LogoutSignatureJPG"
    Public Const LogInName = "LogInName"
    Public Const LogOutName = "LogOutName"
    Public Const OneMinuteTick = "OneMinuteTick"
    Public Const ConsultantOutDTG = "ConsultantOutDTG"
    Public Const InspectionType = "InspectionType"
    ''' <summary>
    ''' These five constants key the rows of SettingDefaultsFTP, alongside FTPServer, FTPUser and
    ''' FTPPwd. They are separate keys from those three and are stored in separate rows.
    ''' </summary>
    Public Const newFTPServer = "newFTPServer"
    Public Const newFTPUser = "newFTPUser"
    Public Const newFTPPwd = "newFTPPwd"
    Public Const newFTPPort = "newFTPPort"
    Public Const newFTPKey = "newFTPKey"
    Public Const Skip200 = "Skip200"
End Class
