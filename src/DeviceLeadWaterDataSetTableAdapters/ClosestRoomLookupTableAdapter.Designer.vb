Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class ClosestRoomLookupTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT DISTINCT SUBSTRING(Floor + '       ', 1, 7) + ' ' + ClosetRoom AS ClosestRoom FROM FixtureList WHERE (BuildingID = @vBuildingID) ORDER BY ClosestRoom")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.ClosestRoomLookupDataTable, ByVal vBuildingID As String) As Integer
            Return Me.FillTable(dataTable, vBuildingID)
        End Function
    End Class

End Namespace
