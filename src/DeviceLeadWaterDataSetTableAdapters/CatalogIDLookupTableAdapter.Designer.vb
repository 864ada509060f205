Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class CatalogIDLookupTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT CatalogID, SUBSTRING(FixtureRef, 5, 3) AS seq FROM FixtureList WHERE (BuildingID = @vBuildingID) ORDER BY seq")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.CatalogIDLookupDataTable, ByVal vBuildingID As String) As Integer
            Return Me.FillTable(dataTable, vBuildingID)
        End Function
    End Class

End Namespace
