Imports HandHeldProducts.Embedded.Controls
Imports Microsoft.WindowsCE.Forms
Imports System.Data.SqlServerCe
Imports System.Runtime.InteropServices

Public Class SelectSchool
    <DllImport("coredll.dll", EntryPoint:="AllKeys", SetLastError:=True)> Private Shared Function AllKeys(ByVal bAllKeys As Boolean) As Boolean
    End Function
    Private Sub OptionsForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.ActiveBuildingsTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ActiveBuildings)
        Me.ActiveBuildingsTableAdapter.Fill(Me.DeviceLeadWaterDataSet.ActiveBuildings)
        LoadSettings()
        GetCurrentSchool()
    End Sub
    Private Sub LoadSettings()

        passWD.Text = [Global].Settings.GetString("ExitPassWD")
        SampleSequenceType.Text = [Global].Settings.GetString("SampleSequenceType")
        If [Global].Settings.GetString("Skip200") = "N" Then
            Skip200Check.Checked = False
        Else
            Skip200Check.Checked = True
        End If
    End Sub
    Private Sub ExitButton_Click(sender As Object, e As System.EventArgs) Handles ExitButton.Click
        [Global].Settings.SetValue("SampleSequenceType", SampleSequenceType.Text)
        If Skip200Check.Checked = False Then
            [Global].Settings.SetValue("Skip200", "N")
        Else
            [Global].Settings.SetValue("Skip200", "Y")
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub GetCurrentSchool()
        Dim sqlQuery As String
        Dim BDG As String = [Global].Settings.GetString("CurrentBLDG")
        CurrentSurvey.Text = [Global].Settings.GetString("CurrentSurvey")
        WorkOrderNo.Text = [Global].Settings.GetString("WorkOrderNo")
        sqlQuery = "select * from ActiveBuildings where BLDG = @BLDG;"
        CurrentBLDG.Text = BDG
        Using mycf As New SQLCEDatabase
            Dim sqlcmd As SqlCeCommand = mycf.GetSqlCommand(sqlQuery)
            sqlcmd.Parameters.AddWithValue("@BLDG", If(BDG, ""))
            Dim reader As SqlCeDataReader = mycf.ExecuteReader(sqlcmd)
            Using reader
                If reader.Read Then
                    BUILDINGNAME.Text = If(IsDBNull(reader.Item("BNAME")), "", reader.Item("BNAME"))
                    Address.Text = If(IsDBNull(reader.Item("ADDRESS")), "", reader.Item("ADDRESS"))
                    GEODIST.Text = If(IsDBNull(reader.Item("GEO_DIST")), "", reader.Item("GEO_DIST"))
                    FLSQFT.Text = If(IsDBNull(reader.Item("FLOOR AREA WELDALIA")), "", reader.Item("FLOOR AREA WELDALIA"))
                    Team.Text = If(IsDBNull(reader.Item("t_e_a_m")), "", reader.Item("t_e_a_m"))
                    CustLast.Text = If(IsDBNull(reader.Item("lastname")), "", reader.Item("lastname"))
                    CustFirst.Text = If(IsDBNull(reader.Item("firstname")), "", reader.Item("firstname"))
                    BuildingAssetTag.Text = If(IsDBNull(reader.Item("BuildingAssetTag")), "", reader.Item("BuildingAssetTag"))
                End If
            End Using

        End Using

    End Sub
    Private Sub CurrentBLDG_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CurrentBLDG.SelectedIndexChanged
        If CurrentBLDG.Focused Then
            [Global].Settings.SetValue("CurrentBLDG", Microsoft.VisualBasic.Left(CurrentBLDG.Text, 4))
            ExitButton.Focus()
            GetCurrentSchool()
            SetSignIn()
        End If
    End Sub
    Private Sub SetSignIn()
        Dim sqlquery As String = "SELECT * FROM [LogInOutTracking] WHERE [BuildingID] = @BuildingID ORDER BY [DTG] DESC;"

        Using mycf As New SQLCEDatabase
            Dim sqlcmd As SqlCeCommand = mycf.GetSqlCommand(sqlquery)
            sqlcmd.Parameters.AddWithValue("@BuildingID", CurrentBLDG.Text)
            Dim reader As SqlCeDataReader = mycf.ExecuteReader(sqlcmd)
            Using reader
                If reader.Read Then
                    [Global].Settings.SetValue("LastLoginDTG", reader.Item("LastLoginDTG"))
                    [Global].Settings.SetValue("LastLogoutDTG", reader.Item("LastLogoutDTG"))
                    [Global].Settings.SetValue("LoginSignatureJPG", reader.Item("LoginSignatureJPG"))
                    [Global].Settings.SetValue("LogoutSignatureJPG", reader.Item("LogoutSignatureJPG"))
                    [Global].Settings.SetValue("LogInName", reader.Item("LogInName"))
                    [Global].Settings.SetValue("LogOutName", reader.Item("LogOutName"))
                Else
                    [Global].Settings.SetValue("LastLoginDTG", "")
                    [Global].Settings.SetValue("LastLogoutDTG", "")
                    [Global].Settings.SetValue("LoginSignatureJPG", "")
                    [Global].Settings.SetValue("LogoutSignatureJPG", "")
                    [Global].Settings.SetValue("LogInName", "")
                    [Global].Settings.SetValue("LogOutName", "")
                End If
            End Using
        End Using
    End Sub

    Private Sub CurrentSurvey_TextChanged(sender As Object, e As System.EventArgs) Handles CurrentSurvey.TextChanged
        [Global].Settings.SetValue("CurrentSurvey", CurrentSurvey.Text)
    End Sub

    Private Sub WorkOrderNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles WorkOrderNo.TextChanged
        [Global].Settings.SetValue("WorkOrderNo", WorkOrderNo.Text)
    End Sub

    Private Sub ClearDisplayedSamplesButton_Click(sender As System.Object, e As System.EventArgs) Handles ClearDisplayedSamplesButton.Click
        Dim response As Integer
        Dim sqlquery As String
        response = MsgBox("Do you want to clear display of samples for this building?" & vbNewLine & "(will not affect online database)" & vbNewLine & "Do this if you want to collect more samples but not include prior samples on COC.", 33)
        If response = 1 Then
            response = MsgBox("Clearing displayed samples - " & vbNewLine & "Are you sure?", 33)
            If response = 1 Then
                Using mycf As New SQLCEDatabase
                    Dim mySQLcmd As SqlCeCommand
                    sqlquery = "DELETE FROM SampleInventoryFromField WHERE substring(FixtureRef,1,4) = @BLDG"
                    mySQLcmd = mycf.GetSqlCommand(sqlquery)
                    mySQLcmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
                    Try
                        mycf.ExecuteNonQuery(mySQLcmd)
                    Catch ex As Exception
                        MsgBox("ClearDisplayedSamplesButton delete Error" & ex.Message, MsgBoxStyle.Information)
                    End Try
                End Using
            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim ResultButton As System.Windows.Forms.DialogResult
        Dim sqlquery As String
        Using f As New GetBuildingTag
            f.Owner = Me
            f.CurrentBldg.Text = CurrentBLDG.Text
            ResultButton = f.ShowDialog
            f.Close()
            f.Dispose()
            If ResultButton = Windows.Forms.DialogResult.OK Then
                sqlquery = "select BuildingAssetTag from ActiveBuildings where BLDG = @BLDG;"
                Using mycf As New SQLCEDatabase
                    Dim sqlcmd As SqlCeCommand = mycf.GetSqlCommand(sqlquery)
                    sqlcmd.Parameters.AddWithValue("@BLDG", CurrentBLDG.Text)
                    Dim reader As SqlCeDataReader = mycf.ExecuteReader(sqlcmd)
                    Using reader
                        If reader.Read Then
                            BuildingAssetTag.Text = If(IsDBNull(reader.Item("BuildingAssetTag")), "", reader.Item("BuildingAssetTag"))
                        End If
                    End Using

                End Using
            End If
        End Using
    End Sub
End Class
