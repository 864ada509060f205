Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Test helpers: a fresh install of the handheld's folders and databases, the program's forms run on
''' their own UI thread, and an answerer for the message boxes and modal forms that they open.
''' </summary>
Public Module Support
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))

    ''' <summary>Message box texts seen by the answerer, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>
    ''' Lays the device's folders out anew: empty \My Documents, \Application Data and \temp, the two
    ''' databases from src's schema (with the sample rows when asked), and settings from their defaults.
    ''' </summary>
    Public Sub Fresh(Optional ByVal withSample As Boolean = True)
        For Each d As String In {"/My Documents", "/Application Data", "/temp"}
            Directory.CreateDirectory(d)
            For Each sub_ As String In Directory.GetDirectories(d)
                Directory.Delete(sub_, True)
            Next
            For Each f As String In Directory.GetFiles(d)
                File.Delete(f)
            Next
        Next
        For Each f As String In {"DeviceLeadWater.sdf", "DeviceLeadWaterBackup.sdf", "Settings.txt", "SettingsFTP.txt"}
            File.Delete("/RennoLor/" & f)
        Next
        RunSql("/RennoLor/DeviceLeadWater.sdf", "src/DeviceLeadWater.sql", If(withSample, "stubs/sample-data.sql", Nothing))
        RunSql("/RennoLor/DeviceLeadWaterBackup.sdf", "src/DeviceLeadWaterBackup.sql")
        ' The generated TableAdapters open the database beside the program.
        Dim beside As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DeviceLeadWater.sdf")
        If Not File.Exists(beside) Then Process.Start("ln", "-sf /RennoLor/DeviceLeadWater.sdf """ & beside & """").WaitForExit()
        ResetSettings()
        Messages.Clear()
    End Sub

    ''' <summary>Forgets the loaded settings, as a restart of the program does.</summary>
    Public Sub ResetSettings()
        Dim m As Type = GetType(RennoLor.Settings).DeclaringType
        m.GetField("_settings", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        m.GetField("_settingsFTP", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    Private Sub RunSql(ByVal db As String, ByVal ParamArray scripts() As String)
        Using c As New SqliteConnection("Data Source=" & db)
            c.Open()
            For Each s As String In scripts
                If s Is Nothing Then Continue For
                Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(Root, s)), c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Runs one query on the installed main (or backup) database and gives the first column of each row.</summary>
    Public Function Query(ByVal sql As String, Optional ByVal backup As Boolean = False) As List(Of String)
        Dim rows As New List(Of String)
        Using c As New SqliteConnection("Data Source=" & If(backup, "/Application Data/DeviceLeadWaterBackup.sdf", "/RennoLor/DeviceLeadWater.sdf"))
            c.Open()
            Using cmd As New SqliteCommand(sql, c), r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    rows.Add(If(r.IsDBNull(0), Nothing, Convert.ToString(r(0))))
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>The lines of every upload-queue file written so far.</summary>
    Public Function QueuedLines() As List(Of String)
        Dim lines As New List(Of String)
        For Each f As String In Directory.GetFiles("/My Documents", "UploadQueue*.csv", SearchOption.AllDirectories)
            lines.AddRange(File.ReadAllLines(f))
        Next
        Return lines
    End Function

    ''' <summary>
    ''' Runs body on a new UI thread. While it runs, each message box or modal form that opens is handed
    ''' to answer (message boxes as their text, with the form), which acts on it and says whether it did;
    ''' a message box that answer leaves alone is closed with its first button.
    ''' </summary>
    Public Sub RunUi(ByVal body As Action, Optional ByVal answer As Func(Of String, Form, Boolean) = Nothing)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim seen As New HashSet(Of Form)
                                Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler timer.Tick, Sub()
                                                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                               If Not f.Visible OrElse Not f.Modal Then Continue For
                                                               Dim text As String = MessageText(f)
                                                               If text IsNot Nothing AndAlso seen.Add(f) Then Messages.Add(text)
                                                               If answer IsNot Nothing AndAlso answer(text, f) Then Continue For
                                                               If text IsNot Nothing Then Click(f, Nothing)
                                                           Next
                                                       End Sub
                                timer.Start()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                timer.Dispose()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    f.Dispose()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(120000) Then Throw New TimeoutException("the UI did not finish")
        If failure IsNot Nothing Then Throw New Exception("UI thread: " & failure.ToString(), failure)
    End Sub

    ''' <summary>The text of a message box form, or Nothing for any other form.</summary>
    Public Function MessageText(ByVal f As Form) As String
        If f.GetType().Name <> "MessageBoxForm" Then Return Nothing
        Return CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
    End Function

    ''' <summary>Clicks the button whose text starts with caption (the first button when caption is Nothing).</summary>
    Public Sub Click(ByVal f As Form, ByVal caption As String)
        For Each b As Button In AllControls(f).OfType(Of Button)()
            If caption Is Nothing OrElse b.Text.Replace("&", "").StartsWith(caption) Then
                b.PerformClick()
                Return
            End If
        Next
        Throw New ArgumentException("no button " & caption & " on " & f.Text)
    End Sub

    Public Iterator Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each grand As Control In AllControls(child)
                Yield grand
            Next
        Next
    End Function

    ''' <summary>Raises a private event handler of a form, as the control's event would.</summary>
    Public Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, {target, If(e, EventArgs.Empty)})
    End Sub
End Module
