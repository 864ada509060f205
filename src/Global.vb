Imports System.IO

''' <summary>
''' The program's settings: two stores of text values, Settings and SettingsFTP, each kept as a
''' plain file of key=value lines in \RennoLor\ and created from SettingDefaults or
''' SettingDefaultsFTP when the file is absent. A key that a store lacks reads as its own name.
''' Each SetValue is saved at once.
''' </summary>
Public Module [Global]

    Private Class Store
        Private ReadOnly fileName As String
        Private ReadOnly values As New Dictionary(Of String, String)

        Public Sub New(ByVal fileName As String, ByVal defaults(,) As String)
            Me.fileName = fileName
            If File.Exists(fileName) Then
                For Each line As String In File.ReadAllLines(fileName)
                    ' Each line splits at its first equals sign, so "Path=a=b" gives key "Path"
                    ' and value "a=b". A line with no '=' or with '=' first (i is -1 or 0) is
                    ' skipped, and a repeated key keeps its last value.
                    Dim i As Integer = line.IndexOf("="c)
                    If i > 0 Then values(line.Substring(0, i)) = line.Substring(i + 1)
                Next
            Else
                For i As Integer = 0 To defaults.GetLength(0) - 1
                    values(defaults(i, 0)) = defaults(i, 1)
                Next
                ' The defaults are written out at once, so every later start reads this file and
                ' not the defaults. Keys added to the default tables afterwards read as their own
                ' names until they are set.
                Save()
            End If
        End Sub

        Public Function GetValue(ByVal key As String) As String
            SyncLock values
                If values.ContainsKey(key) Then Return values(key)
                Return key
            End SyncLock
        End Function

        Public Sub SetValue(ByVal key As String, ByVal value As Object)
            SyncLock values
                ' Nothing and DBNull both become an empty string. Any other value goes through
                ' CStr, so the integer 5 is saved as "5".
                If IsDBNull(value) OrElse value Is Nothing Then values(key) = "" Else values(key) = CStr(value)
                Save()
            End SyncLock
        End Sub

        Private Sub Save()
            Dim lines As New List(Of String)
            For Each pair As KeyValuePair(Of String, String) In values
                lines.Add(pair.Key & "=" & pair.Value)
            Next
            ' WriteAllLines replaces the whole file on each save, writing the full dictionary in
            ' its enumeration order.
            File.WriteAllLines(fileName, lines.ToArray())
        End Sub
    End Class

    Private _settings As Store
    Private _settingsFTP As Store

    Private ReadOnly Property MainStore() As Store
        Get
            ' The store, and with it the file read or first write, is created by the first call
            ' that needs it, not when the module loads.
            If _settings Is Nothing Then _settings = New Store("\RennoLor\Settings.txt", SettingDefaults.Values)
            Return _settings
        End Get
    End Property

    Private ReadOnly Property FTPStore() As Store
        Get
            If _settingsFTP Is Nothing Then _settingsFTP = New Store("\RennoLor\SettingsFTP.txt", SettingDefaultsFTP.Values)
            Return _settingsFTP
        End Get
    End Property

    Public NotInheritable Class Settings
        Public Shared Function GetString(ByVal key As String) As String
            Return MainStore.GetValue(key)
        End Function

        Public Shared Sub SetValue(ByVal key As String, ByVal value As Object)
            MainStore.SetValue(key, value)
        End Sub
    End Class

    Public NotInheritable Class SettingsFTP
        Public Shared Function GetStringFTP(ByVal key As String) As String
            Return FTPStore.GetValue(key)
        End Function

        Public Shared Sub SetValueFTP(ByVal key As String, ByVal value As Object)
            FTPStore.SetValue(key, value)
        End Sub
    End Class

    ''' <summary>
    ''' Reads only the main store; FTP keys are read through SettingsFTP.GetStringFTP.
    ''' </summary>
    Public Function GetString(ByVal key As String) As String
        Return Settings.GetString(key)
    End Function
End Module
