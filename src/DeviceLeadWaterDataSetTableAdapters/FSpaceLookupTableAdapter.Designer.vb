Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class FSpaceLookupTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT DISTINCT SUBSTRING(SpaceUseCode + '  ', 1, 2) + ' ' + FunctionSpace AS Fspace FROM FixtureList WHERE (BuildingID = @vBuildingID) ORDER BY Fspace")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.FSpaceLookupDataTable, ByVal vBuildingID As String) As Integer
            Return Me.FillTable(dataTable, vBuildingID)
        End Function
    End Class

End Namespace
