Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class FixtureNumberLookupTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT DISTINCT SUBSTRING(FixtureRef, 5, 3) AS FNumber FROM FixtureList WHERE (BuildingID = @vBuildingID) ORDER BY FNumber")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.FixtureNumberLookupDataTable, ByVal vBuildingID As String) As Integer
            Return Me.FillTable(dataTable, vBuildingID)
        End Function
    End Class

End Namespace
