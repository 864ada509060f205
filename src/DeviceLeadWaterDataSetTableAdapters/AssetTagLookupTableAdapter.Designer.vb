Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class AssetTagLookupTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT DISTINCT AssetTag FROM FixtureList WHERE (BuildingID = @vBuildingID) ORDER BY AssetTag")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.AssetTagLookupDataTable, ByVal vBuildingID As String) As Integer
            Return Me.FillTable(dataTable, vBuildingID)
        End Function
    End Class

End Namespace
